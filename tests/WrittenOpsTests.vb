' Runs single documents through Form1's private DCWordHandle for the file-writing items and checks
' the files it leaves. Prep ticks only the items under test, unticks ChOverWR, ChDelOri,
' ChOmitFiles and ChZipAfter, picks the first CmbPassword entry and hands back a fresh folder.
' Names lists a folder, so a whole result compares as one string. Outputs are read back with
' Aspose.Words, the Open XML SDK, System.Drawing or as raw bytes. Several tests call Prep again
' only to re-tick items and leave the folder it returns unused.
Imports System.Drawing
Imports Aspose.Words
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

''' <summary>Items 3, 16-20 and 23 run through DCWordHandle, the output read back.</summary>
Public Class WrittenOpsTests
    ''' <summary>Ticks only the given items and sets the common options these runs rely on; the output path is built as BCmdDo builds it (OutPath &amp; "\" &amp; name).</summary>
    Private Shared Function Prep(ByVal F As Form1, ByVal ParamArray Items() As Integer) As String
        TickOnly(F, Items)
        F.ChOverWR.Checked = False : F.ChDelOri.Checked = False : F.ChOmitFiles.Checked = False : F.ChZipAfter.Checked = False
        F.CmbPassword.SelectedIndex = 0
        Return NewDir()
    End Function

    Private Shared Function Names(ByVal D As String) As String
        ' Files and folders alike are sorted ordinally and joined with "|", so the expected
        ' strings do not depend on the file system's order.
        Return String.Join("|", Directory.GetFileSystemEntries(D).Select(Function(P) Path.GetFileName(P)).OrderBy(Function(N) N, StringComparer.Ordinal))
    End Function

    <Fact>
    Public Sub Item3NamesTheOutputAfterTheFirstNonEmptyParagraph()
        Dim F = LoadedForm()
        Dim D = Prep(F, 3)
        ' The first two paragraphs are empty or blank, so the name comes from the third; ":" and
        ' "?" are left out of the file name, giving "Annual Report".
        Dim Src = MakeDocx(Path.Combine(D, "src.docx"), "", "   ", "Annual: Report?", "body")
        CallPrivate(F, "DCWordHandle", Src, D & "\out.docx")
        Assert.Equal("Annual Report.docx|src.docx", Names(D))
        ' Only the name changes; every paragraph, blank ones included, is kept.
        Assert.Equal(vbCr & "   " & vbCr & "Annual: Report?" & vbCr & "body" & vbCr, TextOf(Path.Combine(D, "Annual Report.docx")))
        ' Item 13 (content deletion) does not rename.
        Prep(F, 13)
        CallPrivate(F, "DCWordHandle", Src, D & "\out.docx")
        Assert.True(File.Exists(Path.Combine(D, "out.docx")))
    End Sub

    <Fact>
    Public Sub Item16SetsMarginsPaperAndOrientation()
        Dim F = LoadedForm()
        Dim D = Prep(F, 16)
        Dim Src = MakeDocx(Path.Combine(D, "a.docx"), "text")
        F.ChPageSetup.Checked = True : F.ChOmitEdge.Checked = False
        ' Margins are typed in centimetres and stored in points at 72 per 2.54 cm: 2.54 gives 72
        ' and 2 gives 56.7.
        F.TPageLeft.Text = "2.54" : F.TPageTop.Text = "1" : F.TPageRight.Text = "1.5" : F.TPageBottom.Text = "2"
        F.CmbPageSize.SelectedIndex = 2 ' "2-A5"
        ' Index 2 turns the page to landscape, so A5's 420 by 595 points is stored as 595 wide and
        ' 420 high.
        F.CmbPaperDirection.SelectedIndex = 2
        CallPrivate(F, "DCWordHandle", Src, D & "\a.docx")
        Dim Ps = New Document(Path.Combine(D, "a.docx")).FirstSection.PageSetup
        Assert.Equal({72.0, 28.35, 42.5, 56.7}, {Ps.LeftMargin, Ps.TopMargin, Ps.RightMargin, Ps.BottomMargin})
        Assert.Equal({PaperSize.A5, 595.0, 420.0}, {Ps.PaperSize, Ps.PageWidth, Ps.PageHeight})
        Assert.Equal(Orientation.Landscape, Ps.Orientation)
        ' The last entry keeps the paper, index 1 turns it back to portrait, ChOmitEdge keeps the margins.
        F.CmbPageSize.SelectedIndex = F.CmbPageSize.Items.Count - 1 : F.CmbPaperDirection.SelectedIndex = 1 : F.ChOmitEdge.Checked = True
        ' The first run's output is the input here.
        CallPrivate(F, "DCWordHandle", Path.Combine(D, "a.docx"), D & "\b.docx")
        Ps = New Document(Path.Combine(D, "b.docx")).FirstSection.PageSetup
        Assert.Equal({PaperSize.A5, 420.0, 595.0, 72.0}, {Ps.PaperSize, Ps.PageWidth, Ps.PageHeight, Ps.LeftMargin})
    End Sub

    <Fact>
    Public Sub Item16CustomPaperTakesTheTypedSize()
        Dim F = LoadedForm()
        Dim D = Prep(F, 16)
        Dim Src = MakeDocx(Path.Combine(D, "a.docx"), "text")
        F.ChPageSetup.Checked = True : F.ChOmitEdge.Checked = True : F.CmbPaperDirection.SelectedIndex = 0
        ' Index 16 takes the size from TPageSize as width x height in centimetres: 18.2 and 25.7
        ' cm become 515.9 and 728.5 points.
        F.CmbPageSize.SelectedIndex = 16 : F.TPageSize.Text = "18.2x25.7"
        CallPrivate(F, "DCWordHandle", Src, D & "\a.docx")
        Dim Ps = New Document(Path.Combine(D, "a.docx")).FirstSection.PageSetup
        Assert.Equal({515.9, 728.5}, {Ps.PageWidth, Ps.PageHeight})
    End Sub

    <Fact>
    Public Sub Item17WritesDocDocmHtmlPdfTiffAndXps()
        Dim F = LoadedForm()
        Dim D = Prep(F, 17)
        ' Two page breaks make three pages, which each paged format below must show.
        Dim Src = MakeDocx(Path.Combine(D, "a.docx"), "one" & vbFormFeed & "two", "three & <four>" & vbFormFeed & "five")
        For Each Fmt In {"Doc", "docm", "html", "pdf", "tiff", "xps"}
            F.CmbSaveas.SelectedIndex = F.CmbSaveas.Items.IndexOf(Fmt)
            ' Only the TIFF run asks for gray.
            F.ChGrayTiff.Checked = Fmt = "tiff"
            CallPrivate(F, "DCWordHandle", Src, D & "\a.docx")
        Next
        ' The extension keeps the case of the combo entry, so the Doc run writes a.Doc.
        Assert.Equal("a.Doc|a.docm|a.docx|a.html|a.pdf|a.tiff|a.xps", Names(D))
        Assert.Equal("one" & vbFormFeed & "two" & vbCr & "three & <four>" & vbFormFeed & "five" & vbCr, TextOf(Path.Combine(D, "a.Doc")))
        Using P = WordprocessingDocument.Open(Path.Combine(D, "a.docm"), False)
            Assert.Equal(DocumentFormat.OpenXml.WordprocessingDocumentType.MacroEnabledDocument, P.DocumentType)
        End Using
        ' HTML escapes the ampersand and the angle brackets, and the page break stays inside the
        ' paragraph.
        Assert.Contains("<p>three &amp; &lt;four&gt;" & vbFormFeed & "five</p>", File.ReadAllText(Path.Combine(D, "a.html")))
        Dim Pdf = System.Text.Encoding.ASCII.GetString(File.ReadAllBytes(Path.Combine(D, "a.pdf")))
        Assert.StartsWith("%PDF-1.4", Pdf)
        Assert.Contains("/Type /Pages /Count 3 ", Pdf)
        ' One JPEG-encoded image per page: three pages give three DCTDecode streams.
        Assert.Equal(3, System.Text.RegularExpressions.Regex.Matches(Pdf, "/Filter /DCTDecode").Count)
        Assert.EndsWith("%%EOF" & vbLf, Pdf)
        Using Tif = Image.FromFile(Path.Combine(D, "a.tiff"))
            Assert.Equal(3, Tif.GetFrameCount(Imaging.FrameDimension.Page))
            ' Three TIFF frames, one per page, at 300 dpi.
            Assert.Equal(300, CInt(Tif.HorizontalResolution))
        End Using
        ' The XPS package (a zip: its part names stand in clear) holds a FixedPage a page.
        Dim Xps = System.Text.Encoding.UTF8.GetString(File.ReadAllBytes(Path.Combine(D, "a.xps")))
        Assert.StartsWith("PK", Xps)
        ' Page 3 exists and page 4 does not, matching the three pages.
        Assert.Equal({True, True, False}, {Xps.Contains("FixedDocumentSequence.fdseq"), Xps.Contains("Documents/1/Pages/3.fpage"), Xps.Contains("Pages/4.fpage")})
    End Sub

    <Fact>
    Public Sub Item17JpegRendersTheTrialsPagesAndTheirImageDocument()
        Dim F = LoadedForm()
        Dim D = Prep(F, 17)
        ' Six pages, joined by page breaks in one paragraph.
        Dim Src = MakeDocx(Path.Combine(D, "a.docx"), String.Join(vbFormFeed, Enumerable.Range(1, 6).Select(Function(I) "page " & I)))
        ' Index 4 writes one JPEG per page into a folder named after the output file, which is
        ' "out" here.
        F.CmbSaveas.SelectedIndex = 4
        CallPrivate(F, "DCWordHandle", Src, D & "\out.docx")
        ' Trial: rendering stops once the page index passes half the page count (pages 0 to 4 of 6).
        Assert.Equal("0.jpeg|1.jpeg|2.jpeg|3.jpeg|4.jpeg", Names(Path.Combine(D, "out")))
        Using Img = New Bitmap(Path.Combine(D, "out", "0.jpeg"))
            ' 300 dpi, the text drawn inside the 1 inch margins.
            Assert.Equal(2550, Img.Width)
            ' Scans a 300 by 60 pixel block, starting 300 pixels in from the top and the left, for
            ' any red value under 128, that is, dark text.
            Assert.Contains(Enumerable.Range(300, 60).SelectMany(Function(Y) Enumerable.Range(300, 300).Select(Function(X) Img.GetPixel(X, Y).R)), Function(R) R < 128)
        End Using
        F.ChImgDoc.Checked = True
        CallPrivate(F, "DCWordHandle", Src, D & "\img.docx")
        ' With ChImgDoc, the pictures go into img.docx and no image folder is left behind.
        Assert.False(Directory.Exists(Path.Combine(D, "img")))
        Dim Doc2 = New Document(Path.Combine(D, "img.docx"))
        Assert.Equal(5, Doc2.GetChildNodes(NodeType.Shape, True).Count)
        ' One shape for each of the five rendered pages, on A4 with a 14.15-point left margin.
        Assert.Equal({PaperSize.A4, 14.15}, {Doc2.FirstSection.PageSetup.PaperSize, Doc2.FirstSection.PageSetup.LeftMargin})
    End Sub

    <Fact>
    Public Sub Item18UnprotectsAndItem20ProtectsWithThePromptedPassword()
        Dim F = LoadedForm()
        Dim D = Prep(F, 18)
        Dim Src = MakeDocx(Path.Combine(D, "a.docx"), "text")
        Dim Doc = New Document(Src)
        Doc.Protect(ProtectionType.ReadOnly, "old")
        Doc.Save(Src)
        CallPrivate(F, "DCWordHandle", Src, D & "\u.docx")
        Assert.Equal(ProtectionType.NoProtection, New Document(Path.Combine(D, "u.docx")).ProtectionType)

        ' Selecting item 20 while ticked asks for the password: only letters, digits and listed symbols are kept.
        TickOnly(F, 20)
        F.ChListWord.SelectedIndex = 0
        Dim T = AnswerInputBox("Pa ss!中")
        ' Moving the selection onto ticked item 20 raises the input box; the space and the Chinese
        ' character are dropped, so "Pa ss!中" becomes "Pass!".
        F.ChListWord.SelectedIndex = 20
        T.Dispose()
        Assert.Equal("Pass!", GetField(F, "ProtectPWD"))
        ' Prep re-ticks item 20 alone and resets the common options.
        Prep(F, 20)
        CallPrivate(F, "DCWordHandle", Src, D & "\p.docx")
        Assert.Equal(ProtectionType.ReadOnly, New Document(Path.Combine(D, "p.docx")).ProtectionType)
        Using P = WordprocessingDocument.Open(Path.Combine(D, "p.docx"), False)
            ' The protection written into the file carries a password hash.
            Assert.NotEmpty(P.MainDocumentPart.DocumentSettingsPart.Settings.GetFirstChild(Of W.DocumentProtection)().HashValue.Value)
        End Using
    End Sub

    ''' <summary>While the timer runs, an input box (a modal form with a text box) is answered with Text and OK.</summary>
    Private Shared Function AnswerInputBox(ByVal Text As String) As Timer
        ' A Windows Forms timer ticks on the UI thread, and a modal box runs its own message loop,
        ' so Tick still runs while the box waits.
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               For Each Frm In Application.OpenForms.Cast(Of Form).ToList
                                   ' Only modal windows other than Form1 are answered.
                                   If Not Frm.Modal OrElse TypeOf Frm Is Form1 Then Continue For
                                   Dim Tb = Frm.Controls.OfType(Of TextBox).FirstOrDefault
                                   If Tb IsNot Nothing Then Tb.Text = Text
                                   ' A modal window without a text box is cancelled rather than
                                   ' left open.
                                   Frm.DialogResult = If(Tb Is Nothing, DialogResult.Cancel, DialogResult.OK)
                               Next
                           End Sub
        T.Start()
        ' The caller disposes the returned timer to stop answering.
        Return T
    End Function

    <Fact>
    Public Sub Item19ReplaceInsertOrDeleteInTheNameStands()
        Dim F = LoadedForm()
        Dim D = Prep(F, 19)
        Dim Src = MakeDocx(Path.Combine(D, "第3章draft.docx"), "text")
        ' TDelName is a regular expression, matching 第3章 here; with NNameMid 3, inserted text
        ' starts as the third character.
        F.TDelName.Text = "第\d章" : F.NNameMid.Value = 3
        F.ChNameReplace.Checked = True : F.TNewName.Text = "X"
        CallPrivate(F, "DCWordHandle", Src, D & "\第3章draft.docx")
        F.ChFilenameAdd.Checked = True : F.TNewName.Text = "X" : F.CmbFileAdd.SelectedIndex = 2
        CallPrivate(F, "DCWordHandle", Src, D & "\第3章draft.docx")
        F.ChFilenameAdd.Checked = False
        CallPrivate(F, "DCWordHandle", Src, D & "\第3章draft.docx")
        ' The runs leave Xdraft (the match replaced by X), 第3X章draft (X inserted at the third
        ' character) and draft (the match deleted) beside the source.
        Assert.Equal("Xdraft.docx|draft.docx|第3X章draft.docx|第3章draft.docx", Names(D))
        ' With overwrite the source goes and the renamed file is written in the source's folder.
        F.ChOverWR.Checked = True
        CallPrivate(F, "DCWordHandle", Src, Src)
        F.ChOverWR.Checked = False
        Assert.Equal("Xdraft.docx|draft.docx|第3X章draft.docx", Names(D))
    End Sub

    <Fact>
    Public Sub Item19AddsTheNewTextWhereCmbFileAddSays()
        Dim F = LoadedForm()
        Dim D = Prep(F, 19)
        Dim Src = MakeDocx(Path.Combine(D, "report.docx"), "text")
        F.ChFilenameAdd.Checked = True : F.TNewName.Text = "X"
        For Each I In {0, 1, 3}
            F.CmbFileAdd.SelectedIndex = I
            CallPrivate(F, "DCWordHandle", Src, D & "\report.docx")
        Next
        F.ChFilenameAdd.Checked = False
        ' The three positions give Xreport, reportX and XreportX.
        Assert.Equal("Xreport.docx|XreportX.docx|report.docx|reportX.docx", Names(D))
    End Sub

    <Fact>
    Public Sub Item23RenamesAndWritesTheNameIntoTheDocument()
        Dim F = LoadedForm()
        Dim D = Prep(F, 23)
        Dim Src1 = MakeDocx(Path.Combine(D, "draft_a.docx"), "Title", "body")
        ' Replace list ("pattern///replacement", the box not yet validated), the name written at the start, underlined.
        SetField(F, "ReplDelNameOps", Nothing)
        F.ChNameRepDel.Checked = True
        ' The rules run in order: draft_a becomes final_a, then final:b, and ":" is dropped from
        ' the file name, giving finalb.docx.
        F.TNameAdd.Text = "^draft///final" & vbCrLf & "_a$///:b"
        F.CmbAfterRename.SelectedIndex = 1
        F.CmbNameAddFont.SelectedIndex = 1 : F.NNameAddFontsize.Value = 14 : F.LNameAddColor.BackColor = Color.Red
        F.ChNameAddU.Checked = True : F.ChNameAddItalic.Checked = False
        CallPrivate(F, "DCWordHandle", Src1, D & "\draft_a.docx")
        Dim Out = Path.Combine(D, "finalb.docx")
        ' Index 1 writes the new name as a paragraph, followed by an empty one, before the old
        ' text.
        Assert.Equal("finalb" & vbCr & vbCr & "Title" & vbCr & "body" & vbCr, TextOf(Out))
        Using P = WordprocessingDocument.Open(Out, False)
            Dim R = P.MainDocumentPart.Document.Body.Descendants(Of W.Run).First
            ' Size 14 is stored in half-points as "28" and red as FF0000, and ChNameAddU gives a
            ' dashedHeavy underline.
            Assert.Equal({F.CmbNameAddFont.Text, "28", "FF0000", "dashedHeavy"}, {R.RunProperties.RunFonts.Ascii.Value, R.RunProperties.FontSize.Val.Value, R.RunProperties.Color.Val.Value, R.RunProperties.Underline.Val.ToString})
            ' With italic off, no Italic element is written.
            Assert.Null(R.RunProperties.Italic)
        End Using
        ' Add mode (the replace list unused): at the end, then in place of the first non-empty paragraph.
        Dim Src = MakeDocx(Path.Combine(NewDir(), "draft_a.docx"), "", " Title ", "body")
        F.ChNameAdd.Checked = True
        ' NNameAdd 3 makes "_X_" start as the third character, so draft_a becomes dr_X_aft_a; the
        ' head and end then give A-dr_X_aft_a-Z.
        F.NNameAdd.Value = 3 : F.TNameMid.Text = "_X_" : F.TNameHead.Text = "A-" : F.TNameEnd.Text = "-Z"
        ' Index 2 appends the name paragraph and an empty one after the text.
        F.CmbAfterRename.SelectedIndex = 2
        CallPrivate(F, "DCWordHandle", Src, D & "\draft_a.docx")
        Assert.Equal(vbCr & " Title " & vbCr & "body" & vbCr & "A-dr_X_aft_a-Z" & vbCr & vbCr, TextOf(Path.Combine(D, "A-dr_X_aft_a-Z.docx")))
        F.CmbAfterRename.SelectedIndex = 3 : F.TNameHead.Text = "B-"
        CallPrivate(F, "DCWordHandle", Src, D & "\draft_a.docx")
        ' Index 3 puts the name in place of " Title ", the first non-empty paragraph; the empty
        ' first paragraph stays.
        Assert.Equal(vbCr & "B-dr_X_aft_a-Z" & vbCr & "body" & vbCr, TextOf(Path.Combine(D, "B-dr_X_aft_a-Z.docx")))
        ' Restores the boxes this test changed.
        F.ChNameAdd.Checked = False : F.ChNameRepDel.Checked = True : F.CmbAfterRename.SelectedIndex = 0
    End Sub

    <Fact>
    Public Sub OverwriteAndDeleteOriginalKeepTheSourceWhenTheSaveFails()
        Dim F = LoadedForm()
        Dim D = Prep(F, 3)
        Dim Src = MakeDocx(Path.Combine(D, "src.docx"), "Report", "body")
        ' A folder stands where the renamed output would go, so the save fails.
        Directory.CreateDirectory(Path.Combine(D, "Report.docx"))
        F.ChOverWR.Checked = True
        CallPrivate(F, "DCWordHandle", Src, Src)
        ' The source is untouched, even with overwrite on.
        Assert.Equal("Report" & vbCr & "body" & vbCr, TextOf(Src))
        Directory.Delete(Path.Combine(D, "Report.docx"))
        ' Now the save succeeds: Report.docx is written and src.docx is removed.
        CallPrivate(F, "DCWordHandle", Src, Src)
        ' The same name again: the output takes the source's place and stays.
        CallPrivate(F, "DCWordHandle", Path.Combine(D, "Report.docx"), Path.Combine(D, "Report.docx"))
        F.ChOverWR.Checked = False
        Assert.Equal("Report.docx", Names(D))
        ' Delete-original: an output folder that is gone keeps the source, a good save removes it.
        Prep(F, 18) : F.ChDelOri.Checked = True : F.ChToBin.Checked = False
        Src = Path.Combine(D, "Report.docx")
        CallPrivate(F, "DCWordHandle", Src, D & "\gone\a.docx")
        Assert.True(File.Exists(Src))
        CallPrivate(F, "DCWordHandle", Src, D & "\a.docx")
        F.ChDelOri.Checked = False
        ' Only a.docx remains, because the good save removed Report.docx.
        Assert.Equal("a.docx", Names(D))
    End Sub

    <Fact>
    Public Sub Item3LeavesALineBreakOutAndABlankDocumentKeepsItsName()
        Dim F = LoadedForm()
        Dim D = Prep(F, 3)
        ' vbVerticalTab is Word's line break inside a paragraph; it is left out of the name,
        ' giving AnnualReport.
        Dim Src = MakeDocx(Path.Combine(D, "src.docx"), "Annual" & vbVerticalTab & "Report", "body")
        CallPrivate(F, "DCWordHandle", Src, D & "\out.docx")
        ' A document without text keeps its name.
        CallPrivate(F, "DCWordHandle", MakeDocx(Path.Combine(NewDir(), "blank.docx"), ""), D & "\out.docx")
        Assert.Equal("AnnualReport.docx|blank.docx|src.docx", Names(D))
    End Sub

    <Fact>
    Public Sub Item23RenamesANameWithoutADot()
        Dim F = LoadedForm()
        SetField(F, "ReplDelNameOps", Nothing)
        F.ChNameRepDel.Checked = True : F.TNameAdd.Text = "^draft///final"
        ' The dot in the folder v1.0 is not taken as an extension, and the rule applies to the
        ' file name, not the path.
        Assert.Equal("/in/v1.0/final_a", CallPrivate(F, "RenameFile", "/in/v1.0/draft_a"))
        ' The extension is kept after renaming.
        Assert.Equal("/in/final.docx", CallPrivate(F, "RenameFile", "/in/draft.docx"))
    End Sub
End Class
