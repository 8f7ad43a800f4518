Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the cleanup options to params, one line per setting: checkbox states as 1 or 0, and
    ''' other values as their text. It also rewrites two keyword files under StrDir. No keys are
    ''' written, so each setting is known only by its position, and the order of these blocks must
    ''' stay fixed.
    ''' </summary>
    Private Function Params14(ByRef params As String)
        ' Every ParamsN method reads ChListWord item N-1, so Params14 reads item 13 and Params2
        ' reads item 1. GetItemChecked is true for both Checked and Indeterminate items.
        If ChListWord.GetItemChecked(13) Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        If ChDelFontsizeLess.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        ' The numeric value is appended in its text form, so a value of 9 adds the line "9".
        params &= NFontsizeLess.Value & vbCrLf

        If ChDelLightGray.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        If ChDelFirst.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        If ChDelAllPics.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        ' The combo text is appended as typed. An empty combo still adds an empty line, which
        ' keeps the later settings in their positions.
        params &= CmbPicSize.Text & vbCrLf

        If CDelPages.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        ' The page text takes exactly one line. A line break inside it would move every later
        ' setting down by one position.
        params &= TDelPages.Text & vbCrLf

        If ChDelNoAsc.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        If ChHighSpeed.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        '=======delafter==============
        If ChDelAfter.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        ' Same single-line rule as the page text above: a break inside TDelAfter.Text would shift
        ' all later settings.
        params &= TDelAfter.Text & vbCrLf
        '========================================

        If ChDelUrls.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        If ChDelEMail.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        If ChDelPhone.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        If ChClearStyle.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        '=================================key dele===================================
        If ChDelKeys.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If


        If ChTextBox.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        ' The body keywords go to their own file instead of into params, so a multi-line keyword
        ' list cannot disturb the line layout. The file is overwritten on each call, whether or
        ' not ChDelKeys is checked. It is written as UTF-8 with a byte order mark.
        Dim sw As New IO.StreamWriter(StrDir & "\DelBodyKeys.txt", False, System.Text.Encoding.UTF8)
        sw.Write(TDelKeys.Text)
        sw.Flush()
        sw.Close()
        sw.Dispose()
        '====================================

        '===========HF DEL=============================================
        If ChHeadDel.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If
        If ChFootDel.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If
        ' The writer variable is reused after the first writer has been closed. The header/footer
        ' keyword file is also rewritten unconditionally.
        sw = New IO.StreamWriter(StrDir & "\DelHFKeys.txt", False, System.Text.Encoding.UTF8)
        sw.Write(TDelKeysHF.Text)
        sw.Flush()
        sw.Close()
        sw.Dispose()
        '==========================================================

    End Function

    ''' <summary>
    ''' Adds a single line, the state of ChListWord item 12.
    ''' </summary>
    Private Function Params13(ByRef params As String)

        If ChListWord.GetItemChecked(12) Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

    End Function

    ''' <summary>
    ''' Adds a single line, the state of ChListWord item 11.
    ''' </summary>
    Private Function Params12(ByRef params As String)

        If ChListWord.GetItemChecked(11) Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

    End Function

    ''' <summary>
    ''' Adds a single line, the state of ChListWord item 10.
    ''' </summary>
    Private Function Params11(ByRef params As String)

        If ChListWord.GetItemChecked(10) Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

    End Function

    ''' <summary>
    ''' Adds a single line, the state of ChListWord item 9.
    ''' </summary>
    Private Function Params10(ByRef params As String)
        If ChListWord.GetItemChecked(9) Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

    End Function

    ''' <summary>
    ''' Adds five 1/0 lines: the item 8 flag, then four checkbox or radio states in a fixed order.
    ''' </summary>
    Private Function Params9(ByRef params As String)
        If ChListWord.GetItemChecked(8) Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        ' Writes 1 only when this radio button is selected. Every other choice in its group gives
        ' 0, so those choices cannot be told apart here.
        If RPropertiesDel.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If


        If ChVoid.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If
        If ChProBack.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If


        If ChFilenameToTitle.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

    End Function

    ''' <summary>
    ''' Adds sixteen lines: the item 7 flag, the font and paragraph flags, the indent flag followed
    ''' by its Tag value, then the blank, space and title flags.
    ''' </summary>
    Private Function Params8(ByRef params As String)
        If ChListWord.GetItemChecked(7) Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If


        If ChFont.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If




        If ChFontSize.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If


        If ChParaBefore.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        If ChParaAfter.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        If ChRowSpace.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        If ChBreakRep.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If
        If ChAlignBoth.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If
        '=================Changed at 20110423=================
        If ChIndent.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If
        ' The Tag is joined with the & operator, so a Tag of Nothing gives an empty line. That
        ' keeps the block at sixteen lines.
        params &= ChIndent.Tag & vbCrLf
        '=====================================================

        If ChDelblank.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        If ChDelSpace.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        '=================Changed at 20111022=================
        If ChToTitle.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        If ChTitleBold.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        If ChToSubTitle.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        If ChSubTitleBold.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If
    End Function

    ''' <summary>
    ''' Adds the item 5 flag, then the path of a file holding the TRndAdds text instead of the text
    ''' itself.
    ''' </summary>
    Private Function Params6(ByRef params As String)
        If ChListWord.GetItemChecked(5) Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If


        ' Writing the list to a file and appending only its path means a multi-line list still
        ' takes one settings line. The file is overwritten each time.
        Dim sw As New IO.StreamWriter(StrDir & "\RndList.txt", False, System.Text.Encoding.UTF8)
        sw.Write(TRndAdds.Text)
        sw.Flush()
        sw.Close()
        sw.Dispose()
        params &= StrDir & "\RndList.txt" & vbCrLf
    End Function

    Private Function Params5(ByRef params As String)
        If ChListWord.GetItemChecked(4) Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        ' The RndAdds value is appended as it stands, on one line after the item 4 flag.
        params &= RndAdds & vbCrLf
    End Function

    Private Function Params4(ByRef params As String)
        If ChListWord.GetItemChecked(3) Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If
    End Function

    ''' <summary>
    ''' Adds the watermark settings: the item 2 flag, a mode code, text, font, angle index, colour
    ''' and the LSYPic text.
    ''' </summary>
    Private Function Params3(ByRef params As String)
        If ChListWord.GetItemChecked(2) Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        ' The mode is a three-way code: 1 when RSYText is selected, 0 when RDelWater is selected,
        ' and 2 for any other choice. With neither of those two selected, the line is "2".
        If RSYText.Checked Then
            params &= 1 & vbCrLf
        ElseIf RDelWater.Checked Then
            params &= 0 & vbCrLf
        Else
            params &= 2 & vbCrLf
        End If

        params &= CmbSY.Text & vbCrLf
        params &= CmbFontnameSY.Text & vbCrLf
        ' This is the index, not the text, and it is -1 when nothing is selected.
        params &= CmbAngle.SelectedIndex & vbCrLf
        ' The colour is stored as R/G/B decimal components, so pure red is written as "255/0/0".
        params &= LColorSY.BackColor.R & "/" & LColorSY.BackColor.G & "/" & LColorSY.BackColor.B & vbCrLf
        params &= LSYPic.Text & vbCrLf
    End Function

    ''' <summary>
    ''' Adds seventeen header/footer lines: the item 1 flag, three mode flags, the header and footer
    ''' text each followed by a position index, the font name, size and style index, four option
    ''' flags, the colour and the page-number flag.
    ''' </summary>
    Private Function Params2(ByRef params As String)
        If ChListWord.GetItemChecked(1) Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        If RHFDel.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If
        If ChHeadOnly.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If
        If ChFooterOnly.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        params &= THeader.Text & vbCrLf
        ' A SelectedIndex of -1 is written when no position is chosen. The same applies to CmbPosF
        ' and CmbFontShape.
        params &= CmbPosH.SelectedIndex & vbCrLf

        params &= TFooter.Text & vbCrLf
        params &= CmbPosF.SelectedIndex & vbCrLf

        params &= CmbFontname.Text & vbCrLf
        params &= NFontsize.Value & vbCrLf
        params &= CmbFontShape.SelectedIndex & vbCrLf
        If ChNoSame.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If


        If ChNoFirst.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        If ChU.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        If ChDel.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If

        ' Uses the same R/G/B layout as the watermark colour, for example "0/0/0" for black.
        params &= LColor.BackColor.R & "/" & LColor.BackColor.G & "/" & LColor.BackColor.B & vbCrLf
        If ChAddPageNum.Checked Then
            params &= 1 & vbCrLf
        Else
            params &= 0 & vbCrLf
        End If


    End Function

    ''' <summary>
    ''' Adds fifteen lines: three zip flags, the item 26 flag with the LDot text, four merge option
    ''' flags, the item 27 flag and five image flags. It also rewrites the mail merge list file.
    ''' </summary>
    Private Function NewAddParams(ByRef Params As String)
        'zip
        If ChZipAfter.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        If ChSingleZip.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        If ChDelZip.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        'Mail
        If ChListWord.GetItemCheckState(26) = CheckState.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        ' The label text is appended verbatim as its own line.
        Params &= LDot.Text & vbCrLf
        '=============================
        If ChFields.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        If ChRepAsImg.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        If ChNameReplace.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        If ChFilenameAdd.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        If ChListWord.GetItemCheckState(27) = CheckState.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        'All steps  use media size
        If ChSrcSize.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        If ChSmallSize.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        If ChToGray.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        If ChToWhiteBlack.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        If ChKeepExif.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        '==================================
        '***************************Params******************
        Dim maillist As New IO.StreamWriter(StrDir & "\MailMergeList.txt", False, System.Text.Encoding.UTF8)
        ' With AutoFlush on, each Write reaches the file at once, before Close runs.
        maillist.AutoFlush = True
        maillist.Write(TMergeList.Text)
        maillist.Write("vbCrLf")
        maillist.Write(TMergeRecords.Text)
        maillist.Write("vbCrLf")
        maillist.Close()
        maillist.Dispose()
        '********************************
    End Function
    ''' <summary>
    ''' Starts the settings text: it writes or removes the input folder list, then sets params to
    ''' eleven 1/0 lines. Because the first line is assigned rather than appended, this method must
    ''' run before any ParamsN or NewAddParams call, or their lines would be discarded.
    ''' </summary>
    Private Function CommomParams(ByRef Params As String)
        ' With folders listed, each item goes on its own line of InDirList.txt. With an empty
        ' list, the old file is removed so that no stale folder list remains.
        If CmbInDir.Items.Count <> 0 Then
            Dim sw As New IO.StreamWriter(StrDir & "\InDirList.txt", False, System.Text.Encoding.UTF8)
            sw.AutoFlush = True
            For i As Long = 0 To CmbInDir.Items.Count - 1
                sw.WriteLine(CmbInDir.Items(i))
            Next
            sw.Flush()
            sw.Close()
            sw.Dispose()
        Else
            ' From here to the end of the method, any runtime error is skipped. Deleting a file
            ' that does not exist therefore raises nothing.
            On Error Resume Next
            Kill(StrDir & "\InDirList.txt")
        End If
        If ChBat.Checked Then
            ' The = here replaces whatever params held before, so every call begins a fresh
            ' settings text.
            Params = 1 & vbCrLf
        Else
            Params = 0 & vbCrLf
        End If

        If ChSub.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        If ChOverWR.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        If ChDelOri.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        If ChToBin.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        If ChKeepDir.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        If ChReadAndDo.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        If ChResume.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        If ChShutDown.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        If ChOmitFiles.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
        ' ChStep supplies the last of the eleven common lines.
        If ChStep.Checked Then
            Params &= 1 & vbCrLf
        Else
            Params &= 0 & vbCrLf
        End If
    End Function

End Class
