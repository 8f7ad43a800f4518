Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Interop
Imports System
Imports System.Text.RegularExpressions
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "事件过程......."

    ''' <summary>
    ''' Switches the shared text boxes between hyperlink mode and mail-merge mode. ChFields is
    ''' cleared first, and the merge-only controls are disabled while hyperlink mode is on.
    ''' </summary>
    Private Sub ChToHyper_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChToHyper.CheckedChanged
        ChFields.Checked = False
        ChFields.Enabled = Not ChToHyper.Checked
        LDot.Enabled = Not ChToHyper.Checked
        BInputMerge.Enabled = Not ChToHyper.Checked

        If ChToHyper.Checked Then
            TMergeList.Text = "待转换成超链接的文字标记1" & vbCrLf & "待转换成超链接的文字标记2"
            TMergeRecords.Text = "http://www.software-home.example/"
            TMergeRecords.Text = TMergeRecords.Text & vbCrLf & "http://files.download-site.example/downs/Index.html"
            ' Each Tag holds the line count of the sample text just written. In hyperlink mode
            ' that is two markers and two addresses. In merge mode it is four field names and two
            ' records, with each record's four values split by the literal two-backslash
            ' separator, since VB strings have no escapes.
            TMergeList.Tag = 2
            TMergeRecords.Tag = 2
            GrpOps18.Text = "邮件合并设置："
        Else
            TMergeList.Text = "姓名" & vbCrLf & "性别" & vbCrLf & "地址" & vbCrLf & "电话"
            TMergeRecords.Text = "川谱\\男\\白工1号\\555-010-0123"
            TMergeRecords.Text = TMergeRecords.Text & vbCrLf & "韦小宝\\女\\天门洞\\88688688"
            TMergeList.Tag = 4
            TMergeRecords.Tag = 2
            GrpOps18.Text = "邮件合并设置(开启则忽略其他所有操作)："
        End If


        ' Image and document replacement are available only in hyperlink mode, and both are
        ' unchecked on every switch so neither carries over.
        ChRepAsImg.Checked = False
        ChRepAsImg.Enabled = ChToHyper.Checked
        ChReplaceDoc.Checked = False
        ChReplaceDoc.Enabled = ChToHyper.Checked
        LRepImg.Enabled = ChRepAsImg.Checked Or ChReplaceDoc.Checked Or ChFields.Checked
    End Sub

    Private Sub ChRepAsImg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChRepAsImg.CheckedChanged
        ' Image replacement and document replacement are mutually exclusive. Checking this one
        ' clears ChReplaceDoc, whose own handler then runs.
        LRepImg.Enabled = ChRepAsImg.Checked Or ChReplaceDoc.Checked
        If ChRepAsImg.Checked Then
            ChReplaceDoc.Checked = False
        End If
        ' Only when the box is being checked is the label reset to a placeholder that is not a file
        ' path, so Dir returns an empty string and the file picker opens. The exception is a file
        ' of that name existing in the current directory. Unchecking keeps the chosen file.
        If ChRepAsImg.Checked Then LRepImg.Text = "目标文件未指定"
        If ChRepAsImg.Checked And Dir(LRepImg.Text) = "" Then
            LRepImg_DoubleClick(sender, e)
        End If

        LRepImg.Enabled = ChRepAsImg.Checked Or ChReplaceDoc.Checked Or ChFields.Checked

        ' The merge-input button is disabled whenever ChFields, ChReadAndDo or ChRepAsImg is
        ' checked, and in hyperlink mode.
        BInputMerge.Enabled = Not ChFields.Checked And Not ChReadAndDo.Checked And Not ChRepAsImg.Checked And Not ChToHyper.Checked

    End Sub
    ''' <summary>
    ''' Chooses the dialog's filter and title by priority: ChFields selects a merge data source,
    ''' else ChReplaceDoc selects a Word document, else an image is chosen.
    ''' </summary>
    Private Sub LRepImg_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LRepImg.DoubleClick
        If ChFields.Checked Then
            FO.Filter = "Excel,数据库文件|*.xls;*.xlsx;*.mdb;*.dbf;*.accdb"
            FO.Title = "指定邮件合并数据库文件"
        ElseIf ChReplaceDoc.Checked Then
            FO.Filter = "Word文档|*doc;*.docx;*.docm"
            FO.Title = "指定邮件合并替换成新的文档文件"
        Else
            FO.Title = "指定邮件合并替换成新的图片文件"
            FO.Filter = "图片文件|*.bmp;*.jpg;*.jpeg;*.png;*.gif;*.ico;*.tif;*.tiff"
        End If
        FO.Multiselect = False
        ' Clearing FileName stops a cancelled dialog from returning the previous selection.
        FO.FileName = ""
        FO.ShowDialog()
        ' Only a path that exists is copied into the label. Cancelling leaves the label's earlier
        ' text in place.
        If Dir(FO.FileName) <> "" And FO.FileName <> "" Then
            LRepImg.Text = FO.FileName
        End If
        ' If the label still does not name an existing file, image replacement is turned off.
        ' ChReplaceDoc is left as it is.
        If Dir(LRepImg.Text) = "" Then
            ChRepAsImg.Checked = False
        End If

    End Sub

    Private Sub LN_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LN.TextChanged
        ' Keeps LSt showing whatever text LN is given.
        LSt.Text = LN.Text
    End Sub

    Private Sub ChNameReplace_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChNameReplace.CheckedChanged

        ' Replacing the name starts from an empty box. Turning it off puts back the default insert
        ' text.
        If ChNameReplace.Checked Then
            TNewName.Text = ""
        Else
            TNewName.Text = "待插入的新内容"
        End If
        TNewName.Enabled = ChNameReplace.Checked Or ChFilenameAdd.Checked
        ' Renaming and adding to the file name are mutually exclusive. Unchecking ChFilenameAdd
        ' runs its handler, which clears TNewName again.
        If ChNameReplace.Checked Then ChFilenameAdd.Checked = False
        If TNewName.Enabled Then TNewName.Focus()

    End Sub

    Private Sub ChFilenameAdd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChFilenameAdd.CheckedChanged
        CmbFileAdd.Enabled = ChFilenameAdd.Checked
        If ChFilenameAdd.Checked Then
            ChNameReplace.Checked = False
        End If
        If ChFilenameAdd.Checked Then
            TNewName.Text = "待插入的新内容"
        Else
            TNewName.Text = ""
        End If
        TNewName.Enabled = ChNameReplace.Checked Or ChFilenameAdd.Checked
        ' TDelName is usable only when adding to the name is off and item 19 of ChListWord is
        ' checked. GetItemCheckState throws unless the list holds at least 20 items.
        TDelName.Enabled = Not ChFilenameAdd.Checked And ChListWord.GetItemCheckState(19) = CheckState.Checked
    End Sub

    Private Sub CmbFileAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbFileAdd.SelectedIndexChanged
        ' NNameMid applies only to the third choice. With no selection, SelectedIndex is -1 and
        ' the control stays disabled.
        NNameMid.Enabled = CmbFileAdd.SelectedIndex = 2
    End Sub

    Private Sub TNewName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TNewName.Validating
        ' Removes the characters Windows forbids in file names, so "a:b?c" becomes "abc".
        TNewName.Text = System.Text.RegularExpressions.Regex.Replace(TNewName.Text, "[\""\<\>\\\|\/\*\?\:]", "")
        ' In add mode an empty or whitespace-only entry falls back to the default text, so there
        ' is always something to insert.
        If ChFilenameAdd.Checked And TNewName.Text.Trim = "" Then TNewName.Text = "待插入的新内容"
    End Sub

    Private Sub ChFilenameAdd_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChFilenameAdd.MouseMove
        ' Runs on mouse movement rather than on a change to the list. Once disabled here, nothing
        ' in these handlers enables ChFilenameAdd again.
        If ChListWord.GetItemCheckState(19) = CheckState.Unchecked Then

            ChFilenameAdd.Checked = False
            ChFilenameAdd.Enabled = False
        End If
    End Sub


    Private Sub ChReplaceDoc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChReplaceDoc.CheckedChanged
        ' Mirrors ChRepAsImg_CheckedChanged with the roles swapped. Checking this clears
        ' ChRepAsImg and then prompts for a Word document, because LRepImg_DoubleClick tests
        ' ChReplaceDoc before the image case. Unchecking prompts for nothing.
        LRepImg.Enabled = ChRepAsImg.Checked Or ChReplaceDoc.Checked
        If ChReplaceDoc.Checked Then
            ChRepAsImg.Checked = False
        End If
        If ChReplaceDoc.Checked Then LRepImg.Text = "目标文件未指定"
        If ChReplaceDoc.Checked And Dir(LRepImg.Text) = "" Then
            LRepImg_DoubleClick(sender, e)
        End If
        LRepImg.Enabled = ChRepAsImg.Checked Or ChReplaceDoc.Checked Or ChFields.Checked

        BInputMerge.Enabled = Not ChFields.Checked And Not ChReadAndDo.Checked And Not ChRepAsImg.Checked And Not ChToHyper.Checked
    End Sub

    Private Sub ChSmallSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChSmallSize.CheckedChanged
        ' Both size limits follow the shrink option together.
        NSmallWid.Enabled = ChSmallSize.Checked
        NSmallHeight.Enabled = ChSmallSize.Checked
    End Sub


    Private Sub NWait_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NWait.LostFocus
        ' SaveSetting stores the value in the per-user VB settings area. Any GetSetting that reads
        ' it back must use the same app, section and key spelling exactly, including "Defautl".
        SaveSetting("DCDocBatDo", "Defautl", "NWait", CStr(NWait.Value))
    End Sub

    Private Sub BStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BStop.Click
        ' DefaultButton2 makes Cancel the default, so pressing Enter does not stop the run.
        If MsgBox("终止处理？", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, "消息") = MsgBoxResult.Ok Then
            ' Disabling the button stops a second confirmation. Only the Abrt flag carries the
            ' stop request.
            BStop.Enabled = False
            BStop.BackColor = Color.White
            Abrt = True
        End If

    End Sub

    Private Sub ChToGray_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChToGray.CheckedChanged
        ' Gray and black-and-white are mutually exclusive. Unchecking the other box raises its
        ' handler, which does nothing when unchecked, so the two never loop.
        If ChToGray.Checked Then ChToWhiteBlack.Checked = False
    End Sub
    Private Sub ChToWhiteBlack_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChToWhiteBlack.CheckedChanged
        If ChToWhiteBlack.Checked Then ChToGray.Checked = False
    End Sub

    Private Sub ChKeepExif_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChKeepExif.CheckedChanged
        ' Shows a notice and unchecks the box, so the option can never stay on. The uncheck raises
        ' this handler again, and it then does nothing.
        If ChKeepExif.Checked Then
            MsgBox("本功能暂未开通！" & vbCrLf & _
                   "如果确实必需，请联系作者QQ10000001定制(本机需安装Office Word 2003版，永久版的免费定制)，" & vbCrLf & _
                   "或者使用《文件批量处理百宝箱V10.0》拓展界面的Office文档图片批量提取功能模块！", MsgBoxStyle.Critical, "消息")
            ChKeepExif.Checked = False
        End If
    End Sub


    Private Sub ChSrcSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChSrcSize.CheckedChanged
        ' Same pattern as ChKeepExif: the notice is shown and the box is forced back off.
        If ChSrcSize.Checked Then
            MsgBox("本功能暂未开通！" & vbCrLf & _
                   "如果确实必需，请联系作者QQ10000001定制(本机需安装Office Word 2003版，永久版的免费定制)，" & vbCrLf & _
                   "或者使用《文件批量处理百宝箱V10.0》拓展界面的Office文档图片批量提取功能模块！", MsgBoxStyle.Critical, "消息")
            ChSrcSize.Checked = False
        End If
    End Sub

    Private Sub ChCopyMul_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChCopyMul.CheckedChanged
        ' Explains why the option is not offered and then unchecks it, so it never stays enabled.
        If ChCopyMul.Checked Then
            MsgBox("往每一页中插入随机版权图片，会使整个文档的版式错乱，文档大小变得很大，没有实际实用价值！" & vbCrLf & _
                   "如果确实很必需，请报告定制开通！", MsgBoxStyle.Critical, "消息")
            ChCopyMul.Checked = False
        End If
    End Sub

#End Region

End Class
