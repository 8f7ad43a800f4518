Imports Aspose.Words
Imports Aspose.Words.Bookmarks
Imports Aspose.Words.Drawing
Imports Aspose.Words.Fields
Imports Aspose.Words.Properties
Imports Aspose.Words.Replacing
Imports System.IO
Imports System.Threading.Thread
Imports System.diagnostics
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports System.Text
Imports Microsoft.Win32
Imports System.Text.RegularExpressions

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs one file through a fallback path and returns the result through Doc and Builder. If
    ''' IsLowHandleMode is set, it hands the file to WordLowSpeedHandle and exits. Otherwise it
    ''' starts the DCDocBackDo helper and waits for it, then loads OutFile and strips WordArt from
    ''' every header and footer. NeedTip makes the mode prompt appear only on the first call. The
    ''' Boolean result is never assigned, so callers always get False.
    ''' </summary>
    Private Function BackDocHandle(ByVal sFile As String, ByVal OutFile As String, ByVal CmdLine As String, ByRef Doc As Document, ByRef Builder As DocumentBuilder) As Boolean
        Dim sIni As String, Answer As MsgBoxResult
        ' Once low-speed mode is chosen, every later call skips both the prompt and the helper.
        If IsLowHandleMode = False Then GoTo Label1
Label0:
        WordLowSpeedHandle(sFile, OutFile, Doc, Builder)
        Exit Function
Label1:
        If NeedTip = False Then
            NeedTip = True
            ' With Word installed, Yes picks low speed. No picks high speed only when VIPVld is
            ' true, so a No without VIPVld also falls back to low speed.
            If WordInstall Then
                Answer = MsgBox("你选择的功能需要启用备用处理模式！" & vbCrLf & "是——启用低速备用处理模式(本机必须安装Office Word" & vbCrLf & "否——启用高速备用处理模式(VIP版享有，强制开启删除页眉页脚水印功能！)", vbInformation + vbYesNo, "消息")
                If Answer = vbYes Or (VIPVld = False And Answer = vbNo) Then
                    IsLowHandleMode = True
                    GoTo Label0
                Else
                    BakHighSpeed = True
                End If
            Else
                ' The Yes/No answer is ignored here. Without Word, high-speed mode is forced with
                ' header and footer removal switched on, and ChForce is ticked to show it.
                MsgBox("你选择的功能需要启用备用处理模式，将强制开启删除页眉页脚水印功能！)", vbInformation + vbYesNo, "消息")
                ChForce.Checked = True
                ForceDelHF = True
                BakHighSpeed = False
            End If
        End If


        Dim swr As StreamWriter, Lc As Long, MyProcess As Process, MyProcesss() As Process, sl As String
        ' The helper is launched on the first run (BackHasRun False) and again on every call while
        ' ChReadAndDo or ChListWord item 27 is checked. Otherwise the file left by an earlier run
        ' is simply reloaded.
        If BackHasRun = False Or ChReadAndDo.Checked Or ChListWord.GetItemCheckState(27) = CheckState.Checked Then
            If BackHasRun = False Then
                ' BackDo is cleared before launching so a stale "ok" from a previous run cannot
                ' end the wait loop below at once.
                SaveSetting("DCDocBatDo", "Default", "BackDo", "")
                ' On Error Resume Next stays in force for the rest of the procedure. A directory
                ' or copy that already exists is therefore skipped without stopping the run.
                On Error Resume Next
                Directory.CreateDirectory(StrDir & "\BackHandle\")
                On Error Resume Next
                File.Copy(StrDir & "\Words.dll", StrDir & "\BackHandle\Aspose.Words.dll")
                On Error Resume Next
                File.Copy(StrDir & "\DCDocBackDo.dll", StrDir & "\BackHandle\DCDocBackDo.exe")
                ' The file list is written once per session as UTF-8, one entry per line in
                ' ListBox1 order. Later launches reuse this same List.txt.
                swr = New StreamWriter(StrDir & "\BackHandle\List.txt", False, Encoding.UTF8)
                swr.AutoFlush = False
                For Lc = 0 To ListBox1.Items.Count - 1
                    swr.WriteLine(ListBox1.Items(Lc))
                    LSt.Text = "状态：备用高速方式预处理文件列表准备中..." & Lc + 1 & "/" & ListBox1.Items.Count
                    ' DoEvents lets the status label repaint while a long list is written.
                    Application.DoEvents()
                Next
                swr.Flush()
                swr.Close()
                swr.Dispose()
            End If
            ' The helper gets a single tab-separated argument string: list path, item count, then
            ' CmdLine. It starts with BackHandle as its working directory and with show command 0,
            ' which hides its window.
            ShellExecute(0, "open", "DCDocBackDo.exe", StrDir & "\BackHandle\List.txt" & vbTab & ListBox1.Items.Count & vbTab & CmdLine, StrDir & "\BackHandle", 0)
            BackHasRun = True

            If ChReadAndDo.Checked Then
                ' Busy-waits with no timeout until the helper sets ContinueDoOk to "ok" in the VB
                ' registry settings. When DrawPic is set, the status label mirrors the progress
                ' text the helper writes to BackDo.
                Do
                    sIni = GetSetting("DCDocBatDo", "Default", "ContinueDoOk", "")
                    If DrawPic Then
                        sl = GetSetting("DCDocBatDo", "Default", "BackDo")
                        LSt.Text = sl
                    End If
                    Application.DoEvents()
                Loop Until sIni = "ok"
            Else
                SaveSetting("DCDocBatDo", "Default", "DCDocBatDo", "")
                ' Any running DCDocMinitor instances are killed before waiting, and a fresh one is
                ' launched after the helper finishes.
                MyProcesss = Process.GetProcessesByName("DCDocMinitor")
                For Each MyProcess In MyProcesss
                    MyProcess.Kill()
                Next
                ' Polls BackDo, showing its value as progress, until the helper writes "ok".
                Do
                    sIni = GetSetting("DCDocBatDo", "Default", "BackDo", "")
                    LSt.Text = "状态：备用高速方式预处理中..." & sIni
                    Application.DoEvents()
                Loop Until sIni = "ok"
                ' BackDo is reset so the next launch waits again, and the current sFile is stored
                ' under DCDocBatDo before DCDocMinitor is started with AppName and AppPath.
                SaveSetting("DCDocBatDo", "Default", "BackDo", "")
                SaveSetting("DCDocBatDo", "Default", "DCDocBatDo", sFile)
                ShellExecute(0, "open", "DCDocMinitor.exe", AppName & vbTab & AppPath, AppPath & "\BackHandle", 0)
            End If
            BackHasDone = True
        End If

        ' OutFile is loaded whether or not the helper ran on this call, so it must already exist
        ' from this or an earlier run.
        Doc = New Document(OutFile)
        On Error Resume Next

        Builder = New DocumentBuilder(Doc)
        Dim Sec As Section, HdrFtr As HeaderFooter, Shp As Shape
        For Each Sec In Doc.Sections
            For Each HdrFtr In Sec.HeadersFooters
                ' The deep search returns WordArt at any nesting depth inside each header or
                ' footer. Only shapes with IsWordArt set are removed; pictures and other shapes
                ' stay.
                For Each Shp In HdrFtr.GetChildNodes(NodeType.Shape, True)
                    If Shp.IsWordArt Then
                        On Error Resume Next
                        Shp.Remove()
                    End If
                    Application.DoEvents()
                Next
                Application.DoEvents()
            Next
            Application.DoEvents()
        Next

    End Function

    Private Sub ChDelNoAsc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChDelNoAsc.CheckedChanged
        ' ChHighSpeed can be ticked only when ChDelNoAsc is ticked and VIPVld is true. Unticking
        ' ChDelNoAsc also disables ChHighSpeed.
        ChHighSpeed.Checked = ChDelNoAsc.Checked And VIPVld
        ChHighSpeed.Enabled = ChDelNoAsc.Checked
    End Sub

    Private Sub ChParaBefore_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChParaBefore.CheckedChanged
        TParaBefore.Enabled = ChParaBefore.Checked
    End Sub

    Private Sub ChParaAfter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChParaAfter.CheckedChanged
        TParaAfter.Enabled = ChParaAfter.Checked
    End Sub

    Private Sub ChRowSpace_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChRowSpace.CheckedChanged
        TRowSpace.Enabled = ChRowSpace.Checked
    End Sub

    Private Function ValidateDelCopyMove() As Boolean
        ' Runs only when no box of this group is ticked. It then ticks ChMoveFileWordCountLess,
        ' beeps and returns True; in every other case it returns the default False.
        If ChMoveFileInclude.Checked = False And ChMoveFileExclude.Checked = False And ChMoveFileContenInclude.Checked = False And ChMoveFileContenIExclude.Checked = False And ChMoveFilenameLess.Checked = False And ChFilenameChLess.Checked = False And ChMoveFileWordCountLess.Checked = False Then
            ChMoveFileWordCountLess.Checked = True
            Beep()
            Return True
        End If
    End Function

    Private Function ValidateForamt() As Boolean
        ' Same pattern for formatting. When no formatting option of GrpStyle is ticked, ChRowSpace
        ' is ticked, the form beeps, and the function returns True; otherwise it returns False.
        If ChFont.Checked = False And ChFontSize.Checked = False And ChParaBefore.Checked = False And ChParaAfter.Checked = False And ChRowSpace.Checked = False And ChBreakRep.Checked = False And ChAlignBoth.Checked = False And ChIndent.Checked = False And ChDelblank.Checked = False And ChDelSpace.Checked = False And ChToTitle.Checked = False And ChBoldPara.Checked = False Then
            ChRowSpace.Checked = True
            Beep()
            Return True
        End If
    End Function

    Private Sub ChBat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChBat.CheckedChanged
        ' Batch mode is refused unless VLD or VIPVld is true.
        If ChBat.Checked And VLD = False And VIPVld = False Then ChBat.Checked = False : Beep()
        ' Because the value is And-ed with False, ChReadAndDo.Enabled is always False.
        ChReadAndDo.Enabled = ChBat.Checked And False

    End Sub

    Private Sub ChBreakRep_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChBreakRep.CheckedChanged
        If ChBreakRep.Checked = True Then
            If MsgBox("如果您的文档没有行回车符，建议勿开启，否则处理速度将变慢！" & vbCrLf & "确定启用？", vbInformation + vbOKCancel, "消息") = vbCancel Then
                ChBreakRep.Checked = False
                Beep()
            End If
        End If

        ' ForceDelHF latches. Ticking ChBreakRep sets it, but unticking does not clear it; only
        ' BUnselectAll_Click resets it. ChForce mirrors the latched value.
        ForceDelHF = ForceDelHF Or ChBreakRep.Checked
        ChForce.Checked = ForceDelHF
    End Sub


    ''' <summary>
    ''' Lays out the body as GrpStyle says, while ChStyleSet is ticked. Manual line breaks become
    ''' paragraph marks first (Word's ^l to ^p, here Aspose's &amp;l to &amp;p), then paragraph by
    ''' paragraph empty lines and spaces are deleted, the first non-empty paragraph shorter than 35
    ''' characters becomes the title and the second the subtitle, and every other paragraph takes the
    ''' ticked font, size, spacing, exact line spacing, justification and left indent. Headers and
    ''' footers are left alone. The indent is the number the ChIndent label shows, one less than its
    ''' Tag once ticked. With ChBoldPara, a body paragraph shorter than 35 characters that begins like
    ''' 一、 (一) or 一. is made bold.
    ''' </summary>
    Private Function FormatDocument(ByVal sFile As String, ByVal OutFile As String, Optional ByRef doc As Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        If Not ChStyleSet.Checked Then Exit Function
        On Error Resume Next
        '行回车符替换成段落回车符
        If ChBreakRep.Checked Then
            doc.Range.Replace("&l", "&p", False, False)
            LineBreakToParaBreak = True
        End If

        Dim Nth As Integer = 0, PText As String
        For Each Para As Paragraph In doc.GetChildNodes(NodeType.Paragraph, True).ToArray
            If Para.GetAncestor(NodeType.HeaderFooter) IsNot Nothing Then Continue For
            '删除空行：正文中的空段落，节末段落、含分页符或图形的段落除外
            If ChDelblank.Checked AndAlso IsBlankBodyPara(Para) Then
                Para.Remove()
                Continue For
            End If
            '删除半角、全角空格
            If ChDelSpace.Checked Then
                Para.Range.Replace(" ", "", False, False)
                Para.Range.Replace("　", "", False, False)
            End If

            PText = Para.Range.Text.Trim
            If PText <> "" Then Nth += 1
            If ChToTitle.Checked And Nth = 1 And PText <> "" And PText.Length < 35 Then
                '标题
                Para.ParagraphFormat.StyleIdentifier = StyleIdentifier.Title
                For Each Rn As Run In Para.GetChildNodes(NodeType.Run, True)
                    If CmbTitleFont.SelectedIndex > 0 Then Rn.Font.Name = CmbTitleFont.Text
                    If CmbTitleFontsize.SelectedIndex > 0 Then Rn.Font.Size = Val(CmbTitleFontsize.Text)
                    Rn.Font.Bold = ChTitleBold.Checked
                Next
            ElseIf ChToSubTitle.Checked And Nth = 2 And PText <> "" And PText.Length < 35 Then
                '副标题
                Para.ParagraphFormat.StyleIdentifier = StyleIdentifier.Subtitle
                For Each Rn As Run In Para.GetChildNodes(NodeType.Run, True)
                    If CmbSubTitleFont.SelectedIndex > 0 Then Rn.Font.Name = CmbSubTitleFont.Text
                    If CmbSubTitleFontsize.SelectedIndex > 0 Then Rn.Font.Size = Val(CmbSubTitleFontsize.Text)
                    Rn.Font.Bold = ChSubTitleBold.Checked
                Next
            Else
                '正文
                With Para.ParagraphFormat
                    If ChParaBefore.Checked Then .SpaceBefore = Val(TParaBefore.Text)
                    If ChParaAfter.Checked Then .SpaceAfter = Val(TParaAfter.Text)
                    If ChRowSpace.Checked Then .LineSpacingRule = LineSpacingRule.Exactly : .LineSpacing = Val(TRowSpace.Text)
                    If ChAlignBoth.Checked Then .Alignment = ParagraphAlignment.Justify
                    If ChIndent.Checked Then .CharacterUnitLeftIndent = Val(ChIndent.Tag) - 1
                End With
                '段首形如一、(一)、一.的短段加粗
                Dim BoldPara = ChBoldPara.Checked AndAlso PText.Length < 35 AndAlso Regex.IsMatch(PText, "^([一二三四五六七八九十]+[、.．]|[(（][一二三四五六七八九十]+[)）])")
                For Each Rn As Run In Para.GetChildNodes(NodeType.Run, True)
                    If ChFont.Checked And CmbFont.SelectedIndex > 0 Then Rn.Font.Name = CmbFont.Text
                    If ChFontSize.Checked Then Rn.Font.Size = Val(TFontSize.Text)
                    If BoldPara Then Rn.Font.Bold = True
                Next
            End If
        Next
    End Function

    ''' <summary>
    ''' Applies page settings through builder.PageSetup, which in Aspose.Words covers the builder's
    ''' current section, and only while ChPageSetup is ticked. Margins are typed in centimetres:
    ''' dividing by 2.54 gives inches, and InchToPoint gives points, so 2.54 becomes 1 inch or 72
    ''' points. Non-numeric margin text makes the implicit conversion throw.
    ''' </summary>
    Private Function PageSetupAndFormat(ByVal sFile As String, ByVal OutFile As String, Optional ByRef doc As Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        If ChPageSetup.Checked Then
            builder.PageSetup.DifferentFirstPageHeaderFooter = False
            If ChOmitEdge.Checked = False Then
                builder.PageSetup.LeftMargin = ConvertUtil.InchToPoint(TPageLeft.Text / 2.54)
                builder.PageSetup.TopMargin = ConvertUtil.InchToPoint(TPageTop.Text / 2.54)
                builder.PageSetup.RightMargin = ConvertUtil.InchToPoint(TPageRight.Text / 2.54)
                builder.PageSetup.BottomMargin = ConvertUtil.InchToPoint(TPageBottom.Text / 2.54)
            End If
            ' The last entry in CmbPageSize keeps the document's paper size. Any other entry is
            ' read with Val, which takes the leading number of the text and uses it as the
            ' PaperSize value.
            If CmbPageSize.SelectedIndex <> CmbPageSize.Items.Count - 1 Then builder.PageSetup.PaperSize = Val(CmbPageSize.Text)
            ' "16-自定义" takes the width and height typed in TPageSize, "WxH" in centimetres.
            If Val(CmbPageSize.Text) = Aspose.Words.PaperSize.Custom Then
                builder.PageSetup.PageWidth = ConvertUtil.InchToPoint(Val(TPageSize.Text) / 2.54)
                builder.PageSetup.PageHeight = ConvertUtil.InchToPoint(Val((TPageSize.Text & "x").Split("x")(1)) / 2.54)
            End If
            ' Index 0 of CmbPaperDirection leaves the orientation unchanged; 1 sets portrait and 2
            ' sets landscape.
            If CmbPaperDirection.SelectedIndex = 1 Then
                builder.PageSetup.Orientation = Orientation.Portrait
            ElseIf CmbPaperDirection.SelectedIndex = 2 Then
                builder.PageSetup.Orientation = Orientation.Landscape
            End If
        End If
    End Function

    Private Sub CmbSaveas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSaveas.SelectedIndexChanged
        ' The two save-as combos stay on the same index. ChImgDoc is usable only at index 4 and
        ' ChGrayTiff only at index 7, and both are unticked on every change.
        CmbSaveAs2.SelectedIndex = CmbSaveas.SelectedIndex
        ChImgDoc.Checked = False
        ChImgDoc.Enabled = CmbSaveas.SelectedIndex = 4
        ChGrayTiff.Checked = False
        ChGrayTiff.Enabled = CmbSaveas.SelectedIndex = 7
    End Sub

    Private Sub BUnselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BUnselectAll.Click
        Dim I As Integer
        ' Items are unticked only when CmbType is at index 0. ForceDelHF is cleared in every case,
        ' which ends the latch set by ChBreakRep_CheckedChanged.
        If CmbType.SelectedIndex = 0 Then
            For I = 0 To ChListWord.Items.Count - 1
                ChListWord.SetItemCheckState(I, CheckState.Unchecked)
            Next
        End If
        ForceDelHF = False

    End Sub

    ''' <summary>
    ''' Merge-only controls follow RMerge. Single printing is switched off and the copy count
    ''' returns to 1 whenever the merge choice changes.
    ''' </summary>
    Private Sub RMerge_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RMerge.CheckedChanged
        NMergeMax.Enabled = RMerge.Checked
        ChMergeAndPrnt.Checked = False
        ChMergeAndPrnt.Enabled = RMerge.Checked
        ChSinglePrnt.Enabled = False
        ChSinglePrnt.Checked = False
        NCopy.Value = 1
        TMergeName.Enabled = RMerge.Checked
        CmbInsertBreak.Enabled = RMerge.Checked
    End Sub

    Private Sub RprintOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RprintOnly.CheckedChanged
        ChMergeAndPrnt.Checked = False
        ChMergeAndPrnt.Enabled = False
        ChSinglePrnt.Enabled = True
        ChSinglePrnt.Checked = True
        NCopy.Value = 1
    End Sub

    ''' <summary>
    ''' Focusing the print-only option clears every ChListWord item first and then ticks item 21
    ''' alone.
    ''' </summary>
    Private Sub RprintOnly_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RprintOnly.GotFocus
        BUnselectAll_Click(sender, e)
        ChListWord.SetItemCheckState(21, CheckState.Checked)
    End Sub

    Private Sub ChMergeAndPrnt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChMergeAndPrnt.CheckedChanged
        ' Single printing is available when merging with printing or printing only, and it is
        ' ticked exactly when it is available.
        ChSinglePrnt.Enabled = ChMergeAndPrnt.Checked Or RprintOnly.Checked
        ChSinglePrnt.Checked = ChSinglePrnt.Enabled
    End Sub

    Private Sub RPrntCustom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RPrntCustom.CheckedChanged
        TPrntCustom.Enabled = RPrntCustom.Checked
        ' An empty range box gets the sample "1,3-5,8-0". The explanation of how 0 is read as the
        ' last page is shown once, with Tag marking that it has been seen.
        If TPrntCustom.Text.Trim = "" Then TPrntCustom.Text = "1,3-5,8-0"
        ChPrntBrk.Checked = False
        ChPrntBrk.Enabled = RPrntCustom.Checked
        On Error Resume Next
        If RPrntCustom.Checked And RPrntCustom.Tag = "" Then
            RPrntCustom.Tag = "1"
            MsgBox("0代表最后一页；必须按递增顺序指定，否则可能出错！" & vbCrLf & "假设文档总页数为32页，单独的一组仅一组类似0-5这样的，" & vbCrLf & "代表打印倒数第1页到第5页，即打印第28-32页；" & vbCrLf & "否则会自动调整，则0-5会自动调整为32-5，" & vbCrLf & "故在指定时必须指定为5-0，自动调整为5-32才正确。", vbInformation + vbOKOnly, "消息")
        End If
    End Sub

    Private Sub ChSinglePrnt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChSinglePrnt.CheckedChanged
        ' The print group is usable only while single printing is available but unticked, and the
        ' copy count resets to 1.
        GrpPrnt.Enabled = Not ChSinglePrnt.Checked And ChSinglePrnt.Enabled
        NCopy.Value = 1
    End Sub

    Private Sub TPrntCustom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TPrntCustom.KeyPress
        ' Only digits, '-', ',' and backspace reach the range box; any other key is
        ' swallowed with a beep.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or e.KeyChar = "," Or e.KeyChar = ControlChars.Back Then
        Else
            e.Handled = True
            Beep()
        End If

    End Sub

    Private Sub ChEven_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChEven.CheckedChanged
        ' Even and odd are mutually exclusive. Clearing both ticks ChAllPage, and unticking
        ' ChAllPage ticks even, so one choice is always active.
        If ChEven.Checked Then ChOdd.Checked = False
        If ChEven.Checked = False And ChOdd.Checked = False Then ChAllPage.Checked = True
    End Sub

    Private Sub ChOdd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChOdd.CheckedChanged
        If ChOdd.Checked Then ChEven.Checked = False
        If ChEven.Checked = False And ChOdd.Checked = False Then ChAllPage.Checked = True
    End Sub

    Private Sub ChAllPage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChAllPage.CheckedChanged
        ChEven.Enabled = Not ChAllPage.Checked
        ChOdd.Enabled = Not ChAllPage.Checked
        If ChAllPage.Checked = False Then ChEven.Checked = True
    End Sub

    ''' <summary>
    ''' An empty box switches back to printing all pages. Otherwise the text is normalised and
    ''' checked for a chained range.
    ''' </summary>
    Private Sub TPrntCustom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TPrntCustom.Validating
        Dim sChar As String, Ss As Integer, S As String
        sChar = TPrntCustom.Text.Trim
        If sChar = "" Then
            RPrntAll.Checked = True
            sChar = "1,3-5,8-0"
        Else
            Ss = Len(sChar)
            ' Repeats until a pass removes nothing, since one pass can create new pairs. For
            ' example, ",,3--5-,7-" becomes ",3-5,7-", and trimming the ends then gives "3-5,7".
            Do
                Ss = Len(sChar)
                sChar = Replace(sChar, "--", "-")
                sChar = Replace(sChar, ",,", ",")
                sChar = Replace(sChar, ",-", ",")
                sChar = Replace(sChar, "-,", ",")
            Loop Until Ss = Len(sChar)
            ' A leading or trailing '-' or ',' is cut off, one character at each end.
            If InStr("-,", Strings.Left(sChar, 1)) Then sChar = Mid(sChar, 2)
            If sChar <> "" AndAlso InStr("-,", Strings.Right(sChar, 1)) Then sChar = Strings.Left(sChar, Len(sChar) - 1)
            TPrntCustom.Text = sChar
            Dim lc As Long
            ' Only the number after the first '-' is tested. For "3-5-7", Val("5-7") gives 5, S
            ' becomes "-5-", that is found, and focus is kept in the box. "3-5,7" passes because
            ' "-5-" does not occur.
            lc = InStr(sChar, "-")
            If lc Then
                S = Val(Mid(sChar, lc + 1))
                S = "-" & S & "-"
                If InStr(sChar, S) Then
                    MsgBox("非法页码序号指定！不允许出现类似：" & S & "的样式出现！请检查修正！", vbCritical + vbOKOnly, "消息") : e.Cancel = True
                End If
            End If
        End If

    End Sub

    Private Sub TMergeName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TMergeName.Validating
        ' Removes the characters Windows forbids in file names. If nothing is left, the text falls
        ' back to the default held in Tag.
        TMergeName.Text = Regex.Replace(TMergeName.Text, "[\""\<\>\\\|\/\*\?\:]", "")
        If TMergeName.Text.Trim = "" Then TMergeName.Text = TMergeName.Tag
    End Sub

    Private Sub ListBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseUp
        ' Count And a Boolean (-1 when true) is nonzero only when the list has items and the right
        ' button was released. For example, 2 And -1 gives 2, while 2 And 0 gives 0.
        If ListBox1.Items.Count And e.Button = Windows.Forms.MouseButtons.Right Then
            If MsgBox("清空已加载的文件列表？", vbCritical + vbOKCancel + vbDefaultButton2, "消息") = vbOK Then
                ListBox1.Items.Clear() : ListBox2.Items.Clear()
            End If
        End If
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        On Error Resume Next
        ' Keeps ListBox2 on the same row as ListBox1; the error when ListBox2 has no such row is
        ' ignored.
        ListBox2.SelectedIndex = ListBox1.SelectedIndex

    End Sub

    Private Sub ChReadPages_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChReadPages.CheckedChanged
        ' At least one of pages, word count or protection detection must stay ticked. Clearing the
        ' last one re-ticks ChReadPages with a beep; the same check follows in the next two
        ' handlers.
        If Not ChReadPages.Checked And Not ChReadWCCount.Checked And Not ChDetectProtect.Checked Then
            ChReadPages.Checked = True
            Beep()
        End If
    End Sub

    Private Sub ChReadWCCount_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChReadWCCount.CheckedChanged
        If Not ChReadPages.Checked And Not ChReadWCCount.Checked And Not ChDetectProtect.Checked Then
            ChReadPages.Checked = True
            Beep()
        End If
    End Sub

    Private Sub ChDetectProtect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChDetectProtect.CheckedChanged
        If Not ChReadPages.Checked And Not ChReadWCCount.Checked And Not ChDetectProtect.Checked Then
            ChReadPages.Checked = True
            Beep()
        End If
    End Sub


    Private Sub LHome_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LHome.DoubleClick
        Dim I As Integer
        ' Yes opens the first home page, No the second, and Cancel does nothing; both pages open
        ' through explorer.exe.
        I = MsgBox("是——访问主页1(官网)" & vbCrLf & "否——访问主页2(资讯和下载地址)", vbInformation + vbYesNoCancel + vbDefaultButton2, "消息")
        If I = vbYes Then
            Shell("explorer.exe http://www.vendor-home.example/", AppWinStyle.NormalFocus)
        ElseIf I = vbNo Then
            Shell("explorer.exe  http://downloads.example/downs/Index.html", AppWinStyle.NormalFocus)
        End If
    End Sub

    Private Sub TNameAdd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TNameAdd.Validating
        ' Skipped while the form is hidden, so loading or closing the form does not rewrite the
        ' text.
        If Not Visible Then Exit Sub
        Dim Sa() As String, M As Long, I As Integer, Sb() As String
        Sa = Split(TNameAdd.Text.Trim, vbCrLf)
        M = UBound(Sa)
        TNameAdd.Text = ""
        For I = 0 To M
            If Sa(I).Trim <> "" Then
                ' Appending "///" before splitting guarantees Sb(1) exists. "abc///x" and "abc/x"
                ' split to "abc","x",... and become "abc///x"; "abc" becomes "abc///", meaning an
                ' empty replacement.
                Sb = (Sa(I).Replace("///", "/") & "///").Split("/")
                TNameAdd.Text = TNameAdd.Text & Sb(0) & "///" & Sb(1) & vbCrLf
            End If
        Next
        ' The normalised lines are kept in ReplDelNameOps, so this handler must run before
        ' renaming uses them.
        ReplDelNameOps = Split(TNameAdd.Text, vbCrLf)
    End Sub

    Private Sub ChNameRepDel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChNameRepDel.CheckedChanged
        ' Re-runs the normalisation so ReplDelNameOps matches the box before the mode changes.
        ' Replace/delete and add-to-name are mutually exclusive, but ChNameAdd always stays
        ' enabled.
        If TNameAdd.Enabled Then
            TNameAdd.SelectAll()
            On Error Resume Next
            TNameAdd_Validating(sender, e)
        End If
        If ChNameRepDel.Checked Then ChNameAdd.Checked = False
        ChNameAdd.Enabled = True
    End Sub

    Private Sub ChNameAdd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChNameAdd.CheckedChanged
        NNameAdd.Enabled = ChNameAdd.Checked
        TNameHead.Enabled = ChNameAdd.Checked
        TNameEnd.Enabled = ChNameAdd.Checked
        TNameMid.Enabled = ChNameAdd.Checked
        ' Label30 shows only while adding to names is ticked.
        Label30.Visible = ChNameAdd.Checked
        If ChNameAdd.Checked Then ChNameRepDel.Checked = False
    End Sub

    Private Sub LNameAddColor_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LNameAddColor.DoubleClick
        On Error Resume Next
        If CD.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' LNameAddColor takes CD.Color only when the dialog was closed with OK and raised no error.
        If Err.Number = 0 Then LNameAddColor.BackColor = CD.Color

    End Sub

    Private Sub CmbAfterRename_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbAfterRename.SelectedIndexChanged
        ' The font, size, style and colour controls are used only when CmbAfterRename is past
        ' index 0. The four style boxes are unticked on every change.
        CmbNameAddFont.Enabled = CmbAfterRename.SelectedIndex > 0
        NNameAddFontsize.Enabled = CmbAfterRename.SelectedIndex > 0
        ChNameAddBold.Enabled = CmbAfterRename.SelectedIndex > 0
        ChNameAddItalic.Enabled = CmbAfterRename.SelectedIndex > 0
        ChNameAddU.Enabled = CmbAfterRename.SelectedIndex > 0
        ChNameAddDel.Enabled = CmbAfterRename.SelectedIndex > 0
        LNameAddColor.Enabled = CmbAfterRename.SelectedIndex > 0
        ChNameAddBold.Checked = False
        ChNameAddItalic.Checked = False
        ChNameAddU.Checked = False
        ChNameAddDel.Checked = False
    End Sub

    Private Sub ChInsertMid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChInsertMid.CheckedChanged
        NInsertMid.Enabled = ChInsertMid.Checked
        ' Inserting in the middle and at the end are exclusive. The rule for positive and negative
        ' positions is shown once, tracked by Tag.
        If ChInsertMid.Checked Then ChInsertRear.Checked = False
        ChInsertRear.Enabled = Not ChInsertMid.Checked
        If ChInsertMid.Checked And ChInsertMid.Tag = "" Then
            ChInsertMid.Tag = "1"
            MsgBox("规则：>0表示从开头顺数之后；小于0表示倒数之前，即=3表示插入在第3段之后，-5表示倒数第4段之前。", vbInformation + vbOKOnly, "消息")
        End If
    End Sub

    Private Sub ChOmitEdge_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChOmitEdge.CheckedChanged
        ' With ChOmitEdge ticked, the margin boxes are disabled and PageSetupAndFormat leaves
        ' margins unchanged.
        TPageTop.Enabled = Not ChOmitEdge.Checked
        TPageLeft.Enabled = Not ChOmitEdge.Checked
        TPageRight.Enabled = Not ChOmitEdge.Checked
        TPageBottom.Enabled = Not ChOmitEdge.Checked
    End Sub


    Private Sub CmbPageSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPageSize.SelectedIndexChanged
        ' TPageSize is editable only when Val of the selected text is 16. Its text is reset to
        ' "21.0x29.7" on every change.
        TPageSize.Enabled = Val(CmbPageSize.Text) = Aspose.Words.PaperSize.Custom
        TPageSize.Text = "21.0x29.7"
    End Sub

    Private Sub TPageSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TPageSize.KeyPress
        ' Only digits, 'x' and backspace are accepted in the size box.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "x" Or e.KeyChar = ControlChars.Back Then
        Else
            e.Handled = True
            Beep()
        End If
    End Sub

End Class
