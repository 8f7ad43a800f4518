<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FReg
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FReg))
        Me.ChListWord = New System.Windows.Forms.CheckedListBox
        Me.GrpRegType = New System.Windows.Forms.GroupBox
        Me.ChOffline = New System.Windows.Forms.CheckBox
        Me.CmbModel = New System.Windows.Forms.ComboBox
        Me.RModel = New System.Windows.Forms.RadioButton
        Me.RLong = New System.Windows.Forms.RadioButton
        Me.RYear = New System.Windows.Forms.RadioButton
        Me.RHalf = New System.Windows.Forms.RadioButton
        Me.RMonth = New System.Windows.Forms.RadioButton
        Me.ChWord = New System.Windows.Forms.CheckBox
        Me.ChPPT = New System.Windows.Forms.CheckBox
        Me.ChExcel = New System.Windows.Forms.CheckBox
        Me.ChPdf = New System.Windows.Forms.CheckBox
        Me.ChTxt = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ChListPPT = New System.Windows.Forms.CheckedListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ChListPdf = New System.Windows.Forms.CheckedListBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ChListExcel = New System.Windows.Forms.CheckedListBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.ChListTxt = New System.Windows.Forms.CheckedListBox
        Me.LPrice = New System.Windows.Forms.Label
        Me.LTotal = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TUser = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TPassword = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.BNewReg = New System.Windows.Forms.Button
        Me.BRecover = New System.Windows.Forms.Button
        Me.ChNewReg = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label9 = New System.Windows.Forms.Label
        Me.GrpRegType.SuspendLayout()
        Me.SuspendLayout()
        '
        'ChListWord
        '
        Me.ChListWord.Enabled = False
        Me.ChListWord.FormattingEnabled = True
        Me.ChListWord.Items.AddRange(New Object() {"1.文件复制、移动、删除", "2.页眉/页脚删除添加修改", "3.水印删除、添加、修改", "4.提取文档首段非空段重命名", "5.每段末尾添加随机白色字", "6.随机位置处添加隐藏文字", "7.超链接删除取消替换", "8.文档格式设置", "9.文件属性清除、设置", "10.繁体转简体", "11.删除隐藏/白色文字", "12.删除空白段落/页面", "13.删除Logo/二维码图/广告图片", "14.文件内容删除", "15.文件内容替换", "16.文档首/尾插入文档", "17.文档页面设置", "18.文件格式转换、转图片", "19.解除文档编辑保护", "20.文件名中字符删除/替换/添加", "21.设置文档编辑保护", "22.仅文件打印、合并", "23.文件读取检测统计", "24.文件名更名(跟4,20项不互斥)", "25.图片专用处理", "26.文档插入版权图片、文字", "27.邮件合并，文本转超链接", "28.仅提取文档中的图片(其他失效)", "29.永久版免费定制宏"})
        Me.ChListWord.Location = New System.Drawing.Point(11, 129)
        Me.ChListWord.Name = "ChListWord"
        Me.ChListWord.Size = New System.Drawing.Size(198, 394)
        Me.ChListWord.TabIndex = 42
        '
        'GrpRegType
        '
        Me.GrpRegType.Controls.Add(Me.ChOffline)
        Me.GrpRegType.Controls.Add(Me.CmbModel)
        Me.GrpRegType.Controls.Add(Me.RModel)
        Me.GrpRegType.Controls.Add(Me.RLong)
        Me.GrpRegType.Controls.Add(Me.RYear)
        Me.GrpRegType.Controls.Add(Me.RHalf)
        Me.GrpRegType.Controls.Add(Me.RMonth)
        Me.GrpRegType.Location = New System.Drawing.Point(5, 6)
        Me.GrpRegType.Name = "GrpRegType"
        Me.GrpRegType.Size = New System.Drawing.Size(397, 61)
        Me.GrpRegType.TabIndex = 43
        Me.GrpRegType.TabStop = False
        Me.GrpRegType.Tag = ".docx"
        Me.GrpRegType.Text = "注册类别(友情提示：调价后不另行通知，到期按新价执行)："
        '
        'ChOffline
        '
        Me.ChOffline.AutoSize = True
        Me.ChOffline.Location = New System.Drawing.Point(325, 42)
        Me.ChOffline.Name = "ChOffline"
        Me.ChOffline.Size = New System.Drawing.Size(50, 17)
        Me.ChOffline.TabIndex = 6
        Me.ChOffline.Tag = "ProgramInfos"
        Me.ChOffline.Text = "脱机"
        Me.ToolTip1.SetToolTip(Me.ChOffline, "本机属于不联网使用时方可启用")
        Me.ChOffline.UseVisualStyleBackColor = True
        '
        'CmbModel
        '
        Me.CmbModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbModel.Enabled = False
        Me.CmbModel.FormattingEnabled = True
        Me.CmbModel.Items.AddRange(New Object() {"月卡", "半年卡", "年卡", "永久版"})
        Me.CmbModel.Location = New System.Drawing.Point(312, 17)
        Me.CmbModel.Name = "CmbModel"
        Me.CmbModel.Size = New System.Drawing.Size(75, 21)
        Me.CmbModel.TabIndex = 5
        '
        'RModel
        '
        Me.RModel.AutoSize = True
        Me.RModel.Enabled = False
        Me.RModel.Location = New System.Drawing.Point(196, 18)
        Me.RModel.Name = "RModel"
        Me.RModel.Size = New System.Drawing.Size(109, 17)
        Me.RModel.TabIndex = 4
        Me.RModel.TabStop = True
        Me.RModel.Text = "按功能模块注册"
        Me.RModel.UseVisualStyleBackColor = True
        '
        'RLong
        '
        Me.RLong.AutoSize = True
        Me.RLong.Enabled = False
        Me.RLong.Location = New System.Drawing.Point(97, 40)
        Me.RLong.Name = "RLong"
        Me.RLong.Size = New System.Drawing.Size(211, 17)
        Me.RLong.TabIndex = 3
        Me.RLong.TabStop = True
        Me.RLong.Tag = "998"
        Me.RLong.Text = "本机永久版(￥?，前200名半价优惠)"
        Me.RLong.UseVisualStyleBackColor = True
        '
        'RYear
        '
        Me.RYear.AutoSize = True
        Me.RYear.Enabled = False
        Me.RYear.Location = New System.Drawing.Point(12, 42)
        Me.RYear.Name = "RYear"
        Me.RYear.Size = New System.Drawing.Size(85, 17)
        Me.RYear.TabIndex = 2
        Me.RYear.TabStop = True
        Me.RYear.Tag = "124"
        Me.RYear.Text = "年卡(￥124)"
        Me.RYear.UseVisualStyleBackColor = True
        '
        'RHalf
        '
        Me.RHalf.AutoSize = True
        Me.RHalf.Location = New System.Drawing.Point(97, 17)
        Me.RHalf.Name = "RHalf"
        Me.RHalf.Size = New System.Drawing.Size(91, 17)
        Me.RHalf.TabIndex = 1
        Me.RHalf.TabStop = True
        Me.RHalf.Tag = "98"
        Me.RHalf.Text = "半年卡(￥98)"
        Me.RHalf.UseVisualStyleBackColor = True
        '
        'RMonth
        '
        Me.RMonth.AutoSize = True
        Me.RMonth.Checked = True
        Me.RMonth.Location = New System.Drawing.Point(12, 19)
        Me.RMonth.Name = "RMonth"
        Me.RMonth.Size = New System.Drawing.Size(79, 17)
        Me.RMonth.TabIndex = 0
        Me.RMonth.TabStop = True
        Me.RMonth.Tag = "38"
        Me.RMonth.Text = "月卡(￥38)"
        Me.RMonth.UseVisualStyleBackColor = True
        '
        'ChWord
        '
        Me.ChWord.AutoSize = True
        Me.ChWord.Enabled = False
        Me.ChWord.Location = New System.Drawing.Point(10, 73)
        Me.ChWord.Name = "ChWord"
        Me.ChWord.Size = New System.Drawing.Size(52, 17)
        Me.ChWord.TabIndex = 44
        Me.ChWord.Text = "Word"
        Me.ChWord.UseVisualStyleBackColor = True
        '
        'ChPPT
        '
        Me.ChPPT.AutoSize = True
        Me.ChPPT.Enabled = False
        Me.ChPPT.Location = New System.Drawing.Point(80, 73)
        Me.ChPPT.Name = "ChPPT"
        Me.ChPPT.Size = New System.Drawing.Size(47, 17)
        Me.ChPPT.TabIndex = 45
        Me.ChPPT.Text = "PPT"
        Me.ChPPT.UseVisualStyleBackColor = True
        '
        'ChExcel
        '
        Me.ChExcel.AutoSize = True
        Me.ChExcel.Enabled = False
        Me.ChExcel.Location = New System.Drawing.Point(245, 74)
        Me.ChExcel.Name = "ChExcel"
        Me.ChExcel.Size = New System.Drawing.Size(52, 17)
        Me.ChExcel.TabIndex = 46
        Me.ChExcel.Text = "Excel"
        Me.ChExcel.UseVisualStyleBackColor = True
        '
        'ChPdf
        '
        Me.ChPdf.AutoSize = True
        Me.ChPdf.Enabled = False
        Me.ChPdf.Location = New System.Drawing.Point(138, 74)
        Me.ChPdf.Name = "ChPdf"
        Me.ChPdf.Size = New System.Drawing.Size(42, 17)
        Me.ChPdf.TabIndex = 47
        Me.ChPdf.Text = "Pdf"
        Me.ChPdf.UseVisualStyleBackColor = True
        '
        'ChTxt
        '
        Me.ChTxt.AutoSize = True
        Me.ChTxt.Enabled = False
        Me.ChTxt.Location = New System.Drawing.Point(186, 74)
        Me.ChTxt.Name = "ChTxt"
        Me.ChTxt.Size = New System.Drawing.Size(53, 17)
        Me.ChTxt.TabIndex = 48
        Me.ChTxt.Text = "Txt类"
        Me.ChTxt.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 113)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(177, 13)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "请勾选要注册的Word功能列表："
        '
        'ChListPPT
        '
        Me.ChListPPT.Enabled = False
        Me.ChListPPT.FormattingEnabled = True
        Me.ChListPPT.Location = New System.Drawing.Point(215, 132)
        Me.ChListPPT.Name = "ChListPPT"
        Me.ChListPPT.Size = New System.Drawing.Size(198, 124)
        Me.ChListPPT.TabIndex = 42
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(215, 113)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(172, 13)
        Me.Label2.TabIndex = 49
        Me.Label2.Text = "请勾选要注册的PPT功能列表："
        '
        'ChListPdf
        '
        Me.ChListPdf.Enabled = False
        Me.ChListPdf.FormattingEnabled = True
        Me.ChListPdf.Location = New System.Drawing.Point(215, 275)
        Me.ChListPdf.Name = "ChListPdf"
        Me.ChListPdf.Size = New System.Drawing.Size(198, 124)
        Me.ChListPdf.TabIndex = 42
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(215, 402)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(177, 13)
        Me.Label3.TabIndex = 49
        Me.Label3.Text = "请勾选要注册的Excel功能列表："
        '
        'ChListExcel
        '
        Me.ChListExcel.Enabled = False
        Me.ChListExcel.FormattingEnabled = True
        Me.ChListExcel.Location = New System.Drawing.Point(215, 418)
        Me.ChListExcel.Name = "ChListExcel"
        Me.ChListExcel.Size = New System.Drawing.Size(198, 109)
        Me.ChListExcel.TabIndex = 42
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(215, 259)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(167, 13)
        Me.Label4.TabIndex = 49
        Me.Label4.Text = "请勾选要注册的Pdf功能列表："
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(427, 113)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(166, 13)
        Me.Label5.TabIndex = 49
        Me.Label5.Text = "请勾选要注册的Txt功能列表："
        '
        'ChListTxt
        '
        Me.ChListTxt.Enabled = False
        Me.ChListTxt.FormattingEnabled = True
        Me.ChListTxt.Location = New System.Drawing.Point(422, 129)
        Me.ChListTxt.Name = "ChListTxt"
        Me.ChListTxt.Size = New System.Drawing.Size(248, 394)
        Me.ChListTxt.TabIndex = 42
        '
        'LPrice
        '
        Me.LPrice.AutoSize = True
        Me.LPrice.Location = New System.Drawing.Point(313, 74)
        Me.LPrice.Name = "LPrice"
        Me.LPrice.Size = New System.Drawing.Size(79, 13)
        Me.LPrice.TabIndex = 50
        Me.LPrice.Tag = ".dll"
        Me.LPrice.Text = "总注册价：￥"
        '
        'LTotal
        '
        Me.LTotal.AutoSize = True
        Me.LTotal.Location = New System.Drawing.Point(394, 75)
        Me.LTotal.Name = "LTotal"
        Me.LTotal.Size = New System.Drawing.Size(19, 13)
        Me.LTotal.TabIndex = 51
        Me.LTotal.Text = "38"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(407, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 52
        Me.Label6.Text = "用户名："
        '
        'TUser
        '
        Me.TUser.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TUser.Location = New System.Drawing.Point(473, 7)
        Me.TUser.MaxLength = 30
        Me.TUser.Name = "TUser"
        Me.TUser.Size = New System.Drawing.Size(126, 20)
        Me.TUser.TabIndex = 53
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(411, 33)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "密   码："
        '
        'TPassword
        '
        Me.TPassword.Location = New System.Drawing.Point(475, 31)
        Me.TPassword.MaxLength = 30
        Me.TPassword.Name = "TPassword"
        Me.TPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TPassword.Size = New System.Drawing.Size(123, 20)
        Me.TPassword.TabIndex = 55
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(448, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(222, 59)
        Me.Label8.TabIndex = 56
        Me.Label8.Text = "请选定好注册类别或功能后注册用户名，请勿恶意注册处，否则3天内不激活将自动清理掉！用户名不能跟系统已存在的同名！"
        '
        'BNewReg
        '
        Me.BNewReg.Enabled = False
        Me.BNewReg.Location = New System.Drawing.Point(605, -2)
        Me.BNewReg.Name = "BNewReg"
        Me.BNewReg.Size = New System.Drawing.Size(61, 29)
        Me.BNewReg.TabIndex = 57
        Me.BNewReg.Text = "注  册(&R)"
        Me.BNewReg.UseVisualStyleBackColor = True
        '
        'BRecover
        '
        Me.BRecover.Enabled = False
        Me.BRecover.Location = New System.Drawing.Point(658, 23)
        Me.BRecover.Name = "BRecover"
        Me.BRecover.Size = New System.Drawing.Size(10, 28)
        Me.BRecover.TabIndex = 58
        Me.BRecover.Text = "找回密码"
        Me.BRecover.UseVisualStyleBackColor = True
        Me.BRecover.Visible = False
        '
        'ChNewReg
        '
        Me.ChNewReg.AutoSize = True
        Me.ChNewReg.Location = New System.Drawing.Point(604, 34)
        Me.ChNewReg.Name = "ChNewReg"
        Me.ChNewReg.Size = New System.Drawing.Size(74, 17)
        Me.ChNewReg.TabIndex = 59
        Me.ChNewReg.Text = "更改注册"
        Me.ToolTip1.SetToolTip(Me.ChNewReg, "如果您之前已经注册过用户名，现在想用原用户名进行注册，" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "但需要修改注册的功能或类别时，请启用之")
        Me.ChNewReg.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 92)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(427, 13)
        Me.Label9.TabIndex = 60
        Me.Label9.Text = "月卡、半年卡、年卡、永久版免费更新；按功能模块注册的须重新注册新功能。"
        '
        'FReg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(680, 535)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ChNewReg)
        Me.Controls.Add(Me.BRecover)
        Me.Controls.Add(Me.BNewReg)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TPassword)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TUser)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LTotal)
        Me.Controls.Add(Me.LPrice)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ChTxt)
        Me.Controls.Add(Me.ChPdf)
        Me.Controls.Add(Me.ChExcel)
        Me.Controls.Add(Me.ChPPT)
        Me.Controls.Add(Me.ChWord)
        Me.Controls.Add(Me.ChListExcel)
        Me.Controls.Add(Me.GrpRegType)
        Me.Controls.Add(Me.ChListPdf)
        Me.Controls.Add(Me.ChListPPT)
        Me.Controls.Add(Me.ChListTxt)
        Me.Controls.Add(Me.ChListWord)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(696, 574)
        Me.MinimumSize = New System.Drawing.Size(696, 574)
        Me.Name = "FReg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "度彩Word文档批量高速处理大师——注册"
        Me.GrpRegType.ResumeLayout(False)
        Me.GrpRegType.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChListWord As System.Windows.Forms.CheckedListBox
    Friend WithEvents GrpRegType As System.Windows.Forms.GroupBox
    Friend WithEvents RMonth As System.Windows.Forms.RadioButton
    Friend WithEvents RHalf As System.Windows.Forms.RadioButton
    Friend WithEvents RYear As System.Windows.Forms.RadioButton
    Friend WithEvents RLong As System.Windows.Forms.RadioButton
    Friend WithEvents RModel As System.Windows.Forms.RadioButton
    Friend WithEvents ChWord As System.Windows.Forms.CheckBox
    Friend WithEvents ChPPT As System.Windows.Forms.CheckBox
    Friend WithEvents ChExcel As System.Windows.Forms.CheckBox
    Friend WithEvents ChPdf As System.Windows.Forms.CheckBox
    Friend WithEvents ChTxt As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ChListPPT As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ChListPdf As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ChListExcel As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ChListTxt As System.Windows.Forms.CheckedListBox
    Friend WithEvents CmbModel As System.Windows.Forms.ComboBox
    Friend WithEvents LPrice As System.Windows.Forms.Label
    Friend WithEvents LTotal As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TUser As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents BNewReg As System.Windows.Forms.Button
    Friend WithEvents BRecover As System.Windows.Forms.Button
    Friend WithEvents ChNewReg As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ChOffline As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
