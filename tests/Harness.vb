Imports System.Reflection
Imports Aspose.Words

' Every test works on the one loaded Form1 and on the program's folder: test classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Test helpers: the program's form as it starts, its private members reached by reflection, and documents made and read back through the Aspose.Words stand-in.</summary>
Friend Module Harness
    Private Loaded As Form1

    ''' <summary>One Form1 per test run, loaded as the program starts it (Form1_Load).</summary>
    Friend Function LoadedForm() As Form1
        If Loaded Is Nothing Then Loaded = StartForm()
        Return Loaded
    End Function

    ''' <summary>
    ''' A new Form1, shown as the program shows its main form (Form1_Load runs). Under test the program's folder (StrDir) is the test host's:
    ''' the registration store is put beside it as it ships beside WelroRa.exe. The host's own
    ''' arguments make the start look like a resume after a restart (Command() &lt;&gt; ""): no resume
    ''' list or saved options are left behind, and the run that follows the load finds no files.
    ''' </summary>
    Friend Function StartForm() As Form1
        Dim Exe = Path.GetDirectoryName(Application.ExecutablePath)
        If Not File.Exists(Path.Combine(Exe, "ProgramInfos.dll")) Then File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ProgramInfos.dll"), Path.Combine(Exe, "ProgramInfos.dll"))
        File.Delete(Path.Combine(Exe, "RebootList.txt"))
        File.Delete(Path.Combine(Exe, "Params.ini"))
        Dim F As New Form1()
        Dim T = AnswerMsgBoxes(DialogResult.OK)
        F.Show()
        T.Dispose()
        Return F
    End Function

    ''' <summary>
    ''' While the returned timer runs, every message box the program shows is answered with Answer,
    ''' and its text is added to Shown; any other dialog (a file or folder picker) is cancelled.
    ''' Stop and dispose the timer afterwards.
    ''' </summary>
    Friend Function AnswerMsgBoxes(ByVal Answer As DialogResult, Optional ByVal Shown As List(Of String) = Nothing) As Timer
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               For Each Frm In Application.OpenForms.Cast(Of Form).ToList
                                   If Not Frm.Modal OrElse TypeOf Frm Is Form1 Then Continue For
                                   If Frm.GetType.Name <> "MessageBoxForm" Then Frm.DialogResult = DialogResult.Cancel : Continue For
                                   Dim Msg = Frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                   If Shown IsNot Nothing Then Shown.Add(If(Msg Is Nothing, Frm.Text, CStr(Msg.GetValue(Frm))))
                                   Frm.DialogResult = Answer
                               Next
                           End Sub
        T.Start()
        Return T
    End Function

    ''' <summary>While the returned timer runs, the file picker is answered with FileName, as a user picking that file ("" cancels it).</summary>
    Friend Function Picking(ByVal F As Form1, ByVal FileName As String) As Timer
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               For Each Frm In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Modal AndAlso Not TypeOf X Is Form1).ToList
                                   F.FO.FileName = FileName : Frm.DialogResult = DialogResult.Cancel
                               Next
                           End Sub
        T.Start()
        Return T
    End Function

    ''' <summary>Unticks every item, then ticks those given, as a user would.</summary>
    Friend Sub TickOnly(ByVal F As Form1, ByVal ParamArray Items() As Integer)
        For I = 0 To F.ChListWord.Items.Count - 1
            F.ChListWord.SetItemChecked(I, Items.Contains(I))
        Next
    End Sub

    Friend Function CallPrivate(ByVal Target As Object, ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        Dim M = Target.GetType.GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
        Dim Full(M.GetParameters.Length - 1) As Object
        For I = 0 To Full.Length - 1
            Full(I) = If(I < Args.Length, Args(I), M.GetParameters(I).DefaultValue)
        Next
        Return M.Invoke(Target, Full)
    End Function

    Friend Function GetField(ByVal Target As Object, ByVal Name As String) As Object
        Return Target.GetType.GetField(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(Target)
    End Function

    Friend Sub SetField(ByVal Target As Object, ByVal Name As String, ByVal Value As Object)
        Target.GetType.GetField(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).SetValue(Target, Value)
    End Sub

    ''' <summary>A fresh temp folder for one test.</summary>
    Friend Function NewDir() As String
        Dim D = Path.Combine(Path.GetTempPath, "welrora-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(D)
        Return D
    End Function

    ''' <summary>Writes a .docx of the given paragraphs.</summary>
    Friend Function MakeDocx(ByVal FileName As String, ByVal ParamArray Paras() As String) As String
        Dim D As New Document()
        Dim B As New DocumentBuilder(D)
        For I = 0 To Paras.Length - 1
            If I < Paras.Length - 1 Then B.Writeln(Paras(I)) Else B.Write(Paras(I))
        Next
        D.Save(FileName)
        Return FileName
    End Function

    ''' <summary>The paragraphs' text of a saved document, vbCr after each.</summary>
    Friend Function TextOf(ByVal FileName As String) As String
        Return New Document(FileName).Range.Text
    End Function
End Module
