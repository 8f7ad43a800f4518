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
        ' statement.
        On Error Resume Next
        FD.ShowDialog()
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

    Private Function GetRndText() As String

    End Function

    Private Function AddCopyRights(ByVal sFile As String, ByVal OutFile As String, Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)

    End Function

    Private Function DelPages(ByVal sFile As String, ByVal OutFile As String, Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing, Optional ByVal BakDelPage As Boolean = False) As String

    End Function

    Private Function MulReplaceOps(ByVal sFile As String, ByVal OutFile As String, Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)

    End Function

    Private Function MulDelOps(ByVal sFile As String, ByVal OutFile As String, Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)

    End Function
    Private Function DelPics(ByVal sFile As String, ByVal OutFile As String, Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)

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


    Private Function ReadDetectDoc(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)

    End Function

    Private Function PropertiesClsSet(ByVal sFile As String, ByVal OutFile As String, Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)

    End Function


    Private Function DelBlankParaAndPage(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)

    End Function

    Private Function RemoveBlankPages(ByRef Doc As Aspose.Words.Document, ByRef builder As DocumentBuilder) As Boolean

    End Function

    Private Function GetNodesByPage(ByVal Page As Integer, ByRef Document As Aspose.Words.Document) As ArrayList

    End Function
    Private Function DelHideWhiteText(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)

    End Function

    Private Function AddRndHideText(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)

    End Function

    Private Function FanToJ(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)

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
        ' The folder part keeps its trailing backslash, so it can be put back in front of the new
        ' name unchanged.
        Dim tmp As Long = InStrRev(InputFile, "\") : Dim Dpath As String = Strings.Left(InputFile, tmp)
        InputFile = Mid(InputFile, tmp + 1)
        ' The extension starts at the last dot, so "C:\d\report.v1.docx" gives Dpath "C:\d\", base
        ' "report.v1" and EXT ".docx"; the file name must contain a dot for Mid and Left to get
        ' valid positions.
        tmp = InStrRev(InputFile, ".") : Dim EXT As String = Mid(InputFile, tmp)
        InputFile = Strings.Left(InputFile, tmp - 1)
        Dim SrcName As String = InputFile
        ' Pattern replacements run first, and only while ChNameAdd is checked; SrcName keeps the
        ' untouched base name as a fallback.
        If ChNameAdd.Checked Then
            '多项替换对象
            tmp = UBound(ReplDelNameOps)
            For t As Integer = 0 To tmp
                If ReplDelNameOps(t).Trim <> "" Then
                    ' Each non-blank entry must read "pattern/replacement" with a slash, so a
                    ' pattern cannot itself contain "/"; text after a second slash is ignored.
                    Dim Item() As String = ReplDelNameOps(t).Split("/")
                    ' Every regex match is replaced, and the replacement may use group references;
                    ' "^draft/final" turns "draft_a" into "final_a".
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
            If ChNameAddItalic.Checked Then Builder.Font.Underline = Underline.DashHeavy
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
                        ' The paragraph's own text is the search string, matched
                        ' case-insensitively and not as a whole word; the loop stops after the
                        ' first non-blank paragraph.
                        pp.Range.Replace(pp.Range.Text, InputFile, False, False)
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

    Private Function InsertDocToHeadEnd(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)

    End Function
    Private Function AddRndCharsToParasEnds(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)

    End Function

    Private Function WaterAddClear(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)

    End Function


    Private Function DeletePageRange(ByVal sFile As String, ByVal RemovePageRange As String, Optional ByVal dFile As String = "", Optional ByRef doc As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)

    End Function
    Private Function AddWatermarkToDocument(ByRef doc As Aspose.Words.Document, ByVal WatermarkText As String, Optional ByVal WatermarkImg As String = "", Optional ByVal AddToHead As Boolean = False, Optional ByVal Cr As Integer = 246, Optional ByVal Cg As Integer = 246, Optional ByVal Cb As Integer = 246, Optional ByRef Builder As DocumentBuilder = Nothing) As Boolean

    End Function

    Private Function InsertImgWatermarkIntoHeader(ByVal Watermark As Aspose.Words.Paragraph, ByVal Sect As Section, ByVal HeaderType As HeaderFooterType)

    End Function
    Private Function InsertWatermarkIntoHeader(ByVal Watermark As Aspose.Words.Drawing.Shape, ByVal Sect As Section, ByVal HeaderType As HeaderFooterType)

    End Function

    Private Function HeaderFooter(ByVal sFile As String, Optional ByVal OutFile As String = "", Optional ByRef document As Aspose.Words.Document = Nothing, Optional ByRef builder As DocumentBuilder = Nothing)

    End Function
    Private Function FileMoveCopyDel(ByVal sFile As String, ByRef HasDelete As Boolean, Optional ByVal OutPath As String = "", Optional ByRef Doc As Aspose.Words.Document = Nothing, Optional ByRef Builder As DocumentBuilder = Nothing, Optional ByRef FailNum As Long = 0) As Boolean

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
                ' Unless ChRndFrom is checked, the text box lines are split on carriage returns
                ' into Hides, and HideN holds the last index, so three lines give HideN = 2.
                If Not ChRndFrom.Checked Then Hides = TRndAdds.Text.Split(vbCr) : HideN = UBound(Hides)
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
                    Dim Ch As String : Dim BCK As String = ""
                    For t As Integer = 1 To Len(Inp)
                        Ch = Mid(Inp, t, 1)
                        ' Keeps only letters, digits and the listed symbols; InStr returns a
                        ' nonzero position for a listed symbol, which counts as true, so "Pa ss!中"
                        ' becomes "Pass!".
                        If ((Ch.ToLower >= "0" And Ch.ToLower <= "9") Or (Ch.ToLower >= "a" And Ch.ToLower <= "z")) Or InStr("~!@#$%^&*()-_=+[]{}\|;:',<.>/?", Ch) Then BCK += Ch
                    Next
                    ' A cancelled prompt or input with no allowed character unchecks item 20 and
                    ' beeps; otherwise at most the first 30 kept characters become ProtectPWD and
                    ' are shown in the status line.
                    If BCK = "" Then ProtectPWD = "" : ChListWord.SetItemCheckState(20, CheckState.Unchecked) : Beep() Else ProtectPWD = Strings.Left(BCK, 30) : LSt.Text = "提示：新的文档编辑保护密码是" & ProtectPWD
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
