' Stand-in for one member of Visual Basic's run-time library: StrConv with
' VbStrConv.SimplifiedChinese throws PlatformNotSupportedException under Mono (seen), because it
' rests on a Windows code-page mapping. That conversion is handed to Debian's opencc
' (`opencc -c t2s.json`, Traditional to Simplified); every other conversion goes on to
' Microsoft.VisualBasic.Strings.StrConv. The module sits in the global namespace, so the program's
' unqualified StrConv finds it before the imported Microsoft.VisualBasic one.
Imports System.Diagnostics
Imports System.Text

Public Module VbStrConvStandIn
    Public Function StrConv(ByVal str As String, ByVal Conversion As VbStrConv, Optional ByVal LocaleID As Integer = 0) As String
        If Conversion <> VbStrConv.SimplifiedChinese Then Return Microsoft.VisualBasic.Strings.StrConv(str, Conversion, LocaleID)
        If String.IsNullOrEmpty(str) Then Return ""
        Dim Utf8 As New UTF8Encoding(False)
        Dim Si As New ProcessStartInfo("opencc", "-c t2s.json") With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True,
            .RedirectStandardError = True, .StandardOutputEncoding = Utf8, .CreateNoWindow = True}
        Using P = Process.Start(Si)
            ' Output is read while the input is written, so a long text cannot stall both sides.
            Dim Outp = P.StandardOutput.ReadToEndAsync()
            Dim Errs = P.StandardError.ReadToEndAsync()
            Dim Bytes = Utf8.GetBytes(str)
            P.StandardInput.BaseStream.Write(Bytes, 0, Bytes.Length)
            P.StandardInput.Close()
            P.WaitForExit()
            If P.ExitCode <> 0 Then Throw New InvalidOperationException("opencc failed: " & Errs.Result)
            Return Outp.Result
        End Using
    End Function
End Module
