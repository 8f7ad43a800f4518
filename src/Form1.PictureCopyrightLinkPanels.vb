Imports System.Windows.Forms
Imports System
Imports System.IO
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic.Interaction


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Private Sub TPageSize_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TPageSize.Validating
        Dim wz() As String      '宽高
        ' Appending "x" guarantees at least two parts, so wz(1) exists even when only one number
        ' is typed. Only a lowercase x splits, and Val reads the leading digits and stops at the
        ' first other character. For example, "21" becomes {"21",""}, and "21X30" becomes
        ' {"21X30",""}, which Val reads as 21.
        wz = (TPageSize.Text.Trim & "x").Split("x")
        wz(0) = Val(wz(0))      '转换为数值
        wz(1) = Val(wz(1))
        ' Each side is kept within 2.5 to 297. An over-large value becomes 29.7, a too-small width
        ' becomes 21 and a too-small height becomes 29.7, so "300x1" is rewritten as "29.7x29.7"
        ' and "21" as "21x29.7".
        If Val(wz(0)) > 297 Then wz(0) = 29.7  '限定单位
        If Val(wz(0)) < 2.5 Then wz(0) = 21
        If Val(wz(1)) > 297 Then wz(1) = 29.7
        If Val(wz(1)) < 2.5 Then wz(1) = 29.7
        TPageSize.Text = wz(0) & "x" & wz(1)

    End Sub
    '水印
    Private Sub CmbCopyRightTextPos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCopyRightTextPos.SelectedIndexChanged

        ' The middle-insert number applies only to the fourth position entry, index 3.
        NCopyInsertMid.Enabled = (CmbCopyRightTextPos.SelectedIndex = 3)
    End Sub
    '颜色对话
    Private Sub LCopyColor_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LCopyColor.DoubleClick
        ' After Cancel the label keeps its colour, not the one the shared CD dialog last held.
        On Error Resume Next
        If CD.ShowDialog() <> DialogResult.OK Then Exit Sub
        LCopyColor.BackColor = CD.Color
    End Sub

    Private Sub ChCopyMessChars_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChCopyMessChars.CheckedChanged

        TTMess.Enabled = ChCopyMessChars.Checked
    End Sub

    '--版权图片
    Private Sub ChCopyRightImg_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChCopyRightImg.CheckedChanged
        ' The position list, image list, add button and multi option follow this checkbox, and the
        ' multi option is cleared on every toggle.
        CmbCopyImgPos.Enabled = ChCopyRightImg.Checked
        ListBox3.Enabled = ChCopyRightImg.Checked
        BAddCopyImg.Enabled = ChCopyRightImg.Checked
        ChCopyMul.Checked = False
        ChCopyMul.Enabled = ChCopyRightImg.Checked
        ' Turning the option on with an empty list opens the add dialog straight away. If the user
        ' still adds nothing, the option is turned back off; turning it off opens nothing.
        If ChCopyRightImg.Checked And ListBox3.Items.Count = 0 Then
            BAddCopyImg_Click(sender, e)
            If ListBox3.Items.Count = 0 Then ChCopyRightImg.Checked = False
        End If
    End Sub
    '版权图片列表
    Private Sub ListBox3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox3.DoubleClick
        Dim D_File As String
        Dim PN As String
        ' The selected path is split into file name and folder, and the shell opens the file with
        ' its associated program. A double-click with no entry selected does nothing.
        If ListBox3.SelectedIndex < 0 Then Exit Sub
        PN = Path.GetFileName(Me.ListBox3.Items.Item(ListBox3.SelectedIndex))
        D_File = Path.GetDirectoryName(Me.ListBox3.Items.Item(ListBox3.SelectedIndex))
        Call ShellExecute(0, "open", PN, "", D_File, 1)
    End Sub

    Private Sub ListBox3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox3.MouseUp
        ' The Integer count is combined bitwise with the Boolean (True is -1). The test therefore
        ' passes only when the list is non-empty and the button matches: the right button clears
        ' the whole list after confirmation, and the middle button removes one entry.
        If ListBox3.Items.Count And e.Button = MouseButtons.Right Then
            If MsgBox("清空已添加图片版权文件列表？", MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2 + _
            MsgBoxStyle.Critical, "消息") = MsgBoxResult.Ok Then
                ListBox3.Items.Clear()
                ' An emptied list cannot back the image option, so the option is unchecked, which
                ' also disables the image position, list, add button and multi option.
                ChCopyRightImg.Checked = False
                ToolTip1.SetToolTip(ListBox3, "右键清空版权图片列表；双击查看图片；中键删除当前记录")
            End If
        ElseIf ListBox3.Items.Count And e.Button = MouseButtons.Middle Then
            ' With no selection, RemoveAt(-1) raises an error that is skipped, and the tooltip is
            ' refreshed anyway.
            On Error Resume Next
            ListBox3.Items.RemoveAt(ListBox3.SelectedIndex)
            ToolTip1.SetToolTip(ListBox3, "右键清空版权图片列表；双击查看图片；中键删除当前记录；版权图片数：" & _
            ListBox3.Items.Count)
            If ListBox3.Items.Count = 0 Then
                ChCopyRightImg.Checked = False
            End If
        End If
    End Sub

    Private Sub ListBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox3.SelectedIndexChanged

    End Sub
    Private Sub BAddCopyImg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAddCopyImg.Click
        ' FO is shared with the other file pickers, so its filter, multiselect flag, title and
        ' file name are reset before each use.
        FO.Filter = "常用图片|*.jpg;*.jpeg;*.bmp;*.gif;*.png;*.ico"
        FO.Multiselect = True
        FO.Title = "添加随机版权图片文件"
        FO.FileName = ""
        ' A cancel adds nothing and shows no message.
        If FO.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' Fi starts at the current list size and grows with each added file, so the status label
        ' shows the running total rather than the new files alone. For example, 3 existing files
        ' plus 2 chosen ones show 4 and then 5.
        Fi = Me.ListBox3.Items.Count
        Dim tData As String
        For Each tData In FO.FileNames
            ListBox3.Items.Add(tData)
            Fi += 1
            LSt.Text = "版权图片文件数：" & Fi
            ' DoEvents lets the status label repaint while a large selection is being added.
            Application.DoEvents()
        Next
        MsgBox("版权图片文件添加完毕！", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "消息")
        ToolTip1.SetToolTip(Me.ListBox3, "右键清空版权图片列表；双击查看图片；中键删除当前记录；总图片文件数：" & ListBox3.Items.Count)
    End Sub
    '版权文字
    Private Sub ChCopyRightText_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChCopyRightText.CheckedChanged
        GrpText.Enabled = ChCopyRightText.Checked
    End Sub

    Private Sub TCopyTextList_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TCopyTextList.Validating
        ' A blank list is replaced with two sample lines, so RndCopyTexts always gets at least one
        ' entry.
        If TCopyTextList.Text.Trim = "" Then TCopyTextList.Text = "版权文字1" & vbCrLf & "版权文字2"
        RndCopyTexts = Split(TCopyTextList.Text.Trim, vbCrLf)
    End Sub

    Private Sub ChRndCopyRightText_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChRndCopyRightText.CheckedChanged
        TCopyTextList.Enabled = Me.ChRndCopyRightText.Checked = False
        ' The garble option is cleared on every toggle and is offered only while random text is
        ' on.
        ChCopyMessChars.Checked = False
        ChCopyMessChars.Enabled = ChRndCopyRightText.Checked
    End Sub

    Private Sub TTMess_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TTMess.KeyPress
        ' Every keystroke is swallowed, so the garble-character box cannot be typed into, only set
        ' by code.
        e.Handled = True
        Beep()
    End Sub
    '-----------------------------------特效
    '--图片替换
    Private Sub RPicReplace_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RPicReplace.CheckedChanged
        BNewPic.Enabled = RPicReplace.Checked
        ' Dir returns an empty string when the replacement picture file is missing. In that case
        ' the picker opens, and if the file is still missing the choice switches to deleting
        ' pictures. This check runs only when the radio is checked.
        If RPicReplace.Checked And Dir(TNewPic.Text) = "" Then
            BNewPic_Click(sender, e)
            If Dir(TNewPic.Text) = "" Then RDelPics.Checked = True
        End If
        TNewPic.Enabled = RPicReplace.Checked
    End Sub
    '--图片形状

    Private Sub RShapeCustom_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RShapeCustom.CheckedChanged
        ChPicWid.Enabled = RShapeCustom.Checked
        ChPicHeight.Enabled = RShapeCustom.Checked
        ChOriSize.Enabled = RShapeCustom.Checked
        ChAlternativeText.Enabled = RShapeCustom.Checked
        ChHyperOri.Enabled = RShapeCustom.Checked
        ' Screen tips are always cleared. Width and height start checked when the custom shape is
        ' on, and their own handlers then enable their inputs, while original size, alternative
        ' text and hyperlink start cleared.
        ChScreenTips.Checked = False
        ChScreenTips.Enabled = RShapeCustom.Checked
        ChPicWid.Checked = RShapeCustom.Checked
        ChPicHeight.Checked = RShapeCustom.Checked
        ChOriSize.Checked = False
        ChAlternativeText.Checked = False
        ChHyperOri.Checked = False
        CmbSytle.Enabled = RShapeCustom.Checked
    End Sub

    Private Sub ChPicWid_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChPicWid.CheckedChanged
        CmbPicW.Enabled = ChPicWid.Checked
        NPicWid.Enabled = ChPicWid.Checked
    End Sub

    Private Sub ChPicHeight_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChPicHeight.CheckedChanged
        CmbPicHeight.Enabled = ChPicHeight.Checked
        NPicHeight.Enabled = ChPicHeight.Checked
    End Sub

    Private Sub ChAlternativeText_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChAlternativeText.CheckedChanged
        TAlternativeText.Enabled = ChAlternativeText.Checked
    End Sub

    Private Sub ChHyperOri_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChHyperOri.CheckedChanged
        THyperOri.Enabled = ChHyperOri.Checked
    End Sub

    Private Sub RResetPic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RResetPic.CheckedChanged
        GrpResetPic.Enabled = RResetPic.Checked
    End Sub

    Private Sub ChResetW_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChResetW.CheckedChanged
        NResetW.Enabled = ChResetW.Checked
    End Sub

    Private Sub ChResetH_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChResetH.CheckedChanged
        NResetH.Enabled = ChResetH.Checked
    End Sub

    Private Sub ChZoom_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChZoom.CheckedChanged
        NPicZoom.Enabled = ChZoom.Checked
        ' Zoom and fixed width or height are exclusive. Checking zoom clears both, and their
        ' handlers disable NResetW and NResetH.
        ChResetW.Enabled = Not ChZoom.Checked
        ChResetH.Enabled = Not ChZoom.Checked
        If ChZoom.Checked Then
            ChResetW.Checked = False
            ChResetH.Checked = False
        End If
    End Sub

    Private Sub ChResetALt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChResetALt.CheckedChanged
        TResetAlt.Enabled = ChResetALt.Checked
    End Sub

    Private Sub ChResetHyper_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChResetHyper.CheckedChanged
        TResetHyper.Enabled = ChResetHyper.Checked
    End Sub

    Private Sub ChRotate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChRotate.CheckedChanged
        NRotate.Enabled = ChRotate.Checked
    End Sub

    Private Sub ChInLine_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChInLine.CheckedChanged
        ' Inline and floating exclude each other, but both may be unchecked.
        If ChInLine.Checked Then
            ChFloat.Checked = False
        End If
    End Sub

    Private Sub ChFloat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChFloat.CheckedChanged
        If ChFloat.Checked Then
            ChInLine.Checked = False
        End If
        ' The layer choice applies only to floating pictures.
        CmbPicLayer.Enabled = ChFloat.Checked
    End Sub
    '-----------------------------------图片
    '--链接
    '------------------------------------------------
    Private Sub ChScreenTip_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChScreenTip.CheckedChanged
        TScreenTip.Enabled = ChScreenTip.Checked
    End Sub

    Private Sub ChConBrt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChConBrt.CheckedChanged
        NContrast.Enabled = ChConBrt.Checked
        NBright.Enabled = ChConBrt.Checked
    End Sub

    Private Sub BNewPic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BNewPic.Click
        FO.Filter = "常用图片|*.jpg;*.jpeg;*.png;*.gif;*.tif;*.tiff;*.bmp;*.ico"
        FO.Multiselect = False
        FO.Title = "添加新的图片文件"
        FO.FileName = ""
        ' Errors from the dialog are skipped. After Cancel, FileName stays empty and the previous
        ' path in TNewPic is kept.
        On Error Resume Next
        FO.ShowDialog()
        If FO.FileName <> "" Then TNewPic.Text = FO.FileName
        ' If the chosen or kept path does not exist, the option falls back to deleting pictures.
        If Dir(TNewPic.Text) = "" Then RDelPics.Checked = True
    End Sub

    Private Sub ChScreenTips_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChScreenTips.CheckedChanged
        TScreenTips.Enabled = ChScreenTips.Checked
    End Sub
    ''-------------------------
    Private Sub ChDelOri_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChDelOri.CheckedChanged
        ' The recycle-bin option is cleared and is offered only while either delete option is
        ' checked.
        ChToBin.Checked = False
        ChToBin.Enabled = (ChDelOri.Checked Or ChDelZip.Checked)
    End Sub

    Private Sub ChOmitFiles_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChOmitFiles.CheckedChanged
        NFileSize.Enabled = ChOmitFiles.Checked
    End Sub

    Private Sub ChCrop_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChCrop.CheckedChanged
        GrpCrop.Enabled = ChCrop.Checked
    End Sub

    Private Sub ChPercent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChPercent.CheckedChanged
        ' Percentage mode caps each side at 95, and the other mode at 580. Lowering the maximum
        ' pulls a larger current value down to 95, which raises the crop ValueChanged handlers
        ' below.
        If ChPercent.Checked Then
            On Error Resume Next
            NCropBottom.Maximum = 95
            On Error Resume Next
            NCropTop.Maximum = 95
            On Error Resume Next
            NCropRight.Maximum = 95
            On Error Resume Next
            NCropLeft.Maximum = 95
        Else
            NCropBottom.Maximum = 580
            NCropTop.Maximum = 580
            NCropRight.Maximum = 580
            NCropLeft.Maximum = 580
        End If
    End Sub

    Private Sub NCropTop_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NCropTop.ValueChanged
        If ChPercent.Checked = True Then
            ' In percentage mode top plus bottom must stay under 100, so the side just changed is
            ' reset to 0. For example, with top at 60, setting bottom to 45 gives 105, and bottom
            ' returns to 0. The reset raises this handler again, but the sum is then 60, so it
            ' stops.
            If (NCropTop.Value + NCropBottom.Value) >= 100 Then
                NCropTop.Value = 0
                Beep()
            End If
        End If
    End Sub

    Private Sub NCropBottom_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NCropBottom.ValueChanged
        If ChPercent.Checked = True Then
            If (NCropTop.Value + NCropBottom.Value) >= 100 Then
                NCropBottom.Value = 0
                Beep()
            End If
        End If
    End Sub

    Private Sub NCropLeft_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NCropLeft.ValueChanged
        If ChPercent.Checked = True Then
            ' The same limit applies to left plus right. For example, with right at 50, setting
            ' left to 50 reaches 100, and left becomes 0.
            If (NCropRight.Value + NCropLeft.Value) >= 100 Then
                NCropLeft.Value = 0
                Beep()
            End If
        End If
    End Sub

    Private Sub NCropRight_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NCropRight.ValueChanged
        If ChPercent.Checked = True Then
            If (NCropRight.Value + NCropLeft.Value) >= 100 Then
                NCropRight.Value = 0
                Beep()
            End If
        End If
    End Sub

    Private Sub CmbPassword_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPassword.SelectedIndexChanged
        ' The password box is enabled for any entry after the first and disabled when nothing is
        ' selected.
        TPassword.Enabled = (CmbPassword.SelectedIndex > 0)
    End Sub

    Private Sub CmbCopyImgPos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCopyImgPos.SelectedIndexChanged

        ' The multi option is cleared on every change and is offered only for position index 3.
        ChCopyMul.Checked = False
        ChCopyMul.Enabled = (CmbCopyImgPos.SelectedIndex = 3)
    End Sub

    Private Sub ChCustomHyper_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChCustomHyper.CheckedChanged
        GrpLinks.Enabled = ChCustomHyper.Checked
    End Sub

    Private Sub ChContentLink_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChContentLink.CheckedChanged

        ' While custom hyperlinks are on, at least one of content, text or picture link must stay
        ' checked. Unchecking the last one re-checks content, which runs this handler again.
        If ChCustomHyper.Checked And ChContentLink.Checked = False And ChTextLink.Checked = False And ChPicLink.Checked = False Then
            ChContentLink.Checked = True
            Beep()
        End If
        TContLink.Enabled = ChContentLink.Checked
        If TContLink.Enabled = True Then TContLink.SelectAll()
        ' A content link excludes text and picture links, and focus moves to its box so the
        ' address can be typed.
        If ChContentLink.Checked Then
            ChTextLink.Checked = False
            ChPicLink.Checked = False
            TContLink.Focus()
        End If
    End Sub

    Private Sub ChPicLink_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChPicLink.CheckedChanged
        CmbLinkStyle.Enabled = ChPicLink.Checked
        ' Checking a picture link unchecks the content link and beeps.
        If ChPicLink.Checked And ChContentLink.Checked Then ChContentLink.Checked = False : Beep()
    End Sub

    Private Sub RReplLink_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RReplLink.CheckedChanged
        TNewLink.Enabled = RReplLink.Checked
        If TNewLink.Enabled = True Then TNewLink.SelectAll() : TNewLink.Focus()
    End Sub

    Private Sub RClsLink_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RClsLink.CheckedChanged
        ' Both sub-options are cleared on every change and are offered only while clearing links
        ' is chosen.
        ChRemoveLink.Checked = False
        ChKeepLinks.Checked = False


        ChRemoveLink.Enabled = RClsLink.Checked
        ChKeepLinks.Enabled = RClsLink.Checked
    End Sub

    Private Sub ChRemoveLink_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChRemoveLink.CheckedChanged
        ' Removing links and keeping link text exclude each other.
        If ChRemoveLink.Checked Then ChKeepLinks.Checked = False
    End Sub

    Private Sub ChKeepLinks_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChKeepLinks.CheckedChanged
        ' While VIPVld is True and ChLooSpeed is off, keeping links is refused and unchecked again
        ' with a beep.
        If VIPVld = True And ChLooSpeed.Checked = False And ChKeepLinks.Checked = True Then ChKeepLinks.Checked = False : Beep()
        If ChKeepLinks.Checked Then
            ChRemoveLink.Checked = False
        End If
    End Sub

    Private Sub ChTextBoxShape_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChTextBoxShape.CheckedChanged
        ' The deep hyperlink option follows the text box option, both checked and enabled.
        ChHyperDeep.Checked = ChTextBoxShape.Checked
        ChHyperDeep.Enabled = ChTextBoxShape.Checked
    End Sub

    Private Sub ChTextLink_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChTextLink.CheckedChanged
        If ChTextLink.Checked And ChContentLink.Checked Then ChContentLink.Checked = False : Beep()
    End Sub

    Private Sub TNewLink_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TNewLink.Validating

        ' A blank replacement link is not accepted, so the choice switches to clearing links.
        If TNewLink.Text.Trim = "" Then RClsLink.Checked = True : Beep()
    End Sub

    Private Sub TContLink_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TContLink.TextChanged

    End Sub

    Private Sub TContLink_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TContLink.Validating
        ' When the content link is blank, unchecking it may make its handler re-check it if no
        ' other link type is on. Checking the text link then unchecks content through the
        ' text-link handler, so the result is always text link on and content off.
        If TContLink.Text.Trim = "" Then ChContentLink.Checked = False : ChTextLink.Checked = True : Beep()
    End Sub

    Private Sub ChIndent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChIndent.CheckedChanged
        ' Tag cycles the indent through 0 to 8. A value of 9 wraps to 0, and a negative value
        ' wraps to 8.
        If Val(ChIndent.Tag) > 8 Then ChIndent.Tag = 0
        If Val(ChIndent.Tag) < 0 Then ChIndent.Tag = 8

        ' The label shows the current Tag, and Tag advances only after a check. For example, with
        ' Tag at 3, checking shows 3 and stores 4; unchecking then shows 4, and checking again
        ' shows 4 and stores 5.
        ChIndent.Text = "正文左缩进" & ChIndent.Tag & "字符"
        If ChIndent.Checked = True Then
            ChIndent.Tag = Val(ChIndent.Tag) + 1
        End If
    End Sub

    Private Sub ChDelblank_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChDelblank.CheckedChanged
        ' Blank removal is refused while item 11 of ChListWord is checked.
        If ChListWord.GetItemCheckState(11) = System.Windows.Forms.CheckState.Checked And ChDelblank.Checked = True Then _
        ChDelblank.Checked = False : Beep()
    End Sub

    Private Sub ChToTitle_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChToTitle.CheckedChanged
        CmbTitleFont.Enabled = ChToTitle.Checked
        CmbTitleFontsize.Enabled = ChToTitle.Checked
        ' Bold follows the title option. The subtitle is cleared on every change and is offered
        ' only with a title.
        ChTitleBold.Checked = ChToTitle.Checked
        ChTitleBold.Enabled = ChToTitle.Checked

        ChToSubTitle.Checked = False
        ChToSubTitle.Enabled = ChToTitle.Checked
    End Sub

    Private Sub ChToSubTitle_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChToSubTitle.CheckedChanged
        CmbSubTitleFont.Enabled = ChToSubTitle.Checked
        CmbSubTitleFontsize.Enabled = ChToSubTitle.Checked
        ChSubTitleBold.Checked = ChToSubTitle.Checked
        ChSubTitleBold.Enabled = ChToSubTitle.Checked

    End Sub

    Private Sub CmbTitleFontsize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbTitleFontsize.SelectedIndexChanged
        ' A lower index means a larger font size. If the title index falls more than 2 below the
        ' subtitle index, the subtitle moves to one below the title. For example, title 1 with
        ' subtitle 5 gives subtitle 0. An out-of-range index is skipped by On Error Resume Next.
        If CmbTitleFontsize.SelectedIndex < (CmbSubTitleFontsize.SelectedIndex - 2) Then On Error Resume Next : CmbSubTitleFontsize.SelectedIndex = CmbTitleFontsize.SelectedIndex - 1
    End Sub

    Private Sub CmbSubTitleFontsize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbSubTitleFontsize.SelectedIndexChanged
        ' For example, with title 5 and subtitle 6, 6 is greater than 3, so the title becomes 7.
        ' Setting it raises the title handler, whose test, 7 less than 4, fails, so the chain
        ' stops.
        If CmbSubTitleFontsize.SelectedIndex > (CmbTitleFontsize.SelectedIndex - 2) Then '这里由于小字号更大就是下标小所以不需要比较判断了会产生错误的结果
            On Error Resume Next
            CmbTitleFontsize.SelectedIndex = CmbSubTitleFontsize.SelectedIndex + 1
        End If
    End Sub

    Private Sub BReadFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BReadFiles.Click
        Dim StartT As DateTime, i As Int64, LupVal As Boolean
        ' Fi is the same counter used by BAddCopyImg_Click and is reset so the scan counts from
        ' zero; Abrt, left set by an earlier stop or limit, is cleared so the scan runs.
        Fi = 0 : Abrt = False
        ' The FO filter is set from the document type chosen in CmbType, and every index after 3
        ' falls back to text files.
        If CmbType.SelectedIndex = 0 Then
            FO.Filter = " Word文档|*.doc;*.docx;*.docm"
        ElseIf CmbType.SelectedIndex = 1 Then
            FO.Filter = "幻灯片文档|*.ppt;*.pptx;*.pptm"
        ElseIf CmbType.SelectedIndex = 2 Then
            FO.Filter = "Pdf文档|*.pdf"
        ElseIf CmbType.SelectedIndex = 3 Then
            FO.Filter = "Excel文档|*.xls;*.xlsx"
        Else
            FO.Filter = "文本文档类|*.txt"
        End If
        ' The inputs and the run button are disabled during the scan, and only the stop button
        ' stays enabled.
        GroupBox1.Enabled = False
        BReadFiles.Enabled = False
        BCmdDo.Enabled = False
        BStop.Enabled = True
        GroupBox2.Enabled = False
        ChListWord.Enabled = False
        ListBox1.Enabled = False
        ChSub.Enabled = False
        TIn.Enabled = False
        CmbInDir.Enabled = False
        BInDir.Enabled = False
        BDelIndir.Enabled = False
        StartT = Now()
        ' LUpdate.Enabled is saved here and restored after the scan.
        LupVal = LUpdate.Enabled
        ' Every listed folder is scanned in order, and the loop stops at the next folder once Abrt
        ' is True. With no listed folders, the typed folder text is scanned instead. StartT is
        ' passed so each search gets the same start time.
        If CmbInDir.Items.Count <> 0 Then
            For i = 0 To CmbInDir.Items.Count - 1
                If Abrt = True Then Exit For
                SearchFile(CmbInDir.Items.Item(i), False, StartT)
            Next
        Else
            SearchFile(CmbInDir.Text, False, StartT)
        End If
        LUpdate.Enabled = LupVal
        ' The file count is shown, and the same controls are re-enabled in the same order.
        LN.Text = "文件数：" & ListBox1.Items.Count
        GroupBox1.Enabled = True
        BReadFiles.Enabled = True
        BCmdDo.Enabled = True
        BStop.Enabled = False
        GroupBox2.Enabled = True
        ChListWord.Enabled = True
        ListBox1.Enabled = True
        ChSub.Enabled = True
        TIn.Enabled = True
        CmbInDir.Enabled = True
        BInDir.Enabled = True
        BDelIndir.Enabled = True
    End Sub

End Class
