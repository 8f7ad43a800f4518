Imports System.Drawing
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

''' <summary>Items 1 and 2 through DCWordHandle, the saved .docx read back with DocumentFormat.OpenXml.</summary>
Public Class HeaderFooterWatermarkTests
    ''' <summary>Two sections; the first has header "OLD" and footer "OLDF", the second none of its own (it shows the first's).</summary>
    Private Shared Function TwoSections(ByVal FileName As String) As String
        ' The first section's properties sit inside the first paragraph's ParagraphProperties, so
        ' "一" ends section 1 with both references, while the body-level SectionProperties closes
        ' section 2 with none.
        Using P = WordprocessingDocument.Create(FileName, WordprocessingDocumentType.Document)
            Dim Main = P.AddMainDocumentPart()
            Dim Hp = Main.AddNewPart(Of HeaderPart)() : Hp.Header = New W.Header(New W.Paragraph(New W.Run(New W.Text("OLD"))))
            Dim Fp = Main.AddNewPart(Of FooterPart)() : Fp.Footer = New W.Footer(New W.Paragraph(New W.Run(New W.Text("OLDF"))))
            Main.Document = New W.Document(New W.Body(
                New W.Paragraph(New W.ParagraphProperties(New W.SectionProperties(New W.HeaderReference With {.Type = W.HeaderFooterValues.Default, .Id = Main.GetIdOfPart(Hp)}, New W.FooterReference With {.Type = W.HeaderFooterValues.Default, .Id = Main.GetIdOfPart(Fp)})), New W.Run(New W.Text("一"))),
                New W.Paragraph(New W.Run(New W.Text("二"))), New W.SectionProperties))
        End Using
        Return FileName
    End Function

    ''' <summary>Each section's headers and footers by reference, e.g. "header default" → its root; the validator's errors go to Errors.</summary>
    Private Shared Function Refs(ByVal FileName As String, Optional ByVal Errors As List(Of String) = Nothing) As List(Of Dictionary(Of String, OpenXmlPartRootElement))
        ' One dictionary per section, in document order, so index 0 is the first section.
        Dim L As New List(Of Dictionary(Of String, OpenXmlPartRootElement))
        Using P = WordprocessingDocument.Open(FileName, False)
            Dim Main = P.MainDocumentPart
            For Each S In Main.Document.Body.Descendants(Of W.SectionProperties)()
                Dim Dc As New Dictionary(Of String, OpenXmlPartRootElement)
                For Each R In S.Elements(Of W.HeaderFooterReferenceType)()
                    ' The key comes from the reference's "type" attribute, such as "default",
                    ' "even" or "first"; First throws if that attribute is absent, and Add throws
                    ' on a repeated key.
                    Dim T = R.GetAttributes.First(Function(A) A.LocalName = "type").Value
                    Dim Part = Main.GetPartById(R.Id.Value)
                    Dc.Add(If(TypeOf R Is W.HeaderReference, "header ", "footer ") & T, If(TypeOf Part Is HeaderPart, CType(CType(Part, HeaderPart).Header, OpenXmlPartRootElement), CType(Part, FooterPart).Footer))
                Next
                L.Add(Dc)
            Next
            ' Errors are formatted as the part URI plus the description so a failed assertion
            ' names the part at fault.
            If Errors IsNot Nothing Then Errors.AddRange(New DocumentFormat.OpenXml.Validation.OpenXmlValidator().Validate(P).Select(Function(E) E.Part.Uri.ToString & ": " & E.Description))
        End Using
        Return L
    End Function

    Private Shared Function Run(ByVal Items As Integer, ByVal Src As String, ByVal Out As String) As List(Of Dictionary(Of String, OpenXmlPartRootElement))
        Dim F = LoadedForm()
        ' These options persist on the shared form, so they are reset here to keep earlier tests
        ' from changing this run.
        F.ChDelOri.Checked = False : F.ChOmitFiles.Checked = False : F.CmbPassword.SelectedIndex = 0
        TickOnly(F, Items)
        CallPrivate(F, "DCWordHandle", Src, Out)
        Dim Errors As New List(Of String)
        Dim R = Refs(Out, Errors)
        Assert.True(Errors.Count = 0, String.Join(vbLf, Errors))
        Return R
    End Function

    Private Shared Function Shapes(ByVal Root As OpenXmlElement) As List(Of OpenXmlElement)
        ' Matches by local name and the VML namespace at any depth, so a shape is found however it
        ' is wrapped.
        Return Root.Descendants.Where(Function(E) E.LocalName = "shape" AndAlso E.NamespaceUri = "urn:schemas-microsoft-com:vml").ToList
    End Function

    Private Shared Function Attr(ByVal E As OpenXmlElement, ByVal Name As String) As String
        ' Matches on local name alone, ignoring the prefix; when nothing matches, FirstOrDefault
        ' gives the default attribute, whose Value is Nothing.
        Return E.GetAttributes.FirstOrDefault(Function(A) A.LocalName = Name).Value
    End Function

    <Fact>
    Public Sub DeleteRemovesOnlyTheTickedKind()
        Dim D = NewDir(), F = LoadedForm()
        F.RHFAddMod.Checked = False : F.RHFDel.Checked = True
        F.ChHeadOnly.Checked = True : F.ChFooterOnly.Checked = False
        ' With ChHeadOnly ticked, only the header goes: the first section keeps just its footer,
        ' still reading "OLDF".
        Dim R = Run(1, TwoSections(Path.Combine(D, "a.docx")), Path.Combine(D, "b.docx"))
        Assert.Equal({"footer default"}, R(0).Keys.ToArray)
        Assert.Equal("OLDF", R(0)("footer default").InnerText)
        F.ChHeadOnly.Checked = False
        ' This run takes b.docx as input, so removing the footer too leaves neither section with
        ' any reference.
        R = Run(1, Path.Combine(D, "b.docx"), Path.Combine(D, "c.docx"))
        Assert.Empty(R(0)) : Assert.Empty(R(1))
    End Sub

    <Fact>
    Public Sub AddWritesHeaderFooterAndPageNumberIntoEverySection()
        Dim D = NewDir(), F = LoadedForm()
        F.RHFDel.Checked = False : F.RHFAddMod.Checked = True
        F.ChHeadOnly.Checked = False : F.ChFooterOnly.Checked = False
        F.THeader.Text = "新页眉" : F.CmbPosH.SelectedIndex = 2 : F.TFooter.Text = "页脚" : F.CmbPosF.SelectedIndex = 0
        ' Font size 12 is stored in half-points as "24", and the red BackColor becomes the hex
        ' value "FF0000".
        F.CmbFontname.Text = "宋体" : F.NFontsize.Value = 12 : F.CmbFontShape.SelectedIndex = 3
        F.ChU.Checked = True : F.ChDel.Checked = True : F.LColor.BackColor = Color.FromArgb(255, 0, 0)
        F.ChNoFirst.Checked = True : F.ChNoSame.Checked = False : F.ChAddPageNum.Checked = True
        Dim R = Run(1, TwoSections(Path.Combine(D, "a.docx")), Path.Combine(D, "b.docx"))
        For Each Sec In R
            ' Both sections must get their own default header and footer instead of the second
            ' inheriting from the first.
            Assert.Equal({"footer default", "header default"}, Sec.Keys.OrderBy(Function(K) K).ToArray)
            Dim H = Sec("header default").Descendants(Of W.Paragraph).First(Function(P) P.InnerText <> "")
            Assert.Equal("新页眉", H.InnerText)
            Assert.Equal(W.JustificationValues.Right, H.ParagraphProperties.Justification.Val.Value)
            Dim Rp = H.Descendants(Of W.RunProperties).First
            Assert.Equal({"宋体", "24", "FF0000"}, {Rp.RunFonts.EastAsia.Value, Rp.FontSize.Val.Value, Rp.Color.Val.Value})
            Assert.True(Rp.Bold IsNot Nothing And Rp.Italic IsNot Nothing And Rp.Strike IsNot Nothing And Rp.Underline IsNot Nothing)
            Dim Fp = Sec("footer default").Elements(Of W.Paragraph).ToList
            Assert.Equal("页脚", Fp(0).InnerText)
            ' The footer's second paragraph carries a PAGE field and is centred, apart from the
            ' footer text placed by CmbPosF.
            Assert.Equal(" PAGE ", Fp(1).Descendants(Of W.FieldCode).Single.Text)
            Assert.Equal(W.JustificationValues.Center, Fp(1).ParagraphProperties.Justification.Val.Value)
        Next
        Using P = WordprocessingDocument.Open(Path.Combine(D, "b.docx"), False)
            ' ChNoFirst adds a TitlePage element to each section, while there are only two header
            ' parts in total, one per section.
            Assert.Equal(2, P.MainDocumentPart.Document.Body.Descendants(Of W.TitlePage).Count)
            Assert.Equal(2, P.MainDocumentPart.HeaderParts.Count)
            Assert.Equal("一" & vbCr & "二" & vbCr, TextOf(Path.Combine(D, "b.docx")))
        End Using
    End Sub

    ''' <summary>Text, then picture (which replaces the text one), then removal; a logo picture in the header stays.</summary>
    <Fact>
    Public Sub WatermarkTextPictureAndRemoval()
        Dim D = NewDir(), F = LoadedForm()
        Dim Src = TwoSections(Path.Combine(D, "a.docx"))
        Dim Png = Path.Combine(D, "w.png")
        ' A 200×100 pixel image at 96 dpi measures 150×75 points (200 × 72 / 96 = 150), which the
        ' picture check at the next step expects.
        Using B As New Bitmap(200, 100)
            B.SetResolution(96, 96) : B.Save(Png, Imaging.ImageFormat.Png)
        End Using
        Dim Doc As New Aspose.Words.Document(Src)
        Dim Bu As New Aspose.Words.DocumentBuilder(Doc)
        ' A logo picture is put in the first section's primary header; the removal step must leave
        ' it in place.
        Bu.MoveToSection(0) : Bu.MoveToHeaderFooter(Aspose.Words.HeaderFooterType.HeaderPrimary) : Bu.InsertImage(Png, 20, 10)
        Doc.Save(Src)

        F.RImgWater.Checked = False : F.RDelWater.Checked = False : F.RSYText.Checked = True
        F.CmbSY.Text = "机密" : F.CmbFontnameSY.Text = "宋体" : F.CmbAngle.SelectedIndex = 20
        ' RGB 246, 246, 246 is expected to come out as fillcolor "#F6F6F6".
        F.LColorSY.BackColor = Color.FromArgb(246, 246, 246)
        Dim R = Run(2, Src, Path.Combine(D, "text.docx"))
        ' The first section gets it in all three headers; the second shows the first's.
        Assert.Equal({"footer default", "header default", "header even", "header first"}, R(0).Keys.OrderBy(Function(K) K).ToArray) : Assert.Empty(R(1))
        For Each H In R(0).Values.OfType(Of W.Header)
            Dim S = Shapes(H).Single
            Assert.Equal("机密", Attr(S.Elements.Single(Function(E) E.LocalName = "textpath"), "string"))
            ' Angle index 20 is expected as rotation:320, and a negative z-index places the shape
            ' behind the text.
            Assert.Contains("rotation:320", Attr(S, "style"))
            Assert.Contains("z-index:-", Attr(S, "style"))
            Assert.Equal("#F6F6F6", Attr(S, "fillcolor"))
        Next
        ' The watermark is added alongside the existing "OLD" header text without replacing it.
        Assert.Contains("OLD", R(0)("header default").InnerText)

        ' Any dialog raised while choosing the picture watermark is cancelled by the timer, which
        ' is disposed before the run.
        Dim T = AnswerMsgBoxes(DialogResult.Cancel)
        F.LSYPic.Text = Png : F.RSYText.Checked = False : F.RImgWater.Checked = True
        T.Dispose()
        R = Run(2, Path.Combine(D, "text.docx"), Path.Combine(D, "pic.docx"))
        Using P = WordprocessingDocument.Open(Path.Combine(D, "pic.docx"), False)
            For Each Hp In P.MainDocumentPart.HeaderParts
                ' Single means each header part holds exactly one VML shape, so the picture
                ' replaced the text watermark instead of being added beside it.
                Dim S = Shapes(Hp.Header).Single
                Assert.Contains("width:150pt;height:75pt", Attr(S, "style"))
                Dim Img = S.Elements.Single(Function(E) E.LocalName = "imagedata")
                ' The imagedata id must resolve to an ImagePart within that same header part.
                Assert.IsAssignableFrom(Of ImagePart)(Hp.GetPartById(Attr(Img, "id")))
            Next
        End Using

        F.RImgWater.Checked = False : F.RDelWater.Checked = True
        R = Run(2, Path.Combine(D, "pic.docx"), Path.Combine(D, "none.docx"))
        ' All four references survive removal; only the VML shapes go, while the logo's Drawing
        ' and the "OLD" text remain.
        Assert.Equal(4, R(0).Count)
        Assert.Empty(R(0).Values.SelectMany(Function(H) Shapes(H)))
        Assert.Single(R(0)("header default").Descendants(Of W.Drawing))
        Assert.Equal("OLD", R(0)("header default").InnerText)
    End Sub
End Class
