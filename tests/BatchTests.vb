' Runs the program's main form Form1 through its batch features with no user present. Ready gets
' the form from LoadedForm, clears it through Reset and sets the output folder, and each test then
' fills lists and options and calls the form's private button handlers through CallPrivate. The
' handlers open modal dialogs, and those are answered by WinForms timers started in Answering or
' PickFolder. Each timer ticks inside the dialog's own message loop, so it must be started before
' the handler call and disposed after it. xUnit disposes the class after each test, and Dispose
' resets the form and puts CmbDateSet back to the value Ready first recorded.
Imports System.IO.Compression
Imports System.Reflection
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

''' <summary>The batch frame: file list, run modes, common options, stop, resume and the checks before a run.</summary>
Public Class BatchTests
    Implements IDisposable
    ''' <summary>
    ''' Answers the program's dialogs while it runs: message boxes with Yes (OK for the stop
    ''' question), a file dialog or input box with Typed (typed in and confirmed), others cancelled.
    ''' </summary>
    Private Shared Function Answering(ByVal Shown As List(Of String), Optional ByVal Typed As String = Nothing) As Timer
        ' A WinForms timer ticks on the UI thread, so it still fires while a handler sits in a
        ' dialog's ShowDialog loop; every 100 ms it looks at the forms that are open.
        Dim T As New Timer With {.Interval = 100}
        AddHandler T.Tick, Sub()
                               For Each Frm In Application.OpenForms.Cast(Of Form).ToList
                                   ' Skips the main form, hidden forms and forms not shown
                                   ' modally, so only a dialog a handler is waiting on gets an
                                   ' answer.
                                   If Not Frm.Modal OrElse TypeOf Frm Is Form1 OrElse Not Frm.Visible Then Continue For
                                   If Frm.GetType.Name = "MessageBoxForm" Then
                                       ' MessageBoxForm and its private msgbox_text field belong
                                       ' to the WinForms implementation the tests run on, so they
                                       ' are reached by type name and reflection; if either is
                                       ' absent, GetField gives Nothing and this line throws.
                                       Dim Msg = CStr(Frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Frm))
                                       Shown.Add(Msg)
                                       ' Setting DialogResult on a modal form ends its ShowDialog
                                       ' with that result; every answer here closes its dialog
                                       ' this way.
                                       Frm.DialogResult = If(Msg.Contains("终止处理"), DialogResult.OK, DialogResult.Yes)
                                       Continue For
                                   End If
                                   Dim All = Controls(Frm)
                                   ' A file dialog is known by its button captioned Open. The name
                                   ' goes into its plain editable ComboBox, matched by exact type
                                   ' so that subclasses are passed over, and clicking Open lets
                                   ' the dialog accept it, even two quoted names in one string.
                                   Dim Open = All.OfType(Of Button).FirstOrDefault(Function(B) B.Text = "Open")
                                   If Typed IsNot Nothing AndAlso Open IsNot Nothing Then
                                       All.OfType(Of ComboBox).First(Function(C) C.DropDownStyle = ComboBoxStyle.DropDown AndAlso C.GetType Is GetType(ComboBox)).Text = Typed
                                       Open.PerformClick()
                                   ElseIf Typed IsNot Nothing AndAlso All.OfType(Of TextBox).Any Then
                                       All.OfType(Of TextBox).First.Text = Typed
                                       Frm.DialogResult = DialogResult.OK
                                   Else
                                       ' Everything left is cancelled, including a file dialog or
                                       ' input box when Typed is Nothing.
                                       Frm.DialogResult = DialogResult.Cancel
                                   End If
                               Next
                           End Sub
        ' The caller owns the timer and must dispose it once the handler returns, or it keeps
        ' answering dialogs from later steps.
        T.Start()
        Return T
    End Function

    ''' <summary>Runs a handler while its folder dialog is answered OK on the folder FD holds, as a user picks it.</summary>
    Private Shared Sub PickFolder(ByVal F As Form1, ByVal Folder As String, ByVal Handler As String)
        ' SelectedPath is set first, so answering OK hands this folder back to the handler as if
        ' the user had chosen it.
        F.FD.SelectedPath = Folder
        Dim T As New Timer With {.Interval = 100}
        AddHandler T.Tick, Sub()
                               ' Every modal form besides the main one gets OK, without
                               ' Answering's checks, so the handler is expected to open no other
                               ' dialog; ToList copies the forms before any are closed.
                               For Each Frm In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Modal AndAlso Not TypeOf X Is Form1).ToList
                                   Frm.DialogResult = DialogResult.OK
                               Next
                           End Sub
        T.Start()
        ' Blocks until the handler returns; the timer fires inside the dialog's loop meanwhile.
        CallPrivate(F, Handler, F, EventArgs.Empty)
        T.Dispose()
    End Sub

    Private Shared Function Controls(ByVal C As Control) As List(Of Control)
        ' Collects the control and all its descendants, parent before children, so a dialog's
        ' buttons and boxes are found at any depth.
        Dim L As New List(Of Control) From {C}
        For Each K As Control In C.Controls
            L.AddRange(Controls(K))
        Next
        Return L
    End Function

    ''' <summary>The loaded form with every common option off, no list, no input folder, output to Out.</summary>
    Private Shared Function Ready(ByVal Out As String, ByVal ParamArray Items() As Integer) As Form1
        Dim F = LoadedForm()
        ' Only the first call records CmbDateSet, before Reset sets it to 0, so DateSetAtLoad
        ' keeps the value the form started with.
        If DateSetAtLoad < 0 Then DateSetAtLoad = F.CmbDateSet.SelectedIndex
        Reset(F)
        TickOnly(F, Items)
        F.TDir.Text = Out
        ' TDir's text becomes the output folder only in its LostFocus handler, which sets OutPath;
        ' the first test expects Out with a trailing backslash there.
        CallPrivate(F, "TDir_LostFocus", F, EventArgs.Empty)
        Return F
    End Function

    ''' <summary>Leaves the shared form as other tests expect it: no item, no common option, no list.</summary>
    Private Shared Sub Reset(ByVal F As Form1)
        ' Dialogs opened by the option changes below are answered, and their texts are thrown
        ' away.
        Dim T = Answering(New List(Of String))
        TickOnly(F)
        F.ChInsertHead.Checked = False : F.LDocHead.Text = "" : F.NStart.Value = 0
        F.TFilenameMove.Text = "" : F.THeader.Text = "" : F.TDelKeys.Text = "" : F.LDot.Text = "" : F.ChToGray.Checked = False
        F.ChReadAndDo.Checked = False : F.ChStep.Checked = False : F.ChSub.Checked = False
        F.ChOverWR.Checked = False : F.ChKeepDir.Checked = False : F.ChDelOri.Checked = False : F.ChToBin.Checked = False
        F.ChOmitFiles.Checked = False : F.ChZipAfter.Checked = False : F.ChSingleZip.Checked = False : F.ChDelZip.Checked = False
        ' Index 0 is the starting state for each combo box; CmbDateSet's own start value is kept
        ' in DateSetAtLoad and restored only by Dispose.
        F.CmbDateSet.SelectedIndex = 0 : F.CmbPassword.SelectedIndex = 0 : F.CmbType.SelectedIndex = 0 : F.CmbSaveas.SelectedIndex = 0
        F.ListBox1.Items.Clear() : F.ListBox2.Items.Clear() : F.CmbInDir.Items.Clear() : F.CmbInDir.Text = ""
        T.Dispose()
    End Sub

    ''' <summary>CmbDateSet as the start left it, put back after each test for the start's own test.</summary>
    Private Shared DateSetAtLoad As Integer = -1

    ''' <summary>
    ''' If Ready never ran, DateSetAtLoad stays -1 and CmbDateSet is left at 0 by Reset.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim F = LoadedForm()
        Reset(F)
        If DateSetAtLoad >= 0 Then F.CmbDateSet.SelectedIndex = DateSetAtLoad
    End Sub

    ''' <summary>Presses Do as a user would and returns the messages shown.</summary>
    Private Shared Function Run(ByVal F As Form1) As List(Of String)
        Dim Shown As New List(Of String)
        Dim T = Answering(Shown)
        ' BCmdDo_Click runs the whole batch before it returns, and each message it shows is added
        ' to Shown in the order it appears.
        CallPrivate(F, "BCmdDo_Click", F, EventArgs.Empty)
        T.Dispose()
        ' The last message box re-enables the form it disabled once its close is handled.
        Application.DoEvents()
        Return Shown
    End Function

    Private Shared Function Docs(ByVal D As String, ByVal ParamArray Names() As String) As String()
        ' Makes one document per name under D through MakeDocx and returns the full paths in the
        ' same order; a name may hold a subfolder, which the tests create first.
        Return Names.Select(Function(N) MakeDocx(Path.Combine(D, N), N)).ToArray
    End Function

    <Fact>
    Public Sub FileListFromFoldersDialogsAndOutputFolder()
        Dim Out = NewDir(), InD = NewDir(), Other = NewDir()
        Dim F = Ready(Out)
        ' Out with a backslash added, as Ready's LostFocus call stored it.
        Assert.Equal(Out & "\", GetField(F, "OutPath"))
        Directory.CreateDirectory(Path.Combine(InD, "sub"))
        Docs(InD, "a.docx", "b.docm", Path.Combine("sub", "c.docx"))
        File.WriteAllText(Path.Combine(InD, "n.txt"), "not a document")
        ' Input folders: typed twice (listed once), picked in the folder dialog, one removed again.
        F.TIn.Text = " " & InD & " "
        ' The same padded text twice gives one item, trimmed to InD, as the assertion below
        ' checks.
        CallPrivate(F, "TIn_LostFocus", F, EventArgs.Empty)
        CallPrivate(F, "TIn_LostFocus", F, EventArgs.Empty)
        PickFolder(F, Other, "BInDir_Click")
        Dim Shown As New List(Of String)
        ' From here on, dialogs are answered and their texts kept for the last assertion.
        Dim T = Answering(Shown)
        Assert.Equal({InD, Other}, F.CmbInDir.Items.Cast(Of String))
        ' Other, added last, is the folder removed.
        CallPrivate(F, "BDelIndir_Click", F, EventArgs.Empty)
        Assert.Equal({InD}, F.CmbInDir.Items.Cast(Of String))
        ' Without ChSub only the top folder is read, and only Word documents: n.txt and sub/c.docx
        ' are left out, b.docm is taken.
        CallPrivate(F, "BReadFiles_Click", F, EventArgs.Empty)
        Assert.Equal({"a.docx", "b.docm"}, F.ListBox1.Items.Cast(Of String).Select(Function(P) Path.GetFileName(P)).OrderBy(Function(N) N))
        Assert.Equal("文件数：2", F.LN.Text)
        Assert.Equal("文件数：2", F.LSt.Text)
        ' Cleared so that the read with subfolders gives exactly the three documents, not three
        ' more.
        F.ListBox1.Items.Clear()
        F.ChSub.Checked = True
        CallPrivate(F, "BReadFiles_Click", F, EventArgs.Empty)
        Assert.Equal(3, F.ListBox1.Items.Count)
        Assert.Contains(Path.Combine(InD, "sub", "c.docx"), F.ListBox1.Items.Cast(Of String))
        Assert.Equal("文件数：3", F.LSt.Text)
        ' The output folder picked in the dialog.
        T.Dispose()
        ' The Answering timer was disposed just before, so only PickFolder's timer answers this
        ' folder dialog.
        PickFolder(F, Other, "BOutdir_Click")
        Assert.Equal(Other, F.LDir.Text)
        Assert.Equal(Other & "\", GetField(F, "OutPath"))
        ' Two files picked at once in the file dialog are added to the three.
        Docs(Other, "d.docx", "e.docx")
        ' The dialog opens in Other, so the bare names typed below resolve there.
        F.FO.InitialDirectory = Other
        T = Answering(Shown, """d.docx"" ""e.docx""")
        CallPrivate(F, "BAddFiles_Click", F, EventArgs.Empty)
        T.Dispose()
        ' 3 from the folder read plus the 2 picked gives 5.
        Assert.Equal(5, F.ListBox1.Items.Count)
        Assert.Contains(Path.Combine(Other, "e.docx"), F.ListBox1.Items.Cast(Of String))
        Assert.Equal("文件数：5", F.LN.Text)
        Assert.Contains("文件添加完毕！", Shown)
    End Sub

    <Fact>
    Public Sub ReadingAgainAfterTheTrialLimitStillReads()
        Dim InD = NewDir(), Second = NewDir()
        Dim F = Ready(NewDir())
        ' Twelve documents in the first folder and two in the second.
        Docs(InD, Enumerable.Range(1, 12).Select(Function(I) I & ".docx").ToArray)
        Docs(Second, "x.docx", "y.docx")
        F.CmbInDir.Text = InD
        CallPrivate(F, "BReadFiles_Click", F, EventArgs.Empty)
        ' The first read stops at 10 of its 12 files.
        Assert.Equal(10, F.ListBox1.Items.Count)
        F.CmbInDir.Text = Second
        CallPrivate(F, "BReadFiles_Click", F, EventArgs.Empty)
        ' The second read still adds both files of the other folder: 10 + 2 = 12.
        Assert.Equal(12, F.ListBox1.Items.Count)
    End Sub

    <Fact>
    Public Sub PlainRunKeepsTheFolderTreeAndTheSourceTimeAndEndsCleanly()
        Dim Out = NewDir(), InD = NewDir()
        Dim F = Ready(Out)
        Directory.CreateDirectory(Path.Combine(InD, "s"))
        Dim Src = Docs(InD, "a.docx", Path.Combine("s", "b.docx"))
        ' Only the file in the subfolder gets an older time, so that carrying it over to the copy
        ' can be seen.
        File.SetLastWriteTime(Src(1), New Date(2020, 5, 6, 7, 8, 9))
        F.ListBox1.Items.AddRange(Src)
        F.ChKeepDir.Checked = True
        F.CmbDateSet.SelectedIndex = 1
        Dim Shown = Run(F)
        ' The output repeats the input's full path under Out; the leading slash is trimmed because
        ' Path.Combine returns a rooted second argument alone and would drop Out.
        Dim Mirror = Path.Combine(Out, InD.TrimStart("/"c))
        ' The copy's text is the name Docs gave it followed by vbCr.
        Assert.Equal("a.docx" & vbCr, TextOf(Path.Combine(Mirror, "a.docx")))
        Assert.Equal(New Date(2020, 5, 6, 7, 8, 9), File.GetLastWriteTime(Path.Combine(Mirror, "s", "b.docx")))
        ' Trial question answered "try it", the final question "open the folder" answered Yes.
        Assert.Equal("处理完毕！要打开输出目录吗？", Shown.Last)
        ' After the run the form is back to idle: groups and item list enabled, Stop disabled.
        Assert.True(F.GroupBox1.Enabled And F.ChListWord.Enabled And Not F.BStop.Enabled)
        ' The run leaves no RebootList.txt and an empty ShutDown setting; the resume test writes
        ' both before its restart.
        Assert.False(File.Exists(Path.Combine(通用声明.StrDir, "RebootList.txt")))
        Assert.Equal("", GetSetting("DCDocBatDo", "Default", "ShutDown", "x"))
    End Sub

    <Fact>
    Public Sub StopEndsThePlainRunBetweenFiles()
        Dim Out = NewDir(), InD = NewDir()
        Dim F = Ready(Out)
        F.ListBox1.Items.AddRange(Docs(InD, "a.docx", "b.docx", "c.docx"))
        ' Every 10 ms the timer checks for the first output, but it fires only when the run lets
        ' messages through; stopping then should leave c.docx undone.
        Dim Stopper As New Timer With {.Interval = 10}
        AddHandler Stopper.Tick, Sub()
                                     ' Stopper is stopped first so that BStop_Click is called only
                                     ' once.
                                     If File.Exists(Path.Combine(Out, "a.docx")) Then Stopper.Stop() : CallPrivate(F, "BStop_Click", F.BStop, EventArgs.Empty)
                                 End Sub
        Stopper.Start()
        Run(F)
        Stopper.Dispose()
        Assert.True(File.Exists(Path.Combine(Out, "a.docx")))
        ' b.docx is not checked, since the stop may come before or after it.
        Assert.False(File.Exists(Path.Combine(Out, "c.docx")))
        Assert.True(F.GroupBox2.Enabled And Not F.BStop.Enabled)
    End Sub

    <Fact>
    Public Sub StepModeStartsAtNStartAndDeletesTheOriginals()
        Dim Out = NewDir(), InD = NewDir()
        Dim F = Ready(Out)
        Docs(InD, "a.docx", "b.docx", "c.docx")
        ' Found keeps Directory.GetFiles order, the order the assertions expect the run to follow:
        ' with NStart 2, Found(0) is skipped.
        Dim Found = Directory.GetFiles(InD)
        F.CmbInDir.Items.Add(InD)
        F.ChStep.Checked = True
        F.NStart.Value = 2
        ' ChDelOri with ChToBin removes each handled original; the skipped first file stays.
        F.ChDelOri.Checked = True : F.ChToBin.Checked = True
        Run(F)
        Assert.False(File.Exists(Path.Combine(Out, Path.GetFileName(Found(0)))))
        Assert.True(File.Exists(Found(0)))
        For Each Done In Found.Skip(1)
            Assert.Equal(Path.GetFileName(Done) & vbCr, TextOf(Path.Combine(Out, Path.GetFileName(Done))))
            Assert.False(File.Exists(Done))
        Next
    End Sub

    <Fact>
    Public Sub ReadAndDoHandlesEachFileOnceAndSkipsLargeFiles()
        Dim Out = NewDir(), InD = NewDir()
        Dim F = Ready(Out)
        Docs(InD, "a.docx")
        ' bad.docx is not a zip package. big.docx is 1 MiB plus one byte of zeros, since New
        ' Byte(1024 * 1024) {} has upper bound 1048576, giving 1048577 bytes.
        File.WriteAllText(Path.Combine(InD, "bad.docx"), "not a package")
        File.WriteAllBytes(Path.Combine(InD, "big.docx"), New Byte(1024 * 1024) {})
        F.CmbInDir.Text = InD
        F.ChReadAndDo.Checked = True
        ' ChOmitFiles with NFileSize 1: big.docx, just over 1 MiB, is the file expected to be
        ' skipped.
        F.ChOmitFiles.Checked = True : F.NFileSize.Value = 1
        Run(F)
        Assert.Equal("a.docx" & vbCr, TextOf(Path.Combine(Out, "a.docx")))
        ' FailNumSuc is 1 after the run and Out holds a.docx alone: neither bad.docx nor big.docx
        ' gives output.
        Assert.Equal(1L, GetField(F, "FailNumSuc"))
        Assert.Equal({"a.docx"}, Directory.GetFiles(Out).Select(Function(P) Path.GetFileName(P)))
    End Sub

    <Fact>
    Public Sub ZipAfterPerFileAndAllInOne()
        Dim Out = NewDir(), InD = NewDir()
        Dim F = Ready(Out)
        F.ListBox1.Items.AddRange(Docs(InD, "a.docx", "b.docx"))
        ' ChSingleZip makes one zip per output, and ChDelZip removes the unzipped output, so each
        ' file ends as N.zip holding only N.docx.
        F.ChZipAfter.Checked = True : F.ChSingleZip.Checked = True : F.ChDelZip.Checked = True
        Run(F)
        For Each N In {"a", "b"}
            Assert.False(File.Exists(Path.Combine(Out, N & ".docx")))
            Using Z = New ZipArchive(File.OpenRead(Path.Combine(Out, N & ".zip")))
                Assert.Equal({N & ".docx"}, Z.Entries.Select(Function(E) E.FullName))
            End Using
        Next
        ' A fresh output folder for the all-in-one mode, where only ChZipAfter is set.
        Dim Out2 = NewDir()
        F = Ready(Out2)
        F.ListBox1.Items.AddRange(Docs(InD, "c.docx", "d.docx"))
        F.ChZipAfter.Checked = True
        Run(F)
        ' The single archive's name ends with the run's date in yyyy-MM-dd form.
        Dim Name = "处理后的压缩包" & Now.ToString("yyyy-MM-dd") & ".zip"
        Using Z = New ZipArchive(File.OpenRead(Path.Combine(Out2, Name)))
            Assert.Equal({"c.docx", "d.docx"}, Z.Entries.Select(Function(E) E.FullName).OrderBy(Function(N) N))
        End Using
        ' Without ChDelZip the documents stay beside the archive.
        Assert.True(File.Exists(Path.Combine(Out2, "c.docx")))
    End Sub

    <Fact>
    Public Sub OverwriteWithTheModifyPasswordProtectsWithThePasswordTyped()
        Dim InD = NewDir()
        Dim F = Ready(NewDir())
        ' No item-20 password: mode 2 protects with the one typed in TPassword.
        SetField(F, "ProtectPWD", "")
        Dim Src = Docs(InD, "a.docx")
        F.ListBox1.Items.AddRange(Src)
        F.ChOverWR.Checked = True
        ' With ChOverWR set, the protection is written into Src(0) itself, which is checked below.
        F.CmbPassword.SelectedIndex = 2
        F.TPassword.Text = "userpw"
        Run(F)
        ' Set back right after the run, together with the stored CmbPassword setting, so the
        ' password mode does not carry into later tests.
        F.CmbPassword.SelectedIndex = 0 : F.TPassword.Text = ""
        SaveSetting("DCDocBatDo", "Defautl", "CmbPassword", 0)
        Using P = WordprocessingDocument.Open(Src(0), False)
            Dim Prot = P.MainDocumentPart.DocumentSettingsPart.Settings.GetFirstChild(Of W.DocumentProtection)
            ' The settings part must hold a w:documentProtection with edit readOnly and a
            ' non-empty hash, which shows a password was applied.
            Assert.Equal(W.DocumentProtectionValues.ReadOnly, Prot.Edit.Value)
            Assert.False(String.IsNullOrEmpty(Prot.HashValue))
        End Using
    End Sub

    <Fact>
    Public Sub ChecksBeforeARunRefuseWhatTheySay()
        Dim Out = NewDir()
        Dim F = Ready(Out, 15)
        F.ListBox1.Items.AddRange(Docs(NewDir(), "a.docx"))
        ' Ticking ChInsertHead may show a dialog; it is answered and its text dropped.
        Dim T = Answering(New List(Of String))
        F.ChInsertHead.Checked = True : F.LDocHead.Text = Path.Combine(Out, "missing.docx")
        T.Dispose()
        ' Two messages, in order: the login question, answered Yes, then the refusal from the
        ' check on LDocHead.
        Assert.Equal({"请先登录成功之后方能使用！" & vbCrLf & "是——先体验" & vbCrLf & "否——立即登录", "插入到文档首的新文档未指定！"}, Run(F))
        ' Item 7 alone, with ChStyleSet on and all twelve of its options cleared.
        TickOnly(F, 7)
        F.ChStyleSet.Checked = True
        For Each C In {F.ChFont, F.ChFontSize, F.ChParaBefore, F.ChParaAfter, F.ChRowSpace, F.ChBreakRep, F.ChAlignBoth, F.ChIndent, F.ChDelblank, F.ChDelSpace, F.ChToTitle, F.ChBoldPara}
            C.Checked = False
        Next
        Assert.Equal("至少选择一种文档格式设置操作！", Run(F).Last)
        ' The refusal comes before any file is written.
        Assert.False(File.Exists(Path.Combine(Out, "a.docx")))
        F.ChRowSpace.Checked = False : F.ChParaAfter.Checked = True
        ' ValidateForamt is called directly: ChParaAfter alone fails it, and so does ChAlignBoth
        ' alone below.
        Assert.False(CallPrivate(F, "ValidateForamt"))
        F.ChParaAfter.Checked = False : F.ChAlignBoth.Checked = True
        Assert.False(CallPrivate(F, "ValidateForamt"))
        For Each C In {F.ChMoveFileInclude, F.ChMoveFileExclude, F.ChMoveFileContenInclude, F.ChMoveFileContenIExclude, F.ChMoveFilenameLess, F.ChFilenameChLess, F.ChMoveFileWordCountLess}
            C.Checked = False
        Next
        ' With every move and copy condition cleared, ValidateDelCopyMove passes, while
        ' ChMoveFileContenIExclude alone fails it.
        Assert.True(CallPrivate(F, "ValidateDelCopyMove"))
        F.ChMoveFileWordCountLess.Checked = False : F.ChMoveFileContenIExclude.Checked = True
        Assert.False(CallPrivate(F, "ValidateDelCopyMove"))
        ' Cleared again so the form is left as Reset expects.
        F.ChMoveFileContenIExclude.Checked = False
    End Sub

    <Fact>
    Public Sub ResumedReadAndDoSkipsWhatWasDoneAndAStepRunHandlesWhatItFinds()
        Dim Out = NewDir(), InD = NewDir()
        Dim F = Ready(Out)
        Docs(InD, "a.docx", "b.docx", "c.docx")
        F.CmbInDir.Text = InD
        F.ChReadAndDo.Checked = True
        ' As the start reads it from ShutDown: the batch stopped at the second file found.
        SetField(F, "StartI", 2L)
        ' With StartI 2 the run skips the first file found, so Out should hold every file but that
        ' one; the names are compared sorted.
        Run(F)
        ' Put back at once so later runs start from the beginning.
        SetField(F, "StartI", 0L)
        Assert.Equal(Directory.GetFiles(InD).Skip(1).Select(Function(P) Path.GetFileName(P)).OrderBy(Function(N) N), Directory.GetFiles(Out).Select(Function(P) Path.GetFileName(P)).OrderBy(Function(N) N))
        F.ChReadAndDo.Checked = False : F.ChStep.Checked = True
        ' After two step runs over the same folder the list holds 3 items, one per document, not
        ' 6.
        Run(F)
        Run(F)
        Assert.Equal(3, F.ListBox1.Items.Count)
    End Sub

    <Fact>
    Public Sub ResumeAfterRestartBringsBackOptionsListAndPosition()
        Dim InD As String = Nothing, Src As String() = Nothing, G As Form1 = Nothing, Shown As List(Of String) = Nothing
        ' Params.ini in the program's folder, compared after each start with what that attempt
        ' wrote.
        Dim Ini = Path.Combine(通用声明.StrDir, "Params.ini")
        ' Other test runs on this machine share the program's folder: a start during which
        ' Params.ini was replaced is tried again.
        For Attempt = 1 To 3
            ' The form from a failed attempt is disposed before the next one.
            If G IsNot Nothing Then G.Dispose()
            InD = NewDir()
            Dim F = Ready(NewDir(), 18)
            Src = Docs(InD, "a.docx", "b.docx")
            For Each S In Src
                Dim D As New Aspose.Words.Document(S)
                ' Both sources are made read-only protected, so the run can be seen unprotecting
                ' the second and leaving the first.
                D.Protect(Aspose.Words.ProtectionType.ReadOnly)
                D.Save(S)
            Next
            ' Options as a user leaves them; Params.ini is written by the program's own writer.
            F.ChOverWR.Checked = True : F.ChOmitFiles.Checked = True : F.ChShutDown.Checked = True : F.ChResume.Checked = False
            F.ChZipAfter.Checked = True : F.ChSingleZip.Checked = True : F.ChDelZip.Checked = True : F.ChToBin.Checked = True
            F.RHFDel.Checked = True : F.TFilenameMove.Text = "名字" : F.THeader.Text = "页眉" : F.TDelKeys.Text = "k1"
            F.RpropertiesSet.Checked = True : F.NInsertMid.Value = 3 : F.CmbSaveas.SelectedIndex = 2
            F.LDot.Text = "/tmp/模板.dot" : F.ChToGray.Checked = True
            ' SaveOrSetParams with False writes the options into the Params field; Written keeps
            ' that text for the check after the start.
            CallPrivate(F, "SaveOrSetParams", False)
            Dim Written = CStr(GetField(F, "Params"))
            ' RebootList.txt, holding the files, and ShutDown 1, holding the position, are what
            ' the start reads to resume.
            File.WriteAllLines(Path.Combine(通用声明.StrDir, "RebootList.txt"), Src)
            SaveSetting("DCDocBatDo", "Default", "ShutDown", "1")
            ' The program starts again (the test host's arguments make it a restart).
            G = New Form1()
            Shown = New List(Of String)
            Dim T = Answering(Shown)
            ' Show runs the form's start, which resumes the batch; the timer answers its questions
            ' and keeps their texts.
            G.Show()
            T.Dispose()
            ' An attempt counts only if Params.ini still holds what it wrote; a read error leaves
            ' OnDisk empty and the start is tried again.
            Dim OnDisk = ""
            Try
                OnDisk = File.ReadAllText(Ini)
            Catch ex As IOException
            End Try
            If OnDisk = Written Then Exit For
        Next
        Try
            ' Every check reads G, the restarted form, so it shows what the start restored.
            Assert.True(G.ChOverWR.Checked And G.ChOmitFiles.Checked And G.ChShutDown.Checked And Not G.ChResume.Checked And Not G.ChStep.Checked)
            Assert.True(G.ChZipAfter.Checked And G.ChSingleZip.Checked And G.ChDelZip.Checked And G.ChToBin.Checked)
            ' Of the 28 ChListWord items only 18 is ticked, as Ready left it.
            Assert.Equal({18}, Enumerable.Range(0, 28).Where(Function(I) G.ChListWord.GetItemChecked(I)))
            Assert.True(G.RHFDel.Checked And Not G.RPropertiesDel.Checked And G.ChToGray.Checked)
            Assert.Equal({"名字", "页眉", "k1", "/tmp/模板.dot"}, {G.TFilenameMove.Text, G.THeader.Text, G.TDelKeys.Text, G.LDot.Text})
            Assert.Equal(3D, G.NInsertMid.Value)
            Assert.Equal(2, G.CmbSaveas.SelectedIndex)
            ' NStart shows 1, the value held in ShutDown.
            Assert.Equal(1D, G.NStart.Value)
            ' The run that followed the start goes on from the second file (ShutDown 1): the first is
            ' left as it was, the second unprotected, overwritten, zipped beside itself and removed.
            Assert.Equal("处理完毕！", Shown.Last)
            Assert.Equal(Aspose.Words.ProtectionType.ReadOnly, New Aspose.Words.Document(Src(0)).ProtectionType)
            For Each S In Src.Skip(1)
                Assert.False(File.Exists(S))
                ' Path.ChangeExtension gives the per-file zip beside the source; its single entry
                ' is copied out to check.docx so it can be opened.
                Using Z = New ZipArchive(File.OpenRead(Path.ChangeExtension(S, ".zip")))
                    Dim Tmp = Path.Combine(InD, "check.docx")
                    Using R = Z.Entries.Single.Open(), Wr = File.Create(Tmp)
                        R.CopyTo(Wr)
                    End Using
                    Assert.Equal(Aspose.Words.ProtectionType.NoProtection, New Aspose.Words.Document(Tmp).ProtectionType)
                End Using
            Next
            ' The ShutDown setting is cleared by the end of the resumed run.
            Assert.Equal("", GetSetting("DCDocBatDo", "Default", "ShutDown", "x"))
        Finally
            ' G is disposed even when a check fails.
            G.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ZipOfAFolderWithASubfolderHoldsItsFiles()
        Dim D = NewDir(), Zip = Path.Combine(NewDir(), "z.zip")
        Docs(D, "a.docx") : Directory.CreateDirectory(Path.Combine(D, "sub"))
        ' A folder and an archive path: the empty subfolder adds no entry, so only a.docx is in
        ' the archive.
        CallPrivate(LoadedForm(), "ZipperFoldFiles", D, Zip)
        Using Z = New ZipArchive(File.OpenRead(Zip))
            Assert.Equal({"a.docx"}, Z.Entries.Select(Function(E) E.FullName))
        End Using
    End Sub

    <Fact>
    Public Sub ZipWithDeleteKeepsTheSourcesWhenAnEntryFails()
        Dim D = NewDir(), Src = Docs(D, "a.docx", "b.docx"), List = Path.Combine(D, "list.txt")
        File.WriteAllLines(List, Src)
        ' FileShare.None holds b.docx so it cannot be read; the call, given the list file and
        ' True, must throw.
        Using Held = New FileStream(Src(1), FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            Assert.ThrowsAny(Of Exception)(Sub() CallPrivate(LoadedForm(), "ZipperFoldFiles", D, Path.Combine(D, "z.zip"), List, True))
        End Using
        ' Neither source is deleted, not even a.docx, although its entry may already have been
        ' written.
        Assert.True(File.Exists(Src(0)) And File.Exists(Src(1)))
    End Sub
End Class
