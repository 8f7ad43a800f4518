' Runs the form's private DCWordHandle for items 7, 8, 9, 15 and 22, then reads the saved output
' back with Aspose.Words to check its text, paragraph and run formatting, document properties,
' inserted documents and statistics. Each test ticks one item with TickOnly, sets the controls
' that item reads, calls DCWordHandle through CallPrivate with a source path and an output path,
' and inspects the result. Every test shares the single form from LoadedForm, so each sets every
' control it depends on, and several reset options at the end so later tests start from the same
' settings. Message boxes raised while setting controls are answered by an AnswerMsgBoxes timer,
' which is disposed once the settings are made.
Imports Aspose.Words

''' <summary>Items 7 (formatting), 8 (properties), 9 (Traditional to Simplified), 15 (inserted documents) and 22 (statistics), run through DCWordHandle.</summary>
Public Class FormatInsertStatsTests
    ''' <summary>
    ''' The deep GetChildNodes search returns every paragraph in document order, header and footer
    ''' paragraphs included, so index 0 is the first paragraph of the document tree.
    ''' </summary>
    Private Shared Function Paras(ByVal FileName As String) As List(Of Paragraph)
        Return New Document(FileName).GetChildNodes(NodeType.Paragraph, True).Cast(Of Paragraph).ToList
    End Function

    <Fact>
    Public Sub Item7FormatsBodyAndMakesTitleAndSubtitle()
        Dim F = LoadedForm()
        Dim D = NewDir()
        ' The leading empty paragraph and the later blank one should go, the half-width and
        ' full-width spaces should be stripped, the vertical tab should become a paragraph break,
        ' and the first two remaining paragraphs should become title and subtitle.
        Dim Src = MakeDocx(Path.Combine(D, "a.docx"), "", " 年度 报告 ", "二〇二五年　版", "第一行" & vbVerticalTab & "第二行", "", "This is body text")
        TickOnly(F, 7)
        ' Any message box raised while ChStyleSet and ChBreakRep are ticked is answered OK, and
        ' the timer is disposed before the remaining controls are set.
        Dim T = AnswerMsgBoxes(DialogResult.OK)
        F.ChStyleSet.Checked = True : F.ChBreakRep.Checked = True
        T.Dispose()
        F.ChFont.Checked = True : F.CmbFont.SelectedIndex = 1
        F.ChFontSize.Checked = True : F.TFontSize.Text = "12"
        F.ChParaBefore.Checked = True : F.TParaBefore.Text = "6"
        F.ChParaAfter.Checked = True : F.TParaAfter.Text = "3"
        F.ChRowSpace.Checked = True : F.TRowSpace.Text = "20"
        F.ChAlignBoth.Checked = True
        ' Ticking shows the Tag on the label and then advances it: the user sees 2 characters.
        F.ChIndent.Checked = False : F.ChIndent.Tag = "2" : F.ChIndent.Checked = True
        Assert.Equal("正文左缩进2字符", F.ChIndent.Text)
        F.ChDelblank.Checked = True : F.ChDelSpace.Checked = True
        F.ChToTitle.Checked = False : F.ChToTitle.Checked = True : F.ChToSubTitle.Checked = True
        ' The title size is checked against Val of the combo's text, so a different list at index
        ' 9 doesn't break the test.
        F.CmbTitleFont.SelectedIndex = 0 : F.CmbTitleFontsize.SelectedIndex = 9
        F.CmbSubTitleFont.SelectedIndex = 1
        Dim Out = Path.Combine(D, "out.docx")
        CallPrivate(F, "DCWordHandle", Src, Out)
        ' The form is shared, so these options are cleared here to keep them from affecting later
        ' tests.
        F.ChBreakRep.Checked = False : SetField(F, "ForceDelHF", False) : F.ChForce.Checked = False

        ' Worked trace: "" is dropped, " 年度 报告 " becomes "年度报告", the full-width space leaves
        ' "二〇二五年版", the vertical tab splits into two paragraphs, the second blank is dropped, and
        ' "This is body text" loses its spaces.
        Assert.Equal("年度报告" & vbCr & "二〇二五年版" & vbCr & "第一行" & vbCr & "第二行" & vbCr & "Thisisbodytext" & vbCr, TextOf(Out))
        Dim P = Paras(Out)
        Assert.Equal(StyleIdentifier.Title, P(0).ParagraphFormat.StyleIdentifier)
        ' The title keeps its own alignment and font even though ChAlignBoth and CmbFont are set
        ' for the body.
        Assert.NotEqual(ParagraphAlignment.Justify, P(0).ParagraphFormat.Alignment)
        Dim TitleRun As Run = P(0).Runs(0)
        Assert.True(TitleRun.Font.Bold)
        Assert.Equal(Val(F.CmbTitleFontsize.Text), TitleRun.Font.Size)
        Assert.NotEqual(F.CmbFont.Text, TitleRun.Font.Name)
        Assert.Equal(StyleIdentifier.Subtitle, P(1).ParagraphFormat.StyleIdentifier)
        Assert.Equal(F.CmbSubTitleFont.Text, CType(P(1).Runs(0), Run).Font.Name)
        ' Skip(2) passes over the title and subtitle; every remaining paragraph and each of its
        ' runs must carry the body settings, including the 2-character indent taken from
        ' ChIndent.Tag.
        For Each Body In P.Skip(2)
            Assert.Equal(ParagraphAlignment.Justify, Body.ParagraphFormat.Alignment)
            Assert.Equal(6.0, Body.ParagraphFormat.SpaceBefore)
            Assert.Equal(3.0, Body.ParagraphFormat.SpaceAfter)
            Assert.Equal(LineSpacingRule.Exactly, Body.ParagraphFormat.LineSpacingRule)
            Assert.Equal(20.0, Body.ParagraphFormat.LineSpacing)
            Assert.Equal(2.0, Body.ParagraphFormat.CharacterUnitLeftIndent)
            For Each R As Run In Body.Runs
                Assert.Equal(F.CmbFont.Text, R.Font.Name)
                Assert.Equal(12.0, R.Font.Size)
            Next
        Next
    End Sub

    <Fact>
    Public Sub Item7KeepsBlankParagraphsWithPageBreaksAndTheSectionEnd()
        Dim F = LoadedForm()
        Dim D = NewDir()
        ' Input paragraphs are "一", a page break, an empty one, "二" and two spaces; only the empty
        ' one may be removed, and with ChDelSpace off the final paragraph keeps its spaces.
        Dim Src = MakeDocx(Path.Combine(D, "a.docx"), "一", vbFormFeed, "", "二", "  ")
        TickOnly(F, 7)
        F.ChStyleSet.Checked = True : F.ChBreakRep.Checked = False : F.ChDelblank.Checked = True : F.ChDelSpace.Checked = False
        F.ChToTitle.Checked = False
        CallPrivate(F, "DCWordHandle", Src, Path.Combine(D, "out.docx"))
        Assert.Equal("一" & vbCr & vbFormFeed & vbCr & "二" & vbCr & "  " & vbCr, TextOf(Path.Combine(D, "out.docx")))
    End Sub

    <Fact>
    Public Sub Item7DelSpaceKeepsAmpersandCodesAsText()
        Dim F = LoadedForm(), D = NewDir()
        ' Spaces around the URL are removed, while &page, &lang and the bare &m must come out as
        ' literal text.
        Dim Src = MakeDocx(Path.Combine(D, "a.docx"), "详见 http://x.example/list?id=3&page=2&lang=zh&m 说明")
        TickOnly(F, 7)
        F.ChStyleSet.Checked = True : F.ChBreakRep.Checked = False : F.ChDelblank.Checked = False : F.ChDelSpace.Checked = True : F.ChToTitle.Checked = False
        CallPrivate(F, "DCWordHandle", Src, Path.Combine(D, "out.docx"))
        Assert.Equal("详见http://x.example/list?id=3&page=2&lang=zh&m说明" & vbCr, TextOf(Path.Combine(D, "out.docx")))
    End Sub

    <Fact>
    Public Sub Item7BoldsShortNumberedParagraphs()
        Dim F = LoadedForm(), D = NewDir()
        ' The first three are short paragraphs opening with a numbering mark; the fourth is
        ' numbered but 37 characters long, and the last has no numbering mark, so only the first
        ' three should be bolded.
        Dim Src = MakeDocx(Path.Combine(D, "a.docx"), "一、总则", "(二)适用范围", "三. 附则", "四、" & StrDup(35, "长"), "本办法自发布之日起施行。")
        TickOnly(F, 7)
        F.ChStyleSet.Checked = True : F.ChBreakRep.Checked = False : F.ChDelSpace.Checked = False : F.ChToTitle.Checked = False : F.ChBoldPara.Checked = True
        CallPrivate(F, "DCWordHandle", Src, Path.Combine(D, "out.docx"))
        F.ChBoldPara.Checked = False
        ' Each paragraph's first run stands for the paragraph, giving one Boolean per paragraph in
        ' order.
        Assert.Equal({True, True, True, False, False}, Paras(Path.Combine(D, "out.docx")).Select(Function(P) CType(P.Runs(0), Run).Font.Bold).ToArray)
    End Sub

    <Fact>
    Public Sub Item8ClearsOrSetsProperties()
        Dim F = LoadedForm()
        Dim D = NewDir()
        Dim Src = Path.Combine(D, "季度报告.docx")
        Dim Doc As New Document()
        Doc.BuiltInDocumentProperties.Title = "旧标题" : Doc.BuiltInDocumentProperties.Author = "某人" : Doc.BuiltInDocumentProperties.Company = "某公司"
        Doc.Save(Src)
        TickOnly(F, 8)
        F.RPropertiesDel.Checked = True
        ' The clear mode must empty title, author and company, which were all set on the source.
        CallPrivate(F, "DCWordHandle", Src, Path.Combine(D, "clear.docx"))
        Dim Pr = New Document(Path.Combine(D, "clear.docx")).BuiltInDocumentProperties
        Assert.Equal({"", "", ""}, {Pr.Title, Pr.Author, Pr.Company})

        F.RpropertiesSet.Checked = True
        F.TTitle.Text = "标题" : F.TSubject.Text = "主题" : F.TTag.Text = "关键词" : F.TClass.Text = "分类" : F.TAuthor.Text = "作者"
        F.TCompany.Text = "公司" : F.TManager.Text = "经理" : F.TComment.Text = "备注" : F.ThyperUrl.Text = "http://example.com/"
        F.ChFilenameToTitle.Checked = False
        CallPrivate(F, "DCWordHandle", Src, Path.Combine(D, "set.docx"))
        Pr = New Document(Path.Combine(D, "set.docx")).BuiltInDocumentProperties
        ' Each of the nine text boxes lands in its own built-in property, with the keyword box
        ' feeding Keywords and the URL box feeding HyperlinkBase.
        Assert.Equal({"标题", "主题", "关键词", "分类", "作者", "公司", "经理", "备注", "http://example.com/"}, {Pr.Title, Pr.Subject, Pr.Keywords, Pr.Category, Pr.Author, Pr.Company, Pr.Manager, Pr.Comments, Pr.HyperlinkBase})
        F.ChFilenameToTitle.Checked = True
        CallPrivate(F, "DCWordHandle", Src, Path.Combine(D, "named.docx"))
        ' This leaves the shared form in clear mode with the file-name option off.
        F.ChFilenameToTitle.Checked = False : F.RPropertiesDel.Checked = True
        ' With ChFilenameToTitle ticked, the title is the source file name without its extension,
        ' which takes precedence over TTitle.
        Assert.Equal("季度报告", New Document(Path.Combine(D, "named.docx")).BuiltInDocumentProperties.Title)
    End Sub

    <Fact>
    Public Sub Item9ConvertsBodyAndHeaderToSimplified()
        Dim F = LoadedForm()
        Dim D = NewDir()
        Dim Src = Path.Combine(D, "a.docx")
        Dim Doc As New Document()
        Dim B As New DocumentBuilder(Doc)
        B.Writeln("這個軟體" & vbTab & "的發展")
        B.Font.Bold = True : B.Write("後來")
        B.MoveTo(Doc.FirstSection.HeadersFooters.Add(HeaderFooterType.HeaderPrimary).FirstChild)
        B.Write("臺灣")
        Doc.Save(Src)
        TickOnly(F, 9)
        CallPrivate(F, "DCWordHandle", Src, Path.Combine(D, "out.docx"))
        Dim Out As New Document(Path.Combine(D, "out.docx"))
        ' Conversion is character by character: 軟體 becomes 软体 rather than being replaced by a
        ' different word, and the tab and paragraph ends pass through unchanged.
        Assert.Equal("这个软体" & vbTab & "的发展" & vbCr & "后来" & vbCr, Out.Range.Text)
        ' The bold run written second must stay bold, so conversion must keep the runs'
        ' formatting.
        Assert.True(CType(Out.GetChildNodes(NodeType.Run, True)(1), Run).Font.Bold)
        Assert.Equal("台湾" & vbCr, Out.FirstSection.HeadersFooters(HeaderFooterType.HeaderPrimary).Range.Text)
    End Sub

    ''' <summary>
    ''' Ticks the head insert when Head is given and the rear insert only when Rear is given and Mid
    ''' is off; N is the middle position and Brk the index of the break kind placed between the
    ''' documents.
    ''' </summary>
    Private Shared Sub SetInsert(ByVal F As Form1, ByVal Head As String, ByVal Rear As String, ByVal Mid As Boolean, ByVal N As Integer, ByVal Brk As Integer)
        Dim T = AnswerMsgBoxes(DialogResult.OK)
        F.LDocHead.Text = Head : F.LDocRear.Text = Rear
        F.ChInsertHead.Checked = Head <> "" : F.ChInsertRear.Checked = Rear <> "" And Not Mid
        F.ChInsertMid.Checked = Mid : F.NInsertMid.Value = N
        F.CmbInsertBreaks.SelectedIndex = Brk
        T.Dispose()
    End Sub

    <Fact>
    Public Sub Item15InsertsAtHeadAndRearWithPageBreaks()
        Dim F = LoadedForm()
        Dim D = NewDir()
        Dim Src = MakeDocx(Path.Combine(D, "a.docx"), "正文1", "正文2")
        TickOnly(F, 15)
        SetInsert(F, MakeDocx(Path.Combine(D, "head.docx"), "首文档"), MakeDocx(Path.Combine(D, "rear.docx"), "尾文档"), False, 3, 1)
        CallPrivate(F, "DCWordHandle", Src, Path.Combine(D, "out.docx"))
        ' Break index 1 puts a page break after the head document and another before the rear one,
        ' so one page each, three in all.
        Assert.Equal("首文档" & vbCr & vbFormFeed & "正文1" & vbCr & "正文2" & vbFormFeed & vbCr & "尾文档" & vbCr, TextOf(Path.Combine(D, "out.docx")))
        Assert.Equal(3, New Document(Path.Combine(D, "out.docx")).PageCount)
    End Sub

    <Fact>
    Public Sub Item15InsertsInTheMiddleCountingFromEitherEnd()
        Dim F = LoadedForm()
        Dim D = NewDir()
        Dim Src = MakeDocx(Path.Combine(D, "a.docx"), "A", "B", "C", "D")
        Dim Head = MakeDocx(Path.Combine(D, "head.docx"), "H")
        TickOnly(F, 15)
        ' The rule: 2 goes after the 2nd paragraph, -2 before the 1st from the end, past the end at the end.
        For Each Pair In {({2, "A|B|H||C|D|"}), ({-2, "A|B|C|H||D|"}), ({9, "A|B|C|D||H|"}), ({-9, "H||A|B|C|D|"})}
            SetInsert(F, Head, "", True, Pair(0), 0)
            ' Each position writes its own file, for example out2.docx and out-2.docx.
            Dim Out = Path.Combine(D, "out" & Pair(0) & ".docx")
            CallPrivate(F, "DCWordHandle", Src, Out)
            Assert.Equal(CStr(Pair(1)), TextOf(Out).Replace(vbCr, "|"))
        Next
        ' With Mid off and break index 2, the head document is split off into a section of its
        ' own, so the first of the two sections holds only "H" plus a closing paragraph.
        SetInsert(F, Head, "", False, 3, 2)
        CallPrivate(F, "DCWordHandle", Src, Path.Combine(D, "sect.docx"))
        Dim Doc = New Document(Path.Combine(D, "sect.docx"))
        Assert.Equal(2, Doc.Sections.Count)
        Assert.Equal("H" & vbCr & vbCr, Doc.FirstSection.GetText)
        ' This leaves the shared form set for a rear insert of the same file, with no page break.
        SetInsert(F, "", Head, False, 3, 0)
    End Sub

    <Fact>
    Public Sub Item22ListsPagesWordsAndProtectionAndTotalsPages()
        Dim F = LoadedForm()
        Dim D = NewDir()
        ' File A has two pages; its words count as 第一页 (3) plus "second page" (2) = 5, and B's
        ' count as 保护的 (3) plus "document" (1) = 4.
        Dim A = MakeDocx(Path.Combine(D, "a.docx"), "第一页" & vbFormFeed & "second page")
        Dim B = Path.Combine(D, "b.docx")
        Dim Doc = New Document(MakeDocx(B, "保护的 document"))
        Doc.Protect(ProtectionType.ReadOnly, "pw") : Doc.Save(B)
        Dim C = MakeDocx(Path.Combine(D, "c.docx"), "不在列表中")
        TickOnly(F, 22)
        F.ChReadPages.Checked = True : F.ChReadWCCount.Checked = True : F.ChDetectProtect.Checked = True
        F.ListBox1.Items.Clear() : F.ListBox2.Items.Clear()
        ' ListBox2 holds one line per ListBox1 entry at the same index; C is not listed, so it
        ' gets no line, yet its output file is still saved.
        F.ListBox1.Items.AddRange({A, B}) : F.ListBox2.Items.AddRange({"", ""})
        ' TotalPages is set to -1 before the three files run and reads 4 once they finish.
        SetField(F, "TotalPages", -1L)
        For Each S In {A, B, C}
            CallPrivate(F, "DCWordHandle", S, Path.Combine(D, "out-" & Path.GetFileName(S)))
        Next
        Assert.Equal({"页数：2；字数：5；无保护", "页数：1；字数：4；有保护"}, F.ListBox2.Items.Cast(Of String).ToArray)
        Assert.Equal(4L, GetField(F, "TotalPages"))
        Assert.True(File.Exists(Path.Combine(D, "out-c.docx")))
        F.ListBox1.Items.Clear() : F.ListBox2.Items.Clear() : F.ListBox2.Visible = False
        SetField(F, "TotalPages", -1L)
    End Sub
End Class
