<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FLogin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FLogin))
        Me.BRecover = New System.Windows.Forms.Button
        Me.BNewReg = New System.Windows.Forms.Button
        Me.TPassword = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TUser = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.BCharge = New System.Windows.Forms.Button
        Me.LState = New System.Windows.Forms.Label
        Me.LInfo = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TCardNo = New System.Windows.Forms.TextBox
        Me.ChOffline = New System.Windows.Forms.Label
        Me.GrpRegType = New System.Windows.Forms.Label
        Me.LPrice = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BChange = New System.Windows.Forms.Button
        Me.LNow = New System.Windows.Forms.Label
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'BRecover
        '
        Me.BRecover.Enabled = False
        Me.BRecover.Location = New System.Drawing.Point(261, 56)
        Me.BRecover.Name = "BRecover"
        Me.BRecover.Size = New System.Drawing.Size(91, 31)
        Me.BRecover.TabIndex = 64
        Me.BRecover.Text = "找回密码(&R)"
        Me.BRecover.UseVisualStyleBackColor = True
        '
        'BNewReg
        '
        Me.BNewReg.BackColor = System.Drawing.Color.Lime
        Me.BNewReg.Enabled = False
        Me.BNewReg.Location = New System.Drawing.Point(15, 56)
        Me.BNewReg.Name = "BNewReg"
        Me.BNewReg.Size = New System.Drawing.Size(79, 31)
        Me.BNewReg.TabIndex = 63
        Me.BNewReg.Text = "登 录(&L)"
        Me.BNewReg.UseVisualStyleBackColor = False
        '
        'TPassword
        '
        Me.TPassword.Location = New System.Drawing.Point(347, 12)
        Me.TPassword.MaxLength = 30
        Me.TPassword.Name = "TPassword"
        Me.TPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TPassword.Size = New System.Drawing.Size(123, 20)
        Me.TPassword.TabIndex = 62
        Me.TPassword.Tag = ".dll"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(279, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "密   码："
        '
        'TUser
        '
        Me.TUser.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TUser.Location = New System.Drawing.Point(80, 12)
        Me.TUser.MaxLength = 30
        Me.TUser.Name = "TUser"
        Me.TUser.Size = New System.Drawing.Size(193, 20)
        Me.TUser.TabIndex = 60
        Me.TUser.Tag = "LansaTraErrDetector"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 59
        Me.Label6.Text = "用户名："
        '
        'BCharge
        '
        Me.BCharge.BackColor = System.Drawing.Color.Gold
        Me.BCharge.Enabled = False
        Me.BCharge.Location = New System.Drawing.Point(94, 56)
        Me.BCharge.Name = "BCharge"
        Me.BCharge.Size = New System.Drawing.Size(167, 31)
        Me.BCharge.TabIndex = 65
        Me.BCharge.Tag = ".exe"
        Me.BCharge.Text = "充 值(&C)"
        Me.BCharge.UseVisualStyleBackColor = False
        '
        'LState
        '
        Me.LState.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.LState.ForeColor = System.Drawing.Color.Navy
        Me.LState.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LState.Location = New System.Drawing.Point(16, 90)
        Me.LState.Name = "LState"
        Me.LState.Size = New System.Drawing.Size(459, 51)
        Me.LState.TabIndex = 66
        Me.LState.Text = "状态：未登录"
        Me.LState.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LInfo
        '
        Me.LInfo.AutoSize = True
        Me.LInfo.Location = New System.Drawing.Point(60, 160)
        Me.LInfo.Name = "LInfo"
        Me.LInfo.Size = New System.Drawing.Size(372, 13)
        Me.LInfo.TabIndex = 67
        Me.LInfo.Text = "技术咨询与支持，售前/售后服务，请联系：QQ10000001/10000002."
        Me.LInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "充值卡号："
        '
        'TCardNo
        '
        Me.TCardNo.Enabled = False
        Me.TCardNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TCardNo.Location = New System.Drawing.Point(80, 33)
        Me.TCardNo.MaxLength = 30
        Me.TCardNo.Name = "TCardNo"
        Me.TCardNo.Size = New System.Drawing.Size(391, 20)
        Me.TCardNo.TabIndex = 69
        Me.TCardNo.Tag = "GerOk.txt"
        '
        'ChOffline
        '
        Me.ChOffline.AutoSize = True
        Me.ChOffline.Location = New System.Drawing.Point(45, 204)
        Me.ChOffline.Name = "ChOffline"
        Me.ChOffline.Size = New System.Drawing.Size(50, 13)
        Me.ChOffline.TabIndex = 70
        Me.ChOffline.Tag = "ProgramInfos"
        Me.ChOffline.Text = "ChOffline"
        Me.ChOffline.Visible = False
        '
        'GrpRegType
        '
        Me.GrpRegType.AutoSize = True
        Me.GrpRegType.Location = New System.Drawing.Point(112, 204)
        Me.GrpRegType.Name = "GrpRegType"
        Me.GrpRegType.Size = New System.Drawing.Size(68, 13)
        Me.GrpRegType.TabIndex = 71
        Me.GrpRegType.Tag = ".docx"
        Me.GrpRegType.Text = "GrpRegType"
        Me.GrpRegType.Visible = False
        '
        'LPrice
        '
        Me.LPrice.AutoSize = True
        Me.LPrice.Location = New System.Drawing.Point(48, 224)
        Me.LPrice.Name = "LPrice"
        Me.LPrice.Size = New System.Drawing.Size(37, 13)
        Me.LPrice.TabIndex = 72
        Me.LPrice.Tag = ".dll"
        Me.LPrice.Text = "LPrice"
        Me.LPrice.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'BChange
        '
        Me.BChange.Enabled = False
        Me.BChange.Location = New System.Drawing.Point(352, 56)
        Me.BChange.Name = "BChange"
        Me.BChange.Size = New System.Drawing.Size(128, 31)
        Me.BChange.TabIndex = 73
        Me.BChange.Text = "更换注册类型(&N...)"
        Me.BChange.UseVisualStyleBackColor = True
        '
        'LNow
        '
        Me.LNow.Location = New System.Drawing.Point(0, 141)
        Me.LNow.Name = "LNow"
        Me.LNow.Size = New System.Drawing.Size(480, 19)
        Me.LNow.TabIndex = 74
        Me.LNow.Tag = "当前时间："
        Me.LNow.Text = "当前时间："
        Me.LNow.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 1000
        Me.Timer2.Tag = "0"
        '
        'FLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(483, 182)
        Me.Controls.Add(Me.LNow)
        Me.Controls.Add(Me.BChange)
        Me.Controls.Add(Me.LPrice)
        Me.Controls.Add(Me.GrpRegType)
        Me.Controls.Add(Me.ChOffline)
        Me.Controls.Add(Me.TCardNo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LInfo)
        Me.Controls.Add(Me.LState)
        Me.Controls.Add(Me.BCharge)
        Me.Controls.Add(Me.BRecover)
        Me.Controls.Add(Me.BNewReg)
        Me.Controls.Add(Me.TPassword)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TUser)
        Me.Controls.Add(Me.Label6)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "度彩Word文档批量高速处理大师——登录"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BRecover As System.Windows.Forms.Button
    Friend WithEvents BNewReg As System.Windows.Forms.Button
    Friend WithEvents TPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TUser As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BCharge As System.Windows.Forms.Button
    Friend WithEvents LState As System.Windows.Forms.Label
    Friend WithEvents LInfo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TCardNo As System.Windows.Forms.TextBox
    Friend WithEvents ChOffline As System.Windows.Forms.Label
    Friend WithEvents GrpRegType As System.Windows.Forms.Label
    Friend WithEvents LPrice As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BChange As System.Windows.Forms.Button
    Friend WithEvents LNow As System.Windows.Forms.Label
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
End Class
