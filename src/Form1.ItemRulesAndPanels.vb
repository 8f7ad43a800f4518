Imports Word = Microsoft.Office.Interop.Word
Imports System.IO.File
Imports Aspose.Words
Imports Aspose.Words.Tables
Imports Aspose.Words.Saving
Imports Aspose.Words.Drawing
Imports Aspose.Words.Fonts
Imports Aspose.Words.Replacing


Imports System.Text

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keeps the checked-list options consistent whenever the selection moves, and applies its
    ''' rules in a fixed order. First, item 19 enables the file-name options. Then an item that
    ''' RegWordList does not allow is unticked. Then the pairwise exclusions between items 3 and 19
    ''' apply, and finally the exclusive items 26, 27 and 22. Every rule reads CH, which is the
    ''' checked state of the selected item at entry, so later rules still see that value even after
    ''' an earlier rule has unticked the item.
    ''' </summary>
    Private Sub ChListWord_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChListWord.SelectedValueChanged
        Dim CH As Boolean = ChListWord.GetItemChecked(ChListWord.SelectedIndex)
        ' Item 19 (delete document properties) clears both name options and lets them be edited
        ' only while the item is ticked.
        If ChListWord.SelectedIndex = 19 Then
            ChNameReplace.Checked = False
            ChFilenameAdd.Checked = False
            ChNameReplace.Enabled = CH
            ChFilenameAdd.Enabled = CH
        End If
        ' Pending window messages are processed here so the list and the dependent controls
        ' repaint before the next rule changes more items.
        Application.DoEvents()
        ' Ticking item 26 while ChToHyper is off unticks every other item in the list, as the merge
        ' ignores all other operations; item 26 itself is left as the user set it.
        If ChListWord.SelectedIndex = 26 And CH And Not ChToHyper.Checked Then
            For I As Integer = 0 To ChListWord.Items.Count - 1
                If I <> 26 Then
                    ChListWord.SetItemCheckState(I, CheckState.Unchecked)
                End If
            Next
        End If
        ' RegWordList is indexed by list position, and a false entry means the item may not stay
        ' ticked. Unticking it here means a saved setting cannot leave an unsupported item
        ' selected.
        If CH And Not RegWordList(ChListWord.SelectedIndex) Then
            ChListWord.SetItemChecked(ChListWord.SelectedIndex, False)  '防止重新打开时受默认设置未选定的影响，选中奇怪的未支持项目
            Beep()
        ElseIf CH And ChListWord.SelectedIndex = 19 Then '删除文档属性
            ' This test is always true because the ElseIf above already requires CH. The
            ' description text is selected in full so that typing replaces it.
            If CH Then
                TDelName.Focus()
                TDelName.SelectionStart = 0
                TDelName.SelectionLength = TDelName.Text.Length
            End If
            TDelName.Enabled = CH
        ElseIf CH And ChListWord.SelectedIndex = 11 Then
            ChDelblank.Checked = False
        End If
        Application.DoEvents()
        ' With the first file type chosen in CmbType, ticking item 0 or item 24 forces "zip after"
        ' off. The test reads the current tick states, not CH, so it runs whichever item is
        ' selected.
        If CmbType.SelectedIndex = 0 And (ChListWord.GetItemCheckState(24) = CheckState.Checked Or ChListWord.GetItemCheckState(0) = CheckState.Checked) Then
            ChZipAfter.Checked = False
            Beep()
        End If


        ' Items 19 and 3 exclude each other: ticking either one unticks the other. This block runs
        ' after the one above, so it decides the final enabled and checked state of the name
        ' options and of TDelName.
        If ChListWord.SelectedIndex = 19 Then '删除文档属性
            If CH Then
                ChListWord.SetItemCheckState(3, CheckState.Unchecked)
            End If
            TDelName.Enabled = CH
            ChNameAdd.Enabled = CH
            ChNameReplace.Enabled = CH
            ChNameAdd.Checked = False
            ChNameReplace.Checked = False
        ElseIf ChListWord.SelectedIndex = 3 Then
            If CH Then
                ChListWord.SetItemCheckState(19, CheckState.Unchecked)
            End If
        End If


        ' Item 27 is exclusive: once it is ticked, every other item is cleared.
        If ChListWord.SelectedIndex = 27 And ChListWord.GetItemCheckState(27) = CheckState.Checked Then '清除所有语法和拼写错误
            For I As Integer = 0 To ChListWord.Items.Count - 1
                If I <> 27 Then
                    ChListWord.SetItemCheckState(I, CheckState.Unchecked)
                End If
            Next
            Beep()
        ElseIf ChListWord.SelectedIndex = 22 And ChListWord.GetItemCheckState(27) = CheckState.Checked Then '清除拼写和语法错误
            For I As Integer = 0 To ChListWord.Items.Count - 1
                If I <> 22 Then
                    ChListWord.SetItemCheckState(I, CheckState.Unchecked)
                End If
            Next
            Beep()
        End If

    End Sub
    ''' <summary>
    ''' This handler sets G2 and clears ChHeadOnly without reading RHFDel.Checked, so it runs both
    ''' when the button becomes checked and when it becomes unchecked.
    ''' </summary>
    Private Sub RHFDel_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RHFDel.CheckedChanged
        ChHeadOnly.Checked = False
        G2.Enabled = False
    End Sub

    Private Sub RHFAddMod_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RHFAddMod.CheckedChanged
        ChHeadOnly.Checked = False
        G2.Enabled = True
    End Sub

    ''' <summary>
    ''' The label takes the colour picked; a cancelled dialog leaves it as it was, not the colour the
    ''' shared CD dialog last held.
    ''' </summary>
    Private Sub LColor_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LColor.DoubleClick
        If CD.ShowDialog() <> DialogResult.OK Then Exit Sub
        LColor.BackColor = CD.Color
    End Sub

    ''' <summary>
    ''' ChMoveFileInclude and ChMoveFileExclude behave like a pair where at most one can be ticked.
    ''' The pattern text box stays usable while either one is ticked, and it gets focus so the user
    ''' can type straight away.
    ''' </summary>
    Private Sub ChMoveFileInclude_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChMoveFileInclude.CheckedChanged
        If ChMoveFileInclude.Checked Then
            ChMoveFileExclude.Checked = False
        End If
        TFilenameMove.Enabled = (ChMoveFileInclude.Checked Or ChMoveFileExclude.Checked)
        If TFilenameMove.Enabled Then
            TFilenameMove.Select()
        End If
    End Sub

    Private Sub ChMoveFileExclude_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChMoveFileExclude.CheckedChanged
        If ChMoveFileExclude.Checked Then
            ChMoveFileInclude.Checked = False
        End If
        TFilenameMove.Enabled = (ChMoveFileInclude.Checked Or ChMoveFileExclude.Checked)
        If TFilenameMove.Enabled Then
            TFilenameMove.Select()
        End If
    End Sub

    ''' <summary>
    ''' This is the same one-of-two rule as the file-name pair above, applied to the content include
    ''' and exclude options and their shared text box.
    ''' </summary>
    Private Sub ChMoveFileContenInclude_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChMoveFileContenInclude.CheckedChanged
        If ChMoveFileContenInclude.Checked Then
            ChMoveFileContenIExclude.Checked = False
        End If
        TFileContentMove.Enabled = (ChMoveFileContenInclude.Checked Or ChMoveFileContenIExclude.Checked)
        If TFileContentMove.Enabled Then
            TFileContentMove.Select()
        End If
    End Sub

    Private Sub ChMoveFileContenIExclude_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChMoveFileContenIExclude.CheckedChanged
        If ChMoveFileContenIExclude.Checked Then
            ChMoveFileContenInclude.Checked = False
        End If
        TFileContentMove.Enabled = (ChMoveFileContenInclude.Checked Or ChMoveFileContenIExclude.Checked)
        If TFileContentMove.Enabled Then
            TFileContentMove.Select()
        End If
    End Sub

    Private Sub ChMoveFilenameLess_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChMoveFilenameLess.CheckedChanged
        NFNamaLess.Enabled = ChMoveFilenameLess.Checked
    End Sub

    Private Sub ChFilenameChLess_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChFilenameChLess.CheckedChanged
        NFilenameChLess.Enabled = ChFilenameChLess.Checked
    End Sub

    Private Sub ChMoveFileWordCountLess_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChMoveFileWordCountLess.CheckedChanged
        NFContenLess.Enabled = ChMoveFileWordCountLess.Checked
    End Sub

    ''' <summary>
    ''' Moving a file needs a destination, so the recycle-bin option is turned off and the
    ''' destination label is enabled. If Dir cannot find the label's path as a directory, the folder
    ''' picker opens straight away. The picker is guarded by RFileMove.Checked so that it only opens
    ''' when this button is the one being checked.
    ''' </summary>
    Private Sub RFileMove_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RFileMove.CheckedChanged
        ChDelToBin.Enabled = False
        ChDelToBin.Checked = False
        LMoveDir.Enabled = True
        If Dir(LMoveDir.Text, vbDirectory) = "" And RFileMove.Checked Then
            LMoveDir_DoubleClick(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Copying follows the same rules as moving. The folder picker opens only when RFileCopy is the
    ''' button being checked and Dir cannot find the current destination.
    ''' </summary>
    Private Sub RFileCopy_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RFileCopy.CheckedChanged
        ChDelToBin.Enabled = False
        ChDelToBin.Checked = False
        LMoveDir.Enabled = True
        If Dir(LMoveDir.Text, vbDirectory) = "" And RFileCopy.Checked Then
            LMoveDir_DoubleClick(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Deleting needs no destination, so the directory label is disabled and only the recycle-bin
    ''' choice stays available.
    ''' </summary>
    Private Sub RFileDelete_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RFileDelete.CheckedChanged
        ChDelToBin.Checked = False
        ChDelToBin.Enabled = True
        LMoveDir.Enabled = False
    End Sub

    ''' <summary>
    ''' Asks for the move or copy target folder and stores it in both LMoveDir.Text and the shared
    ''' OutMoveCopyPath field. The move and copy handlers also call this method when the stored path
    ''' is missing.
    ''' </summary>
    Private Sub LMoveDir_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LMoveDir.DoubleClick
        FD.ShowNewFolderButton = True
        FD.Description = "指定复制/移动文件的输出目录"
        ' In delete mode no folder is asked for. After Cancel the label keeps its folder, not the
        ' SelectedPath that the shared FD already held.
        If Not RFileDelete.Checked Then
            On Error Resume Next
            If FD.ShowDialog() <> DialogResult.OK Then Exit Sub '浏览文件写指被移动或复制的文件的目标文件放置目录
            If FD.SelectedPath <> "" Then
                LMoveDir.Text = FD.SelectedPath
                OutMoveCopyPath = LMoveDir.Text
            End If
        End If

    End Sub

    Private Sub LColorSY_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LColorSY.DoubleClick
        If CD.ShowDialog() <> DialogResult.OK Then Exit Sub
        LColorSY.BackColor = CD.Color
    End Sub

    ''' <summary>
    ''' A text watermark uses the text, font, angle and colour controls. The image label is disabled
    ''' because only one kind of watermark applies at a time.
    ''' </summary>
    Private Sub RSYText_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RSYText.CheckedChanged
        CmbSY.Enabled = True
        CmbFontnameSY.Enabled = True
        CmbAngle.Enabled = True
        LColorSY.Enabled = True
        LSYPic.Enabled = False
    End Sub

    ''' <summary>
    ''' Switching to an image watermark opens the file picker at once when Dir cannot find the file
    ''' named in the label.
    ''' </summary>
    Private Sub RImgWater_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RImgWater.CheckedChanged
        CmbSY.Enabled = False
        CmbFontnameSY.Enabled = False
        CmbAngle.Enabled = False
        LColorSY.Enabled = False
        LSYPic.Enabled = True
        If RImgWater.Checked And Dir(LSYPic.Text) = "" Then
            LSYPic_DoubleClick(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' FO is one shared open-file dialog, so its filter, title and multiselect flag are set again
    ''' on every call. FileName is cleared first so that after Cancel the test below fails and the
    ''' label keeps its old path.
    ''' </summary>
    Private Sub LSYPic_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LSYPic.DoubleClick
        FO.Filter = "图片|*.bmp;*.jpg;*.jpeg;*.png;*.gif;*.tif;*.tiff"
        FO.Multiselect = False
        FO.Title = "添加图片文件"
        FO.FileName = ""
        On Error Resume Next
        FO.ShowDialog()
        If (Not Dir(FO.FileName) = "") And Not FO.FileName = "" Then
            LSYPic.Text = FO.FileName
        End If

    End Sub

    ''' <summary>
    ''' Keeps at most 30 characters of the watermark text, then trims it. If nothing is left, a
    ''' fixed default word is used, so the watermark text is never empty.
    ''' </summary>
    Private Sub CmbSY_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbSY.Validated
        CmbSY.Text = Strings.Left(CmbSY.Text, 30).Trim()
        If CmbSY.Text = "" Then
            CmbSY.Text = "机密"
        End If

    End Sub

    ''' <summary>
    ''' Removing watermarks needs no text or picture settings, so every watermark input is disabled.
    ''' </summary>
    Private Sub RDelWater_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RDelWater.CheckedChanged
        CmbSY.Enabled = False
        CmbFontnameSY.Enabled = False
        CmbAngle.Enabled = False
        LColorSY.Enabled = False
        LSYPic.Enabled = False
    End Sub

    ''' <summary>
    ''' The font name is cut to 50 characters and trimmed. If it ends up empty, a fixed default font
    ''' name is put back.
    ''' </summary>
    Private Sub CmbFontnameSY_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbFontnameSY.Validated
        CmbFontnameSY.Text = Strings.Left(CmbFontnameSY.Text, 50).Trim()
        If CmbFontnameSY.Text = "" Then
            CmbFontnameSY.Text = "微软雅黑"
        End If

    End Sub

    ''' <summary>
    ''' When the hidden-text lines come from a file, the manual text box is disabled. If Dir cannot
    ''' find the current file, the picker opens immediately.
    ''' </summary>
    Private Sub ChRndFrom_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChRndFrom.CheckedChanged
        LRndFrom.Enabled = ChRndFrom.Checked
        If ChRndFrom.Checked And Dir(LRndFrom.Text) = "" Then
            LRndFrom_DoubleClick(sender, e)
        End If
        TRndAdds.Enabled = Not ChRndFrom.Checked
    End Sub
    ''' <summary>
    ''' Loads the hidden-text lines from a UTF-8 text file into Hides, counts them in HideN, and
    ''' copies them into TRndAdds.
    ''' </summary>
    Private Sub LRndFrom_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LRndFrom.DoubleClick
        Dim Ms As String = ""
        FO.Filter = "文本文件|*.txt"
        FO.Multiselect = False
        FO.Title = "添加文本文件"
        FO.FileName = ""
        On Error Resume Next
        FO.ShowDialog()
        If (Not Dir(FO.FileName) = "") And Not FO.FileName = "" Then
            LRndFrom.Text = FO.FileName
            Dim S As System.IO.StreamReader
            S = New System.IO.StreamReader(LRndFrom.Text, System.Text.Encoding.UTF8)
            Dim L As String
            ' The loop body always runs at least once. For an empty file ReadLine returns Nothing
            ' and Trim turns it into "", so Ms stays empty. Blank and whitespace-only lines are
            ' skipped, and HideN counts the kept lines from zero.
            HideN = 0
            Do
                On Error Resume Next
                L = S.ReadLine()
                L = Trim(L)
                If Not L = "" Then
                    Ms = Ms & L & vbCrLf
                    HideN += 1
                End If
            Loop Until S.EndOfStream
            S.Close()
            S.Dispose()
            Hides = Split(Ms, vbCrLf)
            ' If no usable line was read, ChRndFrom is unticked. This raises its CheckedChanged
            ' handler again, which disables the file label and re-enables manual entry.
            If Not Ms = "" Then
                TRndAdds.Text = Ms
            Else
                ChRndFrom.Checked = False
            End If
        Else
            ' After Cancel or an unreadable choice, Hides is rebuilt from the text box and HideN
            ' is set to its upper bound.
            Hides = Split(TRndAdds.Text, vbCrLf)
            HideN = UBound(Hides)
        End If


    End Sub

    ''' <summary>
    ''' The text box is never left empty; a prompt sentence is put in its place. Hides and HideN are
    ''' then rebuilt, and HideN is UBound, one less than the element count. For example, three lines
    ''' give three elements and HideN 2.
    ''' </summary>
    Private Sub TRndAdds_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TRndAdds.Validated
        If TRndAdds.Text = "" Then
            TRndAdds.Text = "必须指定至少一行待添加的隐藏文字的内容"
        End If
        Hides = Split(TRndAdds.Text, vbCrLf)
        HideN = UBound(Hides)
    End Sub

    ''' <summary>
    ''' This option can only stay ticked when VIPVld is true. Otherwise it unticks itself and beeps.
    ''' When it is ticked, it excludes ChProBack.
    ''' </summary>
    Private Sub ChVoid_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChVoid.CheckedChanged
        If ChVoid.Checked And Not VIPVld Then
            ChVoid.Checked = False
            Beep()
        End If
        If ChVoid.Checked Then
            ChProBack.Checked = False
        End If
    End Sub

    Private Sub RPropertiesDel_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RPropertiesDel.CheckedChanged
        GrpPoperties.Enabled = False
    End Sub

    Private Sub RpropertiesSet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RpropertiesSet.CheckedChanged
        GrpPoperties.Enabled = True
    End Sub


    ''' <summary>
    ''' Asks for confirmation, with Cancel as the default button. MsgBox returns 1 only for OK, and
    ''' only then does Shell open the download address through explorer.exe.
    ''' </summary>
    Private Sub LBBX_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBBX.DoubleClick
        Dim H As Integer = MsgBox("确定下载文件名批量更名专用工具《百宝箱V10.0》?", MsgBoxStyle.Information + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "消息")
        If H = MsgBoxResult.Ok Then
            Shell("explorer.exe http://downloads.example/downs/FileRenameFull_Setup.rar", AppWinStyle.NormalFocus)
        End If

    End Sub
    ''' <summary>
    ''' Shows the notice once and then disables the label so it cannot be triggered again.
    ''' </summary>
    Private Sub LUpdate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LUpdate.DoubleClick
        MsgBox("演示版不具备自动更新升级功能！请注册之后，向作者QQ10000000/10000001索取注册正式版！", MsgBoxStyle.Critical, "消息")
        LUpdate.Enabled = False
    End Sub
    Private Sub ChDelFontsizeLess_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChDelFontsizeLess.CheckedChanged
        NFontsizeLess.Enabled = ChDelFontsizeLess.Checked
    End Sub

    Private Sub ChDelAllPics_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChDelAllPics.CheckedChanged
        CmbPicSize.Enabled = ChDelAllPics.Checked
    End Sub

    ''' <summary>
    ''' Only digits, a lowercase "x" and Backspace (character 8) are accepted. Any other key is
    ''' swallowed by setting Handled and zeroing KeyChar. This keeps the text in a "width x height"
    ''' form for the parsers below.
    ''' </summary>
    Private Sub CmbPicSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbPicSize.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "x" Or e.KeyChar = ControlChars.Back Then
        Else
            e.Handled = True
            e.KeyChar = ControlChars.NullChar
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Normalises the text to "W x H" numbers. An "x" is appended first so the split always yields
    ''' at least two parts. For example, "300" becomes "300x", which splits into "300", "" and "";
    ''' Val("") is 0, so the text becomes "300x0". "640x480" stays unchanged.
    ''' </summary>
    Private Sub CmbPicSize_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CmbPicSize.Validating
        Dim SB() As String = (CmbPicSize.Text & "x").Split("x"c)
        On Error Resume Next
        SB(0) = Math.Abs(Val(SB(0)))
        On Error Resume Next
        SB(1) = Math.Abs(Val(SB(1)))
        CmbPicSize.Text = Val(SB(0)) & "x" & Val(SB(1))
    End Sub

    ''' <summary>
    ''' Stores the chosen or typed size in DelW and DelH, using the same split-and-Val parsing as the
    ''' Validating handler. "0x0" replaces both values with 9999999.
    ''' </summary>
    Private Sub CmbPicSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPicSize.SelectedIndexChanged, CmbPicSize.TextChanged
        Dim SB() As String = (CmbPicSize.Text & "x").Split("x"c)
        SB(0) = Math.Abs(Val(SB(0)))
        SB(1) = Math.Abs(Val(SB(1)))
        DelW = SB(0)
        DelH = SB(1)
        If DelW = 0 And DelH = 0 Then
            DelW = 9999999
            DelH = 9999999
        End If
    End Sub

    ''' <summary>
    ''' The page-number rules are shown only the first time the box is ticked. After that, Tag holds
    ''' "1" and the message is skipped. Every change also clears ChDelNoAsc, and the page box text
    ''' is selected ready to be overwritten.
    ''' </summary>
    Private Sub CDelPages_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CDelPages.CheckedChanged
        On Error Resume Next
        If CDelPages.Checked And CDelPages.Tag = "" Then
            CDelPages.Tag = "1"
            MsgBox("0代表最后一页；必须按递增顺序指定，否则可能出错！" + vbNewLine +
                   "假设文档总页数为32页，单独的一组仅一组类似0-5这样的，" + vbNewLine +
                    "代表删除倒数第1页到第5页，即删除第28-32页；" + vbNewLine +
                    "否则会自动调整，则0-5会自动调整为32-5，" + vbNewLine +
                    "故在指定时必须指定为5-0，自动调整为5-32才正确。",
                    MsgBoxStyle.Information, "消息")
        End If
        TDelPages.Enabled = CDelPages.Checked
        ChDelNoAsc.Enabled = CDelPages.Checked
        ChDelNoAsc.Checked = False
        If TDelPages.Enabled Then
            TDelPages.SelectAll()
        End If
    End Sub

    Private Sub ChDelAfter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChDelAfter.CheckedChanged
        TDelAfter.Enabled = ChDelAfter.Checked
        If TDelAfter.Enabled Then
            TDelAfter.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Page lists may contain only digits, commas, hyphens and Backspace, so "1,3-5,0" is valid
    ''' input.
    ''' </summary>
    Private Sub TDelPages_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TDelPages.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "," Or e.KeyChar = "-" Or e.KeyChar = ControlChars.Back Then
        Else
            e.Handled = True
            e.KeyChar = ControlChars.NullChar
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Cleans up a page list, for example "1,,3--5-," becomes "1,3-5". The loop keeps collapsing
    ''' doubled or mixed separators until the length stops changing. One leading separator and one
    ''' trailing separator are then cut off.
    ''' </summary>
    Private Sub TDelPages_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TDelPages.Validating
        Dim Len As Integer
        Dim S As String = TDelPages.Text.Trim()
        S = Strings.Replace(S, " ", "") '不允许输入空格
        Do
            Len = Strings.Len(S)
            S = Strings.Replace(S, ",,", ",")
            S = Strings.Replace(S, "--", "-")
            S = Strings.Replace(S, ",-", ",")
            S = Strings.Replace(S, "-,", ",")
        Loop Until Len = Strings.Len(S) '防止目标字符串有多个连续的- -
        If Strings.Left(S, 1) = "," Or Strings.Left(S, 1) = "-" Then
            S = Mid$(S, 2)
        End If
        If Strings.Right(S, 1) = "," Or Strings.Right(S, 1) = "-" Then
            S = Strings.Left(S, Strings.Len(S) - 1)
        End If
        ' Only the first range is checked. The number after the first hyphen is read with Val and
        ' wrapped as "-K-". If that pattern appears, one number is being used as both the end and
        ' the start of a range. For example, "2-5-8" gives "-5-", is rejected, and focus stays in
        ' the box.
        Dim L As Long = InStr(S, "-")
        If Not L = 0 Then
            Dim K$ = Val(Mid$(S, L + 1))
            K = "-" & K & "-"
            If Not InStr(S, K) = 0 Then
                MsgBox("非法页码序号指定！不允许出现类似：" & K & "的样式出现！请检查修正！", MsgBoxStyle.Critical, "消息")
                e.Cancel = True
            End If
        End If
        On Error Resume Next
        ' An empty result is stored as "0".
        If S.Trim = "" Then S = 0 '防止乱指定页码范围，造成无法处理
        TDelPages.Text = S

    End Sub

    Private Sub ChDelKeys_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChDelKeys.CheckedChanged
        TDelKeys.Enabled = ChDelKeys.Checked
        ChTextBox.Enabled = ChDelKeys.Checked
        ChTextBox.Checked = False
        If TDelKeys.Enabled Then
            TDelKeys.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' The key text counts as empty when it holds only line breaks. In that case the delete-keys
    ''' option is unticked. The cleaned string is used only for this test; the text box keeps its
    ''' line breaks.
    ''' </summary>
    Private Sub TDelKeys_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TDelKeys.Validating
        Dim S As String = TDelKeys.Text
        S = Strings.Replace(S, vbCrLf, "")
        If S = "" Then
            ChDelKeys.Checked = False
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' The header/footer keyword box is shared by the header and footer delete options, so it stays
    ''' enabled while either one is ticked.
    ''' </summary>
    Private Sub ChHeadDel_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChHeadDel.CheckedChanged
        TDelKeysHF.Enabled = ChHeadDel.Checked Or ChFootDel.Checked
        If TDelKeysHF.Enabled Then
            TDelKeysHF.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' This is the same VIPVld gate as ChVoid: without it, the option unticks itself and beeps.
    ''' </summary>
    Private Sub ChHighSpeed_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChHighSpeed.CheckedChanged
        If ChHighSpeed.Checked And Not VIPVld Then
            ChHighSpeed.Checked = False
            Beep()
        End If
    End Sub
    ''' <summary>
    ''' ChReplace, ChRepHeader and ChRepFooter must never all be off. If the last one is cleared,
    ''' ChReplace is forced back on, which raises this handler again. ChRepBox is reset on every
    ''' change and is available only with body replacement.
    ''' </summary>
    Private Sub ChReplace_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChReplace.CheckedChanged
        If Not ChReplace.Checked And Not ChRepHeader.Checked And Not ChRepFooter.Checked Then
            ChReplace.Checked = True
            Beep()
        End If
        ChRepBox.Checked = False
        ChRepBox.Enabled = ChReplace.Checked
        TLookRepBody.Enabled = ChReplace.Checked
        TForRepBody.Enabled = ChReplace.Checked
        If ChReplace.Checked Then
            TLookRepBody.Select()
        End If
    End Sub

    ''' <summary>
    ''' Header and footer replacement share one pair of find and replace boxes. The boxes stay
    ''' enabled while either option is ticked, and the same at-least-one rule applies here.
    ''' </summary>
    Private Sub ChRepHeader_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChRepHeader.CheckedChanged
        If Not ChReplace.Checked And Not ChRepHeader.Checked And Not ChRepFooter.Checked Then
            ChReplace.Checked = True
            Beep()
        End If
        TLookRepHF.Enabled = ChRepHeader.Checked Or ChRepFooter.Checked
        TForRepHF.Enabled = ChRepHeader.Checked Or ChRepFooter.Checked
        If TLookRepHF.Enabled Then
            TLookRepHF.Select()
        End If
    End Sub

    ''' <summary>
    ''' Uses the shared FO dialog limited to .doc and .docx files. The label changes only when a
    ''' file that Dir can find was chosen.
    ''' </summary>
    Private Sub LDocRear_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LDocRear.DoubleClick
        FO.Title = "指定插入文档末尾的新文档"
        FO.Filter = "Word文档|*.doc;*.docx"
        FO.FileName = ""
        FO.Multiselect = False
        FO.FileName = ""
        On Error Resume Next
        FO.ShowDialog() '选择带插入文档时的文件名
        If (Not Dir(FO.FileName) = "") And Not FO.FileName = "" Then
            LDocRear.Text = FO.FileName
        End If

    End Sub

    Private Sub LDocHead_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LDocHead.DoubleClick
        FO.Title = "指定插入文档首的新文档"
        FO.Filter = "Word文档|*.doc;*.docx"
        FO.FileName = ""
        FO.Multiselect = False
        FO.FileName = ""
        On Error Resume Next
        FO.ShowDialog() '选择带插入文档时的文件名
        If (Not Dir(FO.FileName) = "") And Not FO.FileName = "" Then
            LDocHead.Text = FO.FileName
        End If

    End Sub

    ''' <summary>
    ''' ChInsertMid depends on head insertion, so it is reset and enabled together with it. If the
    ''' head document cannot be found, the picker opens at once.
    ''' </summary>
    Private Sub ChInsertHead_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChInsertHead.CheckedChanged
        LDocHead.Enabled = ChInsertHead.Checked
        ChInsertMid.Enabled = ChInsertHead.Checked
        ChInsertMid.Checked = False
        If LDocHead.Enabled And Dir(LDocHead.Text) = "" Then
            LDocHead_DoubleClick(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Head and rear insertion cannot both be off. Clearing the rear option while head is off ticks
    ''' it again and beeps.
    ''' </summary>
    Private Sub ChInsertRear_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChInsertRear.CheckedChanged
        LDocRear.Enabled = ChInsertRear.Checked
        If Not ChInsertHead.Checked And Not ChInsertRear.Checked Then
            ChInsertRear.Checked = True
            Beep()
        End If
        If LDocRear.Enabled And Dir(LDocRear.Text) = "" Then
            LDocRear_DoubleClick(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Page setup and style setting form another at-least-one pair. The page group follows the
    ''' final state of ChPageSetup after any forced re-tick.
    ''' </summary>
    Private Sub ChPageSetup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChPageSetup.CheckedChanged
        If Not ChPageSetup.Checked And Not ChStyleSet.Checked Then
            ChPageSetup.Checked = True
            Beep()
        End If
        GrpPage.Enabled = ChPageSetup.Checked
    End Sub

    Private Sub ChFont_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChFont.CheckedChanged
        CmbFont.Enabled = ChFont.Checked
    End Sub

    Private Sub ChFontSize_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChFontSize.CheckedChanged
        TFontSize.Enabled = ChFontSize.Checked
    End Sub

    Private Sub ChRepFooter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChRepFooter.CheckedChanged
        If Not ChReplace.Checked And Not ChRepHeader.Checked And Not ChRepFooter.Checked Then
            ChReplace.Checked = True
            Beep()
        End If
        TLookRepHF.Enabled = ChRepHeader.Checked Or ChRepFooter.Checked
        TForRepHF.Enabled = ChRepHeader.Checked Or ChRepFooter.Checked
        If TLookRepHF.Enabled Then
            TLookRepHF.Select()
        End If
    End Sub

    Private Sub ChHighInsert_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChHighInsert.CheckedChanged
        If ChHighInsert.Checked And Not VIPVld Then
            ChHighInsert.Checked = False
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' A value below Minimum or above Maximum is replaced by 6, not clamped to the nearest limit.
    ''' For example, 200 with a maximum of 72 becomes 6.
    ''' </summary>
    Private Sub NFontsizeLess_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles NFontsizeLess.Validating
        Dim V As Double = Val(NFontsizeLess.Value)
        If V < NFontsizeLess.Minimum Then
            V = 6
        End If
        If V > NFontsizeLess.Maximum Then
            V = 6
        End If
        NFontsizeLess.Value = V
    End Sub

    ''' <summary>
    ''' This is the partner of ChPageSetup_CheckedChanged. Clearing styles while page setup is off
    ''' re-ticks page setup, not styles.
    ''' </summary>
    Private Sub ChStyleSet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChStyleSet.CheckedChanged
        GrpStyle.Enabled = ChStyleSet.Checked
        If Not ChPageSetup.Checked And Not ChStyleSet.Checked Then
            ChPageSetup.Checked = True
            Beep()
        End If
    End Sub


End Class
