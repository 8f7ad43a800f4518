' Tests the form's blank-page, picture, deletion and replacement handling. Each test builds a
' small .docx, either as raw WordprocessingML through the Open XML SDK (MakeXml with P, Box and
' Br) or with an Aspose.Words DocumentBuilder. It then sets up the form with Prep and pushes the
' file through the private DCWordHandle via Run. Finally it checks the output's text, page count,
' shapes, headers and footers. Run clears older .docx files from the folder first, so the one new
' file can be picked up whatever name it gets.
Imports Aspose.Words
Imports Aspose.Words.Drawing
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

''' <summary>Items 11-14: blank paragraphs/pages, pictures, content deletion and replacement, run through DCWordHandle.</summary>
Public Class ContentDeleteReplaceTests
    ''' <summary>
    ''' Declares the w, r and v prefixes on every root element MakeXml writes, so fragments can use
    ''' w: tags, r:id references and v: shapes freely.
    ''' </summary>
    Private Const Ns As String = "xmlns:w=""http://schemas.openxmlformats.org/wordprocessingml/2006/main"" xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships"" xmlns:v=""urn:schemas-microsoft-com:vml"""
    ''' <summary>
    ''' A paragraph holding only a page break; in test bodies each Br closes a page.
    ''' </summary>
    Private Const Br As String = "<w:p><w:r><w:br w:type=""page""/></w:r></w:p>"

    ''' <summary>
    ''' Text is inserted as is, not XML-escaped, so it must not contain markup characters.
    ''' xml:space="preserve" keeps whitespace-only text such as "  " as real content of the run.
    ''' </summary>
    Private Shared Function P(ByVal Text As String, Optional ByVal RPr As String = "") As String
        Return "<w:p><w:r>" & If(RPr = "", "", "<w:rPr>" & RPr & "</w:rPr>") & "<w:t xml:space=""preserve"">" & Text & "</w:t></w:r></w:p>"
    End Function

    ''' <summary>A paragraph holding a VML text box with the text.</summary>
    Private Shared Function Box(ByVal Text As String) As String
        ' The box's content is built by P, so the box text is its own paragraph inside txbxContent
        ' and shows up as a separate line in Range.Text.
        Return "<w:p><w:r><w:pict><v:shape style=""width:100pt;height:40pt""><v:textbox><w:txbxContent>" & P(Text) & "</w:txbxContent></v:textbox></v:shape></w:pict></w:r></w:p>"
    End Function

    ''' <summary>Writes a .docx from body XML (and a header and footer), the last section's properties given.</summary>
    Friend Shared Function MakeXml(ByVal FileName As String, ByVal Body As String, Optional ByVal Header As String = Nothing, Optional ByVal Footer As String = Nothing, Optional ByVal SectPr As String = "") As String
        ' Header and footer parts are added before the document body, because their relationship
        ' ids must be known to build the references in the final sectPr.
        Using Pkg = WordprocessingDocument.Create(FileName, DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
            Dim Main = Pkg.AddMainDocumentPart()
            Dim Refs = ""
            If Header IsNot Nothing Then
                Dim H = Main.AddNewPart(Of HeaderPart)()
                H.Header = New W.Header("<w:hdr " & Ns & ">" & Header & "</w:hdr>")
                ' The references go ahead of the extra SectPr markup, since headerReference and
                ' footerReference come first inside sectPr.
                Refs &= "<w:headerReference w:type=""default"" r:id=""" & Main.GetIdOfPart(H) & """/>"
            End If
            If Footer IsNot Nothing Then
                Dim Ft = Main.AddNewPart(Of FooterPart)()
                Ft.Footer = New W.Footer("<w:ftr " & Ns & ">" & Footer & "</w:ftr>")
                Refs &= "<w:footerReference w:type=""default"" r:id=""" & Main.GetIdOfPart(Ft) & """/>"
            End If
            ' The body is written last, once Refs is complete; the package is saved when the Using
            ' block disposes it.
            Main.Document = New W.Document("<w:document " & Ns & "><w:body>" & Body & "<w:sectPr>" & Refs & SectPr & "</w:sectPr></w:body></w:document>")
        End Using
        Return FileName
    End Function

    ''' <summary>The form with only the given items ticked, common options that would move or rename files off, and item 13's rules all off.</summary>
    Private Shared Function Prep(ByVal ParamArray Items() As Integer) As Form1
        Dim F = LoadedForm()
        TickOnly(F, Items)
        ' Turns off overwriting, deleting the original, omitting files and zipping, so the source
        ' stays in place and a single output file appears.
        F.ChOverWR.Checked = False : F.ChDelOri.Checked = False : F.ChOmitFiles.Checked = False : F.ChZipAfter.Checked = False
        F.CmbPassword.SelectedIndex = 0
        ' Every item-13 rule starts off; each test ticks only the rules it checks.
        For Each C In {F.ChDelFontsizeLess, F.ChDelLightGray, F.ChDelFirst, F.ChDelAllPics, F.CDelPages, F.ChDelNoAsc, F.ChDelAfter, F.ChDelUrls, F.ChDelEMail, F.ChDelPhone, F.ChClearStyle, F.ChDelKeys, F.ChTextBox, F.ChHeadDel, F.ChFootDel}
            C.Checked = False
        Next
        Return F
    End Function

    ''' <summary>Runs DCWordHandle on Src into its folder and loads the one new .docx (item 13 also names it after the first non-empty paragraph).</summary>
    Private Shared Function Run(ByVal F As Form1, ByVal Src As String) As Document
        Dim D = Path.GetDirectoryName(Src)
        ' Leaves the source as the only .docx, so Single below finds exactly the file DCWordHandle
        ' wrote and throws if it wrote none or several.
        For Each Old In Directory.GetFiles(D, "*.docx").Where(Function(X) X <> Src)
            File.Delete(Old)
        Next
        ' The output path as BCmdDo builds it: folder & "\" & name.
        CallPrivate(F, "DCWordHandle", Src, D & "\out.docx")
        Return New Document(Directory.GetFiles(D, "*.docx").Single(Function(X) X <> Src))
    End Function

    Private Shared Function Png(ByVal D As String) As String
        Dim FileName = Path.Combine(D, "p.png")
        ' The bitmap's 8x8 pixel size does not matter, because InsertImage sets the shown size in
        ' points. Each call overwrites the same p.png.
        Using Bmp As New System.Drawing.Bitmap(8, 8)
            Bmp.Save(FileName, System.Drawing.Imaging.ImageFormat.Png)
        End Using
        Return FileName
    End Function

    Private Shared Function HfText(ByVal Doc As Document, ByVal T As HeaderFooterType) As String
        Return Doc.FirstSection.HeadersFooters(T).Range.Text
    End Function

    <Fact>
    Public Sub Item11DropsEmptyParagraphsAndBlankPages()
        Dim F = Prep(11)
        ' Pages: 1 "A", "", "  ", "B"; 2 blank; 3 "C"; 4 blank (after the last break).
        Dim Src = MakeXml(Path.Combine(NewDir(), "a.docx"), P("A") & P("") & P("  ") & P("B") & Br & Br & P("C") & Br)
        Dim Doc = Run(F, Src)
        Assert.Equal(2, Doc.PageCount)
        ' Both "" and "  " are gone, the two breaks in a row collapse to one, and the page after
        ' the last break is dropped, leaving two pages.
        Assert.Equal("A" & vbCr & "B" & vbCr & vbFormFeed & vbCr & "C" & vbCr & vbCr, Doc.Range.Text)
    End Sub

    <Fact>
    Public Sub Item11KeepsPagesWithPicturesOrTablesAndASoleBlankPage()
        Dim F = Prep(11)
        Dim D = NewDir()
        Dim Doc As New Document()
        Dim B As New DocumentBuilder(Doc)
        ' Pages: 1 "A"; 2 only a picture (kept); 3 blank (deleted).
        B.Writeln("A" & vbFormFeed)
        B.InsertImage(Png(D), 20, 20)
        B.Writeln(vbFormFeed)
        Doc.Save(Path.Combine(D, "a.docx"))
        Dim Out = Run(F, Path.Combine(D, "a.docx"))
        Assert.Equal(2, Out.PageCount)
        Assert.Equal(1, Out.GetChildNodes(NodeType.Shape, True).Count)
        ' A page holding only an empty table counts as content, so both pages stay.
        Dim Src = MakeXml(Path.Combine(NewDir(), "t.docx"), P("A") & Br & "<w:tbl><w:tr><w:tc><w:p/></w:tc></w:tr></w:tbl>" & P(""))
        Assert.Equal(2, Run(F, Src).PageCount)
        Src = MakeXml(Path.Combine(NewDir(), "e.docx"), P("") & P(" "))
        ' When every paragraph is blank, the document is not emptied: the " " paragraph survives,
        ' unlike "  " in the first test.
        Assert.Equal(" " & vbCr, Run(F, Src).Range.Text)
    End Sub

    <Fact>
    Public Sub Item12DeletesPicturesWithinTheChosenSize()
        Dim F = Prep(12)
        ' With 60x60, 20x20 and the 50x50 header picture are deleted, while 200x50 and 60x80 stay
        ' because one side exceeds 60.
        F.CmbPicSize.SelectedIndex = F.CmbPicSize.Items.IndexOf("60x60")
        Dim D = NewDir()
        Dim Doc As New Document()
        Dim B As New DocumentBuilder(Doc)
        B.Write("x")
        B.InsertImage(Png(D), 20, 20)
        B.InsertImage(Png(D), 200, 50)
        B.InsertImage(Png(D), 60, 80)
        ' Moves the builder into a newly added primary header, so picture deletion is checked
        ' outside the body too.
        B.MoveTo(Doc.FirstSection.HeadersFooters.Add(HeaderFooterType.HeaderPrimary).Paragraphs(0))
        B.InsertImage(Png(D), 50, 50)
        Doc.Save(Path.Combine(D, "a.docx"))
        Dim Out = Run(F, Path.Combine(D, "a.docx"))
        ' Widths in points of the surviving body shapes, in document order.
        Assert.Equal({200.0, 60.0}, Out.GetChildNodes(NodeType.Shape, True).Cast(Of Shape).Select(Function(S) S.Width).ToArray)
        Assert.Equal(0, Out.FirstSection.HeadersFooters(HeaderFooterType.HeaderPrimary).GetChildNodes(NodeType.Shape, True).Count)
        ' Puts the shared size choice back for later tests.
        F.CmbPicSize.SelectedIndex = 0
    End Sub

    <Fact>
    Public Sub Item12UsesTheTypedSize()
        Dim F = Prep(12)
        F.CmbPicSize.SelectedIndex = F.CmbPicSize.Items.IndexOf("60x60")
        ' The typed text wins over the selected item: 45x45 deletes the 40x40 picture but keeps
        ' 50x50, which 60x60 would have deleted.
        F.CmbPicSize.Text = "45x45"
        Dim D = NewDir()
        Dim Doc As New Document()
        Dim B As New DocumentBuilder(Doc)
        B.InsertImage(Png(D), 50, 50)
        B.InsertImage(Png(D), 40, 40)
        Doc.Save(Path.Combine(D, "a.docx"))
        Assert.Equal({50.0}, Run(F, Path.Combine(D, "a.docx")).GetChildNodes(NodeType.Shape, True).Cast(Of Shape).Select(Function(S) S.Width).ToArray)
        F.CmbPicSize.SelectedIndex = 0
    End Sub

    <Fact>
    Public Sub Item13TextRules()
        Dim F = Prep(13)
        ' w:sz is in half-points, so "12" is 6pt and is removed at threshold 6, while "14" (7pt)
        ' stays.
        F.ChDelFirst.Checked = True : F.ChDelFontsizeLess.Checked = True : F.NFontsizeLess.Value = 6 : F.ChDelLightGray.Checked = True
        F.ChDelUrls.Checked = True : F.ChDelEMail.Checked = True : F.ChDelPhone.Checked = True : F.ChClearStyle.Checked = True
        Dim Runs = "<w:p>" & "<w:r><w:t xml:space=""preserve"">keep </w:t></w:r>" &
                   "<w:r><w:rPr><w:sz w:val=""12""/></w:rPr><w:t>tiny</w:t></w:r>" & "<w:r><w:rPr><w:sz w:val=""14""/></w:rPr><w:t>seven</w:t></w:r>" &
                   "<w:r><w:rPr><w:color w:val=""A6A6A6""/></w:rPr><w:t>grey</w:t></w:r>" & "<w:r><w:rPr><w:color w:val=""FFCCCC""/></w:rPr><w:t>pink</w:t></w:r>" &
                   "<w:r><w:rPr><w:color w:val=""404040""/></w:rPr><w:t>dark</w:t></w:r>" & "<w:r><w:rPr><w:color w:val=""FF0000""/></w:rPr><w:t>red</w:t></w:r></w:p>"
        ' The empty first paragraph stays; the first non-empty one, the title, is deleted by
        ' ChDelFirst.
        Dim Src = MakeXml(Path.Combine(NewDir(), "a.docx"), P("") & P("广告标题") & Runs &
                          P("site http://ad.example.com/x?y=1 and www.foo.cn，end") & P("mail me.x@ex.com.cn now") &
                          P("call 13812345678, +86 13912345678 or 010-12345678 ok 2024 12345678") & P("bold", "<w:b/>"))
        Dim Doc = Run(F, Src)
        ' Grey A6A6A6 and pink FFCCCC runs go, while 404040 and red stay. The URLs, the e-mail and
        ' the mobile, +86 and area-code numbers are cut, but "2024" and the bare "12345678"
        ' remain, as does the full-width comma.
        Assert.Equal(vbCr & "keep sevendarkred" & vbCr & "site  and ，end" & vbCr & "mail  now" & vbCr & "call ,  or  ok 2024 12345678" & vbCr & "bold" & vbCr, Doc.Range.Text)
        ' ChClearStyle removes the bold set on the last run.
        Assert.False(CType(Doc.GetChildNodes(NodeType.Run, True).Last, Aspose.Words.Run).Font.Bold)
    End Sub

    <Fact>
    Public Sub Item13DeletesAllPicturesButNotTextBoxes()
        ' Items 12 and 13 together, with the first size entry, remove both pictures.
        Dim F = Prep(12, 13)
        F.CmbPicSize.SelectedIndex = 0
        Dim D = NewDir()
        Dim Doc As New Document()
        Dim B As New DocumentBuilder(Doc)
        B.Write("x")
        B.InsertImage(Png(D), 20, 20)
        B.InsertImage(Png(D), 400, 300)
        Doc.Save(Path.Combine(D, "a.docx"))
        ' Item 13 without ChDelAllPics leaves the pictures to item 12.
        Assert.Equal(0, Run(F, Path.Combine(D, "a.docx")).GetChildNodes(NodeType.Shape, True).Count)
        TickOnly(F, 13)
        F.ChDelAllPics.Checked = True
        Assert.Equal(0, Run(F, Path.Combine(D, "a.docx")).GetChildNodes(NodeType.Shape, True).Count)
        Dim Src = MakeXml(Path.Combine(NewDir(), "b.docx"), P("y") & Box("框"))
        ' A VML text box is still a Shape node, and ChDelAllPics leaves it alone.
        Assert.Equal(1, Run(F, Src).GetChildNodes(NodeType.Shape, True).Count)
    End Sub

    ''' <summary>Five pages in two sections; the second restarts its footer numbers at 1, so the footers show 1, 2, 1, 2, 3.</summary>
    Private Shared Function FivePages() As String
        ' The sectPr in this paragraph's properties ends section one after page 2; the final
        ' sectPr restarts numbering at 1.
        Dim Sect1 = "<w:p><w:pPr><w:sectPr/></w:pPr><w:r><w:t>第2页</w:t></w:r></w:p>"
        Return MakeXml(Path.Combine(NewDir(), "a.docx"), P("第1页") & Br & Sect1 & P("第3页") & Br & P("第4页") & Br & P("第5页"), SectPr:="<w:pgNumType w:start=""1""/>")
    End Function

    Private Shared Function Pages(ByVal Doc As Document) As String
        ' Lists the digit from each remaining 第n页 marker, then "/" and the page count, e.g. "2 4
        ' 5/3".
        Return String.Join(" ", System.Text.RegularExpressions.Regex.Matches(Doc.Range.Text, "第(\d)页").Cast(Of System.Text.RegularExpressions.Match).Select(Function(M) M.Groups(1).Value)) & "/" & Doc.PageCount
    End Function

    <Fact>
    Public Sub Item13DeletesGivenPagesAndPagesAfterAKeyword()
        Dim F = Prep(13)
        ' Answers with OK the message box that ticking CDelPages raises.
        Dim T = AnswerMsgBoxes(DialogResult.OK)
        F.CDelPages.Checked = True
        T.Dispose()
        ' Each case is "page list|ChDelNoAsc|expected". With False, "1" removes both pages whose
        ' footer reads 1 (pages 1 and 3), and "0" removes page 5. With True, "1,3-0" leaves only
        ' page 2.
        Dim Cases = {"3|False|1 2 3 4/4", "1|False|2 4 5/3", "0|False|1 2 3 4/4", "1,3-0|True|2/1", "0-2|True|1 2 3/3", "1,0-2|True|2 3 4 5/4", "2-2|True|1 3 4 5/4"}
        For Each C In Cases
            Dim Parts = C.Split("|"c)
            F.TDelPages.Text = Parts(0)
            F.ChDelNoAsc.Checked = CBool(Parts(1))
            ' The page list is prefixed to both sides, so a failing case names itself.
            Assert.Equal(Parts(0) & " " & Parts(2), Parts(0) & " " & Pages(Run(F, FivePages())))
        Next
        F.CDelPages.Checked = False
        F.ChDelAfter.Checked = True
        ' The keyword is a regular expression; page 3 matches, so pages 4 and 5 after it are
        ' deleted.
        F.TDelAfter.Text = "第[3]页"
        Assert.Equal("1 2 3/3", Pages(Run(F, FivePages())))
        ' An invalid pattern deletes nothing and leaves all five pages.
        F.TDelAfter.Text = "第(页"
        Assert.Equal("1 2 3 4 5/5", Pages(Run(F, FivePages())))
    End Sub

    <Fact>
    Public Sub Item13DeletesKeywordsInBodyBoxesHeadersAndFooters()
        Dim F = Prep(13)
        F.ChDelKeys.Checked = True
        ' The invalid "(bad" and the blank line are skipped, while "广告\d*" removes "广告12" and "促销"
        ' is removed too.
        F.TDelKeys.Text = "(bad" & vbCrLf & "广告\d*" & vbCrLf & vbCrLf & "促销"
        F.ChHeadDel.Checked = True
        F.TDelKeysHF.Text = "广告"
        Dim Src = MakeXml(Path.Combine(NewDir(), "a.docx"), P("正文广告12保留促销") & Box("框内广告"), P("页眉广告"), P("页脚广告"))
        Dim Doc = Run(F, Src)
        ' The box text keeps 广告 while ChTextBox is off, and the footer keeps it while ChFootDel is
        ' off.
        Assert.Equal("正文保留" & vbCr & "框内广告" & vbCr & vbCr, Doc.Range.Text)
        Assert.Equal("页眉" & vbCr, HfText(Doc, HeaderFooterType.HeaderPrimary))
        Assert.Equal("页脚广告" & vbCr, HfText(Doc, HeaderFooterType.FooterPrimary))
        F.ChTextBox.Checked = True : F.ChHeadDel.Checked = False : F.ChFootDel.Checked = True
        Doc = Run(F, Src)
        Assert.Equal("正文保留" & vbCr & "框内" & vbCr & vbCr, Doc.Range.Text)
        Assert.Equal("页眉广告" & vbCr, HfText(Doc, HeaderFooterType.HeaderPrimary))
        Assert.Equal("页脚" & vbCr, HfText(Doc, HeaderFooterType.FooterPrimary))
    End Sub

    <Fact>
    Public Sub Item14ReplacesLineByLineInBodyBoxesHeadersAndFooters()
        Dim F = Prep(14)
        F.ChReplace.Checked = True : F.ChRepHeader.Checked = True : F.ChRepFooter.Checked = False : F.ChRepBox.Checked = False
        ' Lines pair by position, blanks included: "(\d+)元"→"$1美元", ""→"X", "美元"→"USD", and "附件"
        ' has no partner, so it stays. Rules run in order, so "100元" becomes "100美元" and then
        ' "100USD".
        F.TLookRepBody.Text = "(\d+)元" & vbCrLf & vbCrLf & "美元" & vbCrLf & "附件"
        F.TForRepBody.Text = "$1美元" & vbCrLf & "X" & vbCrLf & "USD"
        ' The invalid "(bad" is skipped; "20\d\d" turns 2023 into 2024 where header or footer
        ' replacement is on.
        F.TLookRepHF.Text = "20\d\d" & vbCrLf & "(bad"
        F.TForRepHF.Text = "2024" & vbCrLf & "x"
        Dim Src = MakeXml(Path.Combine(NewDir(), "a.docx"), P("价格100元见附件") & Box("5元"), P("© 2023"), P("© 2023"))
        Dim Doc = Run(F, Src)
        ' The box keeps "5元" until ChRepBox is ticked.
        Assert.Equal("价格100USD见附件" & vbCr & "5元" & vbCr & vbCr, Doc.Range.Text)
        Assert.Equal("© 2024" & vbCr, HfText(Doc, HeaderFooterType.HeaderPrimary))
        Assert.Equal("© 2023" & vbCr, HfText(Doc, HeaderFooterType.FooterPrimary))
        F.ChRepBox.Checked = True : F.ChRepFooter.Checked = True : F.ChRepHeader.Checked = False
        Doc = Run(F, Src)
        Assert.Equal("价格100USD见附件" & vbCr & "5USD" & vbCr & vbCr, Doc.Range.Text)
        Assert.Equal("© 2023" & vbCr, HfText(Doc, HeaderFooterType.HeaderPrimary))
        Assert.Equal("© 2024" & vbCr, HfText(Doc, HeaderFooterType.FooterPrimary))
    End Sub

    <Fact>
    Public Sub Item14ListsComeBackWholeWhenABatchResumes()
        Dim F = LoadedForm()
        Dim Lst = Path.Combine(通用声明.StrDir, "RepLookFors.txt")
        ' Keeps the saved list file's bytes so the test can restore it afterwards.
        Dim Bak = If(File.Exists(Lst), File.ReadAllBytes(Lst), Nothing)
        F.TLookRepBody.Text = "苹果" & vbCrLf & "香蕉" : F.TForRepBody.Text = "apple" & vbCrLf & "very"
        F.TLookRepHF.Text = "v1" : F.TForRepHF.Text = "v2"
        ' Saves the current parameters, including both replacement lists, to disk.
        CallPrivate(F, "Params15", "")
        ' Under test the load is a resume, which reads the lists again through SaveOrSetParams(True).
        Dim G As New Form1()
        Dim T = AnswerMsgBoxes(DialogResult.OK)
        CallPrivate(G, "Form1_Load", G, EventArgs.Empty)
        T.Dispose()
        ' Restores the list file before asserting, so a failure does not leave it changed.
        If Bak IsNot Nothing Then File.WriteAllBytes(Lst, Bak) Else File.Delete(Lst)
        ' Multi-line lists must come back with their line breaks and order intact.
        Assert.Equal({"苹果" & vbCrLf & "香蕉", "apple" & vbCrLf & "very", "v1", "v2"}, {G.TLookRepBody.Text, G.TForRepBody.Text, G.TLookRepHF.Text, G.TForRepHF.Text})
        G.Dispose()
    End Sub
End Class
