' Drives Form1's private Validating handlers and its Word fallback through reflection on the form
' LoadedForm returns, then reads the boxes and private fields back.
Imports System.ComponentModel
Imports System.Reflection
Imports Aspose.Words

''' <summary>Option boxes checked on leaving them (name rules, page range) and the Word fallback's reload.</summary>
Public Class OptionBoxesTests
    <Fact>
    Public Sub NameRulesKeepTheirReplacementsAndGainNoBlankLines()
        Dim F = LoadedForm()
        F.TNameAdd.Text = "ab/xy" & vbCrLf & "cd/zw"
        CallPrivate(F, "TNameAdd_Validating", F, New CancelEventArgs)
        ' Validating twice must give the same result as once: each "/" becomes "///" only the
        ' first time, and a single trailing CrLf is kept.
        CallPrivate(F, "TNameAdd_Validating", F, New CancelEventArgs)
        Assert.Equal("ab///xy" & vbCrLf & "cd///zw" & vbCrLf, F.TNameAdd.Text)
        Assert.Equal("cd///zw", CType(GetField(F, "ReplDelNameOps"), String())(1))
    End Sub

    <Fact>
    Public Sub PageRangeOfADashAloneIsEmptied()
        Dim F = LoadedForm()
        F.TPrntCustom.Text = "-"
        CallPrivate(F, "TPrntCustom_Validating", F, New CancelEventArgs)
        Assert.Equal("", F.TPrntCustom.Text)
    End Sub

    <Fact>
    Public Sub WordFallbackWithNothingOpenKeepsTheCallersDocument()
        Dim F = LoadedForm()
        TickOnly(F)
        Dim Stale = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "Temp.docx")
        MakeDocx(Stale, "earlier file")
        ' Invoke copies ByRef results back into this array, so Args(2) shows the document the
        ' method leaves for its caller.
        Dim Args() As Object = {"/tmp/x.docx", "", New Document(MakeDocx(Path.Combine(NewDir(), "x.docx"), "this file")), Nothing}
        GetType(Form1).GetMethod("WordLowSpeedHandle", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, Args)
        ' Removed before asserting, so a failed assertion cannot leave the file beside the
        ' executable.
        File.Delete(Stale)
        Assert.Equal("this file", CType(Args(2), Document).Range.Text.Trim)
    End Sub
End Class
