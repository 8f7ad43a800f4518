' Handles the login form's sign-in, card top-up, account-type change and password recovery against
' the registration record in HasRegStr and settings kept with GetSetting/SaveSetting. Sign-in
' checks the typed user name and password against that record, then counts days since the stored
' start date against 30, 183 or 366 days for the account type and fills RegWordList with the word
' permissions. A failed or expired sign-in sets NeedCharge, which unlocks the card-number box and
' the charge and change buttons. A top-up runs an external program with the card number and counts
' it as paid only if that program leaves a marker file behind. After more than five failed top-ups
' the charge path is locked for 36000 seconds, and the lock start is stored so reopening the form
' resumes the countdown.
Imports System.IO
Imports Aspose.Words

Public Class FLogin

    ''' <summary>
    ''' Failed top-ups in this form session only; reopening the form starts it again at zero.
    ''' </summary>
    Dim Iligaltry As Integer = 0
    ''' <summary>
    ''' HasBan blocks the charge button while the lockout countdown runs; NeedCharge, set by
    ''' sign-in, decides which buttons come back when sign-in does not succeed.
    ''' </summary>
    Dim HasBan, HasExpired, NeedCharge As Boolean

    Private Sub TUser_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TUser.TextChanged
        BNewReg.Enabled = (TUser.Text.Trim <> "") And (TPassword.Text.Trim <> "")
        BRecover.Enabled = (TUser.Text.Trim <> "") And (BRecover.Tag <= "")
        ' Charging needs a card number of at least 12 trimmed characters, both credentials, no
        ' active ban and an enabled card box.
        BCharge.Enabled = ((TCardNo.Text.Trim.Length >= 12) And (TUser.Text.Trim <> "") And (TPassword.Text.Trim <> "")) And Not HasBan And True = TCardNo.Enabled
        BCharge.Enabled = ((TCardNo.Text.Trim.Length >= 12) And (TUser.Text.Trim <> "") And (TPassword.Text.Trim <> "")) And Not HasBan And True = TCardNo.Enabled

    End Sub

    ''' <summary>
    ''' Only the sign-in button is updated here; the charge button is re-evaluated only when the
    ''' user name or card number changes.
    ''' </summary>
    Private Sub TPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TPassword.TextChanged
        BNewReg.Enabled = (TUser.Text.Trim <> "") And (TPassword.Text.Trim <> "")
    End Sub

    Private Sub TUser_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TUser.Validating
        TUser.Text = TUser.Text.Trim
    End Sub

    Private Sub TPassword_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TPassword.Validating
        TPassword.Text = TPassword.Text.Trim
    End Sub

    ''' <summary>
    ''' Fills the credentials from saved settings or, when those are blank, from the first two parts
    ''' of the registration record, then restores any lockout still running.
    ''' </summary>
    Private Sub FLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TUser.Text = GetSetting("LansaTra", "Default", "User", "")
        TPassword.Text = GetSetting("LansaTra", "Default", "Password", "")
        ' The charge button shows a minimum amount, taken from settings and raised to at least
        ' TotalPrice.
        Dim TSum As Long = GetSetting("LansaTra", "Default", "TPSum", TotalPrice)
        If (TUser.Text.Trim = "" Or TPassword.Text.Trim = "") And HasRegStr <> "" Then
            Dim CollectInfo() As String = Split(HasRegStr, vbCrLf)
            TUser.Text = CollectInfo(0)
            TPassword.Text = CollectInfo(1)
            SaveSetting("LansaTra", "Default", "User", TUser.Text)
            SaveSetting("LansaTra", "Default", "Password", TPassword.Text)
        End If
        If TSum < TotalPrice Then TSum = TotalPrice
        BCharge.Text = "充 值【额度>=￥" & TSum & "】(&C)"
        Dim TryTime As Object = GetSetting("LansaTra", "Default", "IligalTry", "")
        Dim ItTag As Boolean
        ' A stored lockout start is turned into seconds elapsed up to CurDate; with no stored
        ' value ItTag stays False and no ban applies.
        If TryTime <> "" Then TryTime = CDate(TryTime) : TryTime = DateDiff(DateInterval.Second, CDate(TryTime), CurDate) : ItTag = True

        ' The stored value is cleared when there is no lockout or when 36000 seconds (10 hours)
        ' have already passed.
        If Not ItTag Then
            SaveSetting("LansaTra", "Default", "IligalTry", "") : Exit Sub
        ElseIf TryTime >= 36000 Then
            SaveSetting("LansaTra", "Default", "IligalTry", "") : Exit Sub
        End If
        ' Remaining seconds go into Timer1.Tag for the countdown and are shown as a time of day; a
        ' lock that started 10800 seconds ago leaves 25200, shown as 07:00:00.
        Timer1.Tag = 36000 - TryTime : TryTime = Val(Timer1.Tag) : TryTime = DateAdd(DateInterval.Second, TryTime, CDate("00:00:00"))
        LState.Text = "您曾尝试非法充值的次数太多，请端正光明行事，您还需在小黑屋继续面壁还剩余" & TryTime & "，如需要解封，请QQ技术支持有偿解封！！！"
        BCharge.Enabled = False : Timer1.Enabled = True : HasBan = True

    End Sub

    ''' <summary>
    ''' Chooses one outcome, then jumps to Reg, which either closes the form on success or opens the
    ''' charge controls when NeedCharge is set.
    ''' </summary>
    Private Sub BNewReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BNewReg.Click
        Dim MDAte As Date
        Dim DMax As Integer = 0
        On Error Resume Next
        ' MDTPpr holds the start date that the day counts below are measured from.
        MDAte = MDTPpr
        ' The checks run in order: an already-set HasBeenCrk, a record with no start date (needs a
        ' charge), no registration on this machine (opens FReg), and an account type changed
        ' through BChange.
        If HasBeenCrk Then
            LState.Text = "状态：程序异常，请向作者重新索取升级包！" : Beep() : Exit Sub
        ElseIf MDTPpr = "" And HasRegStr <> "" Then
            LState.Text = "状态：账户尚未激活，请先充值激活！" : NeedCharge = True : GoTo Reg
        ElseIf Not HasRegHere Then
            LState.Text = "状态：尚未注册用户，登录失败！" & vbCrLf & "请关闭本窗体，返回主界面，双击升级会员标签先注册！"
            MsgBox("尚未注册用户，登录失败！" & vbCrLf & "请关闭本窗体，返回主界面，双击升级会员标签先注册！", 16, "消息")
            Form1.LReg.Enabled = True : Me.Visible = False : FReg.ShowDialog() : If HasRegHere Then Form1.LReg.Enabled = True Else GoTo Reg
        ElseIf BNewReg.Tag = "c" Then
            LState.Text = "状态：已更换注册类型，请先充值激活！" : NeedCharge = True : GoTo Reg
        End If
        ' The record is split into lines: user name, password, account type code in the third part
        ' and word permissions in the fifth.
        Dim CollectInfo() As String = HasRegStr.Split(vbCrLf), UserIsMine As Integer = CollectInfo(2)
        If (TUser.Text.Trim <> CollectInfo(0).Trim) Or (TPassword.Text.Trim <> CollectInfo(1).Trim) Then '用户名密码认证
            LState.Text = "用户名或者密码错误，登录失败！" : Exit Sub
        Else
            ' Before the type check, all words are allowed for any type except 4, which starts
            ' with none.
            For i As Integer = 0 To Form1.ChListWord.Items.Count - 1
                If UserIsMine <> 4 Then RegWordList(i) = True Else RegWordList(i) = False
            Next
        End If
        ' Types 0, 1 and 2 are 30, 183 and 366 day passes and type 3 has no limit; a month pass
        ' started 12 days ago gives DMax 12 and shows 18 days left.
        Select Case UserIsMine
            Case 0
                DMax = DateDiff(DateInterval.Day, MDAte, Date.Now)
                If DMax > 30 Then
                    LState.Text = "登录失败，月卡账户权限过期，请及时充值！" : NeedCharge = True : GoTo Reg
                Else
                    DMax = 30 - DMax
                    LState.Text = "登录成功，还剩" & DMax & "天！" : VLD = True : VIPVld = True
                End If
            Case 1
                DMax = DateDiff(DateInterval.Day, MDAte, Date.Now)
                If DMax > 183 Then
                    LState.Text = "登录失败，半年卡账户权限过期，请及时充值！" : NeedCharge = True : GoTo Reg
                Else
                    DMax = 183 - DMax
                    LState.Text = "登录成功，还剩" & DMax & "天！" : VLD = True : VIPVld = True
                End If
            Case 2
                DMax = DateDiff(DateInterval.Day, MDAte, Date.Now)
                If DMax > 366 Then
                    LState.Text = "登录失败，年卡账户权限过期，请及时充值！" : NeedCharge = True : GoTo Reg
                Else
                    DMax = 366 - DMax
                    LState.Text = "登录成功，还剩" & DMax & "天！" : VLD = True : VIPVld = True
                End If
            Case 3
                VLD = True : VIPVld = True
            ' Type 4 takes its period from CustRegType; on expiry it does not jump but falls
            ' through with VLD False, so the permission step is skipped.
            Case 4
                Select Case CustRegType
                    Case 0
                        DMax = DateDiff(DateInterval.Day, MDAte, Date.Now)
                        If DMax > 30 Then
                            LState.Text = "登录失败，月卡账户权限过期，请及时充值！" : NeedCharge = True
                        Else
                            DMax = 30 - DMax
                            LState.Text = "登录成功，还剩" & DMax & "天！" : VLD = True : VIPVld = True
                        End If
                    Case 1
                        DMax = DateDiff(DateInterval.Day, MDAte, Date.Now)
                        If DMax > 183 Then
                            LState.Text = "登录失败，半年卡账户权限过期，请及时充值！" : NeedCharge = True
                        Else
                            DMax = 183 - DMax
                            LState.Text = "登录成功，还剩" & DMax & "天！" : VLD = True : VIPVld = True
                        End If
                    Case 2
                        DMax = DateDiff(DateInterval.Day, MDAte, Date.Now)
                        If DMax > 366 Then
                            LState.Text = "登录失败，年卡账户权限过期，请及时充值！" : NeedCharge = True
                        Else
                            DMax = 366 - DMax
                            LState.Text = "登录成功，还剩" & DMax & "天！" : VLD = True : VIPVld = True
                        End If
                    Case 3
                        VLD = True : VIPVld = True
                End Select
        End Select
        Dim Temp = CollectInfo(4).Split("|")
        If VLD Then
            ' "all|#" allows every word and "all|@" allows none.
            If CollectInfo(4) = "all|#" Or CollectInfo(4) = "all|@" Then
                For i As Integer = 0 To Form1.ChListWord.Items.Count - 1
                    If CollectInfo(4) = "all|#" Then
                        RegWordList(i) = True
                    Else
                        RegWordList(i) = False
                    End If
                Next
            Else
                ' Otherwise each pipe-separated part is converted with CBool into the flag for the
                ' list item at the same position.
                For i As Integer = 0 To Form1.ChListWord.Items.Count - 1
                    RegWordList(i) = CBool(Temp(i))
                Next
            End If
        End If
' Reached by falling through or by the GoTo jumps above; VLD alone decides the branch.
Reg:    If VLD Then '登录验证成功
            BNewReg.Enabled = False : TUser.Enabled = False : TPassword.Enabled = False
            BRecover.Enabled = False : BCharge.Enabled = False : BChange.Enabled = False
            ' DoEvents repaints the result message before the 4-second sleep freezes the form, so
            ' the user can read it before the form closes.
            Application.DoEvents()
            System.Threading.Thread.Sleep(4000)
            Me.Close()
            Me.Dispose()
            Form1.BLogin.Enabled = False
            Exit Sub
        Else
            ' On failure the card box, charge and change buttons follow NeedCharge and sign-in is
            ' offered only when no charge is needed.
            TCardNo.Enabled = NeedCharge : BCharge.Enabled = NeedCharge : BNewReg.Enabled = Not NeedCharge
            ' Tag "1" keeps recovery disabled; TUser_TextChanged and BRecover_Click both check
            ' this tag.
            If NeedCharge Then BRecover.Enabled = False : BRecover.Tag = "1"
            BChange.Enabled = NeedCharge
        End If
    End Sub

    ''' <summary>
    ''' Runs only after the registration file check and both credentials match; the card counts as
    ''' valid only if the external program creates the marker file named by TCardNo.Tag.
    ''' </summary>
    Private Sub BCharge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BCharge.Click
        Dim days As Long = 9999999999999, Learday As Date, SecCount As Integer, DstDoc As Document = Nothing
        Dim CollectInfo() As String = HasRegStr.Split(vbCrLf)
        If HasBeenCrk Or Dir(StrDir & "\" & TUser.Tag & TPassword.Tag) = "" Then
            LState.Text = "状态：程序异常，请向作者重新索取升级包！" : Beep() : Exit Sub
        ElseIf CollectInfo(0).Trim <> TUser.Text.Trim Then
            LState.Text = "状态：用户名错误，充值失败！" : Beep() : Exit Sub
        ElseIf CollectInfo(1).Trim <> TPassword.Text.Trim Then
            LState.Text = "状态：密码错误，充值失败！" : Beep() : Exit Sub
        End If
        On Error Resume Next
        ' An old marker is deleted first so that a leftover file cannot make this attempt look
        ' paid.
        Kill(ChrgPath & "\" & TCardNo.Tag) '杀死文件
        SaveSetting("LansaTra", "Default", "serials", TCardNo.Text)
        On Error Resume Next
        ' The program is copied from StrDir into ChrgPath under the name TUser.Tag & BCharge.Tag
        ' and started there.
        FileCopy(StrDir & "\" & TUser.Tag & TPassword.Tag, ChrgPath & "\" & TUser.Tag & BCharge.Tag) '拷贝目标文件到权限操作目录
        ' ShellExecute passes the card number as the argument, uses ChrgPath as working folder and
        ' a show flag of 0, which hides the window.
        Dim shellrtpar = ShellExecute(0, "open", TUser.Tag & BCharge.Tag, TCardNo.Text, ChrgPath, 0) '执行充值程序
        SecCount = shellrtpar
        ' The result is read after a fixed 2-second wait; a program that finishes later is judged
        ' a failure.
        System.Threading.Thread.Sleep(2000) '主程序等待2秒钟
        If Dir(ChrgPath & "\" & TCardNo.Tag) <> "" Then '如果卡使用过了
            ' The number of days shown follows RegDTType, and for type 4 CustRegType, using the
            ' same 30, 183 and 366 periods as sign-in.
            If RegDTType = 0 Then
                days = 30
            ElseIf RegDTType = 1 Then
                days = 183
            ElseIf RegDTType = 2 Then
                days = 366
            ElseIf RegDTType = 4 Then
                Select Case CustRegType
                    Case 0
                        days = 30
                    Case 1
                        days = 183
                    Case 2
                        days = 366
                End Select
            End If
            ' The document is edited on a temporary copy and then copied back over the original in
            ' StrDir.
            Dim RewFile As String = SysTempPath & "\" & ChOffline.Tag & GrpRegType.Tag
            On Error Resume Next '备份一个保密文件
            Kill(RewFile) '杀掉存在的目标文件
            On Error Resume Next '拷贝一个新文件
            FileCopy(StrDir & "\" & ChOffline.Tag & LPrice.Tag, RewFile)
            DstDoc = New Document(RewFile)
            ' Today's date, written as year-month-day with two-digit month and day, is stored in
            ' the Word document's Title property.
            DstDoc.BuiltInDocumentProperties.Title = Now.Year & "-" & Format(Now.Month, "00") & "-" & Format(Now.Day, "00")
            On Error Resume Next
            DstDoc.Save(RewFile) '保存会员性质
            DstDoc = Nothing
            On Error Resume Next '杀掉存在的目标文件
            Kill(StrDir & "\" & ChOffline.Tag & LPrice.Tag)
            On Error Resume Next '拷贝一个新文件
            File.Copy(RewFile, StrDir & "\" & ChOffline.Tag & LPrice.Tag)
            LState.Text = "充值成功！还剩" & days & "天！"
            BChange.Enabled = False : TCardNo.Enabled = False : TCardNo.Text = ""
            On Error Resume Next
            Kill(RewFile)
            VLD = True : VIPVld = True : Form1.BLogin.Enabled = False : Form1.BLogin.Text = "已登录"
            BNewReg.Enabled = False : TUser.Enabled = False : TPassword.Enabled = False
            BRecover.Enabled = False : BCharge.Enabled = False : BNewReg.Tag = ""
            ' Waits 5 seconds while DoEvents keeps the form responsive, then closes it.
            Learday = Now
            Do
                Dim xDSP As Integer = DateDiff(DateInterval.Second, Learday, Now)
                Application.DoEvents()
                If xDSP >= 5 Then Exit Do
            Loop
            Me.Close()
            Me.Dispose()
        Else
            ' More than five failures start the ban: the sixth failure stores the current time,
            ' which FLogin_Load reads back as the lockout start.
            Iligaltry += 1
            If Iligaltry > 5 Then
                SaveSetting("LansaTra", "Default", "IligalTry", Now.Year & "-" & Format(Now.Month, "00") & "-" & Format(Now.Day, "00") & " " & Format(Now.Hour, "00") & ":" & Format(Now.Minute, "00") & ":" & Format(Now.Second, "00"))
                LState.Text = "您尝试非法充值的次数太多，请端正光明行事，请您到小黑屋面壁10小时，如需要解封，请QQ技术支持！"
                BCharge.Enabled = False : TCardNo.Enabled = False : HasBan = True : Timer1.Enabled = True : Timer1.Tag = 36000
            Else
                ' The count left is 5 minus the failures so far, so the first failure shows 4.
                LState.Text = "状态：充值失败(非法充值密码)！尝试次数剩余" & 5 - Iligaltry
            End If
        End If
        On Error Resume Next
        ' The marker is deleted again on both paths, so a card cannot be reused from a leftover
        ' file.
        Kill(ChrgPath & "\" & TCardNo.Tag) '杀掉关联文件
    End Sub

    Private Sub BRecover_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BRecover.Click
        ' Works only once while the tag is empty; after success the tag is "1" and further clicks
        ' just beep.
        If BRecover.Tag = "" Then
            TUser.Text = GetSetting("LansaTra", "Default", "User", "")
            TPassword.Text = GetSetting("LansaTra", "Default", "Password", "")
            ' If saved settings hold both values, the saved password is shown without checking the
            ' registration record.
            If TUser.Text <> "" And TPassword.Text <> "" Then
                LState.Text = "状态：找回的密码是：" & TPassword.Text : BRecover.Enabled = False : BRecover.Tag = "1" : Exit Sub
            ElseIf TUser.Text.Trim = "" Then
                MsgBox("请先填写您的账户名！", 16, "消息") : Exit Sub
            ElseIf HasRegStr = "" Then
                MsgBox("密码找回失败，您尚未注册账户！", 16, "消息") : Exit Sub
            End If
            ' Otherwise the typed user name must equal the first part of the record, and the
            ' second part is shown and saved as the password.
            Dim CollectInfo() As String = Split(HasRegStr, vbCrLf)
            If CollectInfo(0) <> TUser.Text Then
                MsgBox("密码找回失败，您指定的该用户不存在！", 16, "消息") : Exit Sub
            Else
                LState.Text = "状态：找回的密码是：" & CollectInfo(1) '找回密码
                TPassword.Text = CollectInfo(1) : SaveSetting("LansaTra", "Default", "Password", CollectInfo(1)) : BRecover.Enabled = False : BRecover.Tag = "1" : Exit Sub
            End If
        Else
            Beep() : Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Timer1.Tag holds the seconds of lockout left; each tick takes one off and redraws the
    ''' countdown.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Tag = Val(Timer1.Tag) - 1
        Dim Tmp As Object = Val(Timer1.Tag)
        If Tmp > 0 Then
            Tmp = DateAdd(DateInterval.Second, Tmp, CDate("00:00:00"))
            LState.Text = "您曾尝试非法充值的次数太多，请端正光明行事，您还需在小黑屋继续面壁还剩余" & Tmp & "，如需要解封，请QQ技术支持有偿解封！！！"
        Else
            SaveSetting("LansaTra", "Default", "IligalTry", "")
            LState.Text = "状态：未登录！"
            Timer1.Enabled = False : HasBan = False : TCardNo.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the charge button using the same rule as TUser_TextChanged, apart from the card
    ''' box check.
    ''' </summary>
    Private Sub TCardNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TCardNo.TextChanged
        BCharge.Enabled = ((TCardNo.Text.Trim.Length >= 12) And (TUser.Text.Trim <> "") And (TPassword.Text.Trim <> "")) And Not HasBan
    End Sub

    ''' <summary>
    ''' Lets a signed-up user pick a new account type in FReg; the change is applied only when
    ''' ChangeReg comes back False.
    ''' </summary>
    Private Sub BChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BChange.Click
        Me.Visible = False : ChangeReg = True : FReg.ShowDialog() : Me.Visible = True
        If ChangeReg = False Then
            Dim RewFile As String = SysTempPath & "\" & ChOffline.Tag & GrpRegType.Tag
            On Error Resume Next '先杀死文件
            Kill(RewFile)
            On Error Resume Next '拷贝模板文件到临时目录
            FileCopy(StrDir & "\" & ChOffline.Tag & LPrice.Tag, RewFile)
            Dim DstDoc As New Document(RewFile) '可读写文档
            '重构文档
            DstDoc.BuiltInDocumentProperties.Title = ""
            On Error Resume Next
            DstDoc.Save(RewFile)
            DstDoc = Nothing '将文档类置空
            On Error Resume Next
            Kill(StrDir & "\" & ChOffline.Tag & LPrice.Tag)
            On Error Resume Next '拷贝文件回程序目录
            File.Copy(RewFile, StrDir & "\" & ChOffline.Tag & LPrice.Tag)
            ' Tag "c" makes the next sign-in attempt ask for a charge and the user name is locked
            ' to the current account.
            BChange.Enabled = False : NeedCharge = True : BCharge.Enabled = True : BNewReg.Enabled = False : BNewReg.Tag = "c"
            BChange.Enabled = False : TUser.Enabled = False : TCardNo.Enabled = True
        End If
        ChangeReg = False '不管操作失败成功，它都将立即归0
    End Sub

    ''' <summary>
    ''' Shows CurDate moved forward by the number of ticks stored in Timer2.Tag, with LNow.Tag as
    ''' prefix.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim ShowTime As Date = DateAdd(DateInterval.Second, Val(Timer2.Tag), CurDate)
        LNow.Text = LNow.Tag & ShowTime.ToString
        Timer2.Tag = Val(Timer2.Tag) + 1
    End Sub
End Class
