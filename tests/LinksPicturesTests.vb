' Tests four items of Form1's DCWordHandle: hyperlink removal, unlinking and replacement (6),
' picture changes and deletion (24), mail merge and text-to-hyperlink or picture or document
' replacement (26), and picture extraction (27). Inputs are small documents built with
' Aspose.Words, or with the Open XML SDK for a merge field. Helpers set each item's panel in a
' fixed order because some control handlers react to changes and would otherwise switch options or
' open pickers. Run6 and Run24 rebuild the source document, process it and reload the result,
' while Addresses and Pics read back hyperlink fields and shapes. Other tests drive handlers and
' the Do button directly, answering modal dialogs through Picking, AnswerMsgBoxes or a timer.
Imports Aspose.Words
Imports Aspose.Words.Drawing
Imports Aspose.Words.Fields

''' <summary>Items 6 (hyperlinks), 24 (pictures), 26 (mail merge, text to hyperlink) and 27 (extract pictures), run through DCWordHandle.</summary>
Public Class LinksPicturesTests
    ''' <summary>A png of the size, filled with the colour.</summary>
    Private Shared Function Png(ByVal FileName As String, ByVal Wd As Integer, ByVal Ht As Integer, ByVal C As System.Drawing.Color) As String
        ' The Graphics is disposed in the same Using as the bitmap. The path is returned so that
        ' the call can nest inside InsertImage.
        Using B As New System.Drawing.Bitmap(Wd, Ht), G = System.Drawing.Graphics.FromImage(B)
            G.Clear(C)
            B.Save(FileName, System.Drawing.Imaging.ImageFormat.Png)
        End Using
        Return FileName
    End Function

    ''' <summary>"a link1 b link2 " (links to a.example and b.example) and a 20 mm inline picture linked to pic.example.</summary>
    Private Shared Function LinkDoc(ByVal D As String) As String
        ' The expected text "a  b  " in the tests is "a link1 b link2 " with both link texts
        ' removed.
        Dim Doc As New Document(), B As New DocumentBuilder(Doc)
        B.Write("a ") : B.InsertHyperlink("link1", "http://a.example/x", False)
        B.Write(" b ") : B.InsertHyperlink("link2", "http://b.example/", False) : B.Write(" ")
        ' The picture is 40x40 px shown at 20x20 mm. DocumentBuilder inserts it inline, which the
        ' wrapping filter in the custom test relies on.
        B.InsertImage(Png(Path.Combine(D, "p.png"), 40, 40, System.Drawing.Color.Red), ConvertUtil.MillimeterToPoint(20), ConvertUtil.MillimeterToPoint(20)).HRef = "http://pic.example/"
        Doc.Save(Path.Combine(D, "links.docx"))
        Return Path.Combine(D, "links.docx")
    End Function

    ''' <summary>Sets item 6's panel as a user would: the custom options first unticked, so their handlers do not interfere.</summary>
    Private Shared Sub LinkOpts(ByVal F As Form1, ByVal Repl As Boolean, Optional ByVal NewLink As String = "http://n.example/", Optional ByVal Keep As Boolean = False, Optional ByVal RemoveText As Boolean = False, Optional ByVal Shapes As Boolean = True, Optional ByVal Content As String = "", Optional ByVal TextLink As Boolean = False, Optional ByVal PicLink As Boolean = False, Optional ByVal LinkStyle As Integer = 0)
        TickOnly(F, 6)
        ' The boxes are filled first: leaving either blank makes its Validating handler switch the options.
        F.TNewLink.Text = NewLink : F.TContLink.Text = If(Content = "", "x", Content)
        ' ChCustomHyper is cleared first and set only at the end, after the content box, the
        ' text-link option and the picture-link option it depends on are in place.
        F.ChCustomHyper.Checked = False
        F.RReplLink.Checked = Repl : F.RClsLink.Checked = Not Repl
        F.ChKeepLinks.Checked = Keep : F.ChRemoveLink.Checked = RemoveText
        ' Setting the opposite value first means the checkbox always goes through a change, even
        ' if it already held Shapes.
        F.ChTextBoxShape.Checked = Not Shapes : F.ChTextBoxShape.Checked = Shapes
        F.ChContentLink.Checked = Content <> ""
        F.ChTextLink.Checked = TextLink : F.ChPicLink.Checked = PicLink : F.CmbLinkStyle.SelectedIndex = LinkStyle
        ' Custom filtering is on only when a content filter, text links or picture links were
        ' asked for.
        F.ChCustomHyper.Checked = Content <> "" Or TextLink Or PicLink
    End Sub

    Private Shared Function Run6(ByVal F As Form1, ByVal D As String) As Document
        ' LinkDoc is rebuilt on each call, so repeated runs in one test always start from the same
        ' two links and one linked picture. Each run overwrites out.docx.
        Dim Out = Path.Combine(D, "out.docx")
        CallPrivate(F, "DCWordHandle", LinkDoc(D), Out)
        Return New Document(Out)
    End Function

    Private Shared Function Addresses(ByVal Doc As Document) As String
        ' Every field is cast to FieldHyperlink, so the result documents must hold hyperlink
        ' fields only. The addresses are joined with commas in document order.
        Return String.Join(",", Doc.Range.Fields.Cast(Of FieldHyperlink).Select(Function(H) H.Address))
    End Function

    Private Shared Function Pics(ByVal Doc As Document) As List(Of Shape)
        Return Doc.GetChildNodes(NodeType.Shape, True).Cast(Of Shape).ToList
    End Function

    <Fact>
    Public Sub Item6DeletesLinksWithTextAndLinkedPictures()
        Dim F = LoadedForm(), D = NewDir()
        ' RClsLink with neither keep nor remove deletes each link with its text, and with
        ' ChTextBoxShape also deletes the linked picture.
        LinkOpts(F, False)
        Dim Doc = Run6(F, D)
        Assert.Equal("a  b  " & vbCr, Doc.Range.Text)
        Assert.Empty(Pics(Doc))
        ' Without ChTextBoxShape the picture's own link is not touched.
        LinkOpts(F, False, Shapes:=False)
        Doc = Run6(F, D)
        Assert.Equal("a  b  " & vbCr, Doc.Range.Text)
        Assert.Equal("http://pic.example/", Pics(Doc).Single.HRef)
    End Sub

    <Fact>
    Public Sub Item6UnlinksKeepingTextAndObjects()
        Dim F = LoadedForm(), D = NewDir()
        ' ChKeepLinks keeps the visible text and the picture but leaves no fields and an empty
        ' HRef.
        LinkOpts(F, False, Keep:=True)
        Dim Doc = Run6(F, D)
        Assert.Equal("a link1 b link2 " & vbCr, Doc.Range.Text)
        Assert.Equal(0, Doc.Range.Fields.Count)
        Assert.Equal("", Pics(Doc).Single.HRef)
    End Sub

    <Fact>
    Public Sub Item6UnlinkKeepsTheTextOfAHyperlinkField()
        Dim F = LoadedForm(), D = NewDir()
        ' A HYPERLINK is built from raw field characters (begin, instruction, separate, result,
        ' end). Unlinking must keep the result text that lies between separate and end.
        Dim Src = ContentDeleteReplaceTests.MakeXml(Path.Combine(D, "f.docx"), "<w:p><w:r><w:t>另见</w:t></w:r><w:r><w:fldChar w:fldCharType=""begin""/></w:r><w:r><w:instrText> HYPERLINK ""http://o.example/"" </w:instrText></w:r><w:r><w:fldChar w:fldCharType=""separate""/></w:r><w:r><w:t>其他站</w:t></w:r><w:r><w:fldChar w:fldCharType=""end""/></w:r><w:r><w:t>。</w:t></w:r></w:p>")
        LinkOpts(F, False, Keep:=True)
        CallPrivate(F, "DCWordHandle", Src, Path.Combine(D, "out.docx"))
        Dim Doc As New Document(Path.Combine(D, "out.docx"))
        Assert.Equal("另见其他站。" & vbCr, Doc.Range.Text)
        Assert.Empty(Doc.Range.Fields)
    End Sub

    <Fact>
    Public Sub Item6RemoveLinkClearsTextButKeepsPictures()
        Dim F = LoadedForm(), D = NewDir()
        ' ChRemoveLink clears the link texts but, unlike plain deletion, keeps the picture and
        ' only drops its HRef.
        LinkOpts(F, False, RemoveText:=True)
        Dim Doc = Run6(F, D)
        Assert.Equal("a  b  " & vbCr, Doc.Range.Text)
        Assert.Equal("", Pics(Doc).Single.HRef)
    End Sub

    <Fact>
    Public Sub Item6ReplacesAddresses()
        Dim F = LoadedForm(), D = NewDir()
        ' RReplLink puts TNewLink into both fields and into the picture's HRef, and the visible
        ' text stays as it was.
        LinkOpts(F, True, "http://new.example/")
        Dim Doc = Run6(F, D)
        Assert.Equal("a link1 b link2 " & vbCr, Doc.Range.Text)
        Assert.Equal("http://new.example/,http://new.example/", Addresses(Doc))
        Assert.Equal("http://new.example/", Pics(Doc).Single.HRef)
    End Sub

    <Fact>
    Public Sub Item6CustomFilterPicksByContentTextOrPictureWrapping()
        Dim F = LoadedForm(), D = NewDir()
        ' Content: only addresses containing TContLink.
        LinkOpts(F, True, Content:="a.example")
        Dim Doc = Run6(F, D)
        ' Only the address containing a.example takes the default n.example. The b.example link
        ' and the picture's link do not contain it, so both are kept.
        Assert.Equal("http://n.example/,http://b.example/", Addresses(Doc))
        Assert.Equal("http://pic.example/", Pics(Doc).Single.HRef)
        ' Text links only.
        LinkOpts(F, True, TextLink:=True)
        Doc = Run6(F, D)
        ' Both text links are replaced, and the picture is passed over.
        Assert.Equal("http://n.example/,http://n.example/", Addresses(Doc))
        Assert.Equal("http://pic.example/", Pics(Doc).Single.HRef)
        ' Picture links of a wrapping the inline picture does not have (2 = non-inline), then inline (1).
        LinkOpts(F, True, PicLink:=True, LinkStyle:=2)
        Doc = Run6(F, D)
        ' Style 2 matches nothing here, so the picture keeps its address.
        Assert.Equal("http://pic.example/", Pics(Doc).Single.HRef)
        LinkOpts(F, True, PicLink:=True, LinkStyle:=1)
        Doc = Run6(F, D)
        Assert.Equal("http://n.example/", Pics(Doc).Single.HRef)
        ' With picture links only, the two text fields keep their original addresses.
        Assert.Equal("http://a.example/x,http://b.example/", Addresses(Doc))
    End Sub

    ''' <summary>Sets item 26's panel; the two lists are split as BCmdDo splits them before the run.</summary>
    Private Shared Sub MergeOpts(ByVal F As Form1, ByVal ToHyper As Boolean, ByVal List As String, ByVal Records As String, Optional ByVal Img As Boolean = False, Optional ByVal DocRep As Boolean = False, Optional ByVal RepFile As String = "")
        ' Each change of ChRepAsImg/ChReplaceDoc opens the file picker for LRepImg.
        Dim T = Picking(F, RepFile)
        TickOnly(F, 26)
        ' Toggling through the opposite value makes ChToHyper always change, so it ends in the
        ' wanted state.
        F.ChToHyper.Checked = Not ToHyper : F.ChToHyper.Checked = ToHyper
        F.ChRepAsImg.Checked = Img : F.ChReplaceDoc.Checked = DocRep
        ' The picker is closed before LRepImg is set by hand, so the value written here is the one
        ' the run sees.
        T.Dispose()
        F.LRepImg.Text = RepFile
        F.TMergeList.Text = List : F.TMergeRecords.Text = Records
        ' Splitting on vbCr alone leaves an LF at the start of every later entry, and a trailing
        ' CRLF leaves a last entry of a lone LF. The expected outputs below show that none of this
        ' reaches the documents.
        SetField(F, "MergeListName", F.TMergeList.Text.Split(vbCr))
        SetField(F, "MergeDatas", F.TMergeRecords.Text.Split(vbCr))
    End Sub

    <Fact>
    Public Sub Item26MergesOneDocumentPerRecordNamedByFirstField()
        Dim F = LoadedForm(), D = NewDir(), Out = Path.Combine(D, "out")
        Directory.CreateDirectory(Out)
        Dim Tpl = MakeDocx(Path.Combine(D, "tpl.docx"), "尊敬的姓名：", "电话：电话号")
        ' Each record's fields end with \\. The list words 姓名 and 电话号 are the template text to be
        ' replaced, and each output file is named after the record's first field.
        MergeOpts(F, False, "姓名" & vbCrLf & "电话号", "张三\\555-0100\\" & vbCrLf & "李四\\555-0101\\" & vbCrLf)
        F.ChFields.Checked = False
        F.LDot.Text = Tpl : F.LDir.Text = Out
        ' Abrt is cleared before the run, must be set afterwards, and is cleared again at the end.
        SetField(F, "Abrt", False)
        CallPrivate(F, "DCWordHandle", Tpl, Path.Combine(D, "x.docx"))
        Assert.True(CBool(GetField(F, "Abrt")))
        Assert.Equal("尊敬的张三：" & vbCr & "电话：555-0100" & vbCr, TextOf(Path.Combine(Out, "张三.docx")))
        Assert.Equal("尊敬的李四：" & vbCr & "电话：555-0101" & vbCr, TextOf(Path.Combine(Out, "李四.docx")))
        ' Exactly two files are written, so the empty entry left by the trailing CRLF makes no
        ' third document.
        Assert.Equal(2, Directory.GetFiles(Out).Length)
        SetField(F, "Abrt", False)
    End Sub

    <Fact>
    Public Sub Item26WithChFieldsFillsTheTemplatesMergeFields()
        Dim F = LoadedForm(), D = NewDir(), Out = Path.Combine(D, "out")
        Directory.CreateDirectory(Out)
        Dim Tpl = MakeDocx(Path.Combine(D, "tpl.docx"), "致")
        ' The Open XML SDK appends a simple MERGEFIELD 姓名 field whose shown text is the «姓名»
        ' placeholder.
        Using P = DocumentFormat.OpenXml.Packaging.WordprocessingDocument.Open(Tpl, True)
            P.MainDocumentPart.Document.Body.Descendants(Of DocumentFormat.OpenXml.Wordprocessing.Paragraph).First.AppendChild(
                New DocumentFormat.OpenXml.Wordprocessing.SimpleField(New DocumentFormat.OpenXml.Wordprocessing.Run(New DocumentFormat.OpenXml.Wordprocessing.Text("«姓名»"))) With {.Instruction = " MERGEFIELD 姓名 "})
        End Using
        ' Here the list entry is written in braces, unlike the plain-text merge in the test above.
        MergeOpts(F, False, "{姓名}", "王五\\")
        ' LRepImg names an existing, empty data.xls file. The expected output still carries 王五
        ' from MergeDatas.
        F.LDot.Text = Tpl : F.LDir.Text = Out : F.LRepImg.Text = Path.Combine(D, "data.xls")
        File.WriteAllText(F.LRepImg.Text, "")
        F.ChFields.Checked = True
        SetField(F, "Abrt", False)
        CallPrivate(F, "DCWordHandle", Tpl, Path.Combine(D, "x.docx"))
        Assert.Equal("致王五" & vbCr, TextOf(Path.Combine(Out, "王五.docx")))
        F.ChFields.Checked = False
        SetField(F, "Abrt", False)
    End Sub

    <Fact>
    Public Sub Item26TurnsEveryOccurrenceIntoItsHyperlink()
        Dim F = LoadedForm(), D = NewDir(), Out = Path.Combine(D, "out.docx")
        ' Each list word maps to the record on its own line. Both occurrences of Foo become fields
        ' with Foo's address, and each field result keeps the word's text.
        MergeOpts(F, True, "Foo" & vbCrLf & "Bar", "http://foo.example/" & vbCrLf & "http://bar.example/")
        CallPrivate(F, "DCWordHandle", MakeDocx(Path.Combine(D, "a.docx"), "see Foo, Bar and Foo."), Out)
        Dim Doc = New Document(Out)
        Assert.Equal("see Foo, Bar and Foo." & vbCr, Doc.Range.Text)
        Assert.Equal("http://foo.example/,http://bar.example/,http://foo.example/", Addresses(Doc))
        Assert.Equal("Foo,Bar,Foo", String.Join(",", Doc.Range.Fields.Cast(Of Field).Select(Function(H) H.Result)))
    End Sub

    <Fact>
    Public Sub Item26ReplacesTextByLinkedPicture()
        Dim F = LoadedForm(), D = NewDir(), Out = Path.Combine(D, "out.docx")
        ' The 30x20 px png replaces LOGO and keeps the spaces around it. The record becomes the
        ' picture's HRef, and WidthPixels 30 shows which file was used.
        MergeOpts(F, True, "LOGO", "http://logo.example/", Img:=True, RepFile:=Png(Path.Combine(D, "logo.png"), 30, 20, System.Drawing.Color.Blue))
        CallPrivate(F, "DCWordHandle", MakeDocx(Path.Combine(D, "a.docx"), "x LOGO y"), Out)
        Dim Doc = New Document(Out)
        Assert.Equal("x  y" & vbCr, Doc.Range.Text)
        Assert.Equal("http://logo.example/", Pics(Doc).Single.HRef)
        Assert.Equal(30, Pics(Doc).Single.ImageData.ImageSize.WidthPixels)
    End Sub

    <Fact>
    Public Sub Item26ReplacesTextByDocument()
        Dim F = LoadedForm(), D = NewDir(), Out = Path.Combine(D, "out.docx")
        ' The inserted document's two paragraphs split the host paragraph, so "before " and "
        ' after" end up as paragraphs of their own around them. The address record plays no part
        ' in this mode.
        MergeOpts(F, True, "[INS]", "http://unused.example/", DocRep:=True, RepFile:=MakeDocx(Path.Combine(D, "ins.docx"), "inserted one", "inserted two"))
        CallPrivate(F, "DCWordHandle", MakeDocx(Path.Combine(D, "a.docx"), "before [INS] after"), Out)
        Assert.Equal("before " & vbCr & "inserted one" & vbCr & "inserted two" & vbCr & " after" & vbCr, TextOf(Out))
    End Sub

    <Fact>
    Public Sub TickingItem26ForMergeUnticksTheOthers()
        Dim F = LoadedForm()
        MergeOpts(F, False, "", "")
        ' After 3, 14 and 26 are ticked, selecting 10 and then 26 in merge mode must leave 3, 14
        ' and 27 unticked.
        TickOnly(F, 3, 14, 26)
        F.ChListWord.SelectedIndex = 10 : F.ChListWord.SelectedIndex = 26
        Assert.Equal(CheckState.Unchecked, F.ChListWord.GetItemCheckState(3))
        Assert.Equal(CheckState.Unchecked, F.ChListWord.GetItemCheckState(14))
        Assert.Equal(CheckState.Unchecked, F.ChListWord.GetItemCheckState(27))
    End Sub

    <Fact>
    Public Sub Item26WithNoFileListedMergesOnceFromDo()
        Dim F = LoadedForm(), D = NewDir()
        MergeOpts(F, False, "姓名", "张三\\")
        ' With no file in ListBox1, BCmdDo still merges once. The result goes into TDir, named
        ' after the record's first field.
        F.ChFields.Checked = False : F.ChStep.Checked = False : F.ChReadAndDo.Checked = False : F.ListBox1.Items.Clear()
        F.LDot.Text = MakeDocx(Path.Combine(D, "tpl.docx"), "致姓名")
        ' The handler is called after setting the text, as focus leaving the box would do.
        F.TDir.Text = D : CallPrivate(F, "TDir_LostFocus", F, EventArgs.Empty)
        Dim T = AnswerMsgBoxes(DialogResult.Yes)
        CallPrivate(F, "BCmdDo_Click", F, EventArgs.Empty)
        ' DoEvents lets queued UI work finish before the output file is read.
        T.Dispose() : Application.DoEvents()
        Assert.Equal("致张三" & vbCr, TextOf(Path.Combine(D, "张三.docx")))
    End Sub

    <Fact>
    Public Sub Item26ListsComeBackAfterRestart()
        Dim F = LoadedForm()
        MergeOpts(F, False, "姓名" & vbCrLf & "电话号" & vbCrLf, "张三\\555-0100\\" & vbCrLf)
        ' The settings saved by NewAddParams must bring both boxes back on a new form with the
        ' same text, trailing CRLF included.
        CallPrivate(F, "NewAddParams", "")
        Dim G = StartForm()
        Assert.Equal(F.TMergeList.Text, G.TMergeList.Text)
        Assert.Equal(F.TMergeRecords.Text, G.TMergeRecords.Text)
        G.Dispose()
    End Sub

    <Fact>
    Public Sub Item26RecordsFromTextFileKeepEveryField()
        Dim F = LoadedForm(), D = NewDir()
        MergeOpts(F, False, "姓名" & vbCrLf & "电话号", "")
        ' Validating the list first sets the field count at two. Each line of the text file, whose
        ' fields are split by a single backslash, is rewritten as two \\-ended fields followed by
        ' a CRLF.
        CallPrivate(F, "TMergeList_Validating", F, New System.ComponentModel.CancelEventArgs)
        File.WriteAllText(Path.Combine(D, "r.txt"), "张三\555-0100" & vbCrLf & "李四\555-0101")
        Dim T = Picking(F, Path.Combine(D, "r.txt"))
        CallPrivate(F, "BInputMerge_Click", F, EventArgs.Empty)
        T.Dispose()
        Assert.Equal("张三\\555-0100\\" & vbCrLf & "李四\\555-0101\\" & vbCrLf, F.TMergeRecords.Text)
    End Sub

    <Fact>
    Public Sub Item26FieldMergeWithNoDataSourceChosenAsksForOne()
        Dim F = LoadedForm(), D = NewDir()
        MergeOpts(F, False, "{姓名}", "")
        F.LDot.Text = MakeDocx(Path.Combine(D, "tpl.docx"), "致") : F.LRepImg.Text = "邮件合并数据源文档未指定(双击指定)"
        ' The picker is answered with an empty name. Ticking ChFields must then fall back to
        ' unticked, and the label keeps its not-specified text.
        Dim T = Picking(F, "")
        F.ChFields.Checked = True
        T.Dispose()
        Assert.False(F.ChFields.Checked)
        Assert.Equal("邮件合并数据源文档未指定(双击指定)", F.LRepImg.Text)
    End Sub

    ''' <summary>Two inline pictures, 10 mm and 30 mm wide (20 mm high), the second floating behind the text.</summary>
    Private Shared Function PicDoc(ByVal D As String) As String
        Dim Doc As New Document(), B As New DocumentBuilder(Doc)
        ' Pixel sizes matter for the original-size filter: 20 px wide is about 5 mm and 60 px
        ' about 16 mm at 96 dpi. Shown sizes are 10 mm and 30 mm.
        B.Write("p ")
        B.InsertImage(Png(Path.Combine(D, "s.png"), 20, 40, System.Drawing.Color.Red), ConvertUtil.MillimeterToPoint(10), ConvertUtil.MillimeterToPoint(20)).AlternativeText = "small"
        Dim S = B.InsertImage(Png(Path.Combine(D, "l.png"), 60, 40, System.Drawing.Color.Green), ConvertUtil.MillimeterToPoint(30), ConvertUtil.MillimeterToPoint(20))
        S.WrapType = WrapType.None : S.BehindText = True
        Doc.Save(Path.Combine(D, "pics.docx"))
        Return Path.Combine(D, "pics.docx")
    End Function

    ''' <summary>Item 24 ticked, every target and reset option off, TNewPic an existing file (so no picker opens).</summary>
    Private Shared Sub PicOpts(ByVal F As Form1, ByVal D As String, ByVal Action As RadioButton)
        TickOnly(F, 24)
        F.TNewPic.Text = Png(Path.Combine(D, "new.png"), 7, 5, System.Drawing.Color.Yellow)
        ' RAllShape with style index 0 makes every picture a target, whatever its wrapping.
        F.RAllShape.Checked = True : F.CmbSytle.SelectedIndex = 0
        Action.Checked = True
        For Each C In {F.ChZoom, F.ChResetW, F.ChResetH, F.ChRotate, F.ChInLine, F.ChFloat, F.ChHorizone, F.ChVertical, F.ChResetALt, F.ChResetHyper, F.ChScreenTip, F.ChConBrt, F.ChCrop, F.ChPercent}
            C.Checked = False
        Next
    End Sub

    Private Shared Function Run24(ByVal F As Form1, ByVal D As String) As List(Of Shape)
        ' PicDoc rebuilds the source on each call, so a test can change options and run again
        ' against the same two pictures.
        Dim Out = Path.Combine(D, "out.docx")
        CallPrivate(F, "DCWordHandle", PicDoc(D), Out)
        Return Pics(New Document(Out))
    End Function

    <Fact>
    Public Sub Item24DeletesAllPictures()
        Dim F = LoadedForm(), D = NewDir()
        PicOpts(F, D, F.RDelPics)
        Assert.Empty(Run24(F, D))
    End Sub

    <Fact>
    Public Sub Item24ReplacesPicturesKeepingTheirSize()
        Dim F = LoadedForm(), D = NewDir()
        PicOpts(F, D, F.RPicReplace)
        Dim P = Run24(F, D)
        ' Both pictures now hold the 7x5 px new.png, yet the second still shows 30 mm wide, so the
        ' displayed size is kept. Millimetres come from points × 25.4 / 72.
        Assert.Equal({7, 7}, P.Select(Function(S) S.ImageData.ImageSize.WidthPixels).ToArray)
        Assert.Equal(30, Math.Round(P(1).Width * 25.4 / 72))
    End Sub

    <Fact>
    Public Sub Item24ResetsSizeRotationWrappingTextAndCrop()
        Dim F = LoadedForm(), D = NewDir()
        PicOpts(F, D, F.RResetPic)
        F.ChResetW.Checked = True : F.NResetW.Value = 50 : F.ChResetH.Checked = True : F.NResetH.Value = 25
        F.ChRotate.Checked = True : F.NRotate.Value = -40
        F.ChInLine.Checked = True
        F.ChResetALt.Checked = True : F.TResetAlt.Text = "alt"
        F.ChResetHyper.Checked = True : F.TResetHyper.Text = "http://h.example/" : F.ChScreenTip.Checked = True : F.TScreenTip.Text = "tip"
        F.ChConBrt.Checked = True : F.NBright.Value = 20 : F.NContrast.Value = -20
        F.ChCrop.Checked = True : F.ChPercent.Checked = True : F.NCropTop.Value = 10 : F.NCropBottom.Value = 0 : F.NCropLeft.Value = 20 : F.NCropRight.Value = 0
        For Each S In Run24(F, D)
            Assert.Equal(50, Math.Round(S.Width * 25.4 / 72)) : Assert.Equal(25, Math.Round(S.Height * 25.4 / 72))
            Assert.Equal(-40, S.Rotation) : Assert.True(S.IsInline)
            Assert.Equal("alt", S.AlternativeText) : Assert.Equal("http://h.example/", S.HRef) : Assert.Equal("tip", S.ScreenTip)
            ' Brightness 20 is expected as 0.6 and contrast -20 as 0.4, which is 0.5 plus the
            ' value over 200. Crop percentages 10 and 20 are expected as the fractions 0.1 and
            ' 0.2.
            Assert.Equal(0.6, S.ImageData.Brightness, 3) : Assert.Equal(0.4, S.ImageData.Contrast, 3)
            Assert.Equal(0.1, S.ImageData.CropTop, 3) : Assert.Equal(0.2, S.ImageData.CropLeft, 3)
        Next
        ' Zoom instead of width/height, and floating in front of the text.
        PicOpts(F, D, F.RResetPic)
        F.ChZoom.Checked = True : F.NPicZoom.Value = 50
        F.ChFloat.Checked = True : F.CmbPicLayer.SelectedIndex = 0
        Dim P = Run24(F, D)
        ' Zoom 50 halves each displayed width, 10 mm to 5 and 30 mm to 15. ChFloat with layer
        ' index 0 leaves both pictures unwrapped and in front of the text.
        Assert.Equal({5.0, 15.0}, P.Select(Function(S) Math.Round(S.Width * 25.4 / 72)).ToArray)
        Assert.True(P.All(Function(S) S.WrapType = WrapType.None And Not S.BehindText))
    End Sub

    <Fact>
    Public Sub Item24CustomTargetsBySizeTextAndWrapping()
        Dim F = LoadedForm(), D = NewDir()
        PicOpts(F, D, F.RDelPics)
        F.RShapeCustom.Checked = True
        ' The filter "> 20" mm deletes only the 30 mm picture, so the 10 mm one is what remains.
        F.ChPicHeight.Checked = False : F.ChPicWid.Checked = True : F.CmbPicW.SelectedIndex = F.CmbPicW.Items.IndexOf(">") : F.NPicWid.Value = 20
        Assert.Equal(10, Math.Round(Run24(F, D).Single.Width * 25.4 / 72))
        ' Original size (pixels at 96 dpi: 20 px = 5 mm, 60 px = 16 mm) against "<=" 5.
        F.ChOriSize.Checked = True : F.CmbPicW.SelectedIndex = F.CmbPicW.Items.IndexOf("<=") : F.NPicWid.Value = 5
        ' Original widths of 5 mm and 16 mm against "<= 5" delete the small picture, leaving the
        ' one shown at 30 mm.
        Assert.Equal(30, Math.Round(Run24(F, D).Single.Width * 25.4 / 72))
        ' Alternative text, then wrapping (behind the text only).
        F.ChOriSize.Checked = False : F.ChPicWid.Checked = False
        F.ChAlternativeText.Checked = True : F.TAlternativeText.Text = "sma"
        ' The alternative-text filter sma matches the small picture's text "small", so the small
        ' picture is deleted.
        Assert.Equal(30, Math.Round(Run24(F, D).Single.Width * 25.4 / 72))
        F.ChAlternativeText.Checked = False : F.CmbSytle.SelectedIndex = 4
        ' Style index 4 matches only the large picture behind the text, leaving the 10 mm one.
        Assert.Equal(10, Math.Round(Run24(F, D).Single.Width * 25.4 / 72))
    End Sub

    <Fact>
    Public Sub Items24And27ReachHeaderAndFooterPictures()
        Dim F = LoadedForm(), D = NewDir(), Out = Path.Combine(D, "out")
        Directory.CreateDirectory(Out)
        Dim Doc As New Document(), B As New DocumentBuilder(Doc)
        For Each T In {HeaderFooterType.HeaderPrimary, HeaderFooterType.FooterPrimary}
            B.MoveTo(Doc.FirstSection.HeadersFooters.Add(T).Paragraphs(0))
            ' A header and a footer each get a 90x70 px picture, and the body gets none. The png
            ' names come from the enum value.
            B.InsertImage(Png(Path.Combine(D, T & ".png"), 90, 70, System.Drawing.Color.Red))
        Next
        Doc.Save(Path.Combine(D, "hf.docx"))
        PicOpts(F, D, F.RDelPics)
        CallPrivate(F, "DCWordHandle", Path.Combine(D, "hf.docx"), Path.Combine(D, "a.docx"))
        ' A deep search of FirstSection includes its headers and footers, so a count of zero means
        ' both pictures were deleted.
        Assert.Equal(0, New Document(Path.Combine(D, "a.docx")).FirstSection.GetChildNodes(NodeType.Shape, True).Count)
        TickOnly(F, 27)
        F.ChSmallSize.Checked = False : F.CmbPicSaveas.SelectedIndex = F.CmbPicSaveas.Items.IndexOf("png")
        SetField(F, "Abrt", False)
        ' The three trailing Long arguments take the same form as in the extraction test below.
        ' Two files in Out mean both the header picture and the footer picture were extracted.
        CallPrivate(F, "DCWordHandle", Path.Combine(D, "hf.docx"), Out & "\hf.docx", 0L, 0L, 1L)
        Assert.Equal(2, Directory.GetFiles(Out).Length)
    End Sub

    <Fact>
    Public Sub Item27ExtractsPicturesOfEveryFileSkippingSmallOnes()
        Dim F = LoadedForm(), D = NewDir(), Out = Path.Combine(D, "out")
        Directory.CreateDirectory(Out)
        Dim Docs As New List(Of String)
        ' The first document holds a 100x80 and a 90x70 picture, the second a 30x30 and a 90x70
        ' picture.
        For Each Sz In {New Integer() {100, 80}, New Integer() {30, 30}}
            Dim Doc As New Document(), B As New DocumentBuilder(Doc)
            B.InsertImage(Png(Path.Combine(D, "i" & Sz(0) & ".png"), Sz(0), Sz(1), System.Drawing.Color.FromArgb(200, 40, 40)))
            B.InsertImage(Png(Path.Combine(D, "j" & Sz(0) & ".png"), 90, 70, System.Drawing.Color.FromArgb(10, 200, 10)))
            Doc.Save(Path.Combine(D, "d" & Sz(0) & ".docx")) : Docs.Add(Path.Combine(D, "d" & Sz(0) & ".docx"))
        Next
        TickOnly(F, 27)
        F.CmbPicSaveas.SelectedIndex = F.CmbPicSaveas.Items.IndexOf("png") : F.CmbDPI.SelectedIndex = F.CmbDPI.Items.IndexOf("300")
        ' Under the 60x60 limit only the 30x30 picture counts as small and is skipped.
        F.ChSmallSize.Checked = True : F.NSmallWid.Value = 60 : F.NSmallHeight.Value = 60
        F.ChToWhiteBlack.Checked = False : F.ChToGray.Checked = True
        SetField(F, "Abrt", False)
        ' As BCmdDo's loop calls it: one call a listed file, the output path built with "\".
        For I = 0 To 1
            CallPrivate(F, "DCWordHandle", Docs(I), Out & "\" & Path.GetFileName(Docs(I)), 0L, CLng(I), 2L)
            Assert.False(CBool(GetField(F, "Abrt")))
        Next
        Assert.Equal("正在提取图片中...2/2；本文档图片数：1", F.LSt.Text)
        ' Files are named after the source document plus a 1-based picture number. d30_1 is the
        ' 90x70 picture, since the 30x30 one was skipped.
        Assert.Equal({"d100_1.png", "d100_2.png", "d30_1.png"}, Directory.GetFiles(Out).Select(Function(X) Path.GetFileName(X)).OrderBy(Function(X) X).ToArray)
        ' The first extract keeps its 100 px width. With ChToGray, a sampled pixel has equal R, G
        ' and B.
        Using B As New System.Drawing.Bitmap(Path.Combine(Out, "d100_1.png"))
            Assert.Equal(100, B.Width)
            Dim C = B.GetPixel(5, 5)
            Assert.True(C.R = C.G And C.G = C.B)
        End Using
        F.ChToGray.Checked = False
    End Sub

    <Fact>
    Public Sub Item26UntickingPictureOrDocumentReplacementOpensNoPickerAndKeepsTheFile()
        Dim F = LoadedForm(), D = NewDir(), Opened = 0
        Dim Img = Png(Path.Combine(D, "r.png"), 5, 5, System.Drawing.Color.Red), Doc = MakeDocx(Path.Combine(D, "r.docx"), "r")
        TickOnly(F, 26)
        Dim T = Picking(F, "")
        ' Toggling ChToHyper with the picker answered empty brings the panel to a known state
        ' before counting.
        F.ChToHyper.Checked = False : F.ChToHyper.Checked = True
        T.Dispose()
        ' Each picker that opens is counted and answered with the picture or the document.
        T = New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               For Each Frm In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Modal AndAlso Not TypeOf X Is Form1).ToList
                                   Opened += 1 : F.FO.FileName = If(F.ChReplaceDoc.Checked, Doc, Img) : Frm.DialogResult = DialogResult.Cancel
                               Next
                           End Sub
        T.Start()
        ' Ticking picture replacement and then document replacement opens two pickers. Unticking
        ' ChToHyper opens none, and LRepImg keeps the document chosen last.
        F.ChRepAsImg.Checked = True
        F.ChReplaceDoc.Checked = True
        F.ChToHyper.Checked = False
        T.Dispose()
        Assert.Equal(2, Opened)
        Assert.Equal(Doc, F.LRepImg.Text)
    End Sub

    <Fact>
    Public Sub Item24LeavingReplaceWithAMistypedPictureKeepsTheChosenAction()
        Dim F = LoadedForm(), D = NewDir()
        PicOpts(F, D, F.RPicReplace)
        ' TNewPic names a file that does not exist. Switching from replace to reset, with the
        ' picker answered empty, must leave reset selected.
        F.TNewPic.Text = Path.Combine(D, "typo.png")
        Dim T = Picking(F, "")
        F.RResetPic.Checked = True
        T.Dispose()
        Assert.True(F.RResetPic.Checked)
    End Sub
End Class
