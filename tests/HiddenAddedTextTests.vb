Imports Aspose.Words

''' <summary>Items 4, 5, 10 and 25: white and hidden text added and removed, copyright text and pictures inserted.</summary>
Public Class HiddenAddedTextTests
    ''' <summary>
    ''' The deep search collects every paragraph in document order, not only those directly in the
    ''' body.
    ''' </summary>
    Private Shared Function ParasOf(ByVal FileName As String) As List(Of Paragraph)
        Return New Document(FileName).GetChildNodes(NodeType.Paragraph, True).Cast(Of Paragraph).ToList
    End Function

    <Fact>
    Public Sub Items4And5AddWhiteAndHiddenTextThatItem10Removes()
        Dim F = LoadedForm()
        Dim D = NewDir()
        Dim Src = MakeDocx(Path.Combine(D, "a.docx"), "第一段", "second", "third")
        ' The assertion below ties NCopyRight to length: each appended run must hold one to three
        ' characters from the CJK range U+4E00 to U+9FA5.
        F.NCopyRight.Value = 3
        TickOnly(F, 4)
        CallPrivate(F, "DCWordHandle", Src, Path.Combine(D, "w.docx"))
        Dim Paras = ParasOf(Path.Combine(D, "w.docx"))
        ' The count stays at three because the characters are appended inside the existing
        ' paragraphs. The last run of each paragraph is the added one and must be white.
        Assert.Equal(3, Paras.Count)
        For Each P In Paras
            Dim Last As Run = P.Runs(P.Runs.Count - 1)
            Assert.Equal(System.Drawing.Color.White.ToArgb, Last.Font.Color.ToArgb)
            Assert.Matches("^[\u4E00-\u9FA5]{1,3}$", Last.Text)
        Next

        ' After a plain start Hides is unset and the list comes from TRndAdds (as RndList.txt
        ' restores it); the blank line and the LF left by the split are dropped.
        SetField(F, "Hides", Nothing)
        F.TRndAdds.Text = "隐藏一" & vbCrLf & vbCrLf & "hidden two" & vbCrLf
        ' NumUD1 at 4 matches the four hidden runs counted below. Each of them must be one of the
        ' two non-blank lines of TRndAdds.
        F.NumUD1.Value = 4
        TickOnly(F, 5)
        CallPrivate(F, "DCWordHandle", Path.Combine(D, "w.docx"), Path.Combine(D, "wh.docx"))
        ' Only runs with a hidden font are kept, so the white runs from item 4 are not counted
        ' here.
        Dim Hidden = New Document(Path.Combine(D, "wh.docx")).GetChildNodes(NodeType.Run, True).Cast(Of Run).Where(Function(R) R.Font.Hidden).Select(Function(R) R.Text).ToList
        Assert.Equal(4, Hidden.Count)
        Assert.All(Hidden, Sub(T) Assert.Contains(T, {"隐藏一", "hidden two"}))
        ' The paragraph count is still three, so the hidden text also goes into existing
        ' paragraphs.
        Assert.Equal(3, ParasOf(Path.Combine(D, "wh.docx")).Count)

        ' Item 10 runs on the file that carries both kinds of added text.
        TickOnly(F, 10)
        CallPrivate(F, "DCWordHandle", Path.Combine(D, "wh.docx"), Path.Combine(D, "out.docx"))
        ' The output must equal the three source texts exactly, each followed by its CR paragraph
        ' mark, so both the white and the hidden runs are gone.
        Assert.Equal("第一段" & vbCr & "second" & vbCr & "third" & vbCr, TextOf(Path.Combine(D, "out.docx")))
    End Sub

    <Fact>
    Public Sub Item25WritesListTextAtStartAndEndCutColouredAndSized()
        Dim F = LoadedForm()
        Dim D = NewDir()
        Dim Src = MakeDocx(Path.Combine(D, "a.docx"), "one", "two")
        F.ChCopyRightImg.Checked = False
        F.ChCopyRightText.Checked = True
        F.ChRndCopyRightText.Checked = False
        ' One real line is followed by a blank line and a line of spaces. The Validating handler
        ' called next turns the box text into the list that the run uses.
        F.TCopyTextList.Text = "版权所有ABC" & vbCrLf & vbCrLf & "  "
        CallPrivate(F, "TCopyTextList_Validating", F.TCopyTextList, New System.ComponentModel.CancelEventArgs)
        ' With NCopyRight at 4, the expected text below is the first four characters of the only
        ' real line, 版权所有.
        F.NCopyRight.Value = 4
        F.LCopyColor.BackColor = System.Drawing.Color.Blue
        F.NCopyFontsize.Value = 7
        ' Position index 2 is the choice whose expected output is the cut text as a new first
        ' paragraph and a new last paragraph.
        F.CmbCopyRightTextPos.SelectedIndex = 2
        TickOnly(F, 25)
        CallPrivate(F, "DCWordHandle", Src, Path.Combine(D, "c.docx"))
        Dim Paras = ParasOf(Path.Combine(D, "c.docx"))
        Assert.Equal("版权所有" & vbCr & "one" & vbCr & "two" & vbCr & "版权所有" & vbCr, TextOf(Path.Combine(D, "c.docx")))
        ' Indices 0 and 3 are the two added paragraphs. The first run of each must carry the
        ' colour taken from LCopyColor and font size 7.
        For Each I In {0, 3}
            Dim R As Run = Paras(I).Runs(0)
            Assert.Equal(System.Drawing.Color.Blue.ToArgb, R.Font.Color.ToArgb)
            Assert.Equal(7.0, R.Font.Size)
        Next
    End Sub

    <Fact>
    Public Sub Item25PutsRandomSymbolsEveryNParagraphsAndAPictureAtTheEnd()
        Dim F = LoadedForm()
        Dim D = NewDir()
        ' The twelve texts p1 to p12 are all distinct, so any paragraph whose text is not in Names
        ' is an insertion.
        Dim Names = Enumerable.Range(1, 12).Select(Function(I) "p" & I).ToArray
        Dim Src = MakeDocx(Path.Combine(D, "a.docx"), Names)
        Dim Img = Path.Combine(D, "logo.png")
        Using B As New System.Drawing.Bitmap(40, 20)
            B.Save(Img, System.Drawing.Imaging.ImageFormat.Png)
        End Using
        F.ListBox3.Items.Clear()
        F.ListBox3.Items.Add(Img)
        F.ChCopyRightImg.Checked = True
        F.CmbCopyImgPos.SelectedIndex = 1
        F.ChCopyRightText.Checked = True
        F.ChRndCopyRightText.Checked = True
        F.ChCopyMessChars.Checked = True
        ' NCopyRight 5 bounds each random insertion to one to five characters. NCopyInsertMid 5
        ' splits the paragraphs into groups of five.
        F.NCopyRight.Value = 5
        F.CmbCopyRightTextPos.SelectedIndex = 3
        F.NCopyInsertMid.Value = 5
        TickOnly(F, 25)
        CallPrivate(F, "DCWordHandle", Src, Path.Combine(D, "c.docx"))
        F.ChCopyRightImg.Checked = False
        Dim Paras = ParasOf(Path.Combine(D, "c.docx"))
        Dim Texts = Paras.Select(Function(P) P.Range.Text.TrimEnd(ControlChars.Cr)).ToList
        ' 12 paragraphs, one insertion in each run of 5 (three), each after the paragraph it picked.
        Assert.Equal(Names, Texts.Where(Function(T) Names.Contains(T)).ToArray)
        ' The range stops one short of the count, so the last paragraph, which holds the picture
        ' and no text, is not taken as an insertion.
        Dim Added = Enumerable.Range(0, Texts.Count - 1).Where(Function(I) Not Names.Contains(Texts(I))).ToList
        Assert.Equal(3, Added.Count)
        ' With ChCopyMessChars ticked, every character of an insertion must come from TTMess.
        Assert.All(Added, Sub(I) Assert.True(Texts(I).Length >= 1 And Texts(I).Length <= 5 And Texts(I).All(Function(C) F.TTMess.Text.Contains(C)), Texts(I)))
        ' Worked positions: the group p1 to p5 puts its insertion at index 1 to 5. The group p6 to
        ' p10 puts it after p6 and before p11. The group p11 to p12 puts it after p11.
        Assert.InRange(Added(0), 1, 5)
        Assert.InRange(Added(1), Texts.IndexOf("p6") + 1, Texts.IndexOf("p11") - 1)
        Assert.True(Added(2) > Texts.IndexOf("p11"))
        ' Picture position index 1 leaves exactly one shape, in the final paragraph, and that
        ' paragraph has empty text.
        Assert.Equal(1, Paras.Last.GetChildNodes(NodeType.Shape, True).Count)
        Assert.Equal("", Texts.Last)
    End Sub

    <Fact>
    Public Sub DoButtonChecksItem15sDocumentsForItem15NotForItem5()
        Dim F = LoadedForm()
        Dim D = NewDir()
        F.ListBox1.Items.Clear()
        F.ListBox1.Items.Add(MakeDocx(Path.Combine(D, "a.docx"), "x"))
        ' Read-and-do and step mode are off and LUpdate is disabled. The document to insert at the
        ' end names a file that does not exist, so the item-15 check has something to report.
        F.ChReadAndDo.Checked = False : F.ChStep.Checked = False : F.LUpdate.Enabled = False
        F.ChInsertRear.Checked = True : F.LDocRear.Text = Path.Combine(D, "missing.docx")
        ' Items 3 and 19 together make the button stop with a message after the item-15 check.
        Dim Shown As New List(Of String)
        ' Each pass ticks one item together with 3 and 19. Only the item-15 pass may show the
        ' end-document message, and only the item-5 pass the rename message.
        For Each Item In {5, 15}
            TickOnly(F, Item, 3, 19)
            Shown.Clear()
            ' Shown is cleared before each pass, so the message texts it gathers belong to that
            ' pass alone.
            Dim T = AnswerMsgBoxes(DialogResult.Yes, Shown)
            CallPrivate(F, "BCmdDo_Click", F.BCmdDo, EventArgs.Empty)
            T.Dispose()
            Assert.Equal(Item = 15, Shown.Contains("插入到文档尾的新文档未指定！"))
            Assert.Equal(Item = 5, Shown.Contains("更名操作只能选取一种！"))
        Next
        ' ListBox1 is emptied again after the loop.
        F.ListBox1.Items.Clear()
    End Sub

    <Fact>
    Public Sub Item25PictureListSurvivesARestartThroughRndCopyList()
        Dim F = LoadedForm()
        Dim Img = Path.Combine(NewDir(), "v1.png")
        File.WriteAllText(Img, "")
        ' RndCopyList.txt in the shared StrDir is read first and afterwards restored or deleted,
        ' so the test leaves that file as it found it.
        Dim Lst = Path.Combine(通用声明.StrDir, "RndCopyList.txt")
        Dim Bak = If(File.Exists(Lst), File.ReadAllBytes(Lst), Nothing)
        F.TCopyTextList.Text = "版权所有" & vbCrLf & "Copyright"
        F.ListBox3.Items.Clear() : F.ListBox3.Items.Add(Img)
        ' StrDir is shared with other test runs, so the file is written just before the new form
        ' reads it, early in its load. Under test the load is a resume, which later reads the file
        ' again and appends to the list: only the first entry is the start's.
        Dim G As New Form1()
        ' Params26 runs on the old form after G exists. ListBox3 is then emptied, so only the file
        ' can bring the picture path to G.
        CallPrivate(F, "Params26", "")
        F.ListBox3.Items.Clear()
        Dim T = AnswerMsgBoxes(DialogResult.OK)
        ' Message boxes are answered OK while G loads. The first entry of G's ListBox3 must be the
        ' path written by Params26.
        CallPrivate(G, "Form1_Load", G, EventArgs.Empty)
        T.Dispose()
        If Bak IsNot Nothing Then File.WriteAllBytes(Lst, Bak) Else File.Delete(Lst)
        Assert.Equal(Img, G.ListBox3.Items(0))
        G.Dispose()
    End Sub

    <Fact>
    Public Sub Item5LinesFromTheBoxOrAFileSplitCleanlyAndAreCountedOnce()
        Dim F = LoadedForm(), Txt = Path.Combine(NewDir(), "h.txt")
        File.WriteAllText(Txt, "一" & vbCrLf & "two" & vbCrLf)
        F.TRndAdds.Text = "甲" & vbCrLf & "乙"
        ' Validated splits the box on CRLF into two entries, with no stray LF left on the second.
        CallPrivate(F, "TRndAdds_Validated", F, EventArgs.Empty)
        Assert.Equal({"甲", "乙"}, CType(GetField(F, "Hides"), String()))
        ' Hides is cleared, ChRndFrom is unticked and item 5 is selected. Hides must then be
        ' rebuilt from TRndAdds with the same two lines.
        SetField(F, "Hides", Nothing) : F.ChRndFrom.Checked = False : F.ChListWord.SelectedIndex = 5
        Assert.Equal({"甲", "乙"}, CType(GetField(F, "Hides"), String()))
        ' The picker is answered with the text file, twice.
        Dim T = Picking(F, Txt)
        CallPrivate(F, "LRndFrom_DoubleClick", F, EventArgs.Empty)
        CallPrivate(F, "LRndFrom_DoubleClick", F, EventArgs.Empty)
        T.Dispose()
        ' After two reads, Hides holds the file's lines once. The trailing CRLF leaves an empty
        ' last entry, and HideN stays at 2 rather than doubling.
        Assert.Equal({"一", "two", ""}, CType(GetField(F, "Hides"), String()))
        Assert.Equal(2L, CLng(GetField(F, "HideN")))
    End Sub

    <Fact>
    Public Sub Item25TextListSplitsCleanlyAndAnEmptyPictureListIgnoresADoubleClick()
        Dim F = LoadedForm()
        F.TCopyTextList.Text = "版权一" & vbCrLf & "版权二"
        CallPrivate(F, "TCopyTextList_Validating", F.TCopyTextList, New System.ComponentModel.CancelEventArgs)
        ' Validating yields exactly the two lines, each without a stray LF.
        Assert.Equal({"版权一", "版权二"}, CType(GetField(F, "RndCopyTexts"), String()))
        F.ListBox3.Items.Clear()
        ' Double-clicking the empty picture list must return without raising; that is the whole
        ' check for this part.
        CallPrivate(F, "ListBox3_DoubleClick", F.ListBox3, EventArgs.Empty)
    End Sub
End Class
