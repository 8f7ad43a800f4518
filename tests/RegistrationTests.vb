Imports Aspose.Words

''' <summary>
''' FReg and FLogin: register, log in, recharge, recover the password, change the type, and the trial's
''' item rule. Each test works on the registration store beside the program (StrDir) and the settings
''' the forms write; the original store, settings and the module's registration state come back
''' afterwards. No activation date or paid state is written: VLD stays False throughout.
''' </summary>
Public Class RegistrationTests
    Implements IDisposable

    Private ReadOnly Store As String, StoreBytes As Byte()
    Private ReadOnly Keys As String() = {"DCDocBatDo|User", "DCDocBatDo|Password", "DCDocBatDo|TPSum", "LansaTra|User", "LansaTra|Password", "LansaTra|TPSum", "LansaTra|IligalTry", "LansaTra|serials"}
    Private ReadOnly Saved As New Dictionary(Of String, String)
    Private ReadOnly State As Object()

    Public Sub New()
        LoadedForm()
        Store = Path.Combine(通用声明.StrDir, "ProgramInfos.dll")
        StoreBytes = File.ReadAllBytes(Store)
        For Each K In Keys
            Saved(K) = GetSetting(K.Split("|")(0), "Default", K.Split("|")(1), "")
            If Saved(K) <> "" Then DeleteSetting(K.Split("|")(0), "Default", K.Split("|")(1))
        Next
        State = {HasRegStr, HasRegHere, MDTPpr, RegDTType, CustRegType, CustomRegSum, TotalPrice}
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.WriteAllBytes(Store, StoreBytes)
        For Each K In Keys
            If Saved(K) <> "" Then
                SaveSetting(K.Split("|")(0), "Default", K.Split("|")(1), Saved(K))
            ElseIf GetSetting(K.Split("|")(0), "Default", K.Split("|")(1), "") <> "" Then
                DeleteSetting(K.Split("|")(0), "Default", K.Split("|")(1))
            End If
        Next
        HasRegStr = State(0) : HasRegHere = State(1) : MDTPpr = State(2) : RegDTType = State(3)
        CustRegType = State(4) : CustomRegSum = State(5) : TotalPrice = State(6) : ChangeReg = False
    End Sub

    Private Function StoreProps() As Properties.BuiltInDocumentProperties
        Return New Document(Store).BuiltInDocumentProperties
    End Function

    ''' <summary>FReg as the user fills it in, then its Register button; the message boxes answered OK.</summary>
    Private Function Register(ByVal Fill As Action(Of FReg), ByVal Shown As List(Of String)) As FReg
        Dim R As New FReg()
        CallPrivate(R, "FReg_Load", R, EventArgs.Empty)
        R.TUser.Text = "tester"
        R.TPassword.Text = "pw1"
        Fill(R)
        Dim T = AnswerMsgBoxes(DialogResult.OK, Shown)
        CallPrivate(R, "BNewReg_Click", R, EventArgs.Empty)
        T.Dispose()
        Return R
    End Function

    ''' <summary>FLogin as it opens, after the given user and password are typed in.</summary>
    Private Function Login(ByVal User As String, ByVal Pwd As String) As FLogin
        Dim L As New FLogin()
        CallPrivate(L, "FLogin_Load", L, EventArgs.Empty)
        L.TUser.Text = User
        L.TPassword.Text = Pwd
        CallPrivate(L, "BNewReg_Click", L, EventArgs.Empty)
        Return L
    End Function

    <Fact>
    Public Sub RegistrationIsStoredAndReadBackAtTheNextStart()
        Dim Shown As New List(Of String)
        Register(Sub(R) R.RHalf.Checked = True, Shown)
        Assert.StartsWith("用户名注册成功！", Shown.Last)
        Dim P = StoreProps()
        Assert.Equal(String.Join(vbCrLf, {"tester", "pw1", "1", "98", "all|#", "all|#", "all|#", "all|#", "all|#"}), P.Comments)
        Assert.Equal("", P.Title)
        Assert.Equal("tester", GetSetting("DCDocBatDo", "Default", "User", ""))

        ' The next start.
        File.Delete(Path.Combine(通用声明.StrDir, "RebootList.txt"))
        File.Delete(Path.Combine(通用声明.StrDir, "Params.ini"))
        Dim F As New Form1()
        Dim T = AnswerMsgBoxes(DialogResult.OK)
        CallPrivate(F, "Form1_Load", F, EventArgs.Empty)
        T.Dispose()
        Assert.True(HasRegHere)
        ' Where the Favorites folder is empty (here) the store's temporary copy goes to an existing folder.
        Assert.True(Directory.Exists(SysTempPath))
        Assert.Equal({1, 98}, {RegDTType, CInt(TotalPrice)})
        Assert.Equal("", MDTPpr)
        ' The branch that enables BLogin for a registered user.
        Assert.Equal("已升级为会员", F.LReg.Text)
        Assert.False(F.LReg.Enabled)
        Assert.False(VLD)
        F.Dispose()
    End Sub

    <Fact>
    Public Sub CustomModelStoresTheChosenItemsAndRefusesOtherModules()
        CustomRegSum = 0
        Dim Shown As New List(Of String)
        Dim Reg = Register(Sub(R)
                               R.RModel.Checked = True
                               R.ChPPT.Checked = True
                               R.ChExcel.Checked = True
                               R.CmbModel.SelectedIndex = 2
                               R.ChListWord.SetItemChecked(16, True)
                               R.ChListWord.SetItemChecked(17, True)
                           End Sub, Shown)
        Assert.False(Reg.ChPPT.Checked)
        Assert.False(Reg.ChExcel.Checked)
        Dim P = StoreProps()
        Dim Items = Enumerable.Range(0, 29).Select(Function(I) If(I = 16 Or I = 17, "1|", "0|"))
        Assert.Equal(String.Join(vbCrLf, {"tester", "pw1", "4", "0", "all|" & String.Concat(Items), "all", "all", "all", "all"}), P.Comments)
        Assert.Equal({"2", "2"}, {P.Keywords, P.Company})
    End Sub

    <Fact>
    Public Sub LoginIsRefusedWithoutAnActivationAndTheChargeCannotRun()
        Register(Sub(R) R.RMonth.Checked = True, New List(Of String))
        Dim L = Login("tester", "pw1")
        Assert.Equal("状态：账户尚未激活，请先充值激活！", L.LState.Text)
        Assert.True(L.BCharge.Enabled And L.TCardNo.Enabled And L.BChange.Enabled)
        Assert.False(L.BNewReg.Enabled)

        ' Recharge: the validator program beside the exe can't be had here, so the charge is refused.
        L.TCardNo.Text = "123456789012"
        CallPrivate(L, "BCharge_Click", L, EventArgs.Empty)
        Assert.Equal("状态：程序异常，请向作者重新索取升级包！", L.LState.Text)
        Assert.Equal("", StoreProps.Title)
        Assert.False(VLD)
        L.Dispose()
    End Sub

    <Fact>
    Public Sub LoginWithAnExpiredActivationRefusesAWrongUserOrPassword()
        Register(Sub(R) R.RMonth.Checked = True, New List(Of String))
        ' As the next start would read it: a registration whose activation date has long expired.
        HasRegHere = True
        MDTPpr = "2000-01-01"
        For Each Pair In {({"tester", "bad"}), ({"other", "pw1"})}
            Dim L = Login(Pair(0), Pair(1))
            Assert.Equal("用户名或者密码错误，登录失败！", L.LState.Text)
            L.Dispose()
        Next
        Assert.False(VLD)
    End Sub

    <Fact>
    Public Sub PasswordIsRecoveredFromTheSettingsOrTheRegistration()
        Register(Sub(R) R.RMonth.Checked = True, New List(Of String))
        Dim L As New FLogin()
        CallPrivate(L, "FLogin_Load", L, EventArgs.Empty)
        Assert.Equal("tester", GetSetting("LansaTra", "Default", "User", ""))
        CallPrivate(L, "BRecover_Click", L, EventArgs.Empty)
        Assert.Equal("状态：找回的密码是：pw1", L.LState.Text)
        L.Dispose()

        DeleteSetting("LansaTra", "Default", "Password")
        L = New FLogin()
        L.TUser.Text = "tester"
        CallPrivate(L, "BRecover_Click", L, EventArgs.Empty)
        Assert.Equal("状态：找回的密码是：pw1", L.LState.Text)
        Assert.Equal("pw1", L.TPassword.Text)
        L.Dispose()

        DeleteSetting("LansaTra", "Default", "Password")
        SaveSetting("LansaTra", "Default", "User", "nobody")
        L = New FLogin()
        Dim Shown As New List(Of String)
        Dim T = AnswerMsgBoxes(DialogResult.OK, Shown)
        CallPrivate(L, "BRecover_Click", L, EventArgs.Empty)
        T.Dispose()
        Assert.Equal("密码找回失败，您指定的该用户不存在！", Shown.Last)
        L.Dispose()
    End Sub

    <Fact>
    Public Sub ChangingTheTypeRewritesTheRegistrationWithoutAnActivation()
        Register(Sub(R) R.RHalf.Checked = True, New List(Of String))
        Dim L = Login("tester", "pw1")
        ' FReg opens in change mode: the user picks the month card and registers; message boxes answered OK.
        Dim Shown As New List(Of String), Clicked As Boolean
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               For Each Frm In Application.OpenForms.Cast(Of Form).ToList
                                   If Frm.GetType.Name = "MessageBoxForm" Then
                                       Shown.Add(Frm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Frm))
                                       Frm.DialogResult = DialogResult.OK
                                   ElseIf TypeOf Frm Is FReg AndAlso Not Clicked Then
                                       Clicked = True
                                       CType(Frm, FReg).RMonth.Checked = True
                                       ' Posted, so that this tick returns and the next ones answer the click's message boxes.
                                       Frm.BeginInvoke(Sub() CallPrivate(Frm, "BNewReg_Click", Frm, EventArgs.Empty))
                                   End If
                               Next
                           End Sub
        T.Start()
        CallPrivate(L, "BChange_Click", L, EventArgs.Empty)
        T.Dispose()
        ' FReg ended itself: the window behind it is usable again.
        Assert.True(LoadedForm().Enabled)
        Assert.Equal("注册信息已成功更新！", Shown.Last)
        Assert.False(ChangeReg)
        Dim P = StoreProps()
        Assert.Equal("", P.Title)
        Assert.Equal({"tester", "pw1", "0", "38"}, Split(P.Comments, vbCrLf).Take(4).ToArray)
        Assert.Equal("c", L.BNewReg.Tag)
        Assert.True(L.BCharge.Enabled)
        Assert.False(VLD)
        L.Dispose()
    End Sub

    <Fact>
    Public Sub TrialListKeepsNoItemTheRegistrationDoesNotCover()
        Dim F = LoadedForm()
        TickOnly(F)
        F.ChListWord.SelectedIndex = 15
        F.ChListWord.SetItemChecked(16, True)
        F.ChListWord.SelectedIndex = 16
        CallPrivate(F, "ChListWord_SelectedValueChanged", F.ChListWord, EventArgs.Empty)
        Assert.False(F.ChListWord.GetItemChecked(16))
        Assert.False(VLD)
    End Sub
End Class
