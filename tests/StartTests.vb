Imports Aspose.Words

Public Class StartTests
    <Fact>
    Public Sub LoadFindsItsFolderAndRegistrationStore()
        SaveSetting("DCDocBatDo", "Defautl", "CmbDateSet", 1)
        ' The output folder saved by the last run was deleted since.
        Dim Gone = NewDir()
        Directory.Delete(Gone)
        SaveSetting("DCDocBatDo", "Defautl", "LDir", Gone)
        Dim F = StartForm()
        SaveSetting("DCDocBatDo", "Defautl", "CmbDateSet", 0)
        Assert.Equal(Path.GetDirectoryName(Application.ExecutablePath), 通用声明.StrDir)
        Assert.True(File.Exists(Path.Combine(通用声明.StrDir, "ProgramInfos.dll")))
        Assert.False(通用声明.HasBeenCrk)
        Assert.False(通用声明.VLD)
        Assert.Equal(1, F.CmbDateSet.SelectedIndex)
        ' With no Windows folder here, the default output folder is made in the home folder.
        Dim Out = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "文档处理输出")
        Assert.Equal(Out & "\", F.LDir.Text)
        Assert.True(Directory.Exists(Out))
        F.Dispose()
        ' The folder chosen for the last run comes back at the next start, for its output too.
        Dim Chosen = NewDir()
        SaveSetting("DCDocBatDo", "Defautl", "LDir", Chosen)
        F = StartForm()
        Assert.Equal(Chosen, F.LDir.Text)
        Assert.Equal(Chosen, GetField(F, "OutPath"))
        F.Dispose()
    End Sub

    <Fact>
    Public Sub Item17ConvertsToTxtAndDocx()
        Dim F = LoadedForm()
        Dim D = NewDir()
        Dim Src = MakeDocx(Path.Combine(D, "a.docx"), "第一段", "second")
        TickOnly(F, 17)
        F.CmbSaveas.SelectedIndex = F.CmbSaveas.Items.IndexOf("txt")
        CallPrivate(F, "DCWordHandle", Src, Path.Combine(D, "out.docx"))
        Assert.Equal("第一段" & vbCrLf & "second" & vbCrLf, File.ReadAllText(Path.Combine(D, "out.txt")))
        F.CmbSaveas.SelectedIndex = F.CmbSaveas.Items.IndexOf("docx")
        CallPrivate(F, "DCWordHandle", Src, Path.Combine(D, "b.docx"))
        Assert.Equal("第一段" & vbCr & "second" & vbCr, TextOf(Path.Combine(D, "b.docx")))
    End Sub
End Class
