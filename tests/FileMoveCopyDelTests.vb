Imports System.Reflection

''' <summary>Item 0 through DCWordHandle: where each file made here ends up.</summary>
Public Class FileMoveCopyDelTests
    ''' <summary>The form with item 0 alone, no filter ticked, the action given, and the output options a plain save needs.</summary>
    Private Shared Function Item0(ByVal Action As String, ByVal Target As String) As Form1
        Dim F = LoadedForm()
        TickOnly(F, 0)
        Dim T = AnswerMsgBoxes(DialogResult.Cancel)
        F.LMoveDir.Text = Target
        F.RFileMove.Checked = Action = "move" : F.RFileCopy.Checked = Action = "copy" : F.RFileDelete.Checked = Action = "delete"
        T.Dispose()
        For Each C In {F.ChMoveFileInclude, F.ChMoveFileExclude, F.ChMoveFileContenInclude, F.ChMoveFileContenIExclude, F.ChMoveFilenameLess, F.ChFilenameChLess, F.ChMoveFileWordCountLess, F.ChOmitFiles, F.ChDelOri, F.ChZipAfter}
            C.Checked = False
        Next
        F.CmbPassword.SelectedIndex = 0
        Return F
    End Function

    ''' <summary>Runs DCWordHandle on Src with the output in Out; gives back {HasDelCopyMove, FailNum}.</summary>
    Private Shared Function Handle(ByVal F As Form1, ByVal Src As String, ByVal Out As String) As Long()
        Dim Args As Object() = {Src, Path.Combine(Out, Path.GetFileName(Src)), 0L, 0L, 1L, 0L, ""}
        GetType(Form1).GetMethod("DCWordHandle", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, Args)
        Return {CLng(Args(2)), CLng(Args(5))}
    End Function

    <Fact>
    Public Sub MoveTakesNamesMatchingOrNotMatchingThePattern()
        Dim D = NewDir(), Target = NewDir(), Out = NewDir()
        Dim F = Item0("move", Target)
        F.ChMoveFileInclude.Checked = True : F.TFilenameMove.Text = "^报告\d"
        Dim Hit = MakeDocx(Path.Combine(D, "报告1.docx"), "x"), Miss = MakeDocx(Path.Combine(D, "周报告.docx"), "y")
        Assert.Equal({1L, 0L}, Handle(F, Hit, Out))
        Assert.Equal({0L, 0L}, Handle(F, Miss, Out))
        Assert.False(File.Exists(Hit))
        Assert.Equal("x" & vbCr, TextOf(Path.Combine(Target, "报告1.docx")))
        Assert.False(File.Exists(Path.Combine(Out, "报告1.docx")))
        Assert.True(File.Exists(Miss) And File.Exists(Path.Combine(Out, "周报告.docx")))
        ' "Does not contain": now the other file hits, and a file already in the target is replaced.
        F.ChMoveFileExclude.Checked = True
        Assert.False(F.ChMoveFileInclude.Checked)
        MakeDocx(Path.Combine(Target, "周报告.docx"), "old")
        Assert.Equal({1L, 0L}, Handle(F, Miss, Out))
        Assert.Equal("y" & vbCr, TextOf(Path.Combine(Target, "周报告.docx")))
    End Sub

    <Fact>
    Public Sub CopyTakesContentMatchingOrNotMatchingThePattern()
        Dim D = NewDir(), Target = NewDir(), Out = NewDir()
        Dim F = Item0("copy", Target)
        F.ChMoveFileContenInclude.Checked = True : F.TFileContentMove.Text = "机密\d"
        Dim Hit = MakeDocx(Path.Combine(D, "a.docx"), "标题", "内容机密3级"), Miss = MakeDocx(Path.Combine(D, "b.docx"), "公开")
        Assert.Equal({1L, 0L}, Handle(F, Hit, Out))
        Assert.Equal({0L, 0L}, Handle(F, Miss, Out))
        Assert.True(File.Exists(Hit) And File.Exists(Path.Combine(Target, "a.docx")))
        Assert.False(File.Exists(Path.Combine(Out, "a.docx")))
        ' The content read for the test is the document the rest of the run saves.
        Assert.Equal("公开" & vbCr, TextOf(Path.Combine(Out, "b.docx")))
        F.ChMoveFileContenIExclude.Checked = True
        Assert.Equal({1L, 0L}, Handle(F, Miss, Out))
        Assert.True(File.Exists(Path.Combine(Target, "b.docx")))
    End Sub

    ''' <summary>Several ticked filters: a file is deleted only when it meets all of them.</summary>
    <Fact>
    Public Sub DeleteNeedsEveryTickedLengthToHold()
        Dim D = NewDir(), Out = NewDir()
        Dim F = Item0("delete", "")
        F.ChMoveFilenameLess.Checked = True : F.NFNamaLess.Value = 5
        F.ChFilenameChLess.Checked = True : F.NFilenameChLess.Value = 2
        F.ChMoveFileWordCountLess.Checked = True : F.NFContenLess.Value = 10
        ' Eight characters once the spaces and paragraph ends are left out.
        Dim Hit = MakeDocx(Path.Combine(D, "ab文.docx"), "一二三 四五", "six ")
        Dim LongText = MakeDocx(Path.Combine(D, "ab.docx"), "一二三四五六七八九十")
        Dim LongName = MakeDocx(Path.Combine(D, "abcde.docx"), "短")
        Dim TwoHan = MakeDocx(Path.Combine(D, "文档.docx"), "短")
        For Each S In {Hit, LongText, LongName, TwoHan}
            Handle(F, S, Out)
        Next
        Assert.False(File.Exists(Hit))
        Assert.False(File.Exists(Path.Combine(Out, "ab文.docx")))
        For Each S In {LongText, LongName, TwoHan}
            Assert.True(File.Exists(S) And File.Exists(Path.Combine(Out, Path.GetFileName(S))), S)
        Next
    End Sub

    ''' <summary>No condition ticked: no file hits, and the Do button refuses the run and ticks the content-length one.</summary>
    <Fact>
    Public Sub NoConditionTickedNothingHits()
        Dim D = NewDir(), Out = NewDir()
        Dim F = Item0("delete", "")
        Dim Src = MakeDocx(Path.Combine(D, "a.docx"), "x")
        Assert.Equal({0L, 0L}, Handle(F, Src, Out))
        Assert.True(File.Exists(Src))
        F.ListBox1.Items.Clear() : F.ListBox1.Items.Add(Src)
        Dim Shown As New List(Of String)
        Dim T = AnswerMsgBoxes(DialogResult.OK, Shown)
        CallPrivate(F, "BCmdDo_Click", F, EventArgs.Empty)
        T.Dispose()
        F.ListBox1.Items.Clear()
        Assert.Contains("至少选择一种文件删除、复制或者移动操作！", Shown)
        Assert.True(F.ChMoveFileWordCountLess.Checked)
        Assert.True(File.Exists(Src))
    End Sub

    ''' <summary>
    ''' ChDelToBin: Mono's FileSystem.DeleteFile ignores SendToRecycleBin and deletes the file for
    ''' good. A file whose content cannot be read is counted once in FailNum and left in place.
    ''' </summary>
    <Fact>
    Public Sub DeleteToBinAndUnreadableFile()
        Dim D = NewDir(), Out = NewDir()
        Dim F = Item0("delete", "")
        F.ChDelToBin.Checked = True
        F.ChMoveFileWordCountLess.Checked = True : F.NFContenLess.Value = 100
        Dim Hit = MakeDocx(Path.Combine(D, "short.docx"), "短")
        Dim Bad = Path.Combine(D, "bad.docx")
        File.WriteAllText(Bad, "not a package")
        Assert.Equal({1L, 0L}, Handle(F, Hit, Out))
        Assert.False(File.Exists(Hit))
        Assert.Equal({1L, 1L}, Handle(F, Bad, Out))
        Assert.True(File.Exists(Bad))
        Assert.Empty(Directory.GetFiles(Out))
    End Sub

    <Fact>
    Public Sub CancelledFolderPickersKeepTheirFolders()
        Dim Target = NewDir()
        Dim F = Item0("move", Target)
        F.FD.SelectedPath = NewDir()
        Dim Out = F.LDir.Text, Ins = F.CmbInDir.Items.Count
        Dim T = AnswerMsgBoxes(DialogResult.Cancel)
        CallPrivate(F, "LMoveDir_DoubleClick", F, EventArgs.Empty)
        CallPrivate(F, "BOutdir_Click", F, EventArgs.Empty)
        CallPrivate(F, "BInDir_Click", F, EventArgs.Empty)
        T.Dispose()
        Assert.Equal(Target, F.LMoveDir.Text)
        Assert.Equal(Out, F.LDir.Text)
        Assert.Equal(Ins, F.CmbInDir.Items.Count)
    End Sub
End Class
