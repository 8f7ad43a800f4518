Imports System.Text.RegularExpressions
Imports System.Drawing.Printing
Imports System.IO
Imports Microsoft.Office.Interop

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Item 21 for one file. With RMerge the file is appended to MergeDoc through MergeBuilder after
    ''' the separator chosen in CmbInsertBreak (paragraph mark, page break, section break), and the
    ''' merged document is saved once it holds NMergeMax files; what is left is saved when the batch
    ''' ends (MergeSave). A file that cannot be opened is left out. Otherwise the file is printed.
    ''' </summary>
    Private Function PrntOrMerge(ByVal sFile As String)
        On Error Resume Next
        If RMerge.Checked Then
            Dim SrcDoc As New Aspose.Words.Document(sFile)
            If Err.Number <> 0 Then Return Nothing
            MergeMode = True
            If MergeDoc Is Nothing Then
                MergeDoc = SrcDoc
                MergeBuilder = New Aspose.Words.DocumentBuilder(MergeDoc)
            Else
                MergeBuilder.MoveToDocumentEnd()
                Select Case CmbInsertBreak.SelectedIndex
                    Case 1
                        MergeBuilder.InsertBreak(Aspose.Words.BreakType.PageBreak)
                    Case 2
                        MergeBuilder.InsertBreak(Aspose.Words.BreakType.SectionBreakNewPage)
                    Case Else
                        MergeBuilder.InsertBreak(Aspose.Words.BreakType.ParagraphBreak)
                End Select
                MergeBuilder.InsertDocument(SrcDoc, Aspose.Words.ImportFormatMode.KeepSourceFormatting)
            End If
            MergeNum += 1
            If MergeNum >= NMergeMax.Value Then MergeSave(False)
        Else
            PrntFile(sFile)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Saves MergeDoc as TMergeName.docx in LDir and lets the next file start a new merged document.
    ''' Once a batch has been split by NMergeMax its files are numbered (name1, name2, ...); a batch
    ''' that ends before the first split keeps the plain name. With ChMergeAndPrnt the saved
    ''' document is printed. BatchEnd closes the batch's numbering.
    ''' </summary>
    Private Sub MergeSave(ByVal BatchEnd As Boolean)
        On Error Resume Next
        If MergeDoc IsNot Nothing Then
            If Not BatchEnd Or MergeSaved > 0 Then MergeSaved += 1
            Dim MergeFile As String = LDir.Text & "\" & TMergeName.Text.Trim & IIf(MergeSaved > 0, MergeSaved, "") & ".docx"
            MergeDoc.Save(MergeFile)
            MergeDoc = Nothing : MergeBuilder = Nothing : MergeNum = 0
            If ChMergeAndPrnt.Checked Then PrntFile(MergeFile)
        End If
        If BatchEnd Then MergeSaved = 0 : MergeMode = False
    End Sub

    ''' <summary>
    ''' Opens the file in Word (PrntWord, created once per batch) and prints it to CmbPrnt: straight
    ''' with Word's defaults (ChSinglePrnt), the custom ranges of TPrntCustom (PrintBreaks), or all
    ''' pages; NCopy copies, all, odd or even pages. The document printed last stays open
    ''' (PrntDoc) until the next file or the end of the batch, which closes it.
    ''' </summary>
    Private Sub PrntFile(ByVal sFile As String)
        On Error Resume Next
        If PrntWord Is Nothing Then
            PrntWord = New Word.Application
            PrntWord.Visible = False
            PrntWord.DisplayAlerts = 0
        End If
        If PrntDoc IsNot Nothing Then PrntDoc.Saved = True : PrntDoc.Close()
        PrntWord.ActivePrinter = CmbPrnt.Text
        PrntDoc = PrntWord.Documents.Open(sFile)
        If ChSinglePrnt.Checked Then
            PrntWord.PrintOut()
        ElseIf RPrntCustom.Checked Then
            PrintBreaks(PrntWord, TPrntCustom.Text, NCopy.Value)
        Else
            '0=wdPrintAllDocument；PageType 0=全部 1=奇数页 2=偶数页
            PrntWord.PrintOut(Range:=0, Copies:=CInt(NCopy.Value), PageType:=IIf(ChAllPage.Checked, 0, IIf(ChOdd.Checked, 1, 2)), Collate:=ChPage.Checked, ManualDuplexPrint:=ChMamal.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Prints the page ranges myRange ("1,3-5,8-0") of ObjWordP's active document, Copies times.
    ''' 0 stands for the last page: for a 32-page document "1,3-5,8-0" prints "1,3-5,8-32" (and
    ''' "0-5" becomes "32-5", as the panel warns). With ChPrntBrk the numbers are sections
    ''' ("s1,s3-s5,s8-s9" for 9 sections).
    ''' </summary>
    Private Sub PrintBreaks(ByRef ObjWordP As Object, ByVal myRange As String, Optional ByVal Copies As Long = 1)
        Dim Ranges() As String = myRange.Split(","), Pg() As String, LastNo As Long, I As Integer, J As Integer
        If ChPrntBrk.Checked Then
            LastNo = ObjWordP.ActiveDocument.Sections.Count
        Else
            LastNo = ObjWordP.ActiveDocument.ComputeStatistics(2) '2=wdStatisticPages
        End If
        For I = 0 To Ranges.Length - 1
            Pg = Ranges(I).Split("-")
            For J = 0 To Pg.Length - 1
                If Val(Pg(J)) = 0 Then Pg(J) = LastNo
                If ChPrntBrk.Checked Then Pg(J) = "s" & Pg(J)
            Next
            Ranges(I) = Join(Pg, "-")
        Next
        '4=wdPrintRangeOfPages
        ObjWordP.PrintOut(Range:=4, Copies:=Copies, Pages:=Join(Ranges, ","), PageType:=IIf(ChAllPage.Checked, 0, IIf(ChOdd.Checked, 1, 2)), Collate:=ChPage.Checked, ManualDuplexPrint:=ChMamal.Checked)
    End Sub
    ''' <summary>
    ''' Runs one source file through every task checked in ChListWord, in a fixed order, on a single
    ''' Aspose document, then saves it to OutFile or converts it, and deletes or lists the original.
    ''' HasDelCopyMove and FailNum are ByRef counters that the caller carries across files. Pi and
    ''' Total only feed the status text. GoOn is never set to True, so every exit returns False.
    ''' Whole-batch tasks set Abrt instead, so the caller can stop after the first file.
    ''' </summary>
    Private Function DCWordHandle(ByVal sFile As String, ByVal OutFile As String, Optional ByRef HasDelCopyMove As Long = 0, Optional ByVal Pi As Long = 0, Optional ByVal Total As Long = 0, Optional ByRef FailNum As Long = 0, Optional ByVal CmdLine As String = "") As Boolean
        ' Writes the path into the per-user VB settings store before any work, so the file last
        ' attempted stays recorded even if processing fails later.
        SaveSetting("DCDocBatDo", "Default", "DCDocBatDo", sFile)

        Dim doc As Aspose.Words.Document = Nothing
        Dim builder As Aspose.Words.DocumentBuilder = Nothing
        Dim GoOn As Boolean = False, HasDelete As Boolean
        Dim OoxmlOptions As Aspose.Words.Saving.OoxmlSaveOptions
        Dim DocName As String
        Dim FExt As String
        Dim NameWithExt As String = Path.GetFileName(sFile)
        Dim Di As Double
        Dim bDocxFile As Boolean, bMoveOk As Boolean, hasError As Boolean, bKillOri As Boolean
        Dim OriFilePath As String
        Dim mOriFileDate As Date

        ' Keeps the original path because renaming for item 3 or 19 can rewrite sFile. Deleting
        ' the original at the end uses this copy.
        OriFilePath = sFile
        ' Read before anything is saved, so that the source file's time can be stamped onto the
        ' output when CmbDateSet index 1 is chosen.
        mOriFileDate = File.GetLastWriteTime(sFile)

        '提取文档中的图片
        If _
            ChListWord.GetItemCheckState(27) = CheckState.Checked Then
            ' Item 27 only saves this file's pictures into OutFile's folder (split at its last "\" or
            ' "/"), one file a picture; the status line shows the count, and nothing else is done.
            DrawPic = True
            Me.LSt.Text = "正在提取图片中..." & Pi + 1 & "/" & Total & "；本文档图片数：" & ExtractImages(sFile, Strings.Left(OutFile, InStrRev(Replace(OutFile, "\", "/"), "/") - 1), CmbPicSaveas.Text, If(ChSmallSize.Checked, NSmallWid.Value, 0), If(ChSmallSize.Checked, NSmallHeight.Value, 0))
            Return GoOn
        End If

        Dim FPos As Long

        ' Item 26 without ChToHyper runs one merge over the LDir folder with the LDot template and
        ' no loaded document, then aborts the batch. With ChToHyper checked, the merge runs per
        ' document instead.
        If _
            ChListWord.GetItemCheckState(26) = CheckState.Checked And ChToHyper.Checked = False Then
            MailMerge = True
            DCMailMerge(LDir.Text, LDot.Text, False, "", "", Nothing, Nothing)
            Abrt = True
            Return GoOn
        End If
        ' Shared flag, reset to False for every file that gets this far.
        LineBreakToParaBreak = False

        ' Dir returns an empty string when the file is gone, so a missing file is skipped without
        ' being counted in FailNum.
        If Dir(sFile, FileAttribute.Normal) = "" Then Return GoOn
        If _
            ChListWord.GetItemCheckState(21) = CheckState.Checked Then PrntOrMerge(sFile) : Return GoOn

        ' Base name without the last extension. For example, "a.b.docx" gives FPos 4 and DocName
        ' "a.b". Item 19 reuses this value.
        FPos = InStrRev(NameWithExt, ".")
        DocName = Strings.Left(NameWithExt, FPos - 1)
        BackDo = False
        HasFanToJ = False

        NewFileName = ""
        ' FExt keeps the dot, so ".docx" has length 5 and sets bDocxFile, while ".doc" has
        ' length 4 and does not. That flag later picks Docx or Doc format when saving.
        FPos = InStrRev(sFile, ".")  '检测文件的扩展名
        FExt = Mid(sFile, FPos)
        bDocxFile = FExt.Length > 4

        ' FileMoveCopyDel gets doc and builder as well. If doc is still Nothing afterwards, it is
        ' loaded below. When HasDelete comes back True the file has been handled there, so the
        ' counter is incremented and no editing or saving follows. The failure count appears in
        ' the status only when bMoveOk is set.
        If ChListWord.GetItemCheckState(0) = CheckState.Checked Then
            bMoveOk = FileMoveCopyDel(sFile, HasDelete, OutPath, doc, builder, FailNum)
            If HasDelete Then
                HasDelCopyMove += 1
                If bMoveOk Then Me.LSt.Text = "正在处理中..." & Pi + 1 & "/" & Total & "；已删除/移动/复制" & HasDelCopyMove & "；异常文档数：" & FailNum : Return GoOn
                Me.LSt.Text = "正在处理中..." & Pi + 1 & "/" & Total & "；已删除/移动/复制" & HasDelCopyMove
                Return GoOn
            End If
        End If

        If ChOmitFiles.Checked And ChListWord.GetItemCheckState(21) = CheckState.Unchecked Then
            ' Size in megabytes. For example, 3,145,728 bytes gives 3.0 and is skipped when
            ' NFileSize is 3, because the test is "at or above".
            Di = FileLen(sFile) / 1024 / 1024
            If Di >= Convert.ToDouble(NFileSize.Value) Then
                Return GoOn
            End If
        End If

        If doc Is Nothing Then
            ' On Error Resume Next stays active for the rest of this procedure, so later failures
            ' never throw. Err keeps the last error number, which the disk-full checks below read.
            ' A file Aspose cannot open, such as a damaged one, is counted in FailNum and skipped.
            On Error Resume Next
            doc = New Aspose.Words.Document(sFile)
            hasError = Err.Number <> 0
            If (hasError = True) Or Dir(sFile, FileAttribute.Normal) = "" Then
                FailNum += 1
                Me.LSt.Text = "正在处理中..." & Pi + 1 & "/" & Total & "；异常文档数：" & FailNum
                Return GoOn
            End If
            On Error Resume Next
            builder = New Aspose.Words.DocumentBuilder(doc)
        End If

        ' Checks again after loading, so a file that vanished in the meantime is counted as a
        ' failure and left unsaved.
        If Dir(sFile, FileAttribute.Normal) = "" Then
            hasError = Err.Number <> 0
            FailNum += 1
            If (hasError = True) Or Dir(sFile, FileAttribute.Normal) = "" Then
                Me.LSt.Text = "正在处理中..." & Pi + 1 & "/" & Total & "；异常文档数：" & FailNum
                Return GoOn
            End If
        End If

        If ChListWord.GetItemCheckState(22) = CheckState.Checked Then
            ReadDetectDoc(sFile, OutFile, doc, builder)
        End If

        ' A nonzero FormatStyle runs the background step once per batch, this time with the loaded
        ' document. Unlike item 27, it does not abort, and processing of this file goes on.
        If FormatStyle <> 0 Then '处理文档背景
            If Not BackHasDone Then BackDocHandle(sFile, OutFile, CmdLine, doc, builder)
            BackHasDone = True
        End If

        ' Every editing block below first calls Unprotect, with errors ignored, so a protected
        ' source does not block the change. The block order is the order in which edits are
        ' applied to the same document: page setup, layout, pictures, cleanup, headers and
        ' footers, watermarks, and only then text replacement.
        If ChListWord.GetItemCheckState(16) = CheckState.Checked Then
            On Error Resume Next
            doc.Unprotect()
            PageSetupAndFormat(sFile, OutFile, doc, builder)
        End If
        If ChListWord.GetItemCheckState(7) = CheckState.Checked Then '排版文档
            On Error Resume Next
            doc.Unprotect()
            FormatDocument(sFile, OutFile, doc, builder)
        End If

        On Error Resume Next
        ' Item 18 only removes protection. The document is saved unprotected unless item 20 or
        ' password mode 2 protects it again.
        If ChListWord.GetItemCheckState(18) = CheckState.Checked Then doc.Unprotect()

        If ChListWord.GetItemCheckState(12) = CheckState.Checked Then '删除图片
            On Error Resume Next
            doc.Unprotect()
            ' Pictures are deleted here unless item 13 is also checked and deletes them all itself
            ' (ChDelAllPics with CmbPicSize index 0).
            If (ChListWord.GetItemCheckState(13) = CheckState.Unchecked) Or (ChListWord.GetItemCheckState(13) = CheckState.Checked And Not (CmbPicSize.SelectedIndex = 0 And ChDelAllPics.Checked)) Then
                DelPics(sFile, OutFile, doc, builder)
            End If
        End If
        If ChListWord.GetItemCheckState(24) = CheckState.Checked Then doc.Unprotect() : PicsOps(sFile, OutFile, doc, builder) '图片专用处理 序号24
        If ChListWord.GetItemCheckState(6) = CheckState.Checked Then doc.Unprotect() : HypersEdit(sFile, OutFile, doc, builder, True) '超链接处理 序号6

        If ChListWord.GetItemCheckState(13) = CheckState.Checked Then '转换多余内容
            On Error Resume Next
            doc.Unprotect()
            If CDelPages.Checked Then DelPages(sFile, OutFile, doc, builder)
            Call MulDelOps(sFile, OutFile, doc, builder)
        End If

        If ChListWord.GetItemCheckState(11) = CheckState.Checked Then '删除可能的空白文档
            On Error Resume Next
            doc.Unprotect()
            DelBlankParaAndPage(sFile, OutFile, doc, builder)
        End If

        If ChListWord.GetItemCheckState(10) = CheckState.Checked Then '删除隐藏文本和白色文本
            On Error Resume Next
            doc.Unprotect()
            DelHideWhiteText(sFile, OutFile, doc, builder)
        End If

        If ChListWord.GetItemCheckState(1) = CheckState.Checked Then '页眉页脚处理 序号1
            On Error Resume Next
            doc.Unprotect()
            HeaderFooter(sFile, OutFile, doc, builder)
        End If

        If ChListWord.GetItemCheckState(2) = CheckState.Checked Then  '水印处理 序号2
            On Error Resume Next
            doc.Unprotect()
            WaterAddClear(sFile, OutFile, doc, builder)
        End If

        If ChListWord.GetItemCheckState(4) = CheckState.Checked Then  '段尾加标记符号
            On Error Resume Next
            doc.Unprotect()
            AddRndCharsToParasEnds(sFile, OutFile, doc, builder)
        End If

        If ChListWord.GetItemCheckState(5) = CheckState.Checked Then   '段尾加隐藏汉字序号5
            On Error Resume Next
            doc.Unprotect()
            AddRndHideText(sFile, OutFile, doc, builder)
        End If

        If ChListWord.GetItemCheckState(8) = CheckState.Checked Then   '去文档属性
            PropertiesClsSet(sFile, OutFile, doc, builder)
        End If

        If ChListWord.GetItemCheckState(9) = CheckState.Checked Then
            On Error Resume Next
            doc.Unprotect()
            FanToJ(sFile, OutFile, doc, builder)
        End If

        If ChListWord.GetItemCheckState(14) = CheckState.Checked Then   '文档内容批量替换
            On Error Resume Next
            doc.Unprotect()
            MulReplaceOps(sFile, OutFile, doc, builder)
        End If

        ' Item 3 picks a new file name when no earlier step has set NewFileName. It takes the
        ' first non-blank line of the document text, cut to 50 characters, without the characters
        ' a file name cannot hold, so text "\r\r Annual Report?\r..." yields "Annual Report".
        If ChListWord.GetItemCheckState(3) = CheckState.Checked Then
            If NewFileName = "" Then
                Dim ArrayRange As String, R1() As String
                Dim lR As Long
                ArrayRange = builder.Document.Range.Text
                ArrayRange = Replace(ArrayRange, vbCrLf, vbCrLf)
                ' Turning CR into CRLF and then splitting on CR leaves a leading LF on each piece,
                ' which Trim removes before the blank test.
                ArrayRange = Replace(ArrayRange, vbCr, vbCrLf)
                R1 = ArrayRange.Split(ControlChars.Cr)

                lR = UBound(R1)
                ' The loop stops at lR - 1, so the last piece after the final CR is never used as
                ' a name. Pi is reused as the loop variable here.
                For Pi = 0 To lR - 1
                    If Not R1(Pi).Trim = "" And Not R1(Pi).Trim = vbCr Then
                        NewFileName = Strings.Left(R1(Pi).Trim, 50)
                        NewFileName = Replace(NewFileName, vbCr, "")
                        NewFileName = Regex.Replace(NewFileName, "[\""\<\>\\\|\/\*\?\:\x00-\x1f]", "").Trim
                        Exit For
                    End If
                Next
                ' A document with no text to name it by (pictures only) keeps its own name, unless
                ' item 19's rule below gives one.
                If NewFileName = "" And ChListWord.GetItemCheckState(19) = CheckState.Unchecked Then NewFileName = DocName
            End If

            ' With overwrite on, both paths are redirected into the source folder, and the source
            ' is deleted after a successful save (bKillOri). For example, "C:\in\a.docx" with name
            ' "Report" becomes "C:\in\Report.docx". Otherwise only the name part of OutFile changes,
            ' and its folder stays.
            If ChOverWR.Checked Then
                On Error Resume Next
                bKillOri = True
                FPos = InStrRev(sFile, Path.DirectorySeparatorChar)
                sFile = Strings.Left(sFile, FPos) & NewFileName & FExt
                OutFile = sFile
            Else
                FPos = InStrRev(OutFile, "\")
                OutFile = Strings.Left(OutFile, FPos) & NewFileName & FExt
            End If
        Else
            ' Item 19 starts from the source base name and applies one of three edits. The first
            ' replaces TDelName regex matches with TNewName. The second inserts TNewName where
            ' CmbFileAdd says: in front (文件名首), behind (文件名尾), at position NNameMid (文件名中)
            ' or on both sides (文件名首尾). The third deletes the matches. An invalid pattern throws inside
            ' Regex.Replace, so the assignment is skipped and the name stays as it was.
            If ChListWord.GetItemCheckState(19) = CheckState.Checked Then

                FPos = InStrRev(sFile, Path.DirectorySeparatorChar)
                NewFileName = Mid(sFile, FPos + 1)
                FPos = InStrRev(NewFileName, ".")
                NewFileName = Strings.Left(NewFileName, FPos - 1)

                If ChNameReplace.Checked Then
                    On Error Resume Next
                    NewFileName = Regex.Replace(NewFileName, TDelName.Text, TNewName.Text)
                ElseIf ChFilenameAdd.Checked Then
                    If CmbFileAdd.SelectedIndex = 1 Or CmbFileAdd.SelectedIndex = 3 Then NewFileName = NewFileName & TNewName.Text
                    If CmbFileAdd.SelectedIndex = 2 And NNameMid.Value > 1 Then
                        ' Insertion is 1-based. "report" with NNameMid 3 and TNewName "X" gives
                        ' Left 2 = "re" plus "X" plus Mid from 3 = "port", so "reXport".
                        NewFileName = Strings.Left(NewFileName, Convert.ToInt32(NNameMid.Value - 1)) & TNewName.Text &
                                      Mid(NewFileName, Convert.ToInt32(NNameMid.Value))
                    ElseIf CmbFileAdd.SelectedIndex <> 1 Then
                        NewFileName = TNewName.Text & NewFileName
                    End If
                Else
                    On Error Resume Next
                    NewFileName = Regex.Replace(NewFileName, TDelName.Text, "")
                End If

                If ChOverWR.Checked Then
                    On Error Resume Next
                    bKillOri = True
                    FPos = InStrRev(sFile, Path.DirectorySeparatorChar)
                    sFile = Strings.Left(sFile, FPos) & NewFileName & FExt
                    OutFile = sFile
                Else

                    FPos = InStrRev(OutFile, "\")
                    OutFile = Strings.Left(OutFile, FPos) & NewFileName & FExt
                End If
            End If
        End If

        ' Runs after renaming, so InsertDocToHeadEnd receives the final output path.
        If ChListWord.GetItemCheckState(15) = CheckState.Checked Then  '插入文件于首尾
            On Error Resume Next
            doc.Unprotect()
            InsertDocToHeadEnd(sFile, OutFile, doc, builder)
        End If

        ' Only when item 19's edit above left no name, the output name is rebuilt from DocName
        ' with the TDelName matches removed, keeping OutFile's current folder and extension. The
        ' name item 19 chose above (replace, insert or delete) otherwise stands.
        If ChListWord.GetItemCheckState(19) = CheckState.Checked And NewFileName = "" Then
            DocName = Regex.Replace(DocName, TDelName.Text, "")
            FPos = InStrRev(OutFile, ".")
            FExt = Mid(OutFile, FPos)
            FPos = InStrRev(OutFile, "\")
            OutFile = Strings.Left(OutFile, FPos)
            OutFile = OutFile & DocName & FExt
        End If

        If ChListWord.GetItemCheckState(23) = CheckState.Checked Then
            On Error Resume Next
            doc.Unprotect()
            ' RenameFile returns the path to use from here on. The second argument is True for any
            ' CmbAfterRename choice past the first.
            OutFile = RenameFile(OutFile, CmbAfterRename.SelectedIndex > 0, doc, builder)
        End If

        If ChListWord.GetItemCheckState(25) = CheckState.Checked Then '加文档版权标记 序号25
            On Error Resume Next
            doc.Unprotect()
            AddCopyRights(sFile, OutFile, doc, builder)
        End If

        ' Protection comes after all content steps, because each of those calls Unprotect and
        ' would otherwise remove it. Password mode 2 applies read-only protection with TPassword
        ' even when item 20 is off; item 20 alone uses ProtectPWD.
        If (ChListWord.GetItemCheckState(20) = CheckState.Checked) Or CmbPassword.SelectedIndex = 2 Then
            On Error Resume Next
            doc.Unprotect()
            On Error Resume Next
            doc.Protect(Aspose.Words.ProtectionType.ReadOnly, If(CmbPassword.SelectedIndex = 2, TPassword.Text, ProtectPWD))
        End If

        If ChListWord.GetItemCheckState(26) = CheckState.Checked And ChToHyper.Checked Then
            DCMailMerge(LDir.Text, LDot.Text, True, sFile, OutFile, doc, builder)
        End If

        ' The loop exists only to repeat the save after VB runtime error 61, disk full. Any other
        ' outcome, success or a different error, leaves the loop once.
        Do
            If ChListWord.GetItemCheckState(17) = CheckState.Checked Then ''序号17
                ' Item 17 swaps the extension. Left keeps the dot, so "C:\out\a.docx" with "pdf"
                ' becomes "C:\out\a.pdf". On a retry this gives the same path again.
                FPos = InStrRev(OutFile, ".") '把原先老的扩展名换掉
                OutFile = Strings.Left(OutFile, FPos)
                OutFile = OutFile & CmbSaveas.Text

                ' Choice 4 renders pages to JPEG files in a folder named after the output without
                ' its extension, as 0.jpeg, 1.jpeg and so on, at 300 dpi and quality 90.
                If CmbSaveas.SelectedIndex = 4 Then
                    Dim Di2 As Long
                    Dim pgCur As Aspose.Words.Saving.ImageSaveOptions
                    Dim PageCount As Long
                    Dim doc2 As Aspose.Words.Document
                    Dim builder2 As Aspose.Words.DocumentBuilder
                    Dim DirName As String
                    Dim hasError2 As Boolean

                    PageCount = doc.PageCount
                    pgCur = New Aspose.Words.Saving.ImageSaveOptions(Aspose.Words.SaveFormat.Jpeg)
                    doc2 = New Aspose.Words.Document()
                    builder2 = New Aspose.Words.DocumentBuilder(doc2)

                    If ChImgDoc.Checked Then
                        ' Builds a second document to collect the page images. The 0.19685039...
                        ' inch margins equal 5 mm on A4 paper.
                        builder2.PageSetup.DifferentFirstPageHeaderFooter = False
                        builder2.PageSetup.LeftMargin = Aspose.Words.ConvertUtil.InchToPoint(0.19685039370078738)
                        builder2.PageSetup.TopMargin = Aspose.Words.ConvertUtil.InchToPoint(0.19685039370078738)
                        builder2.PageSetup.RightMargin = Aspose.Words.ConvertUtil.InchToPoint(0.19685039370078738)
                        builder2.PageSetup.BottomMargin = Aspose.Words.ConvertUtil.InchToPoint(0.19685039370078738)
                        builder2.PageSetup.PaperSize = Aspose.Words.PaperSize.A4
                    End If
                    ' With PageCount 1, each Save call renders only the page set in PageIndex.
                    pgCur.PageCount = 1

                    FPos = InStrRev(OutFile, ".")
                    DirName = Strings.Left(OutFile, FPos - 1)
                    On Error Resume Next
                    Directory.CreateDirectory(DirName & "\")

                    pgCur.Resolution = 300
                    pgCur.UseHighQualityRendering = True
                    pgCur.UseAntiAliasing = True
                    pgCur.JpegQuality = 90

                    For Di2 = 0 To PageCount - 1
                        pgCur.PageIndex = Di2
                        Do
                            On Error Resume Next
                            doc.Save(DirName & "\" & Di2 & ".jpeg", pgCur)
                            If Err.Number = 61 Then
                                Dim result As Microsoft.VisualBasic.MsgBoxResult = _
                                    MsgBox(Microsoft.VisualBasic.Left(OutFile, 1) & "盘磁盘空间不足，请释放空间后重试保存！",
                                           MsgBoxStyle.Critical Or MsgBoxStyle.RetryCancel, "消息")
                                If (result = MsgBoxResult.Retry) Then
                                Else
                                    ' hasError2 is never cleared, so after one abandoned page no
                                    ' later page image is inserted into doc2.
                                    hasError2 = True
                                    Exit Do
                                End If
                            Else
                                Exit Do
                            End If
                        Loop

                        If ChImgDoc.Checked And Not hasError2 Then builder2.InsertImage(DirName & "\" & Di2 & ".jpeg")
                        LSt.Text = "状态：当前文档转图片中..." & Di2 + 1 & "/" & PageCount

                        ' Without VLD or VIPVld, rendering stops once the page index passes half
                        ' the page count. For 10 pages, index 6 is the first above 5, so pages 0
                        ' to 6 give 7 images. A one-page document renders fully.
                        If Not VLD And Not VIPVld Then
                            If Di2 > PageCount / 2 Then
                                Exit For
                            End If
                        End If
                    Next
                    ' The image-only document replaces doc. It is saved as the folder name plus
                    ' ".docx" or ".doc", chosen by the source extension, with the optional
                    ' password. The JPEG folder is then deleted with its contents. Without
                    ' ChImgDoc, the folder of images is the result, and nothing is written to
                    ' OutFile.
                    If ChImgDoc.Checked Then
                        doc = doc2.Clone
                        doc2 = Nothing
                        builder2 = Nothing

                        Do
                            If bDocxFile Then
                                OutFile = DirName & ".docx"
                                OoxmlOptions = New Aspose.Words.Saving.OoxmlSaveOptions(Aspose.Words.SaveFormat.Docx)
                                If CmbPassword.SelectedIndex = 1 Then '加密文档
                                    OoxmlOptions.Compliance = _
                                        Aspose.Words.Saving.OoxmlCompliance.Iso29500_2008_Transitional
                                    OoxmlOptions.Password = TPassword.Text
                                End If

                                On Error Resume Next
                                doc.Save(OutFile, OoxmlOptions)
                            Else
                                OutFile = DirName & ".doc"
                                OoxmlOptions = New Aspose.Words.Saving.OoxmlSaveOptions(Aspose.Words.SaveFormat.Doc)
                                If CmbPassword.SelectedIndex = 1 Then '加密文档
                                    OoxmlOptions.Compliance = _
                                        Aspose.Words.Saving.OoxmlCompliance.Iso29500_2008_Transitional
                                    OoxmlOptions.Password = TPassword.Text
                                End If

                                On Error Resume Next
                                doc.Save(OutFile, OoxmlOptions)
                            End If
                            If Err.Number = 61 Then
                                Dim result As Microsoft.VisualBasic.MsgBoxResult = _
                                    MsgBox(Microsoft.VisualBasic.Left(OutFile, 1) & "盘磁盘空间不足，请释放空间后重试保存！",
                                           MsgBoxStyle.Critical Or MsgBoxStyle.RetryCancel, "消息")
                                If (result = MsgBoxResult.Retry) Then
                                Else
                                    Abrt = True
                                    Exit Do
                                End If
                            Else
                                Exit Do
                            End If
                        Loop
                        hasError = Err.Number <> 0

                        On Error Resume Next
                        Directory.Delete(DirName, True)
                        ' Clears any error left by the folder deletion, so the disk-full check
                        ' below does not react to it.
                        Err.Clear()
                    End If
                Else
                    ' Choice 7 writes one multi-page TIFF. ChGrayTiff selects CCITT3 compression,
                    ' otherwise LZW is used.
                    If CmbSaveas.SelectedIndex = 7 Then
                        Dim TiffOptions As Aspose.Words.Saving.ImageSaveOptions
                        TiffOptions = New Aspose.Words.Saving.ImageSaveOptions(Aspose.Words.SaveFormat.Tiff)
                        TiffOptions.Resolution = 300
                        TiffOptions.UseHighQualityRendering = True
                        TiffOptions.UseAntiAliasing = True
                        TiffOptions.JpegQuality = 90
                        If ChGrayTiff.Checked Then
                            TiffOptions.TiffCompression = Aspose.Words.Saving.TiffCompression.Ccitt3
                        Else
                            TiffOptions.TiffCompression = Aspose.Words.Saving.TiffCompression.Lzw
                        End If
                        On Error Resume Next
                        doc.Save(OutFile, TiffOptions)
                    ElseIf CmbSaveas.SelectedIndex > 1 Then
                        On Error Resume Next
                        ' Every other choice above 1 calls Save with CmbSaveAs2's text as the
                        ' second argument.
                        doc.Save(OutFile, CmbSaveAs2.Text)
                    Else
                        ' Choice 0 saves as Doc and choice 1 as Docm. A password adds ISO 29500
                        ' Transitional compliance.
                        If CmbSaveas.SelectedIndex = 0 Then
                            OoxmlOptions = New Aspose.Words.Saving.OoxmlSaveOptions(Aspose.Words.SaveFormat.Doc)
                        ElseIf CmbSaveas.SelectedIndex = 1 Then
                            OoxmlOptions = _
                                New Aspose.Words.Saving.OoxmlSaveOptions(Aspose.Words.SaveFormat.Docm)
                        End If

                        If CmbPassword.SelectedIndex = 1 Then '加密文档
                            OoxmlOptions.Compliance = _
                                Aspose.Words.Saving.OoxmlCompliance.Iso29500_2008_Transitional
                            OoxmlOptions.Password = TPassword.Text
                        End If

                        On Error Resume Next
                        doc.Save(OutFile, OoxmlOptions)
                    End If
                End If

            Else
                ' Without conversion, the format follows the extension length worked out above.
                ' ".docx" saves as Docx, and any four-character extension, ".rtf" included, saves
                ' in Doc format under its own name.
                If bDocxFile Then
                    OoxmlOptions = New Aspose.Words.Saving.OoxmlSaveOptions(Aspose.Words.SaveFormat.Docx)

                    If CmbPassword.SelectedIndex = 1 Then '加密文档
                        OoxmlOptions.Compliance = Aspose.Words.Saving.OoxmlCompliance.Iso29500_2008_Transitional
                        OoxmlOptions.Password = TPassword.Text
                    End If

                    On Error Resume Next
                    doc.Save(OutFile, OoxmlOptions)
                Else
                    OoxmlOptions = New Aspose.Words.Saving.OoxmlSaveOptions(Aspose.Words.SaveFormat.Doc)

                    If CmbPassword.SelectedIndex = 1 Then '加密文档
                        OoxmlOptions.Compliance = Aspose.Words.Saving.OoxmlCompliance.Iso29500_2008_Transitional
                        OoxmlOptions.Password = TPassword.Text
                    End If
                    On Error Resume Next
                    doc.Save(OutFile, OoxmlOptions)
                End If
            End If
            ' Runs after whichever save branch ran. Err 61 asks the user, and giving up sets Abrt
            ' so the batch stops after this file.
            If Err.Number = 61 Then
                Dim result As Microsoft.VisualBasic.MsgBoxResult = _
                    MsgBox(Microsoft.VisualBasic.Left(OutFile, 1) & "盘磁盘空间不足，请释放空间后重试保存！",
                           MsgBoxStyle.Critical Or MsgBoxStyle.RetryCancel, "消息")
                If (result = MsgBoxResult.Retry) Then

                Else
                    Abrt = True
                    Exit Do
                End If
            Else
                Exit Do
            End If
        Loop
        ' A save that failed, disk full given up included, keeps the original below.
        hasError = hasError Or Err.Number <> 0

        On Error Resume Next
        ' Restores the source file's last-write time onto the output, read first, when CmbDateSet
        ' index 1 is chosen.
        If CmbDateSet.SelectedIndex = 1 Then
            File.SetLastWriteTime(OutFile, mOriFileDate)
        End If
        ' Deletes the original by OriFilePath once the save has succeeded. It goes to the
        ' Recycle Bin when ChToBin is checked, showing only error dialogs, and is otherwise removed
        ' permanently with Kill.
        If ChDelOri.Checked And Not hasError Then
            If ChToBin.Checked Then
                Do
                    On Error Resume Next
                    My.Computer.FileSystem.DeleteFile(OriFilePath, FileIO.UIOption.OnlyErrorDialogs,
                                                      FileIO.RecycleOption.SendToRecycleBin, FileIO.UICancelOption.DoNothing)
                    If Err.Number = 61 Then
                        Dim result As Microsoft.VisualBasic.MsgBoxResult = _
                            MsgBox("系统回收站空间不足，请清理回收站后重试删除操作！",
                                   MsgBoxStyle.Critical Or MsgBoxStyle.RetryCancel, "消息")
                        If (result = MsgBoxResult.Retry) Then

                        Else
                            ' Giving up here also disables BStop along with aborting the batch.
                            Abrt = True
                            BStop.Enabled = False
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If
                Loop
            Else
                On Error Resume Next
                Kill(OriFilePath)
            End If
        End If
        ' Overwrite with a new name (items 3 and 19): the source goes unless the output took its place
        ' (the same file as the file system names it, so "a.docx" renamed "A" on Windows stays).
        If bKillOri And Not hasError And Dir(OutFile) <> Dir(OriFilePath) Then Kill(OriFilePath)

        ' Collects the output path for a later zip, one line per file, only when zipping per batch
        ' rather than per file. Dir skips outputs that were never written, such as a failed save.
        If ChZipAfter.Checked And Not ChSingleZip.Checked Then
            If Not Dir(OutFile) = "" Then Me.MyWrZip.WriteLine(OutFile)
        End If

        ' GoOn is still False here, as at every other exit.
        Return GoOn
    End Function
    ''' <summary>
    ''' Double-clicking selects the whole path so it can be replaced in one go.
    ''' </summary>
    Private Sub TDir_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TDir.DoubleClick
        TDir.SelectionStart = 0
        TDir.SelectionLength = Len(TDir.Text)
    End Sub
    ''' <summary>
    ''' LDir, the folder DCMailMerge uses, and OutPath, the output folder of a run, only take the
    ''' trimmed text when it names an existing directory. Otherwise the previous ones stay.
    ''' </summary>
    Private Sub TDir_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TDir.LostFocus
        TDir.Text = TDir.Text.Trim
        If Not Dir(TDir.Text, FileAttribute.Directory) = "" Then LDir.Text = TDir.Text : OutPath = LDir.Text & "\"
    End Sub
    ''' <summary>
    ''' Selects the whole text on double-click, as TDir does.
    ''' </summary>
    Private Sub TIn_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TIn.DoubleClick
        TIn.SelectionStart = 0
        TIn.SelectionLength = Len(TIn.Text)
    End Sub
End Class
