Imports System.IO, System.Text.RegularExpressions
Imports System.Collections.Generic, System.Linq
Imports Aspose.Words, Aspose.Words.Drawing, Aspose.Words.Tables

Partial Public Class Form1
    Inherits System.Windows.Forms.Form
#Region "定义变量"
#End Region

    ''' <summary>
    ''' Keeps the input-folder list in step with the typed box: when focus leaves, a path that
    ''' exists and is not yet listed is added and selected.
    ''' </summary>
    Private Sub TIn_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TIn.LostFocus
        TIn.Text = TIn.Text.Trim
        ' Dir with vbDirectory returns a non-empty name only when the path exists, so text that
        ' names nothing is left in the box but never reaches the list.
        If Dir(TIn.Text, vbDirectory) <> "" Then
            For t As Integer = 0 To CmbInDir.Items.Count - 1
                ' Stops at the first item with exactly the same text, so the list holds no
                ' duplicates; the existing entry is also not reselected.
                If CmbInDir.Items(t) = TIn.Text Then Return
            Next
            CmbInDir.Items.Add(TIn.Text)
            CmbInDir.SelectedIndex = CmbInDir.Items.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Adds a folder picked in the browser dialog to the input list, with the same duplicate check
    ''' as the typed box.
    ''' </summary>
    Private Sub BInDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BInDir.Click
        FD.ShowNewFolderButton = False : FD.Description = "指定输入目录"
        ' From here on any runtime error is skipped and execution carries on with the next
        ' statement. A cancel adds nothing (not the folder the shared FD last held).
        On Error Resume Next
        If FD.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' The picked path is compared item by item; an equal entry ends the handler, otherwise the
        ' path is appended and becomes the selection.
        If FD.SelectedPath <> "" Then
            For t As Long = 0 To CmbInDir.Items.Count - 1
                If CmbInDir.Items.Item(t) = FD.SelectedPath Then
                    Return
                End If
            Next
            CmbInDir.Items.Add(FD.SelectedPath)
            CmbInDir.SelectedIndex = CmbInDir.Items.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Removes the list entry whose text equals the combo's current text; an empty list only beeps.
    ''' </summary>
    Private Sub BDelIndir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BDelIndir.Click
        If CmbInDir.Items.Count <> 0 Then
            For t As Integer = 0 To CmbInDir.Items.Count - 1
                ' Only the first match is removed; if the text matches no item, the list is left
                ' unchanged.
                If CmbInDir.Text = CmbInDir.Items.Item(t) Then
                    CmbInDir.Items.RemoveAt(t) : Exit For
                End If
            Next
            ' Once the last entry is gone, the leftover text is cleared so no stale folder stays
            ' shown.
            If CmbInDir.Items.Count = 0 Then CmbInDir.Text = ""
        Else
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Reverts typed combo text that is not an existing path, so the combo never loses focus
    ''' holding an unknown folder.
    ''' </summary>
    Private Sub CmbInDir_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbInDir.LostFocus
        ' Falls back to the first listed folder, or to a blank box when nothing is listed.
        If Dir(CmbInDir.Text, vbDirectory) = "" Then
            If CmbInDir.Items.Count <> 0 Then
                CmbInDir.SelectedIndex = 0
            Else
                CmbInDir.Text = ""
            End If
        End If
    End Sub

    Private Function HypersEdit(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing, Optional ByVal NotSave As Boolean = False)
        On Error Resume Next
        If doc Is Nothing Then doc = New Aspose.Words.Document(sFile) : builder = New DocumentBuilder(doc)
        If RClsLink.Checked Then
            '删除超链接，或保留文字/对象只取消链接
            DelOrUnlinkHypers(sFile, OutFile, doc, builder, ChKeepLinks.Checked)
        Else
            '使用新的超链接地址替换
            For Each Hyper As Object In HyperTargets(doc)
                If TypeOf Hyper Is Shape Then Hyper.HRef = TNewLink.Text Else Hyper.Address = TNewLink.Text
            Next
        End If
        ' Called from the low-speed path and from DCWordHandle with NotSave, as their callers save
        ' the document themselves.
        If Not NotSave And OutFile <> "" Then doc.Save(OutFile)
    End Function
    Private Function DelOrUnlinkHypers(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing, Optional ByVal KeepText As Boolean = False)
        On Error Resume Next
        If doc Is Nothing Then doc = New Aspose.Words.Document(sFile) : builder = New DocumentBuilder(doc)
        For Each Hyper As Object In HyperTargets(doc)
            If TypeOf Hyper Is Shape Then
                ' A picture or shape keeps itself when only the link goes (KeepText) or when only the
                ' text is to be cleared (ChRemoveLink); otherwise it is deleted with its link.
                If KeepText Or ChRemoveLink.Checked Then Hyper.HRef = "" Else Hyper.Remove()
            ElseIf KeepText Then
                Hyper.Unlink()
            Else
                Hyper.Remove()
            End If
        Next
    End Function

    ''' <summary>
    ''' The hyperlinks item 6 works on: hyperlink fields (those inside text boxes and shapes only
    ''' with ChHyperDeep) and pictures or shapes with their own link (only with ChTextBoxShape, or
    ''' pictures picked by ChPicLink). With ChCustomHyper, ChContentLink keeps those whose address
    ''' contains TContLink, else ChTextLink keeps the text links and ChPicLink the picture links of
    ''' the CmbLinkStyle wrapping.
    ''' </summary>
    Private Function HyperTargets(ByVal doc As Aspose.Words.Document) As ArrayList
        Dim L As New ArrayList, ByList As Boolean = ChCustomHyper.Checked And Not ChContentLink.Checked
        For Each Fld As Aspose.Words.Fields.Field In doc.Range.Fields
            If Fld.Type <> Aspose.Words.Fields.FieldType.FieldHyperlink Then Continue For
            If Not ChHyperDeep.Checked And Fld.Start.GetAncestor(NodeType.Shape) IsNot Nothing Then Continue For
            If ByList Then
                If ChTextLink.Checked Then L.Add(Fld)
            ElseIf Not ChCustomHyper.Checked Or InStr(CType(Fld, Aspose.Words.Fields.FieldHyperlink).Address, TContLink.Text) > 0 Then
                L.Add(Fld)
            End If
        Next
        For Each Shp As Shape In doc.GetChildNodes(NodeType.Shape, True)
            If Shp.HRef = "" Then Continue For
            If ByList Then
                If Not (ChPicLink.Checked And Shp.HasImage) Then Continue For
                '图片版式：所有、嵌入型、非嵌入型、四周型、紧密型、穿越型、浮于文字上方、浮于文字下方、上下型
                Select Case CmbLinkStyle.SelectedIndex
                    Case 1 : If Not Shp.IsInline Then Continue For
                    Case 2 : If Shp.IsInline Then Continue For
                    Case 3 : If Shp.WrapType <> WrapType.Square Then Continue For
                    Case 4 : If Shp.WrapType <> WrapType.Tight Then Continue For
                    Case 5 : If Shp.WrapType <> WrapType.Through Then Continue For
                    Case 6 : If Shp.WrapType <> WrapType.None Or Shp.BehindText Then Continue For
                    Case 7 : If Shp.WrapType <> WrapType.None Or Not Shp.BehindText Then Continue For
                    Case 8 : If Shp.WrapType <> WrapType.TopBottom Then Continue For
                End Select
                L.Add(Shp)
            ElseIf ChTextBoxShape.Checked And (Not ChCustomHyper.Checked Or InStr(Shp.HRef, TContLink.Text) > 0) Then
                L.Add(Shp)
            End If
        Next
        Return L
    End Function

    ''' <summary>
    ''' Random Chinese characters (the CJK block U+4E00-U+9FA5), 1 to NCopyRight ("版权文字的最大字数")
    ''' characters long. The callers call Randomize first.
    ''' </summary>
    Private Function GetRndText() As String
        Dim L As Long, I As Long
        L = Int(Rnd() * NCopyRight.Value) + 1
        GetRndText = ""
        For I = 1 To L
            GetRndText = GetRndText & ChrW(&H4E00 + Int(Rnd() * (&H9FA5 - &H4E00 + 1)))
        Next
    End Function

    ''' <summary>
    ''' Inserts the copyright text (ChCopyRightText) and then the copyright picture (ChCopyRightImg).
    ''' The text is a non-blank line of RndCopyTexts picked at random, or with ChRndCopyRightText
    ''' random characters (GetRndText), or with ChCopyMessChars too random characters of TTMess; it is
    ''' cut to NCopyRight characters and written in LCopyColor at NCopyFontsize points. The picture is
    ''' a file of ListBox3 picked at random. Each goes in a paragraph of its own, at the position
    ''' CmbCopyRightTextPos / CmbCopyImgPos picks, and every insertion picks its text or file anew.
    ''' </summary>
    Private Function AddCopyRights(ByVal sFile As String, ByVal OutFile As String, Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        Dim Paras() As Node, Texts As New List(Of String), Targets As New List(Of Long)
        Dim Kind As Long, Pos As Long, N As Long, I As Long, K As Long, S As String
        Randomize()
        Paras = doc.GetChildNodes(NodeType.Paragraph, True).Where(Function(P) P.GetAncestor(NodeType.HeaderFooter) Is Nothing).ToArray
        For I = 0 To UBound(RndCopyTexts)
            If RndCopyTexts(I).Trim <> "" Then Texts.Add(RndCopyTexts(I).Trim)
        Next
        ' Kind 0 is the text, kind 1 the picture.
        For Kind = 0 To 1
            If Kind = 0 Then
                If Not ChCopyRightText.Checked Then Continue For
                Pos = CmbCopyRightTextPos.SelectedIndex
                builder.Font.Color = LCopyColor.BackColor : builder.Font.Size = NCopyFontsize.Value
            Else
                builder.Font.ClearFormatting()
                If Not ChCopyRightImg.Checked Or ListBox3.Items.Count = 0 Then Continue For
                Pos = CmbCopyImgPos.SelectedIndex
            End If
            ' Positions 仅文档首, 仅文档尾, 文档首尾, 文档中随机位置. A target is -1 for the start, -2 for
            ' the end, else the paragraph after which the insertion goes: at random positions one
            ' random paragraph in every NCopyInsertMid, so 12 paragraphs with 5 give three insertions.
            Targets.Clear()
            If Pos = 0 Or Pos = 2 Then Targets.Add(-1)
            If Pos = 1 Or Pos = 2 Then Targets.Add(-2)
            If Pos = 3 Then
                N = NCopyInsertMid.Value
                For K = 0 To Paras.Length - 1 Step N
                    Targets.Add(K + Int(Rnd() * Math.Min(N, Paras.Length - K)))
                Next
            End If
            For Each T As Long In Targets
                If Kind = 0 Then
                    If ChRndCopyRightText.Checked And ChCopyMessChars.Checked Then
                        S = ""
                        For I = 1 To Int(Rnd() * NCopyRight.Value) + 1
                            S = S & Mid(TTMess.Text, Int(Rnd() * Len(TTMess.Text)) + 1, 1)
                        Next
                    ElseIf ChRndCopyRightText.Checked Then
                        S = GetRndText()
                    ElseIf Texts.Count > 0 Then
                        S = Texts(Int(Rnd() * Texts.Count))
                    Else
                        S = ""
                    End If
                    S = Strings.Left(S, NCopyRight.Value)
                    If S = "" Then Continue For
                Else
                    S = ListBox3.Items(Int(Rnd() * ListBox3.Items.Count))
                End If
                If T = -1 Then
                    builder.MoveToDocumentStart()
                Else
                    If T = -2 Then builder.MoveToDocumentEnd() Else builder.MoveTo(Paras(T))
                    builder.Writeln()
                End If
                If Kind = 0 Then builder.Write(S) Else builder.InsertImage(S)
                If T = -1 Then builder.Writeln()
            Next
        Next
        builder.Font.ClearFormatting()
    End Function

    ''' <summary>
    ''' Deletes the pages listed in TDelPages, written as for printing ("1,3-5,8-0"; 0 is the last
    ''' page). The numbers are the page numbers the footers show (a section that restarts its
    ''' numbering counts again from its own first number), or the pages in natural order with
    ''' ChDelNoAsc. A lone group "0-N" deletes the last N pages; a group written downwards, such as
    ''' "0-5" among others (read as "last-5"), deletes nothing. Returns the natural page list that
    ''' was handed to DeletePageRange.
    ''' </summary>
    Private Function DelPages(ByVal sFile As String, ByVal OutFile As String, Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing, Optional ByVal BakDelPage As Boolean = False) As String
        Dim Pi As Long, No As Long, LastNo As Long, PageFrom As Long, PageTo As Long
        Dim PageRange As String = TDelPages.Text.Trim, RealPages As String = ""
        Dim Groups() As String, Ab() As String
        Dim PageNos As New List(Of Long)

        If doc Is Nothing Then
            doc = New Aspose.Words.Document(sFile)
            builder = New DocumentBuilder(doc)
        End If
        ' The number shown on every page, in natural page order.
        Dim Lc As New Aspose.Words.Layout.LayoutCollector(doc)
        For Each Sect As Section In doc.Sections
            If ChDelNoAsc.Checked Then
                No = PageNos.Count + 1
            ElseIf Sect.PageSetup.RestartPageNumbering Or PageNos.Count = 0 Then
                No = Sect.PageSetup.PageStartingNumber
            Else
                No = PageNos(PageNos.Count - 1) + 1
            End If
            For Pi = Lc.GetStartPageIndex(Sect) To Lc.GetEndPageIndex(Sect)
                PageNos.Add(No) : No += 1
            Next
        Next
        LastNo = PageNos(PageNos.Count - 1)

        Groups = PageRange.Split(",")
        If UBound(Groups) = 0 And Strings.Left(PageRange, 2) = "0-" Then
            PageFrom = PageNos.Count - Val(Mid(PageRange, 3)) + 1
            If PageFrom < 1 Then PageFrom = 1
            RealPages = PageFrom & "-" & PageNos.Count
        Else
            For Each Grp As String In Groups
                Ab = Grp.Split("-")
                PageFrom = Val(Ab(0)) : PageTo = Val(Ab(UBound(Ab)))
                If PageFrom = 0 Then PageFrom = LastNo
                If PageTo = 0 Then PageTo = LastNo
                For Pi = 0 To PageNos.Count - 1
                    If PageNos(Pi) >= PageFrom And PageNos(Pi) <= PageTo Then RealPages &= "," & (Pi + 1)
                Next
            Next
            RealPages = Mid(RealPages, 2)
        End If

        DeletePageRange(sFile, RealPages, "", doc, builder)
        Return RealPages
    End Function

    ''' <summary>
    ''' Replaces, for each line i, the matches of the regular expression on line i of the find list
    ''' with line i of the replacement list ($1 and the like refer to its groups), one pair after
    ''' the other, and only as many pairs as both lists have. The body pair works in the body
    ''' (ChReplace) and, with ChRepBox, in its text boxes; the header/footer pair works in headers
    ''' (ChRepHeader) and footers (ChRepFooter). An empty find line or an invalid pattern is skipped.
    ''' </summary>
    Private Function MulReplaceOps(ByVal sFile As String, ByVal OutFile As String, Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        Dim Finds() As String, Reps() As String
        On Error Resume Next

        If ChReplace.Checked Then
            Finds = Split(TLookRepBody.Text, vbCrLf)
            Reps = Split(TForRepBody.Text, vbCrLf)
            For Each Para As Paragraph In doc.GetChildNodes(NodeType.Paragraph, True)
                If Para.GetAncestor(NodeType.HeaderFooter) IsNot Nothing Then Continue For
                If ChRepBox.Checked Or Para.GetAncestor(NodeType.Shape) Is Nothing Then ReplaceLines(Para.Range, Finds, Reps)
            Next
        End If

        If ChRepHeader.Checked Or ChRepFooter.Checked Then
            Finds = Split(TLookRepHF.Text, vbCrLf)
            Reps = Split(TForRepHF.Text, vbCrLf)
            For Each Sect As Section In doc.Sections
                For Each Hf As Aspose.Words.HeaderFooter In Sect.HeadersFooters
                    If (Hf.IsHeader And ChRepHeader.Checked) Or (Not Hf.IsHeader And ChRepFooter.Checked) Then ReplaceLines(Hf.Range, Finds, Reps)
                Next
            Next
        End If
    End Function

    ''' <summary>
    ''' Replaces in Rng the matches of the regular expression on each line of Finds with the same
    ''' line of Reps, as many pairs as both have; an empty line or an invalid pattern is skipped.
    ''' </summary>
    Private Sub ReplaceLines(ByVal Rng As Aspose.Words.Range, ByVal Finds() As String, ByVal Reps() As String)
        Dim Ri As Long
        On Error Resume Next
        For Ri = 0 To Math.Min(UBound(Finds), UBound(Reps))
            If Finds(Ri) <> "" Then Rng.Replace(New Regex(Finds(Ri)), Reps(Ri))
        Next
    End Sub

    ''' <summary>
    ''' Applies every deletion rule ticked on item 13's panel: all pages after the first page that
    ''' matches TDelAfter, the first non-empty paragraph, text of size up to NFontsizeLess, grey or
    ''' light text, pictures within CmbPicSize, URLs, e-mail addresses, phone numbers, the text
    ''' formatting, the TDelKeys patterns (one regular expression a line) in the body and, with
    ''' ChTextBox, in text boxes, and the TDelKeysHF patterns in headers and footers. A pattern that
    ''' is no valid regular expression is skipped. The pages of CDelPages are deleted before, by
    ''' DelPages.
    ''' </summary>
    Private Function MulDelOps(ByVal sFile As String, ByVal OutFile As String, Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        Dim Keys() As String, Pi As Long, Txt As String, Found As Boolean
        Dim Clr As System.Drawing.Color, Small As Boolean, Light As Boolean
        On Error Resume Next

        If ChDelAfter.Checked Then
            For Pi = 1 To doc.PageCount - 1
                Txt = ""
                For Each N As Node In GetNodesByPage(Pi, doc)
                    Txt &= N.GetText()
                Next
                Found = False
                Found = Regex.IsMatch(Txt, TDelAfter.Text)
                If Found Then
                    DeletePageRange(sFile, Pi + 1 & "-" & doc.PageCount, "", doc, builder)
                    Exit For
                End If
            Next
        End If

        If ChDelFirst.Checked Then
            For Each Para As Paragraph In doc.GetChildNodes(NodeType.Paragraph, True)
                If Para.GetAncestor(NodeType.HeaderFooter) IsNot Nothing Then Continue For
                If Para.GetText().Trim <> "" Then
                    Para.Remove()
                    Exit For
                End If
            Next
        End If

        If ChDelFontsizeLess.Checked Or ChDelLightGray.Checked Or ChClearStyle.Checked Then
            For Each R As Run In doc.GetChildNodes(NodeType.Run, True)
                If R.GetAncestor(NodeType.HeaderFooter) IsNot Nothing Then Continue For
                ' Worked out first, so that a failure under Resume Next leaves the run as it is.
                Small = False : Light = False : Clr = System.Drawing.Color.Empty
                Clr = R.Font.Color
                Small = ChDelFontsizeLess.Checked And R.Font.Size <= NFontsizeLess.Value
                ' Light colours, and greys from 606060 up.
                Light = ChDelLightGray.Checked And Not Clr.IsEmpty And (Clr.GetBrightness >= 0.75 Or (Math.Abs(CInt(Clr.R) - Clr.G) < 16 And Math.Abs(CInt(Clr.G) - Clr.B) < 16 And Clr.R >= 96))
                If R.GetText().Trim <> "" And (Small Or Light) Then
                    R.Remove()
                ElseIf ChClearStyle.Checked Then
                    R.Font.ClearFormatting()
                End If
            Next
        End If

        If ChDelAllPics.Checked Then DelPics(sFile, OutFile, doc, builder)

        If ChDelUrls.Checked Then doc.Range.Replace(New Regex("(https?://|ftp://|www\.)[^\s""'<>\u3000-\u303f\u4e00-\u9fa5\uff01-\uff5e]+", RegexOptions.IgnoreCase), "")
        If ChDelEMail.Checked Then doc.Range.Replace(New Regex("[\w.+-]+@[\w-]+(\.[\w-]+)+"), "")
        If ChDelPhone.Checked Then doc.Range.Replace(New Regex("(?<!\d)((\+?86[- ]?)?1[3-9]\d{9}|(\(0\d{2,3}\)|0\d{2,3}-?)\d{7,8}(-\d{1,6})?|400-?\d{3}-?\d{4})(?!\d)"), "")

        If ChDelKeys.Checked Then
            Keys = Split(TDelKeys.Text, vbCrLf)
            For Each Para As Paragraph In doc.GetChildNodes(NodeType.Paragraph, True)
                If Para.GetAncestor(NodeType.HeaderFooter) IsNot Nothing Then Continue For
                If ChTextBox.Checked Or Para.GetAncestor(NodeType.Shape) Is Nothing Then ReplaceLines(Para.Range, Keys, Enumerable.Repeat("", Keys.Length).ToArray)
            Next
        End If

        If ChHeadDel.Checked Or ChFootDel.Checked Then
            Keys = Split(TDelKeysHF.Text, vbCrLf)
            For Each Sect As Section In doc.Sections
                For Each Hf As Aspose.Words.HeaderFooter In Sect.HeadersFooters
                    If (Hf.IsHeader And ChHeadDel.Checked) Or (Not Hf.IsHeader And ChFootDel.Checked) Then ReplaceLines(Hf.Range, Keys, Enumerable.Repeat("", Keys.Length).ToArray)
                Next
            Next
        End If
    End Function
    ''' <summary>
    ''' Deletes the pictures (logos, QR codes, adverts) of the body, headers and footers whose
    ''' width and height in points are both within DelW x DelH, the size chosen in CmbPicSize; its
    ''' first entry "0x0" sets 9999999, so every picture goes.
    ''' </summary>
    Private Function DelPics(ByVal sFile As String, ByVal OutFile As String, Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        For Each Shp As Shape In doc.GetChildNodes(NodeType.Shape, True)
            If Shp.HasImage And Shp.Width <= DelW And Shp.Height <= DelH Then Shp.Remove()
        Next
    End Function
    Private Function PicsOps(ByVal sFile As String, ByVal OutFile As String, Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        On Error Resume Next
        Dim Shp As Shape, Hit As Boolean, Wmm As Double, Hmm As Double
        ' Sizes are compared in whole millimetres, so a 20.4 mm picture counts as 20 mm.
        Dim Cmp = Function(V As Double, Op As String, N As Double) (Op = "<=" And V <= N) Or (Op = "=" And V = N) Or (Op = ">=" And V >= N) Or (Op = ">" And V > N) Or (Op = "<" And V < N) Or (Op = "<>" And V <> N)
        For Each Shp In doc.GetChildNodes(NodeType.Shape, True)
            If Not Shp.HasImage Then Continue For
            Hit = True
            If RShapeCustom.Checked Then '自定义目标图片
                If ChOriSize.Checked Then
                    Wmm = Shp.ImageData.ImageSize.WidthPoints * 25.4 / 72 : Hmm = Shp.ImageData.ImageSize.HeightPoints * 25.4 / 72
                Else
                    Wmm = Shp.Width * 25.4 / 72 : Hmm = Shp.Height * 25.4 / 72
                End If
                If ChPicWid.Checked Then Hit = Hit And Cmp(Math.Round(Wmm), CmbPicW.Text, NPicWid.Value)
                If ChPicHeight.Checked Then Hit = Hit And Cmp(Math.Round(Hmm), CmbPicHeight.Text, NPicHeight.Value)
                If ChAlternativeText.Checked Then Hit = Hit And InStr(Shp.AlternativeText, TAlternativeText.Text) > 0
                If ChHyperOri.Checked Then Hit = Hit And InStr(Shp.HRef, THyperOri.Text) > 0
                If ChScreenTips.Checked Then Hit = Hit And InStr(Shp.ScreenTip, TScreenTips.Text) > 0
                '版式：所有、仅嵌入式、仅浮动式、仅浮于文字上方、仅浮于文字下方
                Select Case CmbSytle.SelectedIndex
                    Case 1 : Hit = Hit And Shp.IsInline
                    Case 2 : Hit = Hit And Not Shp.IsInline
                    Case 3 : Hit = Hit And Shp.WrapType = WrapType.None And Not Shp.BehindText
                    Case 4 : Hit = Hit And Shp.WrapType = WrapType.None And Shp.BehindText
                End Select
            End If
            If Not Hit Then Continue For
            If RDelPics.Checked Then
                Shp.Remove()
            ElseIf RPicReplace.Checked Then
                Shp.ImageData.SetImage(TNewPic.Text)
            Else '重设图片
                If ChZoom.Checked Then
                    Shp.Width = Shp.Width * NPicZoom.Value / 100 : Shp.Height = Shp.Height * NPicZoom.Value / 100
                Else
                    If ChResetW.Checked Then Shp.Width = ConvertUtil.MillimeterToPoint(NResetW.Value)
                    If ChResetH.Checked Then Shp.Height = ConvertUtil.MillimeterToPoint(NResetH.Value)
                End If
                If ChRotate.Checked Then Shp.Rotation = NRotate.Value
                If ChInLine.Checked Then Shp.WrapType = WrapType.Inline
                If ChFloat.Checked Then
                    '文字环绕：浮于文字上方、浮于文字下方、四周型、上下型
                    Select Case CmbPicLayer.SelectedIndex
                        Case 0 : Shp.WrapType = WrapType.None : Shp.BehindText = False
                        Case 1 : Shp.WrapType = WrapType.None : Shp.BehindText = True
                        Case 2 : Shp.WrapType = WrapType.Square
                        Case 3 : Shp.WrapType = WrapType.TopBottom
                    End Select
                End If
                ' Centring places a floating picture; an inline one moves with its text.
                If ChHorizone.Checked Then Shp.HorizontalAlignment = Aspose.Words.Drawing.HorizontalAlignment.Center
                If ChVertical.Checked Then Shp.VerticalAlignment = Aspose.Words.Drawing.VerticalAlignment.Center
                If ChResetALt.Checked Then Shp.AlternativeText = TResetAlt.Text
                If ChResetHyper.Checked Then Shp.HRef = TResetHyper.Text
                If ChScreenTip.Checked Then Shp.ScreenTip = TScreenTip.Text
                ' -100..100 maps to 0..1, with 0 leaving the picture unchanged.
                If ChConBrt.Checked Then Shp.ImageData.Brightness = (NBright.Value + 100) / 200 : Shp.ImageData.Contrast = (NContrast.Value + 100) / 200
                If ChCrop.Checked Then
                    ' Crops are fractions of the picture: percentages directly, millimetres against
                    ' the picture's current size.
                    If ChPercent.Checked Then
                        Shp.ImageData.CropTop = NCropTop.Value / 100 : Shp.ImageData.CropBottom = NCropBottom.Value / 100
                        Shp.ImageData.CropLeft = NCropLeft.Value / 100 : Shp.ImageData.CropRight = NCropRight.Value / 100
                    Else
                        Shp.ImageData.CropTop = ConvertUtil.MillimeterToPoint(NCropTop.Value) / Shp.Height : Shp.ImageData.CropBottom = ConvertUtil.MillimeterToPoint(NCropBottom.Value) / Shp.Height
                        Shp.ImageData.CropLeft = ConvertUtil.MillimeterToPoint(NCropLeft.Value) / Shp.Width : Shp.ImageData.CropRight = ConvertUtil.MillimeterToPoint(NCropRight.Value) / Shp.Width
                    End If
                End If
            End If
        Next
    End Function


    ''' <summary>
    ''' Item 22: reads the ticked facts of the loaded document (pages, words, protection) into
    ''' ListBox2, on the row of the file in ListBox1, and adds the pages to TotalPages, which starts
    ''' a batch at -1 for "no total yet". A file not listed in ListBox1 only counts its pages.
    ''' </summary>
    Private Function ReadDetectDoc(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        On Error Resume Next
        Dim Info As String = "", Pages As Long
        If ChReadPages.Checked Then
            Pages = doc.PageCount
            Info &= "页数：" & Pages & "；"
            If TotalPages < 0 Then TotalPages = 0
            TotalPages += Pages
        End If
        If ChReadWCCount.Checked Then
            doc.UpdateWordCount()
            Info &= "字数：" & doc.BuiltInDocumentProperties.Words & "；"
        End If
        If ChDetectProtect.Checked Then
            Info &= IIf(doc.ProtectionType = ProtectionType.NoProtection, "无保护", "有保护")
        End If
        Info = Info.TrimEnd("；")

        Dim Li As Integer = ListBox1.Items.IndexOf(sFile)
        If Li >= 0 Then
            While ListBox2.Items.Count <= Li
                ListBox2.Items.Add("")
            End While
            ListBox2.Items(Li) = Info
            ListBox2.Visible = True
        End If
    End Function

    ''' <summary>
    ''' Item 8: RPropertiesDel empties the built-in and custom properties; otherwise (RpropertiesSet)
    ''' the boxes' text becomes Title, Subject, Keywords (TTag), Category (TClass), Author, Company,
    ''' Manager, Comments and HyperlinkBase, and with ChFilenameToTitle the title is the source file's
    ''' name without its extension.
    ''' </summary>
    Private Function PropertiesClsSet(ByVal sFile As String, ByVal OutFile As String, Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        On Error Resume Next
        If RPropertiesDel.Checked Then
            doc.BuiltInDocumentProperties.Clear()
            doc.CustomDocumentProperties.Clear()
        Else
            With doc.BuiltInDocumentProperties
                .Title = TTitle.Text
                If ChFilenameToTitle.Checked Then .Title = Path.GetFileNameWithoutExtension(sFile)
                .Subject = TSubject.Text
                .Keywords = TTag.Text
                .Category = TClass.Text
                .Author = TAuthor.Text
                .Company = TCompany.Text
                .Manager = TManager.Text
                .Comments = TComment.Text
                .HyperlinkBase = ThyperUrl.Text
            End With
        End If
    End Function


    ''' <summary>
    ''' Deletes the blank pages, then the body's empty paragraphs (IsBlankBodyPara).
    ''' </summary>
    Private Function DelBlankParaAndPage(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        RemoveBlankPages(doc, builder)
        For Each Para As Paragraph In doc.GetChildNodes(NodeType.Paragraph, True)
            If IsBlankBodyPara(Para) Then Para.Remove()
        Next
    End Function

    ''' <summary>
    ''' True for an empty paragraph of the body that may go: no text but spaces, no page break and no
    ''' drawing. A paragraph that ends a section is not, so sections keep their settings; paragraphs
    ''' in tables and text boxes are not either.
    ''' </summary>
    Private Function IsBlankBodyPara(ByVal Para As Paragraph) As Boolean
        Dim Txt As String = Para.GetText()
        Return Txt.Trim = "" AndAlso InStr(Txt, vbFormFeed) = 0 AndAlso Para.ParentNode.NodeType = NodeType.Body AndAlso Not Para.IsEndOfSection AndAlso Para.GetChildNodes(NodeType.Shape, True).Count = 0
    End Function

    ''' <summary>
    ''' Deletes every page that shows nothing: no text but spaces and breaks, no table and no
    ''' drawing. A document of one page keeps it. Returns True when a page was deleted.
    ''' </summary>
    Private Function RemoveBlankPages(ByRef Doc As Aspose.Words.Document, ByRef builder As DocumentBuilder) As Boolean
        Dim Pi As Long, Txt As String, HasContent As Boolean
        For Pi = Doc.PageCount To 1 Step -1
            If Doc.PageCount = 1 Then Exit For
            Txt = "" : HasContent = False
            For Each N As Node In GetNodesByPage(Pi, Doc)
                Txt &= N.GetText()
                If N.NodeType = NodeType.Table Then HasContent = True
            Next
            Dim Lc As New Aspose.Words.Layout.LayoutCollector(Doc)
            For Each Shp As Node In Doc.GetChildNodes(NodeType.Shape, True)
                If Lc.GetStartPageIndex(Shp) = Pi Then HasContent = True : Exit For
            Next
            ' String.Trim also drops the paragraph marks, page breaks and line breaks.
            If Txt.Trim = "" And Not HasContent Then
                DeletePageRange("", CStr(Pi), "", Doc, builder)
                RemoveBlankPages = True
            End If
        Next
    End Function

    ''' <summary>
    ''' The body's paragraphs and tables that lie wholly on the page (1-based, natural order), and
    ''' of a paragraph that runs over several pages the runs that start on it (a page break sits on
    ''' the page it ends). A table that runs over pages is left out.
    ''' </summary>
    Private Function GetNodesByPage(ByVal Page As Integer, ByRef Document As Aspose.Words.Document) As ArrayList
        Dim Nodes As New ArrayList
        Dim Lc As New Aspose.Words.Layout.LayoutCollector(Document)
        For Each NType As NodeType In {NodeType.Paragraph, NodeType.Table}
            For Each N As Node In Document.GetChildNodes(NType, True)
                If N.ParentNode.NodeType = NodeType.Body Then
                    If Lc.GetStartPageIndex(N) = Page And Lc.GetEndPageIndex(N) = Page Then
                        Nodes.Add(N)
                    ElseIf NType = NodeType.Paragraph And Lc.GetStartPageIndex(N) <= Page And Lc.GetEndPageIndex(N) >= Page Then
                        For Each R As Node In CType(N, Paragraph).GetChildNodes(NodeType.Run, True)
                            If Lc.GetStartPageIndex(R) = Page Then Nodes.Add(R)
                        Next
                    End If
                End If
            Next
        Next
        Return Nodes
    End Function
    ''' <summary>
    ''' Removes every run whose font is hidden or white, which is what AddRndHideText and
    ''' AddRndCharsToParasEnds add.
    ''' </summary>
    Private Function DelHideWhiteText(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        For Each R As Run In doc.GetChildNodes(NodeType.Run, True).ToArray
            If R.Font.Hidden Or R.Font.Color.ToArgb = Color.White.ToArgb Then R.Remove()
        Next
    End Function

    ''' <summary>
    ''' Writes NumUD1 ("添加数") pieces of hidden text, each a non-blank line of Hides picked at
    ''' random, at random places: in a random paragraph, before one of its runs or at its end.
    ''' </summary>
    Private Function AddRndHideText(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        Dim Paras() As Node, Texts As New List(Of String), Runs As NodeCollection
        Dim Para As Paragraph, I As Long, R As Long
        ' Hides is filled when the item's panel is shown or the list is edited or loaded; until then
        ' it is taken from TRndAdds the same way.
        If Hides Is Nothing Then Hides = Split(TRndAdds.Text, vbCrLf) : HideN = UBound(Hides)
        For I = 0 To UBound(Hides)
            If Hides(I).Trim <> "" Then Texts.Add(Hides(I).Trim)
        Next
        Paras = doc.GetChildNodes(NodeType.Paragraph, True).ToArray
        If Texts.Count = 0 Or Paras.Length = 0 Then Exit Function
        Randomize()
        builder.Font.Hidden = True
        For I = 1 To NumUD1.Value
            Para = Paras(Int(Rnd() * Paras.Length))
            Runs = Para.Runs
            R = Int(Rnd() * (Runs.Count + 1))
            If R < Runs.Count Then builder.MoveTo(Runs(R)) Else builder.MoveTo(Para)
            builder.Write(Texts(Int(Rnd() * Texts.Count)))
        Next
        builder.Font.Hidden = False
    End Function

    ''' <summary>
    ''' Item 9: turns the text of every run, in the body and in headers and footers, from Traditional
    ''' to Simplified Chinese with one StrConv call: the runs' texts are joined with line feeds, which
    ''' no run holds, and split again, so each run keeps its own format. A failed conversion leaves
    ''' the document as it was.
    ''' </summary>
    Private Function FanToJ(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        On Error Resume Next
        Dim Runs As New List(Of Run), Texts() As String = Nothing
        For Each Sec As Section In doc.Sections
            For Each Rn As Run In Sec.GetChildNodes(NodeType.Run, True)
                Runs.Add(Rn)
            Next
        Next
        If Runs.Count = 0 Then Exit Function
        Dim Fan(Runs.Count - 1) As String
        For t As Integer = 0 To Runs.Count - 1
            Fan(t) = Runs(t).Text
        Next
        Texts = Split(StrConv(Join(Fan, vbLf), VbStrConv.SimplifiedChinese), vbLf)
        If Texts Is Nothing Then Exit Function
        If UBound(Texts) <> UBound(Fan) Then Exit Function
        For t As Integer = 0 To Runs.Count - 1
            If Texts(t) <> Fan(t) Then Runs(t).Text = Texts(t)
        Next
        HasFanToJ = True
    End Function

    Private Function DCMailMerge(ByVal OutPath As String, ByVal TemplateFile As String, Optional ByVal ToHyper As Boolean = False, Optional ByVal sFile As String = "", Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        On Error Resume Next
        Dim Mi As Integer
        ' MergeListName and MergeDatas are the two boxes split into lines by BCmdDo; each piece
        ' after the first starts with the line feed of the line break, which Trim drops.
        If ToHyper Then
            '文本转超链接：第i个文字转为第i个网址的超链接
            For Mi = 0 To UBound(MergeListName)
                If MergeListName(Mi).Trim <> "" And Mi <= UBound(MergeDatas) Then ConvertTextToHyperlink(sFile, MergeListName(Mi).Trim, MergeDatas(Mi).Trim, OutFile, doc, builder)
            Next
            Return Nothing
        End If
        '邮件合并：每条记录由模板生成一个新文档，以第一个合并标记的内容命名；模板.dot/.dotx/.dotm存为.doc/.docx/.docm
        Dim Ext As String = Replace(LCase(Mid(TemplateFile, InStrRev(TemplateFile, "."))), ".dot", ".doc")
        Dim Rec() As String, Names(UBound(MergeListName)) As String, MDoc As Aspose.Words.Document, Ri As Integer, Done As Integer
        For Mi = 0 To UBound(MergeListName)
            Names(Mi) = MergeListName(Mi).Trim.Trim("{"c, "}"c)
        Next
        For Ri = 0 To UBound(MergeDatas)
            If MergeDatas(Ri).Trim = "" Then Continue For
            Rec = Split(MergeDatas(Ri).Trim, "\\")
            MDoc = New Aspose.Words.Document(TemplateFile)
            If ChFields.Checked Then
                '域标记：填写模板中与标记同名的合并域
                MDoc.MailMerge.Execute(Names, Rec)
            Else
                For Mi = 0 To UBound(MergeListName)
                    If MergeListName(Mi).Trim <> "" And Mi <= UBound(Rec) Then MDoc.Range.Replace(MergeListName(Mi).Trim, Rec(Mi), True, False)
                Next
            End If
            MDoc.Save(OutPath & "\" & Regex.Replace(Rec(0), "[\""\<\>\\\|\/\*\?\:]", "").Trim & Ext)
            Done += 1
            LSt.Text = "正在邮件合并中..." & Done & "/" & UBound(MergeDatas) + 1
            Application.DoEvents()
        Next
    End Function

    Private Function ConvertTextToHyperlink(ByVal sFile As String, ByVal FindText As String, ByVal HyperLinkUrl As String, Optional ByVal OutFile As String = "", Optional ByRef Doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        On Error Resume Next
        If Doc Is Nothing Then Doc = New Aspose.Words.Document(sFile) : builder = New DocumentBuilder(Doc)
        If FindText = "" Then Return Nothing
        ' Replacing the text with itself gathers each occurrence into the run where it starts, so
        ' the search below finds it within one run.
        Doc.Range.Replace(FindText, FindText, True, False)
        Dim P As Integer, Pre As Run
        For Each Rn As Run In Doc.GetChildNodes(NodeType.Run, True)
            P = InStr(Rn.Text, FindText)
            Do While P > 0
                ' The text before the match stays in a copy of the run; the match is dropped and the
                ' new link, picture or document goes in front of the rest.
                If P > 1 Then Pre = Rn.Clone(True) : Pre.Text = Strings.Left(Rn.Text, P - 1) : CType(Rn.ParentNode, CompositeNode).InsertBefore(Pre, Rn)
                Rn.Text = Mid(Rn.Text, P + Len(FindText))
                builder.MoveTo(Rn)
                If ChRepAsImg.Checked Then '替换为图片(图片链接到网址)
                    builder.InsertImage(LRepImg.Text).HRef = HyperLinkUrl
                ElseIf ChReplaceDoc.Checked Then '替换为文档
                    builder.InsertDocument(New Aspose.Words.Document(LRepImg.Text), ImportFormatMode.KeepSourceFormatting)
                Else
                    builder.Font.Color = Color.Blue : builder.Font.Underline = Underline.Single
                    builder.InsertHyperlink(FindText, HyperLinkUrl, False)
                    builder.Font.Color = Color.Black : builder.Font.Underline = Underline.None
                End If
                P = InStr(Rn.Text, FindText)
            Loop
        Next
    End Function

    ''' <summary>
    ''' Builds the new full path for a file from the rename settings, and may also write the new
    ''' name into the open document through Builder; it only returns the path and does no file
    ''' operation itself.
    ''' </summary>
    Private Function RenameFile(ByVal InputFile As String, Optional ByVal AddToDoc As Boolean = False, Optional ByRef Doc As Aspose.Words.Document = Nothing, Optional ByRef Builder As DocumentBuilder = Nothing) As String
        ' The folder part keeps its trailing separator ("\" or "/"), so it can be put back in front
        ' of the new name unchanged.
        Dim tmp As Long = Math.Max(InStrRev(InputFile, "\"), InStrRev(InputFile, "/")) : Dim Dpath As String = Strings.Left(InputFile, tmp)
        InputFile = Mid(InputFile, tmp + 1)
        ' The extension starts at the last dot, so "C:\d\report.v1.docx" gives Dpath "C:\d\", base
        ' "report.v1" and EXT ".docx"; a name without a dot is all base, with EXT "".
        tmp = InStrRev(InputFile, ".") : If tmp = 0 Then tmp = Len(InputFile) + 1
        Dim EXT As String = Mid(InputFile, tmp)
        InputFile = Strings.Left(InputFile, tmp - 1)
        Dim SrcName As String = InputFile
        ' Pattern replacements run first, and only while ChNameRepDel is checked; SrcName keeps the
        ' untouched base name as a fallback. Until TNameAdd has been validated the lines are taken
        ' from its text as they stand.
        If ChNameRepDel.Checked Then
            '多项替换对象
            If ReplDelNameOps Is Nothing Then ReplDelNameOps = TNameAdd.Text.Split(vbCrLf)
            For t As Integer = 0 To UBound(ReplDelNameOps)
                If ReplDelNameOps(t).Trim <> "" Then
                    ' Each non-blank entry reads "pattern///replacement"; an entry without "///"
                    ' deletes its matches. The line feed left by splitting the text on vbCr is
                    ' not part of the pattern.
                    Dim Item() As String = Split(ReplDelNameOps(t).TrimStart(vbLf) & "///", "///")
                    ' Every regex match is replaced, and the replacement may use group references;
                    ' "^draft///final" turns "draft_a" into "final_a".
                    InputFile = Regex.Replace(InputFile, Item(0), Item(1))
                End If
            Next
        End If
        '重命名文件、目录（包含批量、批量替换局部名称的实现过程，由于涉及到替换，不能再引用替换、添加原名称前和后的函数）
        If ChNameAdd.Checked Then
            ' The insert position is 1-based: 1 puts TNameMid in front, and n puts it before the
            ' nth character.
            If NNameAdd.Value = 1 Then
                InputFile = TNameMid.Text + InputFile
            Else
                ' With base "report", position 3 and middle text "_X_", Left gives "re" and Mid
                ' gives "port", so the result is "re_X_port"; a position past the end appends the
                ' text.
                InputFile = Strings.Left(InputFile, NNameAdd.Value - 1) + TNameMid.Text + Mid(InputFile, NNameAdd.Value)
            End If
            ' Prefix and suffix wrap the name after the insertion, so "A-" and "-Z" make
            ' "A-re_X_port-Z".
            InputFile = TNameHead.Text + InputFile + TNameEnd.Text
        End If
        '重命名对象：当改变后的文档名含有Win 中文件名禁止使用的字符：\/:*?>"<|时，使用空白字符替换这些字符
        InputFile = Regex.Replace(InputFile, "[\""\<\>\\\|\/\*\?\:]", "").Trim
        ' If stripping leaves nothing, the original base name is used, so the returned path still
        ' has a name before the extension.
        If InputFile = "" Then InputFile = SrcName  '如果名称为空，则使用原名重命名
        '添加重命名文本到文档中
        If AddToDoc Then
            '设置字体
            Builder.Font.Name = CmbNameAddFont.Text : Builder.Font.Color = LNameAddColor.BackColor
            Builder.Font.Size = NNameAddFontsize.Value : Builder.Font.Bold = ChNameAddBold.Checked : Builder.Font.Italic = ChNameAddItalic.Checked
            If ChNameAddU.Checked Then Builder.Font.Underline = Underline.DashHeavy
            Builder.Font.StrikeThrough = ChNameAddDel.Checked
            ' CmbAfterRename picks where the name goes: 1 at the document start, 2 at the end, 3
            ' in place of the first non-blank paragraph's text; any other index writes nothing and
            ' only resets the font.
            If CmbAfterRename.SelectedIndex = 1 Then
                ' The extra vbCrLf after Writeln leaves an additional break between the inserted
                ' name and the existing text; at the end it comes before the name.
                Builder.MoveToDocumentStart() : Builder.Writeln(InputFile & vbCrLf)
            ElseIf CmbAfterRename.SelectedIndex = 2 Then
                Builder.MoveToDocumentEnd() : Builder.Writeln(vbCrLf & InputFile)
            ElseIf CmbAfterRename.SelectedIndex = 3 Then
                ' Walks every paragraph in the document, nested ones included, in document order.
                For Each pp As Paragraph In Doc.GetChildNodes(NodeType.Paragraph, True)
                    If pp.Range.Text.Trim <> "" Then
                        ' The paragraph's own text without its paragraph mark is the search
                        ' string, matched case-insensitively and not as a whole word; the loop
                        ' stops after the first non-blank paragraph.
                        pp.Range.Replace(pp.Range.Text.TrimEnd(vbCr), InputFile, False, False)
                        Exit For
                    End If
                Next
            End If
            ' Resets the builder font so later writes through the same builder do not inherit the
            ' rename styling.
            Builder.Font.Underline = Underline.None : Builder.Font.Color = Color.Black : Builder.Font.Bold = False : Builder.Font.Italic = False : Builder.Font.StrikeThrough = False
        End If
        ' Puts the original folder and extension back around the new base name to give the full
        ' target path.
        InputFile = Dpath + InputFile + EXT
        RenameFile = InputFile
    End Function

    ''' <summary>
    ''' Item 15: LDocHead goes in at the start, or with ChInsertMid at body paragraph NInsertMid (as
    ''' its rule says: 3 after the 3rd paragraph, -5 before the 4th from the end; past either end it
    ''' goes to that end), and LDocRear at the end. CmbInsertBreaks puts a paragraph mark, a page
    ''' break or a section break between the documents: after a document put in before the text,
    ''' before one put in at the end.
    ''' </summary>
    Private Function InsertDocToHeadEnd(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        On Error Resume Next
        Dim Brk As BreakType = BreakType.ParagraphBreak
        If CmbInsertBreaks.SelectedIndex = 1 Then Brk = BreakType.PageBreak
        If CmbInsertBreaks.SelectedIndex = 2 Then Brk = BreakType.SectionBreakNewPage

        '插入文档首或段落中
        If ChInsertHead.Checked And File.Exists(LDocHead.Text) Then
            Dim HeadDoc As New Aspose.Words.Document(LDocHead.Text)
            Dim Paras As New List(Of Paragraph)
            For Each Para As Paragraph In doc.GetChildNodes(NodeType.Paragraph, True)
                If Para.ParentNode.NodeType = NodeType.Body Then Paras.Add(Para)
            Next
            Dim At As Integer = 0
            If ChInsertMid.Checked Then
                At = NInsertMid.Value
                If At < 0 Then At = Paras.Count + At + 1
                If At < 0 Then At = 0
            End If
            If At < Paras.Count Then
                '光标移到该段开头
                If Paras(At).Runs.Count > 0 Then builder.MoveTo(Paras(At).Runs(0)) Else builder.MoveTo(Paras(At))
                builder.InsertDocument(HeadDoc, ImportFormatMode.KeepSourceFormatting)
                builder.InsertBreak(Brk)
            Else
                builder.MoveToDocumentEnd()
                builder.InsertBreak(Brk)
                builder.InsertDocument(HeadDoc, ImportFormatMode.KeepSourceFormatting)
            End If
        End If

        '插入文档尾
        If ChInsertRear.Checked And File.Exists(LDocRear.Text) Then
            builder.MoveToDocumentEnd()
            builder.InsertBreak(Brk)
            builder.InsertDocument(New Aspose.Words.Document(LDocRear.Text), ImportFormatMode.KeepSourceFormatting)
        End If
    End Function
    ''' <summary>
    ''' Writes random characters (GetRndText) in white at the end of every paragraph, nested ones
    ''' included, so they do not show on a white page.
    ''' </summary>
    Private Function AddRndCharsToParasEnds(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        Randomize()
        builder.Font.Color = Color.White
        For Each Para As Paragraph In doc.GetChildNodes(NodeType.Paragraph, True).ToArray
            builder.MoveTo(Para)
            builder.Write(GetRndText())
        Next
        builder.Font.ClearFormatting()
    End Function

    ''' <summary>
    ''' Item 2: removes the watermarks the headers and footers hold (WordArt, and pictures named as
    ''' watermarks), then with RSYText or RImgWater adds the new one, so adding also replaces.
    ''' </summary>
    Private Function WaterAddClear(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        Dim Sec As Section, HdrFtr As Aspose.Words.HeaderFooter, Shp As Shape
        For Each Sec In doc.Sections
            For Each HdrFtr In Sec.HeadersFooters
                For Each Shp In HdrFtr.GetChildNodes(NodeType.Shape, True)
                    If Shp.IsWordArt Or (Shp.HasImage And Shp.Name.ToLower.Contains("watermark")) Then Shp.Remove()
                Next
            Next
        Next
        If RSYText.Checked Then
            AddWatermarkToDocument(doc, CmbSY.Text, "", True, LColorSY.BackColor.R, LColorSY.BackColor.G, LColorSY.BackColor.B, builder)
        ElseIf RImgWater.Checked Then
            AddWatermarkToDocument(doc, "", LSYPic.Text, True, , , , builder)
        End If
    End Function


    ''' <summary>
    ''' Deletes the pages in natural order listed in RemovePageRange ("1,3-5"), last first so the
    ''' numbers of the pages still to go stay right. A page goes with the break that ends it; the
    ''' last page has none, so the break before it goes, or its whole section when it is the only
    ''' page of the last section. The document is loaded from sFile when none is given, and saved to
    ''' dFile when one is named.
    ''' </summary>
    Private Function DeletePageRange(ByVal sFile As String, ByVal RemovePageRange As String, Optional ByVal dFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        Dim Pages As New List(Of Long), Ab() As String, Pi As Long, Ri As Integer
        Dim IsLast As Boolean, OwnSection As Boolean
        Dim Runs As NodeCollection

        If doc Is Nothing Then
            doc = New Aspose.Words.Document(sFile)
            builder = New DocumentBuilder(doc)
        End If
        For Each Grp As String In RemovePageRange.Split(",")
            Ab = Grp.Split("-")
            For Pi = Val(Ab(0)) To Val(Ab(UBound(Ab)))
                If Pi >= 1 And Pi <= doc.PageCount And Not Pages.Contains(Pi) Then Pages.Add(Pi)
            Next
        Next
        Pages.Sort()
        Pages.Reverse()

        For Each Pi In Pages
            IsLast = Pi = doc.PageCount
            OwnSection = New Aspose.Words.Layout.LayoutCollector(doc).GetStartPageIndex(doc.LastSection) = Pi
            For Each N As Node In GetNodesByPage(Pi, doc)
                N.Remove()
            Next
            If IsLast And Pi > 1 Then
                If OwnSection Then
                    doc.LastSection.Remove()
                Else
                    Runs = doc.GetChildNodes(NodeType.Run, True)
                    For Ri = Runs.Count - 1 To 0 Step -1
                        If InStr(Runs(Ri).GetText(), vbFormFeed) > 0 Then
                            If Runs(Ri).GetText() = vbFormFeed Then
                                Runs(Ri).Remove()
                            Else
                                CType(Runs(Ri), Run).Text = Replace(Runs(Ri).GetText(), vbFormFeed, "")
                            End If
                            Exit For
                        End If
                    Next
                End If
            End If
        Next
        ' The builder may stand in a removed paragraph; a new one also gives an emptied body its
        ' paragraph back.
        builder = New DocumentBuilder(doc)
        If dFile <> "" Then doc.Save(dFile)
    End Function
    ''' <summary>
    ''' Builds the watermark once: WatermarkText in CmbFontnameSY, coloured Cr/Cg/Cb and turned by
    ''' CmbAngle, or the picture WatermarkImg at its own size, both centred on the page behind the
    ''' text. AddToHead puts it into every header of every section, otherwise it goes into the body
    ''' at the document start through Builder.
    ''' </summary>
    Private Function AddWatermarkToDocument(ByRef doc As Aspose.Words.Document, ByVal WatermarkText As String, Optional ByVal WatermarkImg As String = "", Optional ByVal AddToHead As Boolean = False, Optional ByVal Cr As Integer = 246, Optional ByVal Cg As Integer = 246, Optional ByVal Cb As Integer = 246, Optional ByRef Builder As DocumentBuilder = Nothing) As Boolean
        Dim WaterMark As Shape, WatermarkPara As New Paragraph(doc)
        Dim MaxW As Double = doc.FirstSection.PageSetup.PageWidth - doc.FirstSection.PageSetup.LeftMargin - doc.FirstSection.PageSetup.RightMargin
        If WatermarkImg <> "" Then
            WaterMark = New Shape(doc, ShapeType.Image)
            WaterMark.ImageData.SetImage(WatermarkImg)
            WaterMark.Width = WaterMark.ImageData.ImageSize.WidthPoints
            WaterMark.Height = WaterMark.ImageData.ImageSize.HeightPoints
        Else
            WaterMark = New Shape(doc, ShapeType.TextPlainText)
            WaterMark.TextPath.Text = WatermarkText
            WaterMark.TextPath.FontFamily = CmbFontnameSY.Text
            ' The text is stretched to the box: a Chinese character takes a 100pt square, other
            ' characters a bit over half of one.
            WaterMark.Height = 100
            WaterMark.Width = 100 * WatermarkText.Sum(Function(c) If(AscW(c) > 255, 1.0, 0.55))
            WaterMark.FillColor = Color.FromArgb(Cr, Cg, Cb)
            WaterMark.StrokeColor = Color.FromArgb(Cr, Cg, Cb)
            WaterMark.Rotation = Val(CmbAngle.Text)
        End If
        ' Wider than the text area: shrunk to it, keeping the proportions.
        If WaterMark.Width > MaxW Then
            WaterMark.Height = WaterMark.Height * MaxW / WaterMark.Width
            WaterMark.Width = MaxW
        End If
        WaterMark.Name = "WaterMark"
        WaterMark.RelativeHorizontalPosition = RelativeHorizontalPosition.Page
        WaterMark.RelativeVerticalPosition = RelativeVerticalPosition.Page
        WaterMark.HorizontalAlignment = Aspose.Words.Drawing.HorizontalAlignment.Center
        WaterMark.VerticalAlignment = Aspose.Words.Drawing.VerticalAlignment.Center
        WaterMark.WrapType = WrapType.None
        WaterMark.BehindText = True

        If Not AddToHead Then
            Builder.MoveToDocumentStart()
            Builder.InsertNode(WaterMark)
            Return True
        End If
        If WatermarkImg <> "" Then WatermarkPara.AppendChild(WaterMark)
        For I As Integer = 0 To doc.Sections.Count - 1
            For Each HFType As HeaderFooterType In {HeaderFooterType.HeaderPrimary, HeaderFooterType.HeaderFirst, HeaderFooterType.HeaderEven}
                ' A later section without a header of its own shows the one before it, which
                ' already carries the watermark; giving it a new header would hide that one's text.
                If I = 0 Or Not doc.Sections(I).HeadersFooters(HFType) Is Nothing Then
                    If WatermarkImg <> "" Then
                        InsertImgWatermarkIntoHeader(WatermarkPara, doc.Sections(I), HFType)
                    Else
                        InsertWatermarkIntoHeader(WaterMark, doc.Sections(I), HFType)
                    End If
                End If
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Appends a copy of the paragraph holding the picture watermark to the section's header of
    ''' that type, adding the header where the section has none.
    ''' </summary>
    Private Function InsertImgWatermarkIntoHeader(ByVal Watermark As Aspose.Words.Paragraph, ByVal Sect As Section, ByVal HeaderType As HeaderFooterType)
        Dim Header As Aspose.Words.HeaderFooter = Sect.HeadersFooters(HeaderType)
        If Header Is Nothing Then Header = Sect.HeadersFooters.Add(HeaderType)
        Header.AppendChild(Watermark.Clone(True))
    End Function
    ''' <summary>
    ''' Appends a copy of the text watermark, in a paragraph of its own, to the section's header of
    ''' that type as InsertImgWatermarkIntoHeader does.
    ''' </summary>
    Private Function InsertWatermarkIntoHeader(ByVal Watermark As Aspose.Words.Drawing.Shape, ByVal Sect As Section, ByVal HeaderType As HeaderFooterType)
        Dim WatermarkPara As New Paragraph(Sect.Document)
        WatermarkPara.AppendChild(Watermark.Clone(True))
        InsertImgWatermarkIntoHeader(WatermarkPara, Sect, HeaderType)
    End Function

    ''' <summary>
    ''' Item 1, in every section. RHFDel removes the headers and footers (ChHeadOnly: only the
    ''' headers, ChFooterOnly: only the footers). RHFAddMod replaces them with THeader and TFooter in
    ''' the chosen alignment and font, the footer followed by a centred PAGE field with ChAddPageNum.
    ''' ChNoFirst and ChNoSame switch on a different first page and different odd and even pages,
    ''' whose headers and footers are left blank, as Word leaves them when those are ticked.
    ''' </summary>
    Private Function HeaderFooter(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef document As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)
        Dim DoHead As Boolean = ChHeadOnly.Checked Or Not ChFooterOnly.Checked
        Dim DoFoot As Boolean = ChFooterOnly.Checked Or Not ChHeadOnly.Checked
        Dim Sec As Section
        For I As Integer = 0 To document.Sections.Count - 1
            Sec = document.Sections(I)
            If DoHead Then
                Sec.HeadersFooters.Remove(HeaderFooterType.HeaderPrimary) : Sec.HeadersFooters.Remove(HeaderFooterType.HeaderFirst) : Sec.HeadersFooters.Remove(HeaderFooterType.HeaderEven)
            End If
            If DoFoot Then
                Sec.HeadersFooters.Remove(HeaderFooterType.FooterPrimary) : Sec.HeadersFooters.Remove(HeaderFooterType.FooterFirst) : Sec.HeadersFooters.Remove(HeaderFooterType.FooterEven)
            End If
            If RHFAddMod.Checked Then
                Sec.PageSetup.DifferentFirstPageHeaderFooter = ChNoFirst.Checked
                Sec.PageSetup.OddAndEvenPagesHeaderFooter = ChNoSame.Checked
                For Each HFType As HeaderFooterType In {HeaderFooterType.HeaderPrimary, HeaderFooterType.FooterPrimary}
                    Dim IsHead As Boolean = HFType = HeaderFooterType.HeaderPrimary
                    If (IsHead And DoHead) Or (Not IsHead And DoFoot) Then
                        builder.MoveToSection(I)
                        builder.MoveToHeaderFooter(HFType)
                        ' CmbPosH/CmbPosF: 0 left, 1 centre, 2 right.
                        builder.ParagraphFormat.Alignment = Choose(If(IsHead, CmbPosH, CmbPosF).SelectedIndex + 1, ParagraphAlignment.Left, ParagraphAlignment.Center, ParagraphAlignment.Right)
                        builder.Font.Name = CmbFontname.Text : builder.Font.Size = NFontsize.Value : builder.Font.Color = LColor.BackColor
                        builder.Font.Bold = CmbFontShape.SelectedIndex = 1 Or CmbFontShape.SelectedIndex = 3
                        builder.Font.Italic = CmbFontShape.SelectedIndex = 2 Or CmbFontShape.SelectedIndex = 3
                        builder.Font.Underline = If(ChU.Checked, Underline.Single, Underline.None)
                        builder.Font.StrikeThrough = ChDel.Checked
                        builder.Write(If(IsHead, THeader.Text, TFooter.Text))
                        If Not IsHead And ChAddPageNum.Checked Then
                            builder.Writeln()
                            builder.ParagraphFormat.Alignment = ParagraphAlignment.Center
                            builder.InsertField("PAGE", "")
                        End If
                    End If
                Next
            End If
        Next
        ' Later writes through the same builder start at the document start with no formatting
        ' left over from the header and footer.
        builder.Font.ClearFormatting()
        builder.MoveToDocumentStart()
    End Function

    ''' <summary>
    ''' Item 0. A file hits when it meets every ticked condition of the panel (the labels each name
    ''' one property of the file), and none hits while no condition is ticked; a hit is moved or copied into LMoveDir, or deleted (to the
    ''' recycle bin with ChDelToBin), and HasDelete tells DCWordHandle to stop there. Names are
    ''' tested without the extension; the content's length is counted without white space. When
    ''' the content is read, Doc and Builder go back to the caller. Returns True when the file could
    ''' not be read or handled, which FailNum counts; an unreadable file is not processed further.
    ''' </summary>
    Private Function FileMoveCopyDel(ByVal sFile As String, ByRef HasDelete As Boolean, Optional ByVal OutPath As String = "", Optional ByRef Doc As Aspose.Words.Document = Nothing, Optional ByRef Builder As DocumentBuilder = Nothing, Optional ByRef FailNum As Long = 0) As Boolean
        Dim FName As String = Path.GetFileNameWithoutExtension(sFile)
        Dim Content As String
        HasDelete = False
        ' With no condition ticked no file hits.
        If Not (ChMoveFileInclude.Checked Or ChMoveFileExclude.Checked Or ChMoveFileContenInclude.Checked Or ChMoveFileContenIExclude.Checked Or ChMoveFilenameLess.Checked Or ChFilenameChLess.Checked Or ChMoveFileWordCountLess.Checked) Then Return False
        If ChMoveFileInclude.Checked And Not Regex.IsMatch(FName, TFilenameMove.Text) Then Return False
        If ChMoveFileExclude.Checked And Regex.IsMatch(FName, TFilenameMove.Text) Then Return False
        If ChMoveFilenameLess.Checked And Not FName.Length < NFNamaLess.Value Then Return False
        ' 汉字: the CJK unified ideographs.
        If ChFilenameChLess.Checked And Not Regex.Matches(FName, "[\u4e00-\u9fa5]").Count < NFilenameChLess.Value Then Return False
        If ChMoveFileContenInclude.Checked Or ChMoveFileContenIExclude.Checked Or ChMoveFileWordCountLess.Checked Then
            On Error Resume Next
            Doc = New Aspose.Words.Document(sFile)
            If Err.Number <> 0 Then
                Doc = Nothing
                FailNum += 1
                HasDelete = True
                Return True
            End If
            On Error GoTo 0
            Builder = New DocumentBuilder(Doc)
            Content = Doc.Range.Text
            If ChMoveFileContenInclude.Checked And Not Regex.IsMatch(Content, TFileContentMove.Text) Then Return False
            If ChMoveFileContenIExclude.Checked And Regex.IsMatch(Content, TFileContentMove.Text) Then Return False
            If ChMoveFileWordCountLess.Checked And Not Regex.Replace(Content, "\s", "").Length < NFContenLess.Value Then Return False
        End If

        HasDelete = True
        On Error Resume Next
        If RFileMove.Checked Then
            My.Computer.FileSystem.MoveFile(sFile, Path.Combine(LMoveDir.Text, Path.GetFileName(sFile)), True)
        ElseIf RFileCopy.Checked Then
            My.Computer.FileSystem.CopyFile(sFile, Path.Combine(LMoveDir.Text, Path.GetFileName(sFile)), True)
        ElseIf ChDelToBin.Checked Then
            My.Computer.FileSystem.DeleteFile(sFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin, FileIO.UICancelOption.DoNothing)
        Else
            Kill(sFile)
        End If
        If Err.Number <> 0 Then
            FailNum += 1
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Applies the checklist's exclusion rules on double-click; SelectedIndexChanged repeats the
    ''' same rules, so any change must be made in both places.
    ''' </summary>
    Private Sub ChListWord_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChListWord.DoubleClick
        ' The last checklist item is never allowed to stay checked; a beep signals the reset.
        If ChListWord.GetItemCheckState(ChListWord.Items.Count - 1) = CheckState.Checked Then
            ChListWord.SetItemCheckState(ChListWord.Items.Count - 1, CheckState.Unchecked)
            Beep()
        End If
        ' Items 19 and 3 exclude each other; the naming controls follow item 19, and both name
        ' checkboxes are always cleared.
        If ChListWord.SelectedIndex = 19 Then
            Dim C As Boolean = ChListWord.GetItemCheckState(19) <> CheckState.Unchecked
            If C Then ChListWord.SetItemCheckState(3, CheckState.Unchecked)
            ' Disabling the controls without clearing their checks would leave renaming active;
            ' clearing them also makes the user opt in again after every toggle.
            TDelName.Enabled = C : ChNameAdd.Enabled = C : ChNameReplace.Enabled = C : ChNameAdd.Checked = False : ChNameReplace.Checked = False
        ElseIf ChListWord.SelectedIndex = 3 Then
            Dim C As Boolean = ChListWord.GetItemCheckState(3) <> CheckState.Unchecked
            If C Then ChListWord.SetItemCheckState(19, CheckState.Unchecked)
        End If
        ' Checking item 27 clears every other item, so it always runs alone.
        If ChListWord.SelectedIndex = 27 And ChListWord.GetItemCheckState(27) = CheckState.Checked Then '互斥操作
            For t As Integer = 0 To ChListWord.Items.Count - 1
                If t <> 27 Then ChListWord.SetItemCheckState(t, CheckState.Unchecked)
            Next
            Beep()
        ElseIf ChListWord.SelectedIndex = 22 And ChListWord.GetItemCheckState(27) = CheckState.Checked Then '互斥操作
            For t As Integer = 0 To ChListWord.Items.Count - 1
                If t <> 22 Then ChListWord.SetItemCheckState(t, CheckState.Unchecked)
            Next
            Beep()
        End If
    End Sub


    Private Function ExtractImages(ByVal sFile As String, ByVal Path As String, Optional ByVal Ext As String = "jpeg", Optional ByVal W As Long = 0, Optional ByVal H As Long = 0) As Long
        On Error Resume Next
        Dim Doc As New Aspose.Words.Document(sFile), Bmp As Bitmap, N As Long, X As Integer, Y As Integer, C As Color, G As Integer
        Dim Fmt As Imaging.ImageFormat = Imaging.ImageFormat.Jpeg, Dpi As Single = Val(CmbDPI.Text)
        If Ext = "tiff" Then Fmt = Imaging.ImageFormat.Tiff
        If Ext = "png" Then Fmt = Imaging.ImageFormat.Png
        If Ext = "gif" Then Fmt = Imaging.ImageFormat.Gif
        If Ext = "bmp" Then Fmt = Imaging.ImageFormat.Bmp
        Dim Base As String = IO.Path.GetFileNameWithoutExtension(sFile)
        For Each Shp As Shape In Doc.GetChildNodes(NodeType.Shape, True)
            If Not Shp.HasImage Then Continue For
            Bmp = New Bitmap(New MemoryStream(Shp.ImageData.ImageBytes))
            '过滤小图片：宽、高都不超过W×H像素的不提取
            If Bmp.Width <= W And Bmp.Height <= H Then Continue For
            Bmp = New Bitmap(Bmp)
            If ChToGray.Checked Or ChToWhiteBlack.Checked Then
                For X = 0 To Bmp.Width - 1
                    For Y = 0 To Bmp.Height - 1
                        C = Bmp.GetPixel(X, Y)
                        G = (C.R * 299 + C.G * 587 + C.B * 114) \ 1000
                        If ChToWhiteBlack.Checked Then G = If(G < 128, 0, 255)
                        Bmp.SetPixel(X, Y, Color.FromArgb(C.A, G, G, G))
                    Next
                Next
            End If
            ' "自动" gives 0 and keeps the picture's own resolution.
            If Dpi > 0 Then Bmp.SetResolution(Dpi, Dpi)
            N += 1
            ' Saved through a FileStream, which maps the "\" of the path on this host as other file
            ' access does (Bitmap.Save with a path hands it to the native library unmapped).
            Using Fs As New FileStream(Path & "\" & Base & "_" & N & "." & Ext, FileMode.Create)
                Bmp.Save(Fs, Fmt)
            End Using
            Bmp.Dispose()
        Next
        ExtractImages = N
    End Function

    ''' <summary>
    ''' Runs on each selection change: it resets the status text, shows the option panel for the
    ''' selected item and then applies the exclusion rules.
    ''' </summary>
    Private Sub ChListWord_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChListWord.SelectedIndexChanged
        LSt.Text = "状态：未就绪"
        ' All option panels are hidden first, so at most one is visible after the Select Case
        ' below.
        GrpOps1.Visible = False : GrpOps2.Visible = False : GrpOps3.Visible = False : GrpOps4.Visible = False : GrpOps5.Visible = False : GrpOps6.Visible = False : GrpOps7.Visible = False : GrpOps8.Visible = False : GrpOps9.Visible = False : GrpOps10.Visible = False : GrpOps11.Visible = False : GrpOps12.Visible = False : GrpOps13.Visible = False : GrpOps14.Visible = False : GrpOps15.Visible = False : GrpOps16.Visible = False : GrpOps17.Visible = False : GrpOps18.Visible = False : GrpOps19.Visible = False
        ' Same rule as on double-click: the last item is unchecked on every selection change.
        ChListWord.SetItemCheckState(ChListWord.Items.Count - 1, CheckState.Unchecked)
        ' ListBox2 is hidden whenever item 22 is unchecked, whichever item was selected.
        If ChListWord.GetItemCheckState(22) = CheckState.Unchecked Then ListBox2.Visible = False

        ' Every shown panel is moved to the same spot, 6 by 19, so they share one area; panel
        ' numbers do not follow item indices, for example item 6 shows GrpOps16 and item 24 shows
        ' GrpOps14.
        Select Case ChListWord.SelectedIndex
            ' Checking item 11 clears ChDelblank, so the two blank-removal settings are not both
            ' on.
            Case 11 '删除空白页面和空白段落
                If ChListWord.GetItemCheckState(11) = CheckState.Checked Then ChDelblank.Checked = False
            Case 6
                GrpOps16.Visible = True : GrpOps16.Left = 6 : GrpOps16.Top = 19
            Case 27
                GrpOps19.Visible = True : GrpOps19.Left = 6 : GrpOps19.Top = 19
            Case 26
                GrpOps18.Visible = True : GrpOps18.Left = 6 : GrpOps18.Top = 19
            Case 24
                GrpOps14.Visible = True : GrpOps14.Left = 6 : GrpOps14.Top = 19
            Case 0
                GrpOps1.Visible = True : GrpOps1.Left = 6 : GrpOps1.Top = 19
            Case 1
                GrpOps2.Visible = True : GrpOps2.Left = 6 : GrpOps2.Top = 19
            Case 2
                GrpOps3.Visible = True : GrpOps3.Left = 6 : GrpOps3.Top = 19
            Case 3
                ' Item 3 has no panel, only this status hint.
                LSt.Text = "提示：仅截取目标段落的前面30个字符"
            Case 5
                GrpOps4.Visible = True : GrpOps4.Left = 6 : GrpOps4.Top = 19
                ' Unless ChRndFrom is checked, the text box lines are split on line breaks
                ' into Hides, and HideN holds the last index, so three lines give HideN = 2.
                If Not ChRndFrom.Checked Then Hides = Split(TRndAdds.Text, vbCrLf) : HideN = UBound(Hides)
            Case 7
                GrpOps17.Visible = True : GrpOps17.Left = 6 : GrpOps17.Top = 19
            Case 8
                GrpOps5.Visible = True : GrpOps5.Left = 6 : GrpOps5.Top = 19
            Case 13
                GrpOps6.Visible = True : GrpOps6.Left = 6 : GrpOps6.Top = 19
            Case 14
                GrpOps7.Visible = True : GrpOps7.Left = 6 : GrpOps7.Top = 19
            Case 15
                GrpOps8.Visible = True : GrpOps8.Left = 6 : GrpOps8.Top = 19
            Case 16
                GrpOps9.Visible = True : GrpOps9.Left = 6 : GrpOps9.Top = 19
            Case 17
                GrpOps10.Visible = True : GrpOps10.Left = 6 : GrpOps10.Top = 19
            Case 19 '删除指定名称文件
                TDelName.Enabled = ChListWord.GetItemCheckState(19) <> CheckState.Unchecked : If TDelName.Enabled Then TDelName.SelectAll()
            Case 20 '保护文档编辑权限
                ' Checking item 20 asks for the protection password at once; unchecking it clears
                ' ProtectPWD.
                If ChListWord.GetItemCheckState(20) = CheckState.Checked Then
                    Dim Inp As String = InputBox("请指定文档编辑保护密码(只能是英文状态下可见字符，最长30字符)：", "消息")
                    Dim Ch As String : Dim Kept As String = ""
                    For t As Integer = 1 To Len(Inp)
                        Ch = Mid(Inp, t, 1)
                        ' Keeps only letters, digits and the listed symbols; InStr returns a
                        ' nonzero position for a listed symbol, which counts as true, so "Pa ss!中"
                        ' becomes "Pass!".
                        If ((Ch.ToLower >= "0" And Ch.ToLower <= "9") Or (Ch.ToLower >= "a" And Ch.ToLower <= "z")) Or InStr("~!@#$%^&*()-_=+[]{}\|;:',<.>/?", Ch) Then Kept += Ch
                    Next
                    ' A cancelled prompt or input with no allowed character unchecks item 20 and
                    ' beeps; otherwise at most the first 30 kept characters become ProtectPWD and
                    ' are shown in the status line.
                    If Kept = "" Then ProtectPWD = "" : ChListWord.SetItemCheckState(20, CheckState.Unchecked) : Beep() Else ProtectPWD = Strings.Left(Kept, 30) : LSt.Text = "提示：新的文档编辑保护密码是" & ProtectPWD
                Else
                    ProtectPWD = ""
                End If
            Case 21
                GrpOps11.Visible = True : GrpOps11.Left = 6 : GrpOps11.Top = 19
            Case 22
                GrpOps12.Visible = True : GrpOps12.Left = 6 : GrpOps12.Top = 19
            Case 23
                GrpOps13.Visible = True : GrpOps13.Left = 6 : GrpOps13.Top = 19
            Case 25
                GrpOps15.Visible = True : GrpOps15.Left = 6 : GrpOps15.Top = 19
        End Select
        ' Lets pending window messages run so the panel change is painted before the checks below.
        Application.DoEvents()

        ' With the first file type selected, checking item 24 or item 0 clears ChZipAfter.
        If CmbType.SelectedIndex = 0 And (ChListWord.GetItemCheckState(24) = CheckState.Checked Or ChListWord.GetItemCheckState(0) = CheckState.Checked) Then ChZipAfter.Checked = False : Beep()

        ' Same exclusion rules as the double-click handler, applied here for selection changes.
        If ChListWord.SelectedIndex = 19 Then
            Dim C As Boolean = ChListWord.GetItemCheckState(19) <> CheckState.Unchecked
            If C Then ChListWord.SetItemCheckState(3, CheckState.Unchecked)
            TDelName.Enabled = C : ChNameAdd.Enabled = C : ChNameReplace.Enabled = C : ChNameAdd.Checked = False : ChNameReplace.Checked = False
        ElseIf ChListWord.SelectedIndex = 3 Then
            Dim C As Boolean = ChListWord.GetItemCheckState(3) <> CheckState.Unchecked
            If C Then ChListWord.SetItemCheckState(19, CheckState.Unchecked)
        End If
        ' As on double-click, item 27 clears all others, and selecting 22 while 27 is checked
        ' clears everything but 22.
        If ChListWord.SelectedIndex = 27 And ChListWord.GetItemCheckState(27) = CheckState.Checked Then '互斥操作
            For t As Integer = 0 To ChListWord.Items.Count - 1
                If t <> 27 Then ChListWord.SetItemCheckState(t, CheckState.Unchecked)
            Next
            Beep()
        ElseIf ChListWord.SelectedIndex = 22 And ChListWord.GetItemCheckState(27) = CheckState.Checked Then '互斥操作
            For t As Integer = 0 To ChListWord.Items.Count - 1
                If t <> 22 Then ChListWord.SetItemCheckState(t, CheckState.Unchecked)
            Next
            Beep()
        End If
    End Sub
End Class
