' Exercises item 21's merge and print paths by calling Form1's private handlers through
' reflection. WordRecorder is put into the PrntWord field in place of Word's application, so each
' Open and PrintOut the form makes is recorded rather than printed. Merge tests read the joined
' .docx back with Aspose.Words. Print tests compare the recorded PrintOut arguments, and tests
' that give the form a recorder clear it again before ending.
Imports Aspose.Words

''' <summary>Item 21 (print / merge only): PrntOrMerge, MergeSave, PrintBreaks and BCmdDo's printer checks.</summary>
Public Class PrintMergeTests
    ''' <summary>Stands in for Word's application and document in a test: records what is opened and printed.</summary>
    Public Class WordRecorder
        Public Visible As Object, DisplayAlerts As Object, ActivePrinter As Object, Saved As Object
        Public Opened As New List(Of String), Printed As New List(Of Dictionary(Of String, Object))
        ''' <summary>
        ''' Pages answers the page-count statistic, so a 0 in a page range resolves to 32;
        ''' SectionCount 9 gives the "s9" of the section case.
        ''' </summary>
        Public Pages As Integer = 32, SectionCount As Integer = 9

        ''' <summary>
        ''' Returning Me lets chains such as Documents.Open and ActiveDocument.ComputeStatistics all
        ''' land on this one recorder.
        ''' </summary>
        Public ReadOnly Property Documents As WordRecorder
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property ActiveDocument As WordRecorder
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Sections As List(Of Integer)
            Get
                Return Enumerable.Range(1, SectionCount).ToList
            End Get
        End Property

        Public Function Open(ByVal FileName As Object) As WordRecorder
            Opened.Add(CStr(FileName))
            Return Me
        End Function

        Public Function ComputeStatistics(ByVal Statistic As Object) As Integer
            ' Only statistic 2 is answered; any other gives -1.
            Return If(CInt(Statistic) = 2, Pages, -1)
        End Function

        Public Sub Close()
        End Sub

        Public Sub PrintOut(Optional ByVal Range As Object = Nothing, Optional ByVal Copies As Object = Nothing, Optional ByVal Pages As Object = Nothing, Optional ByVal PageType As Object = Nothing, Optional ByVal Collate As Object = Nothing, Optional ByVal ManualDuplexPrint As Object = Nothing)
            Printed.Add(New Dictionary(Of String, Object) From {{"Range", Range}, {"Copies", Copies}, {"Pages", Pages}, {"PageType", PageType}})
        End Sub
    End Class

    ''' <summary>
    ''' Ticks item 21 alone and sets merge mode, the given separator and NMergeMax 10, with LDir and
    ''' TMergeName as the output folder and base name.
    ''' </summary>
    Private Shared Function MergeForm(ByVal OutDir As String, ByVal Name As String, ByVal Separator As Integer) As Form1
        Dim F = LoadedForm()
        TickOnly(F, 21)
        F.RMerge.Checked = True
        F.CmbInsertBreak.SelectedIndex = Separator
        F.NMergeMax.Value = 10
        F.LDir.Text = OutDir
        F.TMergeName.Text = Name
        Return F
    End Function

    <Fact>
    Public Sub MergeJoinsDocumentsWithTheChosenSeparator()
        Dim D = NewDir()
        Dim Srcs = {MakeDocx(Path.Combine(D, "a.docx"), "a1", "a2"), MakeDocx(Path.Combine(D, "b.docx"), "b1"), MakeDocx(Path.Combine(D, "c.docx"), "c1")}
        ' Separators 0 and 2 give the same text, an extra paragraph break at each join, while
        ' separator 1 puts a page break (vbFormFeed) there; the section count below tells 0 from
        ' 2.
        Dim Expected = {"a1" & vbCr & "a2" & vbCr & vbCr & "b1" & vbCr & vbCr & "c1" & vbCr,
                        "a1" & vbCr & "a2" & vbFormFeed & vbCr & "b1" & vbFormFeed & vbCr & "c1" & vbCr,
                        "a1" & vbCr & "a2" & vbCr & vbCr & "b1" & vbCr & vbCr & "c1" & vbCr}
        Dim W As New WordRecorder
        For Sep = 0 To 2
            Dim F = MergeForm(D, "m" & Sep, Sep)
            ' The last one is printed after the merge (ChMergeAndPrnt) to the test's Word.
            F.ChMergeAndPrnt.Checked = (Sep = 2)
            SetField(F, "PrntWord", If(Sep = 2, W, Nothing))
            For Each S In Srcs
                ' Each source is given an output path under "out", but in merge mode nothing is
                ' written there: the folder never appears.
                CallPrivate(F, "DCWordHandle", S, Path.Combine(D, "out", Path.GetFileName(S)))
            Next
            Assert.True(GetField(F, "MergeMode"))
            CallPrivate(F, "MergeSave", True)
            Dim Merged As New Document(Path.Combine(D, "m" & Sep & ".docx"))
            Assert.Equal(Expected(Sep), Merged.Range.Text)
            ' Separator 2 keeps each source as its own section, 3 in all; the others join into one
            ' section.
            Assert.Equal(If(Sep = 2, 3, 1), Merged.Sections.Count)
            Assert.Null(GetField(F, "MergeDoc"))
        Next
        ' Of the three merges, only m2, with ChMergeAndPrnt ticked, was opened in the recorder,
        ' and it was printed once.
        Assert.EndsWith("m2.docx", W.Opened.Single)
        Assert.Single(W.Printed)
        SetField(LoadedForm(), "PrntWord", Nothing) : SetField(LoadedForm(), "PrntDoc", Nothing)
        LoadedForm().ChMergeAndPrnt.Checked = False
        Assert.False(Directory.Exists(Path.Combine(D, "out")))
    End Sub

    <Fact>
    Public Sub MergeRunFromTheDoButtonSplitsAtNMergeMaxWithoutAPrinterMonitor()
        Dim D = NewDir()
        Dim F = MergeForm(D, "合并", 1)
        F.ChMergeAndPrnt.Checked = False
        F.ChOverWR.Checked = True
        F.ChStep.Checked = False
        F.ChReadAndDo.Checked = False
        F.ListBox1.Items.Clear()
        For I = 1 To 13
            F.ListBox1.Items.Add(MakeDocx(Path.Combine(D, "s" & I & ".docx"), "doc" & I))
        Next
        ' s5 is rewritten with a second paragraph and s6 is made unreadable, so the merge must
        ' keep both of s5's paragraphs and skip s6.
        MakeDocx(Path.Combine(D, "s5.docx"), "doc5", "second")
        File.WriteAllText(Path.Combine(D, "s6.docx"), "not a document")
        Dim Shown As New List(Of String)
        Dim T = AnswerMsgBoxes(DialogResult.Yes, Shown)
        CallPrivate(F, "BCmdDo_Click", F, EventArgs.Empty)
        T.Dispose()
        ' Trial: twelve files, one of them unreadable; the first ten readable ones fill 合并1.
        Dim First = TextOf(Path.Combine(D, "合并1.docx")).Split(vbFormFeed)
        ' Splitting on vbFormFeed recovers each source: doc6 is skipped, doc1 to doc11 without it
        ' fill the first file with ten, and doc12 alone goes to the second.
        Assert.Equal({"doc1", "doc2", "doc3", "doc4", "doc5" & vbCr & "second", "doc7", "doc8", "doc9", "doc10", "doc11"}, First.Select(Function(X) X.Trim(vbCr)).ToArray)
        Assert.Equal("doc12" & vbCr, TextOf(Path.Combine(D, "合并2.docx")))
        Assert.Contains(Shown, Function(M) M.Contains("是——先体验"))
        Assert.DoesNotContain(Shown, Function(M) M.StartsWith("打印机状态"))
        Assert.False(File.Exists(Path.Combine(D, "合并.docx")))
    End Sub

    <Fact>
    Public Sub PrintBreaksResolvesTheLastPageAndSections()
        Dim F = LoadedForm()
        F.ChAllPage.Checked = False
        F.ChOdd.Checked = True
        F.ChPrntBrk.Checked = False
        Dim W As New WordRecorder
        ' Each pair is the input and the recorded Pages: an end of 0 becomes the last page (8-0 to
        ' 8-32), and so does a start of 0 (0-5 to 32-5); ranges without 0 pass unchanged.
        For Each Case1 In {({"1,3-5,8-0", "1,3-5,8-32"}), ({"0-5", "32-5"}), ({"10,20", "10,20"})}
            CallPrivate(F, "PrintBreaks", W, Case1(0), 3L)
            Assert.Equal(Case1(1), W.Printed.Last()("Pages"))
        Next
        ' With ChAllPage off and ChOdd on, the last call recorded Range 4, the 3L copies it was
        ' given and PageType 1.
        Assert.Equal(4, W.Printed.Last()("Range"))
        Assert.Equal(3L, W.Printed.Last()("Copies"))
        Assert.Equal(1, W.Printed.Last()("PageType"))
        F.ChPrntBrk.Checked = True
        ' With ChPrntBrk, each number gets an "s" and 0 resolves to SectionCount, 9; called
        ' without copies, the call records 1L.
        CallPrivate(F, "PrintBreaks", W, "1,3-0")
        Assert.Equal("s1,s3-s9", W.Printed.Last()("Pages"))
        Assert.Equal(1L, W.Printed.Last()("Copies"))
        F.ChPrntBrk.Checked = False
        F.ChAllPage.Checked = True
    End Sub

    <Fact>
    Public Sub PrintOnlyOpensEachFileInWordAndPrintsItsWay()
        Dim F = LoadedForm()
        Dim D = NewDir()
        Dim Src = MakeDocx(Path.Combine(D, "p.docx"), "page")
        TickOnly(F, 21)
        F.RprintOnly.Checked = True
        F.ChSinglePrnt.Checked = True
        Dim W As New WordRecorder
        SetField(F, "PrntWord", W)
        CallPrivate(F, "DCWordHandle", Src, Path.Combine(D, "o.docx"))
        ' With ChSinglePrnt, the form passes no Range to PrintOut.
        Assert.Null(W.Printed.Last()("Range"))
        F.ChSinglePrnt.Checked = False
        F.RPrntAll.Checked = True
        F.ChAllPage.Checked = False
        F.ChEven.Checked = True
        F.NCopy.Value = 2
        CallPrivate(F, "DCWordHandle", Src, Path.Combine(D, "o.docx"))
        ' All pages, even only and NCopy 2 record Range 0, Copies 2 and PageType 2.
        Assert.Equal({0, 2, 2}, {W.Printed.Last()("Range"), W.Printed.Last()("Copies"), W.Printed.Last()("PageType")})
        Dim T = AnswerMsgBoxes(DialogResult.OK)
        F.RPrntCustom.Checked = True
        T.Dispose()
        F.TPrntCustom.Text = "2-0"
        CallPrivate(F, "DCWordHandle", Src, Path.Combine(D, "o.docx"))
        Assert.Equal("2-32", W.Printed.Last()("Pages"))
        ' Each of the three runs opened the source itself, the chosen printer became
        ' ActivePrinter, and printing alone wrote no output file.
        Assert.Equal({Src, Src, Src}, W.Opened)
        Assert.Equal(F.CmbPrnt.Text, W.ActivePrinter)
        Assert.False(File.Exists(Path.Combine(D, "o.docx")))
        SetField(F, "PrntWord", Nothing) : SetField(F, "PrntDoc", Nothing)
        F.RPrntAll.Checked = True
        F.ChAllPage.Checked = True
    End Sub

    <Fact>
    Public Sub PrintRunStopsWhereNoPrinterIsInstalled()
        Dim F = LoadedForm()
        Dim D = NewDir()
        TickOnly(F, 21)
        F.RprintOnly.Checked = True
        F.ChStep.Checked = False
        F.ChReadAndDo.Checked = False
        ' With the printer list empty, the run must stop with its no-printer message before any
        ' Word is set into PrntWord.
        F.CmbPrnt.Items.Clear()
        F.ListBox1.Items.Clear()
        F.ListBox1.Items.Add(MakeDocx(Path.Combine(D, "p.docx"), "page"))
        Dim Shown As New List(Of String)
        Dim T = AnswerMsgBoxes(DialogResult.Yes, Shown)
        CallPrivate(F, "BCmdDo_Click", F, EventArgs.Empty)
        T.Dispose()
        Assert.Equal("未安装实体打印机，功能禁用！", Shown.Last)
        Assert.Null(GetField(F, "PrntWord"))
        Assert.Equal(0, F.CmbPrnt.Items.Count)
    End Sub
End Class
