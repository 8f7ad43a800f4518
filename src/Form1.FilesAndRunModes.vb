Imports System.Windows
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub CmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbType.SelectedIndexChanged
        ' Only the first entry (Word) is accepted: any later choice beeps and is forced back
        ' to 0, which raises this event again with index 0.
        If CmbType.SelectedIndex > 0 Then
            Beep()
            CmbType.SelectedIndex = 0
        End If

        ChListWord.Visible = CmbType.SelectedIndex = 0
        GrpWord.Visible = CmbType.SelectedIndex = 0

    End Sub

    Private Sub BOutdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BOutdir.Click
        FD.ShowNewFolderButton = True
        FD.Description = "指定输出目录"
        ' Errors raised by the dialog are skipped, and a cancel or an empty selected path leaves
        ' both the label and OutPath unchanged (not the folder the shared FD last held).
        On Error Resume Next
        If FD.ShowDialog() <> DialogResult.OK Then Exit Sub
        If FD.SelectedPath <> "" Then
            LDir.Text = FD.SelectedPath
            OutPath = LDir.Text & "\"
        End If

    End Sub

    Private Sub ChOverWR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChOverWR.CheckedChanged
        ' Whenever overwrite is toggled, keep-folder and delete-original are cleared; they
        ' stay disabled while overwrite is on.
        ChKeepDir.Checked = False
        ChKeepDir.Enabled = Not ChOverWR.Checked
        ChDelOri.Checked = False
        ChDelOri.Enabled = Not ChOverWR.Checked
    End Sub

    Private Sub ChReadAndDo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChReadAndDo.CheckedChanged
        ' Read-and-do mode excludes batch and resume and turns off reading and adding, so Do
        ' is enabled even with an empty list. Clearing ChStep here runs its handler, which
        ' disables NStart and NMax.
        If ChReadAndDo.Checked Then
            ChStep.Checked = False
            ChResume.Checked = False
            ChResume.Enabled = False
            BReadFiles.Enabled = False
            BAddFiles.Enabled = False
            BCmdDo.Enabled = True
        Else
            ChResume.Enabled = True
            BReadFiles.Enabled = True
            BAddFiles.Enabled = True
            ' Leaving read-and-do mode enables Do only when ListBox1 already holds files.
            BCmdDo.Enabled = (ListBox1.Items.Count <> 0)
        End If
    End Sub

    Private Sub ChStep_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChStep.CheckedChanged
        ' Item 21 of ChListWord is the print/merge option, so batch mode is refused while it
        ' is checked. This read needs the list to hold at least 22 items.
        If ChListWord.GetItemCheckState(21) = CheckState.Checked And ChStep.Checked Then
            MsgBox("您启用了文件打印、合并功能，禁用分批连续处理模式！", MsgBoxStyle.Critical, "消息")
            ChStep.Checked = False
        End If
        NMax.Enabled = ChStep.Checked
        NStart.Enabled = ChStep.Checked
        ' This handler and ChReadAndDo_CheckedChanged clear each other, so batch mode and
        ' read-and-do mode are never on together.
        If ChStep.Checked Then ChReadAndDo.Checked = False
    End Sub

    Private Sub BAddFiles_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BAddFiles.Click
        If CmbType.SelectedIndex = 0 Then
            FO.Filter = " Word文档|*.doc;*.docx;*.docm"
            FO.Title = "添加待处理的Word文件"
        ElseIf CmbType.SelectedIndex = 1 Then
            FO.Filter = "幻灯片文档|*.ppt;*.pptx;*.pptm"
            FO.Title = "添加待处理的幻灯片文件"
        ElseIf CmbType.SelectedIndex = 2 Then
            FO.Filter = "Pdf|*.pdf"
            FO.Title = "添加待处理的Pdf文件"
        ElseIf CmbType.SelectedIndex = 3 Then
            FO.Filter = "Excel|*.xls;*.xlsx"
            FO.Title = "添加待处理的Excel文件"
        Else
            FO.Filter = "文本类|*.txt"
            FO.Title = "添加待处理的文本文件"
        End If

        FO.Multiselect = True
        FO.FileName = ""
        ' A cancel adds nothing and shows no message.
        If FO.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim FO1 As String
        ' Kept disabled during the loop, since DoEvents lets clicks through and could start a
        ' second add.
        BAddFiles.Enabled = False
        Fi = ListBox1.Items.Count
        For Each FO1 In FO.FileNames
            ListBox1.Items.Add(FO1)
            ' A blank partner entry keeps ListBox2 index-aligned with ListBox1.
            ListBox2.Items.Add("")
            Fi += 1
            ' For example, with 3 files listed and 2 picked, Fi starts at 3 and the label ends
            ' at "文件数：5".
            LN.Text = "文件数：" & Fi
            Application.DoEvents()
        Next
        MsgBox("文件添加完毕！", MsgBoxStyle.Information, "消息")
        If ListBox1.Items.Count <> 0 Then BCmdDo.Enabled = True
        BAddFiles.Enabled = True
    End Sub

End Class
