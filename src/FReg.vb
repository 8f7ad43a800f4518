''' <summary>
''' A Windows Forms dialog where the user picks a registration plan and modules, enters a user name
''' and password, and writes that choice into a settings document. On load it reads the earlier
''' choice from the registry and globals, sets the price and ticks the matching radio button. The
''' radio and check-box handlers keep RegType, FunctionList and the LTotal label in step, and
''' LTotal_TextChanged copies the label back into TotalPrice. BNewReg_Click turns the selection into
''' pipe-separated strings, stores them in a document's built-in properties through Aspose.Words and
''' saves the user details to the registry. Closing the form during a change of registration runs
''' the same click handler in silent mode.
''' </summary>
Public Class FReg
    Dim ModelPrice As Long
    ''' <summary>
    ''' When True, BNewReg_Click shows no confirmation or error boxes and closes the form after a
    ''' successful save.
    ''' </summary>
    Dim UnloadMe As Boolean
    ''' <summary>
    ''' Plan code 0 to 4, set by the radio handlers; BNewReg_Click writes it into the stored string
    ''' and into RegDTType.
    ''' </summary>
    Dim RegType As Integer = 0
    ''' <summary>
    ''' Pipe-terminated module names such as "Word|"; BNewReg_Click only checks its length, so any
    ''' one name is enough to pass.
    ''' </summary>
    Dim FunctionList As String = ""
    ''' <summary>
    ''' Set only after a successful save, so a later FormClosing does not save again.
    ''' </summary>
    Dim HasOk As Boolean
    ''' <summary>
    ''' Each module list keeps "all" until BNewReg_Click replaces it with the encoded item states or
    ''' "all|#".
    ''' </summary>
    Dim ListWord As String = "all"
    Dim ListPdf As String = "all"
    Dim ListPPT As String = "all"
    Dim ListTxt As String = "all"
    Dim ListExcel As String = "all"

    Private Sub FReg_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A change of registration that is closed without saving is saved silently. By the time
        ' BNewReg_Click calls Me.Close, HasOk is True, so this handler does not call it again.
        If Not HasOk And ChangeReg Then
            UnloadMe = True
            BNewReg_Click(sender, e)
        End If
    End Sub

    Private Sub FReg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting SelectedIndex raises CmbModel_SelectedIndexChanged, which copies the index into
        ' CustRegType.
        CmbModel.SelectedIndex = GetSetting("DCDocBatDo", "Default", "RegType", 0)
        ' If the offline file is missing, OffLine is False, and ChOffline_CheckedChanged then
        ' refuses to stay checked.
        If Dir(StrDir & "\" & ChOffline.Tag & GrpRegType.Tag) = "" Then OffLine = False
        TUser.Text = GetSetting("DCDocBatDo", "Default", "User", "")
        TPassword.Text = GetSetting("DCDocBatDo", "Default", "Password", "")
        Select Case RegDTType
            Case 0
                TotalPrice = 38
                RMonth.Checked = True
            Case 1
                TotalPrice = 98
                RHalf.Checked = True
            Case 2
                TotalPrice = 124
                RYear.Checked = True
            Case 3
                TotalPrice = 998
                RModel.Checked = True
            Case 4
                ' For a custom plan the price is CustomRegSum times 1, 4, 8 or 30, chosen by
                ' CustRegType. For example, 3 modules with CustRegType 2 give 24. Any other
                ' CustRegType leaves TotalPrice as it was.
                CmbModel.SelectedIndex = CustRegType
                Select Case CustRegType
                    Case 0
                        TotalPrice = CustomRegSum
                    Case 1
                        TotalPrice = CustomRegSum * 4
                    Case 2
                        TotalPrice = CustomRegSum * 8
                    Case 3
                        TotalPrice = CustomRegSum * 30
                End Select
        End Select
        LTotal.Text = TotalPrice
        SaveSetting("DCDocBatDo", "Default", "TPSum", TotalPrice)
        ' When an existing registration is being changed, the user name and password are locked
        ' and only the plan can be edited.
        If ChangeReg Then
            BNewReg.Enabled = True
            TUser.Enabled = False
            TPassword.Enabled = False
            ChNewReg.Enabled = False
            ChNewReg.Checked = True
            ChOffline.Enabled = False
        End If
    End Sub

    Private Sub RModel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RModel.CheckedChanged
        ' Ticking ChWord raises its handler, which appends "Word|". The assignment at the end of
        ' this method then replaces FunctionList outright, so it holds "Word|" once or is empty.
        ChWord.Checked = True
        ChWord.Enabled = RModel.Checked
        ChPPT.Checked = False
        ChPPT.Enabled = RModel.Checked
        ChPdf.Checked = False
        ChPdf.Enabled = RModel.Checked
        ChTxt.Checked = False
        ChTxt.Enabled = RModel.Checked
        ChExcel.Checked = False
        ChExcel.Enabled = RModel.Checked
        CmbModel.Enabled = RModel.Checked
        LTotal.Text = ModelPrice
        RegType = 4
        If RModel.Checked Then
            FunctionList = "Word|"
        Else
            FunctionList = ""
        End If
    End Sub

    Private Sub ChPPT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChPPT.CheckedChanged
        ' Setting Checked back to False runs this handler again, so a user's tick is undone at
        ' once. The list stays disabled and "PPT|" is removed from FunctionList.
        If ChPPT.Checked Then
            ChPPT.Checked = False
            Beep()
        End If
        ChListPPT.Enabled = ChPPT.Checked
        If ChPPT.Checked Then
            FunctionList = FunctionList & "PPT|"
        Else
            FunctionList = FunctionList.Replace("PPT|", "")
        End If
    End Sub

    Private Sub ChPdf_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChPdf.CheckedChanged
        ' Same immediate undo as the PPT box: the tick is reverted, a beep sounds and "Pdf|" is
        ' kept out of FunctionList.
        If ChPdf.Checked Then
            ChPdf.Checked = False
            Beep()
        End If
        ChListPdf.Enabled = ChPdf.Checked
        If ChPdf.Checked Then
            FunctionList = FunctionList & "Pdf|"
        Else
            FunctionList = FunctionList.Replace("Pdf|", "")
        End If
    End Sub

    Private Sub ChTxt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChTxt.CheckedChanged
        ' Same immediate undo as the PPT box, applied to the text module.
        If ChTxt.Checked Then
            ChTxt.Checked = False
            Beep()
        End If
        ChListTxt.Enabled = ChTxt.Checked
        If ChTxt.Checked Then
            FunctionList = FunctionList & "Txt|"
        Else
            FunctionList = FunctionList.Replace("Txt|", "")
        End If
    End Sub

    Private Sub ChExcel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChExcel.CheckedChanged
        ' Same immediate undo as the PPT box, applied to the Excel module.
        If ChExcel.Checked Then
            ChExcel.Checked = False
            Beep()
        End If
        ChListExcel.Enabled = ChExcel.Checked
        If ChExcel.Checked Then
            FunctionList = FunctionList & "Excel|"
        Else
            FunctionList = FunctionList.Replace("Excel|", "")
        End If
    End Sub

    Private Sub ChWord_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChWord.CheckedChanged
        ' Word is the only module box without the immediate undo, so its list can be enabled and
        ' its name added.
        ChListWord.Enabled = ChWord.Checked
        If ChWord.Checked Then
            FunctionList = FunctionList & "Word|"
        Else
            FunctionList = FunctionList.Replace("Word|", "")
        End If
    End Sub

    Private Sub GrpRegType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpRegType.Enter
        ' Entering the plan group resets the combo to its first item, and through its handler
        ' resets CustRegType to 0.
        CmbModel.SelectedIndex = 0
    End Sub

    Private Sub RMonth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RMonth.CheckedChanged
        ' The price shown comes from the button's Tag. LTotal_TextChanged then turns it into
        ' TotalPrice.
        LTotal.Text = RMonth.Tag
        RegType = 0
    End Sub

    Private Sub RHalf_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RHalf.CheckedChanged
        LTotal.Text = RHalf.Tag
        RegType = 1
    End Sub

    Private Sub RYear_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RYear.CheckedChanged
        LTotal.Text = RYear.Tag
        RegType = 2
    End Sub

    Private Sub RLong_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RLong.CheckedChanged
        LTotal.Text = RLong.Tag
        RegType = 3
    End Sub

    Private Sub TUser_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TUser.TextChanged
        ' Registering needs both fields to be non-blank after trimming; recovery needs only the
        ' user name.
        BNewReg.Enabled = TUser.Text.Trim <> "" And TPassword.Text.Trim <> ""
        BRecover.Enabled = TUser.Text.Trim <> ""
    End Sub

    Private Sub TPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TPassword.TextChanged
        BNewReg.Enabled = TUser.Text.Trim <> "" And TPassword.Text.Trim <> ""
    End Sub

    Private Sub TUser_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TUser.Validating
        ' Trimming when the field loses focus keeps stray spaces out of the values saved to the
        ' registry.
        TUser.Text = TUser.Text.Trim
    End Sub

    Private Sub TPassword_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TPassword.Validating
        TPassword.Text = TPassword.Text.Trim
    End Sub

    Private Sub BNewReg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BNewReg.Click
        ' In silent mode the confirmation box is skipped, and so are the boxes of the failure
        ' exits below.
        If Not UnloadMe Then
            Dim Msr As MsgBoxResult = MsgBox("确定已经选择好注册的类别或功能？一旦注册将不可自行更改！", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "消息")
            If Msr = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If
        If HasBeenCrk Then
            If Not UnloadMe Then MsgBox("程序异常，请向作者重新索取升级包！", MsgBoxStyle.Critical, "消息")
            Beep()
            Exit Sub
        End If
        ' In module mode each ticked module becomes "all|" followed by one "1|" or "0|" per list
        ' item, and each "1" adds one to CustomRegSum. For example, items checked, unchecked,
        ' checked give "all|1|0|1|" and add 2. A ticked module with no items gives "all|@".
        If RModel.Checked Then
            If FunctionList.Length < 2 Then
                If Not UnloadMe Then MsgBox("您尚未选择要注册的功能模块！", MsgBoxStyle.Critical, "消息")
                Exit Sub
            End If
            Dim x As Long
            Dim XX As Long
            Dim XXX As Long
            Dim XXXX As Long
            Dim XXXXX As Long
            Dim TempStr As String
            If ChWord.Checked Then
                For x = 0 To ChListWord.Items.Count - 1
                    If ChListWord.GetItemCheckState(x) = CheckState.Checked Then
                        ' TempStr starts as Nothing. VB string concatenation and comparison treat
                        ' Nothing as "", so the first append and the empty test work as they would
                        ' with an empty string.
                        TempStr &= "1|"
                        ' CustomRegSum is not reset in this branch, so the counts are added to
                        ' whatever it already holds.
                        CustomRegSum = CustomRegSum + 1
                    Else
                        TempStr &= "0|"
                    End If
                Next
                If TempStr = "" Then
                    TempStr = "all|@"
                Else
                    TempStr = "all|" & TempStr
                End If
                ListWord = TempStr
                TempStr = ""
            End If
            If ChPPT.Checked Then
                For XX = 0 To ChListPPT.Items.Count - 1
                    If ChListPPT.GetItemCheckState(XX) = CheckState.Checked Then
                        TempStr &= "1|"
                        CustomRegSum += 1
                    Else
                        TempStr &= "0|"
                    End If
                Next
                If TempStr = "" Then
                    TempStr = "all|@"
                Else
                    TempStr = "all|" & TempStr
                End If
                ListPPT = TempStr
                TempStr = ""
            End If
            If ChPdf.Checked Then
                For XXX = 0 To ChListPdf.Items.Count - 1
                    If ChListPdf.GetItemCheckState(XXX) = CheckState.Checked Then
                        TempStr &= "1|"
                        CustomRegSum = CustomRegSum + 1
                    Else
                        TempStr &= "0|"
                    End If
                Next
                If TempStr = "" Then
                    TempStr = "all|@"
                Else
                    TempStr = "all|" & TempStr
                End If
                ListPdf = TempStr
                TempStr = ""
            End If
            If ChTxt.Checked Then
                For XXXX = 0 To ChListTxt.Items.Count - 1
                    If ChListTxt.GetItemCheckState(XXXX) = CheckState.Checked Then
                        TempStr &= "1|"
                        CustomRegSum = CustomRegSum + 1
                    Else
                        TempStr &= "0|"
                    End If
                Next
                If TempStr = "" Then
                    TempStr = "all|@"
                Else
                    TempStr = "all|" & TempStr
                End If
                ListTxt = TempStr
                TempStr = ""
            End If
            If ChExcel.Checked Then
                For XXXXX = 0 To ChListTxt.Items.Count - 1
                    If ChListExcel.GetItemCheckState(XXXXX) = CheckState.Checked Then
                        TempStr &= "1|"
                        CustomRegSum = CustomRegSum + 1
                    Else
                        TempStr &= "0|"
                    End If
                Next
                If TempStr = "" Then
                    TempStr = "all|@"
                Else
                    TempStr = "all|" & TempStr
                End If
                ListExcel = TempStr
                TempStr = ""
            End If
        Else
            ' Any plan other than module mode marks every module "all|#" and clears the module
            ' count.
            ListWord = "all|#"
            ListPPT = "all|#"
            ListPdf = "all|#"
            ListTxt = "all|#"
            ListExcel = "all|#"
            CustomRegSum = 0
        End If

        ' The stored document is copied to the temp folder, changed there and copied back, so the
        ' StrDir copy is replaced only after the temp copy is saved.
        Dim RegFile As String = SysTempPath & "\" & ChOffline.Tag & GrpRegType.Tag
        Dim HasSave As Boolean
        If ChOffline.Checked Or True Then
            ' Under On Error Resume Next a failing copy, load, save or delete is passed over and
            ' execution continues, so HasSave is still set to True.
            On Error Resume Next
            FileCopy(StrDir & "\" & ChOffline.Tag & LPrice.Tag, RegFile)
            Dim HasRing As New Aspose.Words.Document(RegFile)
            ' The stored text is nine lines in this order: user, password, RegType, price text,
            ' then the Word, PPT, Pdf, Txt and Excel lists.
            HasRegStr = TUser.Text & vbCrLf & TPassword.Text & vbCrLf & RegType & vbCrLf & LTotal.Text & vbCrLf & ListWord & vbCrLf & ListPPT & vbCrLf & ListPdf & vbCrLf & ListTxt & vbCrLf & ListExcel
            RegDTType = RegType
            HasRing.BuiltInDocumentProperties.Comments = HasRegStr
            ' The combo index and the module count go into separate properties, Keywords and
            ' Company, apart from the Comments text.
            HasRing.BuiltInDocumentProperties.Keywords = CustRegType
            HasRing.BuiltInDocumentProperties.Company = CustomRegSum
            On Error Resume Next
            HasRing.Save(RegFile)
            HasRing = Nothing
            On Error Resume Next
            Kill(StrDir & "\" & ChOffline.Tag & LPrice.Tag)
            On Error Resume Next
            System.IO.File.Copy(RegFile, StrDir & "\" & ChOffline.Tag & LPrice.Tag)
            On Error Resume Next
            Kill(RegFile)
            HasSave = True
        End If
        If HasSave Then
            If Not ChangeReg Then
                MsgBox("用户名注册成功！" & vbCrLf & "请及时激活账户，否则3天内不激活将会被自动清理掉！", MsgBoxStyle.Information, "消息")
            Else
                MsgBox("注册信息已成功更新！", MsgBoxStyle.Information, "消息")
                UnloadMe = True
            End If
            ChangeReg = False
            ' TPSum is written twice here. The later write of LTotal.Text is the value that stays,
            ' and LTotal_TextChanged normally keeps the two values equal.
            SaveSetting("DCDocBatDo", "Default", "TPSum", TotalPrice)
            ' This updates the main form: the registration link is disabled and login is enabled.
            Form1.LReg.Enabled = False
            SaveSetting("DCDocBatDo", "Default", "User", TUser.Text)
            SaveSetting("DCDocBatDo", "Default", "Password", TPassword.Text)
            SaveSetting("DCDocBatDo", "Default", "TPSum", LTotal.Text)
            TUser.Enabled = False
            TPassword.Enabled = False
            BNewReg.Enabled = False
            Form1.BLogin.Enabled = True
            ChNewReg.Enabled = False
            GrpRegType.Enabled = False
            HasOk = True
            ' In silent mode the success box stays readable for three seconds before the form
            ' closes itself.
            If UnloadMe Then
                System.Threading.Thread.Sleep(3000)
                Me.Close()
                Me.Dispose()
            End If
        End If
    End Sub

    Private Sub ChNewReg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChNewReg.CheckedChanged
        ' The Tag test lets code-driven changes skip the prompt. Cancelling unticks the box, which
        ' runs this handler again but shows no prompt because Checked is then False.
        If ChNewReg.Tag = "" And ChNewReg.Checked And Not ChangeReg Then
            Dim Msr As MsgBoxResult = MsgBox("如果您之前已经注册过用户名，现在想用原用户名进行注册，" & vbCrLf & _
                   "但需要修改注册的功能或类别时，请启用之！", MsgBoxStyle.Information Or MsgBoxStyle.OkCancel, "消息")
            If Msr = MsgBoxResult.Cancel Then
                ChNewReg.Checked = False
                Exit Sub
            End If
        End If
    End Sub

    Private Sub LTotal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LTotal.TextChanged
        ' Every change to the price label, whether from Tag text or from TotalPrice, is copied
        ' back into TotalPrice.
        TotalPrice = LTotal.Text
    End Sub

    Private Sub ChOffline_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChOffline.CheckedChanged
        ' Label5.Tag serves as a flag, so the offline notice appears only the first time the box
        ' is ticked.
        If ChOffline.Checked And Label5.Tag = "" Then
            Label5.Tag = "1"
            MsgBox("本机属于长期不联网使用前提下方能启用脱机使用注册模式！", MsgBoxStyle.Information, "消息")
        End If
        If ChOffline.Checked And Not OffLine Then
            ChOffline.Checked = False
            Beep()
        End If
        ' Offline registration and re-registering under an existing name exclude each other.
        If ChOffline.Checked Then
            ChNewReg.Checked = False
            ChNewReg.Enabled = False
        Else
            ChNewReg.Enabled = True
        End If
    End Sub

    Private Sub CmbModel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbModel.SelectedIndexChanged
        ' CustRegType holds this index. FReg_Load uses it to pick the price multiplier, and
        ' BNewReg_Click stores it in Keywords.
        CustRegType = CmbModel.SelectedIndex
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub Label6_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label6.MouseUp
        ' Releasing the middle mouse button over Label6 enables the year and long-term plans and
        ' relabels the long-term option.
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            RYear.Enabled = True
            RLong.Enabled = True
            RLong.Text = "本机永久版(￥998，前200名半价优惠)"
        End If
    End Sub
End Class
