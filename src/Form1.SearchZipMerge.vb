Imports System
Imports System.IO
Imports System.IO.Path

Imports vb = Microsoft.VisualBasic
Imports System.Text
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.SystemInformation
Imports System.IO.Compression
Imports java.util.zip

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scans one folder for files whose extension appears in FO.Filter, then recurses into
    ''' subfolders when ChSub is checked. With ChReadAndDo checked, each match is processed at once.
    ''' Otherwise matches are queued in ListBox1, and in step mode (ChStep) they are processed in
    ''' batches of NMax. Fi and Abrt are form-level and never reset here, so the running file count
    ''' and the stop flag carry through every recursive call. The return value is always
    ''' String.Empty.
    ''' </summary>
    Private Function SearchFile(ByVal folder As String, Optional ByVal DoMe As Boolean = False, Optional ByVal stTime As Date = Nothing)
        If Directory.Exists(folder) = False Then Return String.Empty
        Dim dirs() As String
        Dim tmpExt As String
        Dim extdot As Long
        Dim OutFile As String
        Dim F1, F2 As String
        Dim hrs As Long, min, sec
        Dim StTm As Date

        '获取文件夹下面的所有文件的文件路径
        Dim fList As String() = Directory.GetFiles(folder)
        '遍历文件夹中的各文件
        Dim Idx As Integer
        Dim Lc As String, IDC As Long
        '首先查看有没有可能恢复的列表文件
        Dim StartLine As Long = CLng(GetSetting("DCDocBatDo", "Default", "NStart", CStr(NStart.Value)))
        For Idx = 0 To fList.GetUpperBound(0)
            extdot = 0
            tmpExt = ""

            ' InStrRev searches the whole path, so extdot is the last dot anywhere in it, or 0
            ' when there is none.
            extdot = InStrRev(fList(Idx), ".")
            On Error Resume Next
            ' Example: "D:\in\Report.DOCX" gives ".DOCX", lowered to ".docx", so tmpExt is
            ' "*.docx". When extdot is 0, Mid raises an error, which is suppressed and leaves
            ' tmpExt empty.
            tmpExt = "*" & Mid(fList(Idx), extdot).ToLower '扩展名
            ' The And is bitwise: Err.Number = 0 gives -1 (all bits set) or 0. So the InStr
            ' position survives only when no error was raised, and a suppressed Mid error rejects
            ' the file. The match is a substring test against the whole filter text.
            If (InStr(FO.Filter, tmpExt) And Err.Number = 0) Then
                ' Fi counts every matching file across all recursive calls and drives the limits,
                ' progress and speed figures below.
                Fi = Fi + 1
                If ChReadAndDo.Checked Then
                    ' A resumed run skips the files counted before StartI, the one it stopped at.
                    If Fi < StartI Then Continue For
                    ' The ShutDown setting records the count before processing starts, so an
                    ' interrupted run leaves the file it was working on.
                    SaveSetting("DCDocBatDo", "Default", "ShutDown", CStr(Fi))
                    Lc = fList(Idx)
                    Dim NewFN, Folds As String
                    If ChOverWR.Checked Then
                        NewFN = Lc
                    Else
                        ' With ChKeepDir, the source folder tree is rebuilt under OutPath.
                        If ChKeepDir.Checked Then
                            F1 = Path.GetFileName(Lc)
                            ' Mid from the first separator drops a drive letter and colon.
                            ' Example: "D:\in\sub\a.doc" gives "\in\sub\a.doc", which is
                            ' cut at the last separator to "\in\sub", giving OutPath & "\in\sub"
                            ' and then NewFN OutPath & "\in\sub\a.doc"; "/in/sub/a.doc" gives "/in/sub".
                            Folds = Mid(Lc, InStr(Lc, IO.Path.DirectorySeparatorChar))
                            extdot = InStrRev(Folds, IO.Path.DirectorySeparatorChar)
                            Folds = Strings.Left(Folds, extdot - 1)
                            Folds = OutPath & Folds
                            ' A failed CreateDirectory is suppressed here, and NewFN is still
                            ' built on the missing folder.
                            On Error Resume Next
                            If Directory.Exists(Folds) = False Then
                                Directory.CreateDirectory(Folds & "\")
                            End If
                            NewFN = Folds & "\" & F1
                        Else
                            F1 = Path.GetFileName(Lc)
                            NewFN = OutPath & "\" & F1
                        End If
                    End If
                    If CmbType.SelectedIndex = 0 Then
                        ' ContinueDo stores source and target, tab-separated, before the handler
                        ' runs, so the pair in progress can be read back after a crash.
                        BackHasDone = False : NewFileName = "" : SaveSetting("DCDocBatDo", "Default", "ContinueDo", Lc & vbTab & NewFN)
                        DCWordHandle(Lc, NewFN, HasDelCopyMoveSuc, Fi, Fi, FailNumSuc, CmdLine)
                    ElseIf CmbType.SelectedIndex = 1 Then

                    End If
                    ' Elapsed whole seconds since stTime. min briefly holds the same seconds to
                    ' serve as the divisor below.
                    sec = DateDiff(DateInterval.Second, stTime, Now)
                    min = sec
                    hrs = Math.Round(sec / 60 + 0.5, 0)
                    ' The seconds are added to midnight to get a clock-style value. Example: 125
                    ' seconds shows as 00:02:05.
                    sec = DateAdd(DateInterval.Second, sec, CDate("00:00:00"))
                    ' Files per minute, computed as count divided by seconds, times 60. Example:
                    ' 30 files in 120 seconds gives 15/min.
                    min = Int(Fi / min * 60)
                    LElapse.Text = "耗时:：" & sec & "：平均速度=" & min & "/min"
                    Application.DoEvents()
                    ' In merge mode, reaching NMergeMax files sets Abrt, which also stops the
                    ' subfolder recursion.
                    If MergeMode Then
                        LSt.Text = "状态：正在边加载边文档合并处理中..." & Fi & "/" & NMergeMax.Value
                        If Fi >= NMergeMax.Value Then
                            Abrt = True : Exit For
                        End If
                    Else
                        LSt.Text = "状态：正在边加载边处理中，请稍候..." & Idx + 1 & "/" & fList.Length & "；已处理：" & Fi
                    End If
                    ' Not binds tighter than And, and And tighter than Or. So this stops on Abrt,
                    ' or when not logged in (VLD false) and more than 10 files have been handled.
                    If Abrt Or Not VLD And Fi > 10 Then Abrt = True : Exit For '停止他的执行
                Else
                    ' Load-only mode stops once the count passes NMax, or passes 10 while not
                    ' logged in.
                    If (Fi > NMax.Value) Or (Fi > 10 And VLD = False) Then
                        Abrt = True : Exit For
                    Else
                        ' Without step mode every match is queued. With it, only matches at or
                        ' after the saved StartLine are queued.
                        If (ChStep.Checked = False) Or (ChStep.Checked And Fi >= StartLine) Then
                            ListBox1.Items.Add(fList(Idx))
                            LSt.Text = "状态：正在加载文件中，请稍候..." & Idx + 1 & "/" & fList.Length & "；文件数：" & ListBox1.Items.Count
                            ' In step mode a full batch is processed here and the list is then
                            ' cleared, so ListBox1 never holds more than NMax entries.
                            If ChStep.Checked And ListBox1.Items.Count >= NMax.Value Then
                                '生成大文件分批处理中的临时列表文档
                                ' NStart holds Fi, the files counted so far, so a later run starts there.
                                SaveSetting("DCDocBatDo", "Default", "NStart", CStr(Fi)) '记录最新处理的文件数
                                StartLine = ListBox1.Items.Count
                                StTm = Now '开始时间
                                ' RebootList.txt in StrDir is overwritten with the current batch
                                ' as UTF-8, one path per line.
                                Dim sw As New StreamWriter(StrDir & "\RebootList.txt", False, Encoding.UTF8)
                                sw.AutoFlush = True
                                For IDC = 0 To ListBox1.Items.Count - 1
                                    sw.WriteLine(ListBox1.Items(IDC))
                                Next IDC
                                sw.Flush() : sw.Close() : sw.Dispose()
                                For IDC = 0 To ListBox1.Items.Count - 1
                                    ' ShutDown holds the file's number as Fi counts it, the batch
                                    ' ending at Fi.
                                    SaveSetting("DCDocBatDo", "Default", "ShutDown", CStr(Fi - ListBox1.Items.Count + IDC + 1))
                                    If MergeMode Then
                                        LSt.Text = "正在文档合并中..." & IDC + 1 & "/" & NMergeMax.Value
                                    Else
                                        LSt.Text = "正在连续分批处理中..." & IDC + 1 & "/" & ListBox1.Items.Count
                                    End If
                                    Lc = ListBox1.Items(IDC)
                                    Dim NewFN, Folds As String
                                    If ChOverWR.Checked Then
                                        NewFN = Lc
                                    Else
                                        If ChKeepDir.Checked Then
                                            F1 = Path.GetFileName(Lc)
                                            Folds = Mid(Lc, InStr(Lc, IO.Path.DirectorySeparatorChar))
                                            extdot = InStrRev(Folds, IO.Path.DirectorySeparatorChar)
                                            Folds = Strings.Left(Folds, extdot - 1)
                                            Folds = OutPath & Folds
                                            On Error Resume Next
                                            If Directory.Exists(Folds) = False Then
                                                Directory.CreateDirectory(Folds & "\")
                                            End If
                                            NewFN = Folds & "\" & F1
                                        Else
                                            F1 = Path.GetFileName(Lc)
                                            NewFN = OutPath & "\" & F1
                                        End If
                                    End If
                                    If CmbType.SelectedIndex = 0 Then
                                        BackHasDone = False : NewFileName = ""
                                        ' The handler gets the batch index and batch size as its
                                        ' progress values.
                                        DCWordHandle(Lc, NewFN, HasDelCopyMoveSuc, IDC, ListBox1.Items.Count, FailNumSuc, CmdLine)
                                    ElseIf CmbType.SelectedIndex = 1 Then

                                    End If
                                    sec = DateDiff(DateInterval.Second, StTm, Now)
                                    min = sec
                                    hrs = Math.Round(sec / 60 + 0.5, 0)
                                    sec = DateAdd(DateInterval.Second, sec, CDate("00:00:00"))
                                    min = Int((IDC + 1) / min * 60)
                                    LElapse.Text = "耗时:：" & sec & "：平均速度=" & min & "/min"
                                    Application.DoEvents()

                                    ' Single-file zip writes the archive next to the output file.
                                    ' Example: NewFN "E:\out\a.docx" gives folder "E:\out" and
                                    ' archive "E:\out\a.zip".
                                    If ChZipAfter.Checked And ChSingleZip.Checked Then
                                        extdot = InStrRev(Replace(NewFN, "/", "\"), "\")
                                        OutFile = Strings.Left(NewFN, extdot - 1)
                                        F2 = Mid(NewFN, extdot + 1)
                                        extdot = InStrRev(F2, ".")
                                        F2 = OutFile & "\" & Strings.Left(F2, extdot - 1) & ".zip"
                                        ZipperSingle(OutFile, F2, NewFN, ChDelZip.Checked, ChToBin.Checked)
                                    End If

                                    If Abrt Or Not VLD And IDC > 10 Then Abrt = True : Exit For
                                    Application.DoEvents()
                                Next IDC
                                ' Emptying the queue lets the next batch start counting from zero
                                ' against NMax.
                                ListBox1.Items.Clear()
                            End If
                        End If
                    End If
                End If
            End If
            Application.DoEvents()
            If Abrt Then Exit For
        Next Idx
        ' Subfolders are only searched when ChSub is checked.
        If Not ChSub.Checked Then Return String.Empty
        dirs = Directory.GetDirectories(folder)
        '遍历当前目录中的所有子目录
        Dim i As Integer
        For i = 0 To dirs.GetUpperBound(0)
            ' Checked before each subfolder: load mode stops once Fi passes NMax, and an Abrt set
            ' by a deeper call unwinds every level.
            If (Not ChReadAndDo.Checked And (Fi > NMax.Value)) Or Abrt Then Abrt = True : Exit Function
            SearchFile(dirs(i), DoMe, stTime)
            Application.DoEvents()
        Next i
    End Function

    Private Sub LAbout_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LAbout.DoubleClick
        FAbout.ShowDialog()
    End Sub

    Private Sub LReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LReg.Click
        FReg.ShowDialog()
    End Sub
    ''' <summary>
    ''' Writes one zip archive through the vjslib java.util.zip streams. The inputs come either from
    ''' a UTF-8 list file, one path per line, or from every file in aFilePath. Each entry is stored
    ''' under its bare file name, so the inputs must not contain two files with the same name.
    ''' </summary>
    Private Sub ZipperFoldFiles(ByVal aFilePath As String, ByVal aArchiveName As String, Optional ByVal FilesList As String = "", Optional ByVal DelSrc As Boolean = False, Optional ByVal ToBin As Boolean = False)
        'aFilePath待包含的文件所在文件夹根目录；
        'aArchiveName生成的zip文件名；
        Dim AllFiles() As String, ArcFi As String, GetList As New ArrayList
        Dim FSOut As java.io.FileOutputStream = Nothing
        Dim bRelPath As Boolean = True, TotFile As Long, AFile As String, NTot As Long
        Dim ArcNm As String = aArchiveName
        '获取文件夹下所有文件
        AllFiles = Directory.GetFiles(aFilePath)
        Dim ZOut As java.util.zip.ZipOutputStream
        Dim ExFi, EFi As String
        Dim ZipByte() As SByte, ZipFi As java.io.FileInputStream, ZFo As java.util.zip.ZipEntry
        Dim NRead As Integer
        ' List mode keeps only lines naming an existing file, and NTot counts only those. In
        ' folder mode NTot stays zero.
        If FilesList <> "" Then
            Dim sr As New StreamReader(FilesList, Encoding.UTF8)
            Do
                ExFi = sr.ReadLine.Trim
                If Dir(ExFi, FileAttribute.Normal) <> "" Then GetList.Add(ExFi) : NTot = NTot + 1
            Loop Until sr.EndOfStream
            sr.Close() : sr.Dispose()
        Else
            For Each AFi In AllFiles
                GetList.Add(AFi)
            Next
        End If
        ' Creating the output stream overwrites any existing archive of that name.
        FSOut = New java.io.FileOutputStream(ArcNm)
        ' A failed read or write closes the open streams before the error goes on to the caller.
        On Error GoTo CloseStreams
        ZOut = New java.util.zip.ZipOutputStream(FSOut)
        For Each ArcFi In GetList
            AFile = ArcFi
            TotFile = TotFile + 1
            EFi = Path.GetFileName(ArcFi)
            ' Only the file name goes into the entry, so folder structure is not kept in the
            ' archive.
            ZFo = New java.util.zip.ZipEntry(EFi)
            ZFo.setMethod(ZipEntry.DEFLATED)
            ZOut.putNextEntry(ZFo)
            ZipFi = New java.io.FileInputStream(ArcFi)
            ' A signed-byte buffer is used because the Java streams work in sbyte. read returns -1
            ' at end of file, which ends the copy loop.
            ReDim ZipByte(8191)
            Do
                NRead = ZipFi.read(ZipByte, 0, ZipByte.Length)
                If NRead <= 0 Then Exit Do
                ZOut.write(ZipByte, 0, NRead)
            Loop
            ZipFi.close()
            ZOut.closeEntry()
            LSt.Text = "状态：文件包压缩中...." & TotFile & "/" & NTot : Application.DoEvents()
        Next
        ZOut.close() : FSOut.close()
        ' The sources are deleted only after the archive streams are closed, so the zip is
        ' complete before any file goes.
        If DelSrc Then
            For Each AFile In GetList
                If ToBin Then
                    On Error Resume Next
                    ' Goes to the Recycle Bin and shows only error dialogs. A failure is
                    ' suppressed, and the file stays.
                    My.Computer.FileSystem.DeleteFile(AFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin, FileIO.UICancelOption.DoNothing)
                Else
                    On Error Resume Next
                    Kill(AFile)
                End If
            Next
        End If
        Exit Sub
CloseStreams:
        If ZipFi IsNot Nothing Then ZipFi.close()
        FSOut.close() : Throw Err.GetException()
    End Sub

    ''' <summary>
    ''' Writes a zip holding only SrcFile, stored under its file name, to aArchiveName. The caller
    ''' derives the archive name from the source name.
    ''' </summary>
    Private Sub ZipperSingle(ByVal aFilePath As String, ByVal aArchiveName As String, ByVal SrcFile As String, Optional ByVal DelSrc As Boolean = False, Optional ByVal ToBin As Boolean = False)
        'aFilePath待包含的文件所在文件夹根目录；
        'aArchiveName生成的zip文件名；
        Dim AllFiles() As String, ArcFi As String, GetList As New ArrayList
        Dim FSOut As java.io.FileOutputStream = Nothing
        Dim bRelPath As Boolean = True
        Dim ArcNm As String = aArchiveName
        '获取文件夹下所有文件
        AllFiles = Directory.GetFileSystemEntries(aFilePath)
        Dim ZOut As java.util.zip.ZipOutputStream
        Dim ExFi, EFi As String
        Dim ZipByte() As SByte, ZipFi As java.io.FileInputStream, ZFo As java.util.zip.ZipEntry
        Dim NRead As Integer
        ' bRelPath is set True above, so the list always holds just SrcFile.
        If bRelPath Then
            GetList.Add(SrcFile)
        Else
            For Each ExFi In AllFiles
                GetList.Add(ExFi)
            Next
        End If
        FSOut = New java.io.FileOutputStream(ArcNm)
        ' A failed read or write closes the open streams before the error goes on to the caller.
        On Error GoTo CloseStreams
        ZOut = New java.util.zip.ZipOutputStream(FSOut)
        For Each ArcFi In GetList
            EFi = Path.GetFileName(ArcFi)
            ZFo = New java.util.zip.ZipEntry(EFi)
            ZFo.setMethod(ZipEntry.DEFLATED)
            ZOut.putNextEntry(ZFo)
            ZipFi = New java.io.FileInputStream(ArcFi)
            ReDim ZipByte(8191)
            Do
                NRead = ZipFi.read(ZipByte, 0, ZipByte.Length)
                If NRead <= 0 Then Exit Do
                ZOut.write(ZipByte, 0, NRead)
            Loop
            ZipFi.close()
            ZOut.closeEntry()
        Next
        ZOut.close() : FSOut.close()
        ' The source is deleted only after the archive streams are closed, so the zip is complete
        ' before the file goes.
        If DelSrc Then
            If ToBin Then
                On Error Resume Next
                My.Computer.FileSystem.DeleteFile(SrcFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin, FileIO.UICancelOption.DoNothing)
            Else
                On Error Resume Next
                Kill(SrcFile)
            End If
        End If
        Exit Sub
CloseStreams:
        If ZipFi IsNot Nothing Then ZipFi.close()
        FSOut.close() : Throw Err.GetException()
    End Sub

    Public Sub Unzip(ByVal strZipFileName As String, ByVal strUnzipFileName As String, Optional ByVal strPassword As String = "")

    End Sub



    ''' <summary>
    ''' Shows the "WelcomeString" entry from the named resource set in this assembly, then releases
    ''' the resource sets that were loaded.
    ''' </summary>
    Private Sub MyResourceManager()
        Dim MyResource As Resources.ResourceManager
        MyResource = New Resources.ResourceManager("MyResourcesWinApp.MyResources", System.Reflection.Assembly.GetExecutingAssembly)
        MessageBox.Show(MyResource.GetString("WelcomeString"))
        MyResource.ReleaseAllResources()
    End Sub

    Private Sub ChZipAfter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChZipAfter.CheckedChanged
        ' Zipping is refused in Word mode when ChListWord item 0 or 24 is checked. Setting Checked
        ' to False here raises this handler again with the box off.
        If CmbType.SelectedIndex = 0 And (ChListWord.GetItemCheckState(24) = CheckState.Checked Or ChListWord.GetItemCheckState(0) = CheckState.Checked) Then
            ChZipAfter.Checked = False : Beep()
        End If
        ' The dependent zip options are always cleared and can only be chosen while ChZipAfter is
        ' on.
        ChDelZip.Checked = False : ChDelZip.Enabled = ChZipAfter.Checked
        ChSingleZip.Checked = False : ChSingleZip.Enabled = ChZipAfter.Checked
    End Sub

    ''' <summary>
    ''' ChToBin is cleared and enabled only while either delete option (ChDelOri or ChDelZip) is on.
    ''' </summary>
    Private Sub ChDelZip_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChDelZip.CheckedChanged
        ChToBin.Checked = False : ChToBin.Enabled = (ChDelOri.Checked Or ChDelZip.Checked)
    End Sub

    ''' <summary>
    ''' VLD is read after the login dialog closes, and once it is set the button stays disabled.
    ''' </summary>
    Private Sub BLogin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BLogin.Click
        FLogin.ShowDialog()
        If VLD Then BLogin.Enabled = False : BLogin.Text = "已登录"
    End Sub

    ''' <summary>
    ''' Turning field merge on fills in a sample field list and makes sure a template and a data
    ''' source are chosen. It prompts through the double-click handlers when either is missing or
    ''' has the wrong type.
    ''' </summary>
    Private Sub ChFields_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChFields.CheckedChanged
        If ChFields.Checked = True Then
            TMergeList.Text = "{姓名}" & vbCrLf & "{性别}{电话}" & vbCrLf & "{地址}"
        End If
        If (ChFields.Checked = True) Then
            Dim extdot As Integer, Ext As String
            extdot = InStrRev(LDot.Text, ".")
            If Dir(LDot.Text, FileAttribute.Normal) <> "" Then
                Ext = Mid(LDot.Text, Math.Max(extdot, 1)).Trim.ToLower '扩展名
                ' A template type is rejected here because, in field-merge mode, LDot_DoubleClick
                ' offers only .doc and .docx.
                If InStr(Ext, ".dot") Then LDot.Text = "邮件合并模板文档未指定(双击指定)" : LDot_DoubleClick(sender, e)
                extdot = InStrRev(LRepImg.Text, ".")
                Ext = Mid(LRepImg.Text, Math.Max(extdot, 1)).Trim.ToLower '扩展名
                ' The data source extension must appear in this list; a name without a dot (the
                ' label when none is chosen) is taken whole and does not. If the user still picks no
                ' existing file, field merge is switched back off.
                If InStr("*.xls;*.xlsx;*.mdb;*.dbf;*.accdb", Ext) = 0 Then
                    LRepImg.Text = "邮件合并数据源文档未指定(双击指定)" : LRepImg_DoubleClick(sender, e)
                    If Dir(LRepImg.Text, FileAttribute.Normal) = "" Then
                        ChFields.Checked = False
                    End If
                End If
                LImgField.Text = "邮件合并数据文件："
                LImgRep.Enabled = True
            Else '不存在则指定
                LImgField.Text = "邮件合并数据文件："
                LImgRep.Enabled = True
                LDot.Text = "邮件合并模板文档未指定(双击指定)" : LDot_DoubleClick(sender, e)
                LRepImg.Text = "邮件合并数据源文档未指定(双击指定)" : LRepImg_DoubleClick(sender, e)

                LRepImg.Enabled = True : Application.DoEvents()
            End If
        ElseIf ChRepAsImg.Checked Then
            LImgField.Text = "图   片   文  件："
        ElseIf ChReplaceDoc.Checked Then
            LImgField.Text = "Word文档："
        End If
        ' Importing records from text is allowed only outside field-merge, read-and-do and image
        ' modes.
        BInputMerge.Enabled = (Not (ChFields.Checked = True)) And (Not ChReadAndDo.Checked) And (Not ChRepAsImg.Checked)
        LRepImg.Enabled = ChRepAsImg.Checked Or ChReplaceDoc.Checked Or ChFields.Checked
    End Sub

    ''' <summary>
    ''' Loads merge records from a text file. Each non-blank line is split on backslashes, and
    ''' fields 0 through nf are kept, joined by doubled backslashes, one record per line.
    ''' </summary>
    Private Sub BInputMerge_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BInputMerge.Click
        ' FO.Filter is also the extension list SearchFile matches against, so choosing a file here
        ' leaves it as text files only.
        FO.Filter = "文本类|*.txt" : FO.Multiselect = False : FO.Title = "指定文本文件" : FO.FileName = "" : FO.ShowDialog()
        TMergeRecords.Text = ""
        Dim F1 As String = "", Rc As String = "", Records As Long = 0, NM As Long = 0, nf As Integer, Rec() As String, Idx As Integer
        On Error Resume Next
        ' TMergeList.Tag is the field count, as in TMergeRecords_Validating; nf is the last index.
        nf = TMergeList.Tag - 1
        If Dir(FO.FileName, FileAttribute.Normal) <> "" Then
            Dim sr As New StreamReader(FO.FileName)
            Do
                F1 = sr.ReadLine.Trim
                If F1 <> "" Then
                    ' The appended "\\" guarantees trailing empty fields. Example: "A\B\C" becomes
                    ' "A\B\C\\", which splits into A, B, C and two empty fields (upper bound 4).
                    ' With nf = 2 the record is "A\\B\\C\\".
                    F1 = F1 & "\\"
                    Rec = F1.Split("\")
                    ' Lines with too few fields to reach index nf are dropped and are not counted
                    ' in NM.
                    If UBound(Rec) >= nf Then
                        For Idx = 0 To nf
                            Rc = Rc & Rec(Idx) & "\\"
                        Next
                        Rc = Rc & vbCrLf : NM = NM + 1
                    End If
                End If
            Loop Until sr.EndOfStream
            sr.Close() : sr.Dispose()
            TMergeRecords.Text = Rc : TMergeRecords.Tag = NM
        Else
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Picks the merge template. In field-merge mode only .doc and .docx are offered, otherwise
    ''' template types too. This also replaces FO.Filter.
    ''' </summary>
    Private Sub LDot_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LDot.DoubleClick
        If ChFields.Checked = True Then
            FO.Filter = "Word|*.doc;*.docx"
        Else
            FO.Filter = "Word|*.doc;*.docx;*.dot;*.dotx;*.dotm"
        End If
        FO.Title = "指定邮件合并Word模板文档" : FO.Multiselect = False : FO.FileName = "" : FO.ShowDialog()
        TMergeRecords.Text = ""
        Dim F1 As String = ""
        ' The label changes only when the chosen path names an existing file, so cancelling keeps
        ' the old template.
        If Dir(FO.FileName, FileAttribute.Normal) <> "" And FO.FileName <> "" Then LDot.Text = FO.FileName
    End Sub

    ''' <summary>
    ''' Rebuilds the records box when it loses focus and stores the record count in its Tag. In
    ''' hyperlink mode each line is kept whole. Otherwise the first TMergeList.Tag fields, split
    ''' at "\\", are kept, each cut to 50 characters.
    ''' </summary>
    Private Sub TMergeRecords_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TMergeRecords.Validating
        Dim FiL As String = TMergeRecords.Text.Trim, iM As Long = 0, Records As Long = 0, NM As Integer
        Dim FiLL() As String, Rec() As String
        FiLL = Split(FiL, vbCrLf) : iM = UBound(FiLL)
        ' TMergeList.Tag is the field count set by TMergeList_Validating; one less is the last
        ' field index to keep.
        Dim mNm As Integer = TMergeList.Tag - 1, Jx As Long, Kx As Integer
        FiL = ""
        '要记录记录数
        For Jx = 0 To iM
            Rec = Split(FiLL(Jx), "\\")
            NM = UBound(Rec)
            If ChToHyper.Checked Then
                FiL = FiL & FiLL(Jx).Trim & vbCrLf
                Records = Records + 1
            Else
                If NM >= mNm Then
                    For Kx = 0 To mNm
                        ' Example: line "A\\B\\C" with the Tag at 2 keeps indices 0 and 1 and gives
                        ' "A\\B\\". A line with fewer fields is dropped.
                        FiL = FiL & Strings.Left(Rec(Kx), 50) & "\\"
                    Next
                    FiL = FiL & vbCrLf : Records = Records + 1
                End If
            End If
        Next
        TMergeRecords.Text = FiL : TMergeRecords.Tag = Records
        ' When nothing usable remains, sample records are filled in with a Tag matching their
        ' count: 2 in hyperlink mode, 1 otherwise.
        If FiL = "" Or Records = 0 Or TMergeRecords.Text.Trim = "" Then
            If ChToHyper.Checked Then
                TMergeRecords.Text = "http://www.docsoft.example/" & vbCrLf & "http://downloads.example/downs/Index.html"
                TMergeRecords.Tag = 2
            Else : TMergeRecords.Text = "张三\\男\\示例路1号\\555-0100" : TMergeRecords.Tag = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the field list when it loses focus and stores the line count in its Tag, which
    ''' TMergeRecords_Validating reads. In hyperlink mode each entry is cut to 30 characters.
    ''' </summary>
    Private Sub TMergeList_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TMergeList.Validating
        Dim FiL As String = TMergeList.Text.Trim, iM As Integer = 0, Records As Integer = 0, NM As Integer
        Dim FiLL() As String
        FiLL = Split(FiL, vbCrLf) : iM = UBound(FiLL) : FiL = ""
        If ChToHyper.Checked Then
            '超链接要求最大只能有二十个
            For NM = 0 To iM
                ' The exit test comes before the entry and the count, so no more than 20 entries
                ' are kept and the Tag never goes above 20 in hyperlink mode.
                If NM > 19 Then Exit For
                FiL = FiL & Strings.Left(FiLL(NM), 30) & vbCrLf
                Records = Records + 1
            Next
        Else
            For NM = 0 To iM
                FiL = FiL & FiLL(NM) & vbCrLf
                Records = Records + 1
            Next
        End If
        ' Outside hyperlink mode every line counts, blank ones included.
        TMergeList.Text = FiL : TMergeList.Tag = Records
        ' An empty list is replaced by two sample entries, and the Tag is set to 2 to match them.
        If Records = 0 Or TMergeList.Text.Trim = "" Then
            If ChToHyper.Checked Then
                TMergeList.Text = "待转换成超链接的文字1" & vbCrLf & "待转换成超链接的文字2"
            Else
                TMergeList.Text = "姓名" & vbCrLf & "电话"
            End If
            TMergeList.Tag = 2
        End If

    End Sub

End Class
