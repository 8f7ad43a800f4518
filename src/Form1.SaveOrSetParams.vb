Imports Microsoft.Win32
Imports System.Text
Imports System.IO
Imports WelroRa.通用声明
Partial Public Class Form1

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves or loads the tool's settings, depending on SetParams. With False, it passes
    ''' 通用声明.Params through a fixed chain of 通用声明 calls and NewAddParams, writes the result to
    ''' Params.ini under StrDir, and returns Nothing. With True, it reads Params.ini, splits it into
    ''' positional fields and assigns each field to a form control. It also fills several text boxes
    ''' and ListBox3 from companion files: RepLookFors.txt, DelBodyKeys.txt, DelHFKeys.txt,
    ''' RndCopyList.txt, and the RndList.txt whose path is stored in the ini. Every field is found only by its index, so the save
    ''' chain and the load indices must stay aligned.
    ''' </summary>
    Private Function SaveOrSetParams(Optional ByVal SetParams As Boolean = False)
        ' In load mode this holds the whole text of Params.ini. It is reused later for the text of
        ' RepLookFors.txt and RndCopyList.txt.
        Dim SameParams As String 'SetParams=false时表示保存，Params参数的值为默认值；
        ' SetParams=True时表示执行，Params参数的值，读取设置参数保存到Params
        If SetParams = False Then '此时调用函数时为保存默认参数
            Dim FileW2 As System.IO.StreamWriter

            ' Passing False for append means an existing Params.ini is overwritten, not extended.
            ' UTF8 here matches the encoding the load branch reads with.
            FileW2 = New System.IO.StreamWriter(StrDir & "\Params.ini", False, Encoding.UTF8)
            CommomParams(Params)
            Params1(Params)
            Params2(Params)
            Params3(Params)
            Params4(Params)
            Params5(Params)
            Params6(Params)
            Params7(Params)
            Params8(Params)
            Params9(Params)
            Params10(Params)
            Params11(Params)
            Params12(Params)
            Params13(Params)
            Params14(Params)
            Params15(Params)
            Params16(Params)
            Params17(Params)
            Params18(Params)
            Params19(Params)
            Params20(Params)
            Params21(Params)
            Params22(Params)
            Params23(Params)
            Params24(Params)
            Params25(Params)
            Params26(Params)
            NewAddParams(Params)
            ' The whole settings text is written in one call and flushed before the writer is
            ' closed.
            FileW2.Write(Params) : FileW2.Flush()
            FileW2.Close() : FileW2.Dispose()
            ' Returning here keeps the save branch from falling through into the load code below.
            Return Nothing
        End If


        ' From here on, any statement that raises an error is skipped and execution continues with
        ' the next one. A field that fails to convert leaves its control unchanged while later
        ' fields still load.
        On Error Resume Next
        Dim FileR2 As System.IO.StreamReader
        FileR2 = New System.IO.StreamReader(StrDir & "\Params.ini", Encoding.UTF8)
        SameParams = ""
        Do
            On Error Resume Next
            ' Each line read gets vbCrLf appended. For example, lines "True" and "False" become
            ' "True" & vbCrLf & "False" & vbCrLf, which the split below breaks back into fields.
            SameParams = SameParams & FileR2.ReadLine + vbCrLf
            ' Lets the form keep handling messages while the file is read line by line.
            Application.DoEvents()
        Loop Until FileR2.EndOfStream = True
        FileR2.Close() : FileR2.Dispose()

        '****************Params部分***************
        Dim GetParams() As String
        ' Fields are addressed by zero-based position, so GetParams(0) is the first line of
        ' Params.ini.
        GetParams = Split(SameParams, vbCrLf)
        ' Assigning a string to Checked relies on implicit conversion of text such as "True" or
        ' "False" to Boolean.
        ChBat.Checked = GetParams(0) : ChSub.Checked = GetParams(1) : ChOverWR.Checked = GetParams(2)
        ChDelOri.Checked = GetParams(3)
        ChKeepDir.Checked = GetParams(5) : ChReadAndDo.Checked = GetParams(6) : ChResume.Checked = GetParams(7)
        ChShutDown.Checked = GetParams(8) : ChOmitFiles.Checked = GetParams(9)
        ChStep.Checked = GetParams(10)
        ' SetItemCheckState takes the numeric CheckState: 0 unchecked, 1 checked, 2 indeterminate.
        ' Val turns the stored text into that number.
        ChListWord.SetItemCheckState(0, Val(GetParams(11)))
        ChMoveFileInclude.Checked = GetParams(12) : ChMoveFileExclude.Checked = GetParams(13)
        TFilenameMove.Text = GetParams(14) : ChMoveFileContenInclude.Checked = GetParams(15)
        ChMoveFileContenIExclude.Checked = GetParams(16) : TFileContentMove.Text = GetParams(17)
        ChMoveFilenameLess.Checked = GetParams(18) : NFNamaLess.Value = GetParams(19)
        ChFilenameChLess.Checked = GetParams(20) : NFilenameChLess.Value = GetParams(21)
        ChMoveFileWordCountLess.Checked = GetParams(22) : NFContenLess.Value = GetParams(23)
        ' This is a three-way choice. "0" selects move, "1" selects copy, and any other value
        ' selects delete.
        If GetParams(24) = "0" Then
            RFileMove.Checked = True
        ElseIf GetParams(24) = "1" Then
            RFileCopy.Checked = True
        Else
            RFileDelete.Checked = True
        End If
        ChDelToBin.Checked = GetParams(25)
        LMoveDir.Text = GetParams(26)
        ' SetItemChecked gets Val's number converted to Boolean, so any nonzero value such as "1"
        ' or "2" checks item 1 and "0" unchecks it.
        ChListWord.SetItemChecked(1, Val(GetParams(27)))
        If GetParams(28) = "1" Then RHFDel.Checked = True Else RHFAddMod.Checked = True
        ChHeadOnly.Checked = GetParams(29) : ChFooterOnly.Checked = GetParams(30)
        THeader.Text = GetParams(31) : CmbPosH.SelectedIndex = GetParams(32)
        TFooter.Text = GetParams(33) : CmbPosF.SelectedIndex = GetParams(34)
        CmbFontname.Text = GetParams(35) : NFontsize.Value = GetParams(36)
        CmbFontShape.SelectedIndex = GetParams(37) : ChNoSame.Checked = GetParams(38)
        ChNoFirst.Checked = GetParams(39) : ChU.Checked = GetParams(40) : ChDel.Checked = GetParams(41)
        '***color
        Dim ColorGet() As String
        ' Colours are stored as "R/G/B" text. For example, "255/0/0" gives opaque red, since alpha
        ' is always fixed at 255.
        ColorGet = Split(GetParams(42), "/")
        LColor.BackColor = Color.FromArgb(255, CInt(ColorGet(0)), CInt(ColorGet(1)), CInt(ColorGet(2)))
        ChAddPageNum.Checked = GetParams(43)
        ChListWord.SetItemChecked(2, Val(GetParams(44)))
        ' "1" selects a text watermark, "0" selects watermark removal, and anything else selects
        ' an image watermark.
        If GetParams(45) = "1" Then
            RSYText.Checked = True
        ElseIf GetParams(45) = "0" Then
            RDelWater.Checked = True
        Else
            RImgWater.Checked = True
        End If
        CmbSY.Text = GetParams(46)
        CmbFontnameSY.Text = GetParams(47) : CmbAngle.SelectedIndex = GetParams(48)


        ColorGet = Split(GetParams(49), "/")
        LColorSY.BackColor = Color.FromArgb(255, CInt(ColorGet(0)), CInt(ColorGet(1)), CInt(ColorGet(2)))
        LSYPic.Text = GetParams(50) : ChListWord.SetItemChecked(3, Val(GetParams(51)))
        ChListWord.SetItemChecked(4, Val(GetParams(52)))
        ChListWord.SetItemChecked(5, Val(GetParams(54)))

        '**********随机插入***********
        Dim TxtFile1 As System.IO.StreamReader = New System.IO.StreamReader(GetParams(55), Encoding.UTF8)  '如果中文乱码修正时，就要加Encoding.Default
        TRndAdds.Text = TxtFile1.ReadToEnd
        TxtFile1.Close()
        ChListWord.SetItemChecked(6, Val(GetParams(56)))
        ChCustomHyper.Checked = GetParams(57) : ChContentLink.Checked = GetParams(58) : ChTextLink.Checked = GetParams(59)
        ChPicLink.Checked = GetParams(60) : If GetParams(61) = "1" Then RReplLink.Checked = True Else RClsLink.Checked = True
        ChKeepLinks.Checked = GetParams(62) : ChTextBoxShape.Checked = GetParams(63) : ChHyperDeep.Checked = GetParams(64)
        ChLooSpeed.Checked = GetParams(65)
        ChListWord.SetItemChecked(7, Val(GetParams(66))) : ChFont.Checked = GetParams(67)
        ChFontSize.Checked = GetParams(68) : ChParaBefore.Checked = GetParams(69) : ChParaAfter.Checked = GetParams(70)
        ChRowSpace.Checked = GetParams(71) : ChBreakRep.Checked = GetParams(72)
        ChAlignBoth.Checked = GetParams(73) : ChIndent.Checked = GetParams(74)
        ' Tag receives the raw field text with no conversion.
        ChIndent.Tag = GetParams(75) : ChDelblank.Checked = GetParams(76) : ChDelSpace.Checked = GetParams(77)
        ChToTitle.Checked = GetParams(78) : ChTitleBold.Checked = GetParams(79)
        ChToSubTitle.Checked = GetParams(80) : ChSubTitleBold.Checked = GetParams(81)
        ChListWord.SetItemChecked(8, Val(GetParams(82))) : RPropertiesDel.Checked = GetParams(83)
        ChVoid.Checked = GetParams(84)
        ChProBack.Checked = GetParams(85)
        ChFilenameToTitle.Checked = GetParams(86)
        ChListWord.SetItemChecked(9, Val(GetParams(87)))
        ChListWord.SetItemChecked(10, Val(GetParams(88)))
        ChListWord.SetItemChecked(11, Val(GetParams(89)))
        ChListWord.SetItemChecked(12, Val(GetParams(90)))
        ChListWord.SetItemChecked(13, Val(GetParams(91)))
        ChDelFontsizeLess.Checked = GetParams(92) : NFontsizeLess.Value = GetParams(93)
        ChDelLightGray.Checked = GetParams(94) : ChDelFirst.Checked = GetParams(95)
        ChDelAllPics.Checked = GetParams(96) : CmbPicSize.Text = GetParams(97)
        CDelPages.Checked = GetParams(98) : TDelPages.Text = GetParams(99)
        ChDelNoAsc.Checked = GetParams(100) : ChHighSpeed.Checked = GetParams(101)
        ChDelAfter.Checked = GetParams(102) : TDelAfter.Text = GetParams(103)
        ChDelUrls.Checked = GetParams(104) : ChDelEMail.Checked = GetParams(105)
        ChDelPhone.Checked = GetParams(106) : ChClearStyle.Checked = GetParams(107)
        ChDelKeys.Checked = GetParams(108) : ChTextBox.Checked = GetParams(109)
        On Error Resume Next
        ' The body keyword list comes from the fixed file DelBodyKeys.txt under StrDir, which
        ' Params14 writes beside the ini.
        TxtFile1 = New System.IO.StreamReader(StrDir & "\DelBodyKeys.txt", Encoding.UTF8)
        On Error Resume Next
        TDelKeys.Text = TxtFile1.ReadToEnd
        On Error Resume Next
        TxtFile1.Close() : On Error Resume Next : TxtFile1.Dispose()
        ChHeadDel.Checked = GetParams(110) : ChFootDel.Checked = GetParams(111)
        On Error Resume Next
        ' The header and footer keyword list comes from a fixed file name under StrDir, not from a
        ' path stored in the ini.
        TxtFile1 = New System.IO.StreamReader(StrDir & "\DelHFKeys.txt", Encoding.UTF8)
        On Error Resume Next
        TDelKeysHF.Text = TxtFile1.ReadToEnd
        On Error Resume Next
        TxtFile1.Close() : On Error Resume Next : TxtFile1.Dispose()
        ChListWord.SetItemChecked(14, Val(GetParams(112))) : ChReplace.Checked = GetParams(113)

        ChRepBox.Checked = GetParams(114) : ChRepHeader.Checked = GetParams(115) : ChRepFooter.Checked = GetParams(116)
        Dim SubParams() As String
        On Error Resume Next
        FileR2 = New System.IO.StreamReader(StrDir & "\RepLookFors.txt", Encoding.UTF8)
        On Error Resume Next
        SameParams = FileR2.ReadToEnd
        On Error Resume Next
        ' RepLookFors.txt holds four sections, each followed by a line break and the marker text
        ' "vbCrLf" as Params15 writes them: body find, body replace, header/footer find,
        ' header/footer replace.
        SubParams = Split(SameParams, vbCrLf & "vbCrLf")
        On Error Resume Next
        TLookRepBody.Text = SubParams(0)
        On Error Resume Next
        On Error Resume Next
        TForRepBody.Text = SubParams(1)
        On Error Resume Next
        TLookRepHF.Text = SubParams(2)
        On Error Resume Next
        TForRepHF.Text = SubParams(3)
        On Error Resume Next
        FileR2.Close() : On Error Resume Next
        FileR2.Dispose()
        ChListWord.SetItemChecked(15, Val(GetParams(117)))
        ChInsertHead.Checked = GetParams(118) : LDocHead.Text = GetParams(119)
        ChInsertRear.Checked = GetParams(120) : LDocRear.Text = GetParams(121)
        CmbInsertBreaks.SelectedIndex = GetParams(122)
        ' From here on, Boolean fields are converted explicitly with CBool.
        ChInsertMid.Checked = CBool(GetParams(123)) : NInsertMid.Value = GetParams(124)
        ChListWord.SetItemChecked(16, Val(GetParams(125)))
        ChPageSetup.Checked = CBool(GetParams(126)) : ChOmitEdge.Checked = CBool(GetParams(127))
        ChStyleSet.Checked = CBool(GetParams(128))
        ChListWord.SetItemChecked(17, Val(GetParams(129)))
        CmbSaveas.SelectedIndex = GetParams(130) : ChImgDoc.Checked = CBool(GetParams(131))
        ChGrayTiff.Checked = CBool(GetParams(132))
        ChListWord.SetItemChecked(18, Val(GetParams(133)))
        ChListWord.SetItemChecked(19, Val(GetParams(134)))
        ChListWord.SetItemChecked(20, Val(GetParams(135)))
        ChListWord.SetItemChecked(21, Val(GetParams(136)))
        RprintOnly.Checked = CBool(GetParams(137)) : NMergeMax.Value = GetParams(138)
        ChSinglePrnt.Checked = CBool(GetParams(139)) : TMergeName.Text = GetParams(140)
        ChMergeAndPrnt.Checked = CBool(GetParams(141)) : NCopy.Value = GetParams(142)
        CmbInsertBreak.SelectedIndex = CInt(GetParams(143)) : ChAllPage.Checked = CBool(GetParams(144))
        ChEven.Checked = CBool(GetParams(145)) : ChOdd.Checked = CBool(GetParams(146))
        If GetParams(147) = "1" Then RPrntAll.Checked = True Else RPrntCustom.Checked = True
        TPrntCustom.Text = GetParams(148) : ChPrntBrk.Checked = CBool(GetParams(149))
        CmbPrnt.SelectedIndex = CInt(GetParams(150))
        ChListWord.SetItemChecked(22, Val(GetParams(151)))
        ChReadPages.Checked = CBool(GetParams(152)) : ChReadWCCount.Checked = CBool(GetParams(153))
        ChDetectProtect.Checked = CBool(GetParams(154))
        ChListWord.SetItemChecked(23, Val(GetParams(155)))
        ChNameRepDel.Checked = CBool(GetParams(156)) : ChNameAdd.Checked = CBool(GetParams(157))
        CmbAfterRename.SelectedIndex = CInt(GetParams(158)) : CmbNameAddFont.SelectedIndex = CInt(GetParams(159))
        NNameAddFontsize.Value = GetParams(160)
        ChNameAddBold.Checked = CBool(GetParams(161)) : ChNameAddItalic.Checked = CBool(GetParams(162))
        ChNameAddU.Checked = CBool(GetParams(163)) : ChNameAddDel.Checked = CBool(GetParams(164))
        ' This colour is split with a Char separator and read in the same "R/G/B" format as the
        ' earlier colour fields.
        SubParams = GetParams(165).Split("/"c)
        LNameAddColor.BackColor = Color.FromArgb(255, CInt(SubParams(0)), CInt(SubParams(1)), CInt(SubParams(2)))
        ChListWord.SetItemChecked(24, Val(GetParams(166)))
        If GetParams(167) = "1" Then RAllShape.Checked = True Else RShapeCustom.Checked = True
        ChPicWid.Checked = CBool(GetParams(168)) : ChPicHeight.Checked = CBool(GetParams(169))
        ChOriSize.Checked = CBool(GetParams(170)) : ChAlternativeText.Checked = CBool(GetParams(171))
        ChHyperOri.Checked = CBool(GetParams(172)) : ChScreenTips.Checked = CBool(GetParams(173))
        ' "0" selects deleting pictures, "1" selects replacing them, and any other value selects
        ' resetting them.
        If GetParams(174) = "0" Then
            RDelPics.Checked = True
        ElseIf GetParams(174) = "1" Then
            RPicReplace.Checked = True
        Else
            RResetPic.Checked = True
        End If
        ChResetW.Checked = CBool(GetParams(175)) : ChResetH.Checked = CBool(GetParams(176))
        ChZoom.Checked = CBool(GetParams(177)) : ChCrop.Checked = CBool(GetParams(178))
        ChResetALt.Checked = CBool(GetParams(179)) : ChResetHyper.Checked = CBool(GetParams(180))
        ChScreenTip.Checked = CBool(GetParams(181)) : ChInLine.Checked = CBool(GetParams(182))
        ChFloat.Checked = CBool(GetParams(183)) : ChHorizone.Checked = CBool(GetParams(184))
        ChVertical.Checked = CBool(GetParams(185)) : ChConBrt.Checked = CBool(GetParams(186))
        ChPercent.Checked = CBool(GetParams(187))
        ChListWord.SetItemChecked(25, Val(GetParams(188)))
        ChCopyRightText.Checked = CBool(GetParams(189)) : ChRndCopyRightText.Checked = CBool(GetParams(190))
        ChCopyMessChars.Checked = CBool(GetParams(191)) : ChCopyRightImg.Checked = CBool(GetParams(192))
        SubParams = GetParams(193).Split("/"c)
        LCopyColor.BackColor = Color.FromArgb(255, CInt(SubParams(0)), CInt(SubParams(1)), CInt(SubParams(2)))
        ChCopyMul.Checked = CBool(GetParams(194))
        On Error Resume Next
        FileR2 = New System.IO.StreamReader(StrDir & "\RndCopyList.txt", Encoding.UTF8)
        On Error Resume Next
        SameParams = FileR2.ReadToEnd
        On Error Resume Next
        SubParams = Split(SameParams, "vbCrLf")
        On Error Resume Next
        TCopyTextList.Text = SubParams(0)
        On Error Resume Next
        Dim ACopys() As String
        ACopys = Split(SubParams(1), vbCrLf)
        Dim End_Ubound As Long
        Dim Zi1 As Long
        ' Split always returns at least one element, so UBound is at least 0 and the loop runs at
        ' least once.
        End_Ubound = UBound(ACopys, 1)
        For Zi1 = 0 To End_Ubound
            On Error Resume Next
            ' Items are appended without clearing ListBox3 first, so loading twice duplicates its
            ' entries.
            If ACopys(Zi1) <> "" Then ListBox3.Items.Add(ACopys(Zi1))
        Next
        On Error Resume Next
        FileR2.Close() : On Error Resume Next : FileR2.Dispose()

        ' These are the zip options applied after processing, read as Booleans like the preceding
        ' fields.
        ChZipAfter.Checked = CBool(GetParams(195))
        ChSingleZip.Checked = CBool(GetParams(196))
        ChDelZip.Checked = CBool(GetParams(197))
        ' ChToBin is read after ChDelZip, whose change handler clears it.
        ChToBin.Checked = GetParams(4)
        ChListWord.SetItemChecked(26, Val(GetParams(198))) : LDot.Text = GetParams(199)
        ChFields.Checked = CBool(GetParams(200))
        ChRepAsImg.Checked = CBool(GetParams(201))
        ChNameReplace.Checked = CBool(GetParams(202))
        ChFilenameAdd.Checked = CBool(GetParams(203))
        ' Like list item 0, item 27 is restored with its full CheckState, so it can come back
        ' indeterminate as well as checked or unchecked.
        ChListWord.SetItemCheckState(27, Val(GetParams(204)))
        ChSrcSize.Checked = CBool(GetParams(205))
        ChSmallSize.Checked = CBool(GetParams(206))
        ChToGray.Checked = CBool(GetParams(207))
        ChToWhiteBlack.Checked = CBool(GetParams(208))
        ChKeepExif.Checked = CBool(GetParams(209))

    End Function
End Class
