Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports WelroRa.通用声明
Imports WelroRa.OfficeHelper
Imports Microsoft.Win32
Imports Microsoft.Office.Interop
Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '--手动输入转换为由主窗体生成的参数以便备份
    Private Function Params1(ByRef params As String)
        ' Builds the backup record one value per line in a fixed order, each line ending in
        ' vbNewLine, appending to the caller's string because it is passed ByRef. Check boxes
        ' become 1 or 0. For example, first list item checked, name-include checked, name-exclude
        ' unchecked and name text abc gives "1", "1", "0", "abc" as the first four lines. Whatever
        ' reads this record depends on the line positions, so new values belong at the end.
        If Me.ChListWord.GetItemChecked(0) Then '按文档类型移动
            params &= 1 & vbNewLine
        Else
            params &= 0 & vbNewLine
        End If
        
        ' Both name flags are written before the shared keyword text on the next line; the content
        ' flags follow the same pattern.
        If Me.ChMoveFileInclude.Checked Then params &= 1 & vbNewLine Else params &= 0 & vbNewLine '文件名包含
        If Me.ChMoveFileExclude.Checked Then params &= 1 & vbNewLine Else params &= 0 & vbNewLine '文件名不包含

        params &= Me.TFilenameMove.Text & vbNewLine      '文件名
        If Me.ChMoveFileContenInclude.Checked Then params &= 1 & vbNewLine Else params &= 0 & vbNewLine '文档包含
        If Me.ChMoveFileContenIExclude.Checked Then params &= 1 & vbNewLine Else params &= 0 & vbNewLine '文档不包含

        params &= Me.TFileContentMove.Text & vbNewLine '文档中包含关键词

        If Me.ChMoveFilenameLess.Checked Then params &= 1 & vbNewLine Else params &= 0 & vbNewLine '文件名小于N
        ' The NumericUpDown value is a Decimal and concatenates as text, so 5 is written as "5".
        params &= Me.NFNamaLess.Value & vbNewLine
        If Me.ChFilenameChLess.Checked Then params &= 1 & vbNewLine Else params &= 0 & vbNewLine '文件名小于N
        params &= Me.NFilenameChLess.Value & vbNewLine

        If Me.ChMoveFileWordCountLess.Checked Then params &= 1 & vbNewLine Else params &= 0 & vbNewLine '文档字数小于N
        params &= Me.NFContenLess.Value & vbNewLine

        ' Action code: 0 when move is selected, 1 for copy, and 2 when neither radio button is
        ' checked.
        If Me.RFileMove.Checked Then '不同盘则
            params &= 0 & vbNewLine       '剪贴
        ElseIf Me.RFileCopy.Checked Then '不同盘则
            params &= 1 & vbNewLine       '复制
        Else
            params &= 2 & vbNewLine
        End If

        ' Recycle-bin flag, then the target directory label text closes the record.
        If Me.ChDelToBin.Checked Then '删除到回收站
            params &= 1 & vbNewLine
        Else
            params &= 0 & vbNewLine
        End If

        params &= Me.LMoveDir.Text & vbNewLine

    End Function

    Private Sub Form1_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' The flag is cleared before the message box. Closing the box reactivates the form and
        ' raises Activated again, so the notice appears only once. The update label is then
        ' enabled.
        If HasUpdate Then
            HasUpdate = False
            MsgBox("发现有更新版本，建议您及时更新！", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "消息")
            Me.LUpdate.Enabled = True
        End If
             
    End Sub

    ''' <summary>
    ''' Runs as the form is disposed, and from FormClosing before its End. It ends the helper
    ''' processes found by name, removes the BackHandle folder under AppPath, and clears the
    ''' ContinueDoMode setting.
    ''' </summary>
    Private Sub Form1_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        Dim processes As Process()
        If BackHasRun Then  '还有后台进程则全部结束(不接受记录)
            ' GetProcessesByName takes the name without extension and returns an empty array when
            ' nothing matches, so the loop then does nothing.
            processes = Process.GetProcessesByName("DCDocBackDo")
            For Each p In processes
                p.Kill()
            Next
        End If
        ' This lookup runs whether or not BackHasRun is set, so these processes are ended in
        ' either case.
        processes = Process.GetProcessesByName("DCDocBackDo")
        For Each p In processes
            p.Kill()
        Next
        processes = Process.GetProcessesByName("DCDocMinitor")
        For Each p In processes
            p.Kill()
        Next
        processes = Process.GetProcessesByName("PrinterMonitor")
        For Each p In processes
            p.Kill()
        Next
        processes = Process.GetProcessesByName("DCDocBackMinitor")
        For Each p In processes
            p.Kill()
        Next
        processes = Process.GetProcessesByName("DCDocBackMinitor")
        For Each p In processes
            p.Kill()
        Next
        ' From here on, errors are ignored, so a missing folder or a failed setting write does not
        ' stop disposal.
        On Error Resume Next
        ' The recursive delete fails on read-only files, and that failure is swallowed by the line
        ' above.
        Directory.Delete(AppPath & "\BackHandle", True) '删除目录，不允许有只读文件
        SaveSetting("DCDocBatDo", "Default", "ContinueDoMode", "")
    End Sub

    Private Sub Form1_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the ShutDown value in the program's VB settings section of the current user's
        ' registry.
        SaveSetting("DCDocBatDo", "Default", "ShutDown", "")
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Either branch asks for confirmation. Cancel sets e.Cancel and leaves the form open
        ' untouched. OK removes the BackHandle folder and RebootList.txt under StrDir.
        If ActionRun Then
            Dim r As MsgBoxResult = MsgBox("程序正在批量处理中，确定要关闭程序？", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, "消息")
            ' vbCancel has the same value as MsgBoxResult.Cancel, so the comparison works on the
            ' enum.
            If r = vbCancel Then
                e.Cancel = True
                Exit Sub
            End If
            On Error Resume Next '删除恢复目录
            If Directory.Exists(StrDir & "\BackHandle") Then
                Directory.Delete(StrDir & "\BackHandle\", True)
                '无论是否存在，均认为执行过了。退出时一定清理备份文件
            End If
            On Error Resume Next '删除备份到的剪切列表文件
            Kill(StrDir & "\RebootList.txt")
        Else '无任务时的关闭
            Dim r As MsgBoxResult = MsgBox("关闭程序？", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, "消息")
            If r = vbCancel Then
                e.Cancel = True
                Exit Sub
            End If
            On Error Resume Next '删除恢复目录
            If Directory.Exists(StrDir & "\BackHandle") Then
                Directory.Delete(StrDir & "\BackHandle\", True)
                '无论是否存在，均认为执行过了。退出时一定清理备份文件
            End If
            On Error Resume Next '删除备份到的剪切列表文件
            Kill(StrDir & "\RebootList.txt")
        End If
        ' Only the background worker depends on BackHasRun; the printer monitor below is always
        ' ended.
        If BackHasRun Then
            Dim processes As Process()

            processes = Process.GetProcessesByName("DCDocBackDo")
            For Each p In processes
                p.Kill()
            Next

        End If
        '若有未完成的打印任务则关闭虚拟打印机的监控进程
        Dim processes2 As Process() = Process.GetProcessesByName("DCPrinterMonitor")

        For Each p As Process In processes2
            p.Kill()
        Next
        ' ShutDown and ContinueDoMode are cleared before the window hides.
        SaveSetting("DCDocBatDo", "Default", "ShutDown", "")
        SaveSetting("DCDocBatDo", "Default", "ContinueDoMode", "")
        ' Hiding the form first makes it vanish while the download below blocks.
        Me.Visible = False
        ' A True result means the version file was saved locally, and only then is it read.
        Dim b As Boolean = mDownloadFile("http://updates.example/downs/DCDocBatDo.txt", StrDir & "\Info.txt")

        If b = True Then
            Dim sr As New StreamReader(StrDir & "\Info.txt", System.Text.Encoding.UTF8)
            ' The first line, with surrounding spaces trimmed, is stored as the Update setting.
            Dim updateVer = sr.ReadLine.Trim
            SaveSetting("DCDocBatDo", "Default", "Update", updateVer)
            sr.Close()
            sr.Dispose()
            On Error Resume Next
            ' The temporary file is removed with errors ignored. End then stops the process at
            ' once on every path that reaches it, so the Disposed cleanup (the helper processes)
            ' runs first; FormClosed's work is done above.
            Kill(StrDir & "\Info.txt")
        End If
        Form1_Disposed(sender, e)
        End


    End Sub

End Class
