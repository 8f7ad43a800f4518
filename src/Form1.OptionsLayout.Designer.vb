Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region "Windows 窗体设计器生成的代码 "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeOptionsLayout()
        '
        'NInsertMid
        '
        Me.NInsertMid.Enabled = False
        Me.NInsertMid.Location = New System.Drawing.Point(435, 17)
        Me.NInsertMid.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.NInsertMid.Minimum = New Decimal(New Integer() {32768, 0, 0, -2147483648})
        Me.NInsertMid.Name = "NInsertMid"
        Me.NInsertMid.Size = New System.Drawing.Size(70, 20)
        Me.NInsertMid.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.NInsertMid, ">0表示从开头顺数之后；小于0表示倒数之前")
        Me.NInsertMid.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(370, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "标记："
        Me.ToolTip1.SetToolTip(Me.Label9, "即关键词")
        '
        'ChCopyRightText
        '
        Me.ChCopyRightText.AutoSize = True
        Me.ChCopyRightText.Checked = True
        Me.ChCopyRightText.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChCopyRightText.Location = New System.Drawing.Point(10, 20)
        Me.ChCopyRightText.Name = "ChCopyRightText"
        Me.ChCopyRightText.Size = New System.Drawing.Size(74, 17)
        Me.ChCopyRightText.TabIndex = 0
        Me.ChCopyRightText.Text = "版权文字"
        Me.ToolTip1.SetToolTip(Me.ChCopyRightText, "请指定版权文字的最大字数")
        Me.ChCopyRightText.UseVisualStyleBackColor = True
        '
        'NCopyRight
        '
        Me.NCopyRight.Location = New System.Drawing.Point(92, 16)
        Me.NCopyRight.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.NCopyRight.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NCopyRight.Name = "NCopyRight"
        Me.NCopyRight.Size = New System.Drawing.Size(39, 20)
        Me.NCopyRight.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.NCopyRight, "版权文字的最大字数")
        Me.NCopyRight.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'LCopyColor
        '
        Me.LCopyColor.AutoSize = True
        Me.LCopyColor.BackColor = System.Drawing.Color.Red
        Me.LCopyColor.Location = New System.Drawing.Point(99, 44)
        Me.LCopyColor.Name = "LCopyColor"
        Me.LCopyColor.Size = New System.Drawing.Size(25, 13)
        Me.LCopyColor.TabIndex = 9
        Me.LCopyColor.Text = "      "
        Me.ToolTip1.SetToolTip(Me.LCopyColor, "双击指定文字颜色")
        '
        'ListBox3
        '
        Me.ListBox3.Enabled = False
        Me.ListBox3.FormattingEnabled = True
        Me.ListBox3.Location = New System.Drawing.Point(12, 174)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(534, 56)
        Me.ListBox3.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.ListBox3, "右键清空版权图片列表；双击查看图片；中键删除当前记录")
        '
        'TTMess
        '
        Me.TTMess.Enabled = False
        Me.TTMess.Location = New System.Drawing.Point(271, 46)
        Me.TTMess.Name = "TTMess"
        Me.TTMess.Size = New System.Drawing.Size(247, 20)
        Me.TTMess.TabIndex = 13
        Me.TTMess.Text = "~`!@#$%^&*(){}|\][:;'""<,>.?/~·！￥……（）-——【】、|；：，《。》、？"
        Me.ToolTip1.SetToolTip(Me.TTMess, "从此随机乱码字符中随机组合出随机版权文字串")
        '
        'ChCopyRightImg
        '
        Me.ChCopyRightImg.AutoSize = True
        Me.ChCopyRightImg.Location = New System.Drawing.Point(10, 149)
        Me.ChCopyRightImg.Name = "ChCopyRightImg"
        Me.ChCopyRightImg.Size = New System.Drawing.Size(74, 17)
        Me.ChCopyRightImg.TabIndex = 13
        Me.ChCopyRightImg.Text = "图片版权"
        Me.ToolTip1.SetToolTip(Me.ChCopyRightImg, "从图片列表中随机抽取一张作为版权图片")
        Me.ChCopyRightImg.UseVisualStyleBackColor = True
        '
        'ChCopyMul
        '
        Me.ChCopyMul.AutoSize = True
        Me.ChCopyMul.Location = New System.Drawing.Point(354, 151)
        Me.ChCopyMul.Name = "ChCopyMul"
        Me.ChCopyMul.Size = New System.Drawing.Size(158, 17)
        Me.ChCopyMul.TabIndex = 17
        Me.ChCopyMul.Text = "随机段落处插入随机次数"
        Me.ToolTip1.SetToolTip(Me.ChCopyMul, "插入的次数不超过总段落的20%，至少插入1次")
        Me.ChCopyMul.UseVisualStyleBackColor = True
        '
        'NPicWid
        '
        Me.NPicWid.Enabled = False
        Me.NPicWid.Location = New System.Drawing.Point(227, 19)
        Me.NPicWid.Maximum = New Decimal(New Integer() {580, 0, 0, 0})
        Me.NPicWid.Name = "NPicWid"
        Me.NPicWid.Size = New System.Drawing.Size(50, 20)
        Me.NPicWid.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.NPicWid, "单位：毫米")
        Me.NPicWid.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'NRotate
        '
        Me.NRotate.Enabled = False
        Me.NRotate.Location = New System.Drawing.Point(431, 19)
        Me.NRotate.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.NRotate.Minimum = New Decimal(New Integer() {180, 0, 0, -2147483648})
        Me.NRotate.Name = "NRotate"
        Me.NRotate.Size = New System.Drawing.Size(45, 20)
        Me.NRotate.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.NRotate, "-180-+180，负值逆时针")
        Me.NRotate.Value = New Decimal(New Integer() {40, 0, 0, -2147483648})
        '
        'NContrast
        '
        Me.NContrast.Enabled = False
        Me.NContrast.Location = New System.Drawing.Point(390, 71)
        Me.NContrast.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NContrast.Name = "NContrast"
        Me.NContrast.Size = New System.Drawing.Size(40, 20)
        Me.NContrast.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.NContrast, "亮度")
        '
        'NBright
        '
        Me.NBright.Enabled = False
        Me.NBright.Location = New System.Drawing.Point(427, 71)
        Me.NBright.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NBright.Name = "NBright"
        Me.NBright.Size = New System.Drawing.Size(38, 20)
        Me.NBright.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.NBright, "对比度")
        '
        'NMax
        '
        Me.NMax.Enabled = False
        Me.NMax.Location = New System.Drawing.Point(527, 73)
        Me.NMax.Maximum = New Decimal(New Integer() {200000, 0, 0, 0})
        Me.NMax.Minimum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.NMax.Name = "NMax"
        Me.NMax.Size = New System.Drawing.Size(58, 20)
        Me.NMax.TabIndex = 53
        Me.ToolTip1.SetToolTip(Me.NMax, "本机系统上限，通常不小于32767，不超过20万")
        Me.NMax.Value = New Decimal(New Integer() {32767, 0, 0, 0})
        '
        'NStart
        '
        Me.NStart.Enabled = False
        Me.NStart.Location = New System.Drawing.Point(397, 71)
        Me.NStart.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.NStart.Name = "NStart"
        Me.NStart.Size = New System.Drawing.Size(82, 20)
        Me.NStart.TabIndex = 52
        Me.ToolTip1.SetToolTip(Me.NStart, "请务必自行记住上次大批量处理结束时的大致编号，" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "小于此编号的被认为上次已处理过，被忽略处理")
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(479, 74)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 13)
        Me.Label12.TabIndex = 51
        Me.Label12.Text = "上限："
        Me.ToolTip1.SetToolTip(Me.Label12, "本机系统上限，通常不小于32767，不超过20万")
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(330, 74)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 13)
        Me.Label11.TabIndex = 50
        Me.Label11.Text = "起始编号："
        Me.ToolTip1.SetToolTip(Me.Label11, "请务必自行记住上次大批量处理结束时的大致编号")
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(5, 93)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(115, 13)
        Me.Label37.TabIndex = 60
        Me.Label37.Text = "文件名中冗余字符："
        Me.ToolTip1.SetToolTip(Me.Label37, "文件名中待删除的冗余字符的正则表达式")
        '
        'NResetH
        '
        Me.NResetH.Enabled = False
        Me.NResetH.Location = New System.Drawing.Point(173, 17)
        Me.NResetH.Maximum = New Decimal(New Integer() {580, 0, 0, 0})
        Me.NResetH.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NResetH.Name = "NResetH"
        Me.NResetH.Size = New System.Drawing.Size(50, 20)
        Me.NResetH.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.NResetH, "单位：毫米")
        Me.NResetH.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'NResetW
        '
        Me.NResetW.Enabled = False
        Me.NResetW.Location = New System.Drawing.Point(63, 17)
        Me.NResetW.Maximum = New Decimal(New Integer() {580, 0, 0, 0})
        Me.NResetW.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NResetW.Name = "NResetW"
        Me.NResetW.Size = New System.Drawing.Size(50, 20)
        Me.NResetW.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.NResetW, "单位：毫米")
        Me.NResetW.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'NCropTop
        '
        Me.NCropTop.Location = New System.Drawing.Point(33, 16)
        Me.NCropTop.Maximum = New Decimal(New Integer() {580, 0, 0, 0})
        Me.NCropTop.Name = "NCropTop"
        Me.NCropTop.Size = New System.Drawing.Size(51, 20)
        Me.NCropTop.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.NCropTop, "单位：毫米或者百分比")
        '
        'NCropBottom
        '
        Me.NCropBottom.Location = New System.Drawing.Point(35, 38)
        Me.NCropBottom.Maximum = New Decimal(New Integer() {580, 0, 0, 0})
        Me.NCropBottom.Name = "NCropBottom"
        Me.NCropBottom.Size = New System.Drawing.Size(51, 20)
        Me.NCropBottom.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.NCropBottom, "单位：毫米或者百分比")
        '
        'NCropLeft
        '
        Me.NCropLeft.Location = New System.Drawing.Point(124, 16)
        Me.NCropLeft.Maximum = New Decimal(New Integer() {580, 0, 0, 0})
        Me.NCropLeft.Name = "NCropLeft"
        Me.NCropLeft.Size = New System.Drawing.Size(51, 20)
        Me.NCropLeft.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.NCropLeft, "单位：毫米或者百分比")
        '
        'NCropRight
        '
        Me.NCropRight.Location = New System.Drawing.Point(124, 38)
        Me.NCropRight.Maximum = New Decimal(New Integer() {580, 0, 0, 0})
        Me.NCropRight.Name = "NCropRight"
        Me.NCropRight.Size = New System.Drawing.Size(51, 20)
        Me.NCropRight.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.NCropRight, "单位：毫米或者百分比")
        '
        'TPassword
        '
        Me.TPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TPassword.Location = New System.Drawing.Point(439, 20)
        Me.TPassword.MaxLength = 30
        Me.TPassword.Name = "TPassword"
        Me.TPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TPassword.Size = New System.Drawing.Size(108, 20)
        Me.TPassword.TabIndex = 60
        Me.TPassword.Tag = ".dll"
        Me.ToolTip1.SetToolTip(Me.TPassword, "权限密码")
        '
        'ChKeepLinks
        '
        Me.ChKeepLinks.AutoSize = True
        Me.ChKeepLinks.Enabled = False
        Me.ChKeepLinks.Location = New System.Drawing.Point(126, 116)
        Me.ChKeepLinks.Name = "ChKeepLinks"
        Me.ChKeepLinks.Size = New System.Drawing.Size(237, 17)
        Me.ChKeepLinks.TabIndex = 5
        Me.ChKeepLinks.Text = "保留文字/对象(即取消超链接,VIP版享有)"
        Me.ToolTip1.SetToolTip(Me.ChKeepLinks, "VIP会员享有")
        Me.ChKeepLinks.UseVisualStyleBackColor = True
        '
        'TNewLink
        '
        Me.TNewLink.Enabled = False
        Me.TNewLink.Location = New System.Drawing.Point(183, 91)
        Me.TNewLink.Name = "TNewLink"
        Me.TNewLink.Size = New System.Drawing.Size(342, 20)
        Me.TNewLink.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.TNewLink, "为空表示取消超链接")
        '
        'ChIndent
        '
        Me.ChIndent.AutoSize = True
        Me.ChIndent.Location = New System.Drawing.Point(118, 72)
        Me.ChIndent.Name = "ChIndent"
        Me.ChIndent.Size = New System.Drawing.Size(116, 17)
        Me.ChIndent.TabIndex = 12
        Me.ChIndent.Tag = "2"
        Me.ChIndent.Text = "正文左缩进2字符"
        Me.ToolTip1.SetToolTip(Me.ChIndent, "每单击1次，自动从0到8循环变化")
        Me.ChIndent.UseVisualStyleBackColor = True
        '
        'ChDelblank
        '
        Me.ChDelblank.AutoSize = True
        Me.ChDelblank.Location = New System.Drawing.Point(235, 72)
        Me.ChDelblank.Name = "ChDelblank"
        Me.ChDelblank.Size = New System.Drawing.Size(74, 17)
        Me.ChDelblank.TabIndex = 13
        Me.ChDelblank.Text = "删除空行"
        Me.ToolTip1.SetToolTip(Me.ChDelblank, "如果启用第12项，则自动忽略禁用本选项")
        Me.ChDelblank.UseVisualStyleBackColor = True
        '
        'LAbout
        '
        Me.LAbout.AutoSize = True
        Me.LAbout.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LAbout.ForeColor = System.Drawing.Color.Red
        Me.LAbout.Location = New System.Drawing.Point(807, 9)
        Me.LAbout.Name = "LAbout"
        Me.LAbout.Size = New System.Drawing.Size(26, 20)
        Me.LAbout.TabIndex = 62
        Me.LAbout.Text = "？"
        Me.ToolTip1.SetToolTip(Me.LAbout, "双击查看关于和说明")
        '
        'ChZipAfter
        '
        Me.ChZipAfter.AutoSize = True
        Me.ChZipAfter.Location = New System.Drawing.Point(466, 119)
        Me.ChZipAfter.Name = "ChZipAfter"
        Me.ChZipAfter.Size = New System.Drawing.Size(98, 17)
        Me.ChZipAfter.TabIndex = 66
        Me.ChZipAfter.Text = "生成压缩文件"
        Me.ToolTip1.SetToolTip(Me.ChZipAfter, "处理完毕之后生成压缩文件，将整个文件夹压缩")
        Me.ChZipAfter.UseVisualStyleBackColor = True
        '
        'ChSingleZip
        '
        Me.ChSingleZip.AutoSize = True
        Me.ChSingleZip.Enabled = False
        Me.ChSingleZip.Location = New System.Drawing.Point(563, 119)
        Me.ChSingleZip.Name = "ChSingleZip"
        Me.ChSingleZip.Size = New System.Drawing.Size(74, 17)
        Me.ChSingleZip.TabIndex = 67
        Me.ChSingleZip.Text = "逐份压缩"
        Me.ToolTip1.SetToolTip(Me.ChSingleZip, "每一个文件单独压缩成一个压缩文件，否则是将整个文件夹压缩")
        Me.ChSingleZip.UseVisualStyleBackColor = True
        '
        'ChDelZip
        '
        Me.ChDelZip.AutoSize = True
        Me.ChDelZip.Enabled = False
        Me.ChDelZip.Location = New System.Drawing.Point(632, 119)
        Me.ChDelZip.Name = "ChDelZip"
        Me.ChDelZip.Size = New System.Drawing.Size(50, 17)
        Me.ChDelZip.TabIndex = 68
        Me.ChDelZip.Text = "删除"
        Me.ToolTip1.SetToolTip(Me.ChDelZip, "压缩后删除原文件")
        Me.ChDelZip.UseVisualStyleBackColor = True
        '
        'TMergeRecords
        '
        Me.TMergeRecords.Location = New System.Drawing.Point(238, 87)
        Me.TMergeRecords.Multiline = True
        Me.TMergeRecords.Name = "TMergeRecords"
        Me.TMergeRecords.Size = New System.Drawing.Size(502, 135)
        Me.TMergeRecords.TabIndex = 5
        Me.TMergeRecords.Tag = "2"
        Me.TMergeRecords.Text = "川谱\\男\\白工1号\\555-010-0199" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "韦小宝\\女\\天门洞\\55501234"
        Me.ToolTip1.SetToolTip(Me.TMergeRecords, "按合并标记列表的顺序机械匹配替换，" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "以\\作为合并标记内容之间的分隔符" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "文字转超链接模式下，则按顺序一一对应")
        '
        'TMergeList
        '
        Me.TMergeList.Location = New System.Drawing.Point(16, 88)
        Me.TMergeList.Multiline = True
        Me.TMergeList.Name = "TMergeList"
        Me.TMergeList.Size = New System.Drawing.Size(211, 139)
        Me.TMergeList.TabIndex = 3
        Me.TMergeList.Tag = "4"
        Me.TMergeList.Text = "姓名" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "性别" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "地址" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "电话"
        Me.ToolTip1.SetToolTip(Me.TMergeList, "文字转超链接模式下，则按顺序一一对应")
        '
        'ChNameReplace
        '
        Me.ChNameReplace.AutoSize = True
        Me.ChNameReplace.Enabled = False
        Me.ChNameReplace.Location = New System.Drawing.Point(103, 115)
        Me.ChNameReplace.Name = "ChNameReplace"
        Me.ChNameReplace.Size = New System.Drawing.Size(62, 17)
        Me.ChNameReplace.TabIndex = 69
        Me.ChNameReplace.Text = "替换为"
        Me.ToolTip1.SetToolTip(Me.ChNameReplace, "将提取的文件名中的目标内容替换为指定的字符")
        Me.ChNameReplace.UseVisualStyleBackColor = True
        '
        'TNewName
        '
        Me.TNewName.Enabled = False
        Me.TNewName.Location = New System.Drawing.Point(180, 115)
        Me.TNewName.MaxLength = 30
        Me.TNewName.Name = "TNewName"
        Me.TNewName.Size = New System.Drawing.Size(84, 20)
        Me.TNewName.TabIndex = 70
        Me.ToolTip1.SetToolTip(Me.TNewName, "文件名中指定的字符替换为这里指定的新内容" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "或者将这里指定的内容插入到文件名中指定位置之后" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "不能含有禁用的字符" &
                    "如</>\|*?:""")
        '
        'ChFilenameAdd
        '
        Me.ChFilenameAdd.AutoSize = True
        Me.ChFilenameAdd.Enabled = False
        Me.ChFilenameAdd.Location = New System.Drawing.Point(4, 115)
        Me.ChFilenameAdd.Name = "ChFilenameAdd"
        Me.ChFilenameAdd.Size = New System.Drawing.Size(98, 17)
        Me.ChFilenameAdd.TabIndex = 71
        Me.ChFilenameAdd.Text = "插入文件名中"
        Me.ToolTip1.SetToolTip(Me.ChFilenameAdd, "将新内容插入到文件名中指定的位置之后")
        Me.ChFilenameAdd.UseVisualStyleBackColor = True
        '
        'ChSub
        '
        Me.ChSub.AutoSize = True
        Me.ChSub.Location = New System.Drawing.Point(632, 45)
        Me.ChSub.Name = "ChSub"
        Me.ChSub.Size = New System.Drawing.Size(86, 17)
        Me.ChSub.TabIndex = 35
        Me.ChSub.Text = "含子文件夹"
        Me.ChSub.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TV)
        Me.GroupBox2.Controls.Add(Me.ChAutoMove)
        Me.GroupBox2.Controls.Add(Me.Label48)
        Me.GroupBox2.Controls.Add(Me.NNameMid)
        Me.GroupBox2.Controls.Add(Me.Label47)
        Me.GroupBox2.Controls.Add(Me.CmbFileAdd)
        Me.GroupBox2.Controls.Add(Me.ChFilenameAdd)
        Me.GroupBox2.Controls.Add(Me.TNewName)
        Me.GroupBox2.Controls.Add(Me.CmbPassword)
        Me.GroupBox2.Controls.Add(Me.ChNameReplace)
        Me.GroupBox2.Controls.Add(Me.Label44)
        Me.GroupBox2.Controls.Add(Me.ChDelZip)
        Me.GroupBox2.Controls.Add(Me.ChSingleZip)
        Me.GroupBox2.Controls.Add(Me.ChZipAfter)
        Me.GroupBox2.Controls.Add(Me.ChForce)
        Me.GroupBox2.Controls.Add(Me.TDelName)
        Me.GroupBox2.Controls.Add(Me.Label38)
        Me.GroupBox2.Controls.Add(Me.NFileSize)
        Me.GroupBox2.Controls.Add(Me.ChBat)
        Me.GroupBox2.Controls.Add(Me.ChOmitFiles)
        Me.GroupBox2.Controls.Add(Me.TPassword)
        Me.GroupBox2.Controls.Add(Me.Label37)
        Me.GroupBox2.Controls.Add(Me.ChToBin)
        Me.GroupBox2.Controls.Add(Me.ChDelOri)
        Me.GroupBox2.Controls.Add(Me.CmbDateSet)
        Me.GroupBox2.Controls.Add(Me.ChSub)
        Me.GroupBox2.Controls.Add(Me.ChShutDown)
        Me.GroupBox2.Controls.Add(Me.NMax)
        Me.GroupBox2.Controls.Add(Me.NStart)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.ChStep)
        Me.GroupBox2.Controls.Add(Me.ChResume)
        Me.GroupBox2.Controls.Add(Me.ChReadAndDo)
        Me.GroupBox2.Controls.Add(Me.ChKeepDir)
        Me.GroupBox2.Controls.Add(Me.ChOverWR)
        Me.GroupBox2.Controls.Add(Me.CmbType)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(208, 85)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(777, 147)
        Me.GroupBox2.TabIndex = 42
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "通用设置："
        '
        'TV
        '
        Me.TV.Location = New System.Drawing.Point(720, -3)
        Me.TV.Name = "TV"
        Me.TV.Size = New System.Drawing.Size(45, 20)
        Me.TV.TabIndex = 43
        Me.TV.Text = "001"
        Me.TV.Visible = False
        '
        'ChAutoMove
        '
        Me.ChAutoMove.AutoSize = True
        Me.ChAutoMove.Checked = True
        Me.ChAutoMove.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChAutoMove.Enabled = False
        Me.ChAutoMove.Location = New System.Drawing.Point(623, 0)
        Me.ChAutoMove.Name = "ChAutoMove"
        Me.ChAutoMove.Size = New System.Drawing.Size(98, 17)
        Me.ChAutoMove.TabIndex = 61
        Me.ChAutoMove.Text = "移除失败文档"
        Me.ChAutoMove.UseVisualStyleBackColor = True
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(432, 121)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(31, 13)
        Me.Label48.TabIndex = 75
        Me.Label48.Text = "之后"
        '
        'NNameMid
        '
        Me.NNameMid.Enabled = False
        Me.NNameMid.Location = New System.Drawing.Point(391, 119)
        Me.NNameMid.Name = "NNameMid"
        Me.NNameMid.Size = New System.Drawing.Size(41, 20)
        Me.NNameMid.TabIndex = 73
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(349, 120)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(43, 13)
        Me.Label47.TabIndex = 74
        Me.Label47.Text = "添加到"
        '
        'CmbFileAdd
        '
        Me.CmbFileAdd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFileAdd.Enabled = False
        Me.CmbFileAdd.FormattingEnabled = True
        Me.CmbFileAdd.Items.AddRange(New Object() {"文件名首", "文件名尾", "文件名中", "文件名首尾"})
        Me.CmbFileAdd.Location = New System.Drawing.Point(270, 115)
        Me.CmbFileAdd.Name = "CmbFileAdd"
        Me.CmbFileAdd.Size = New System.Drawing.Size(78, 21)
        Me.CmbFileAdd.TabIndex = 72
        '
        'CmbPassword
        '
        Me.CmbPassword.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPassword.FormattingEnabled = True
        Me.CmbPassword.Items.AddRange(New Object() {"不加密", "设置打开权限密码", "设置修改权限密码"})
        Me.CmbPassword.Location = New System.Drawing.Point(305, 19)
        Me.CmbPassword.Name = "CmbPassword"
        Me.CmbPassword.Size = New System.Drawing.Size(129, 21)
        Me.CmbPassword.TabIndex = 59
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(247, 19)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(67, 13)
        Me.Label44.TabIndex = 67
        Me.Label44.Text = "密码权限："
        '
        'ChForce
        '
        Me.ChForce.AutoSize = True
        Me.ChForce.Enabled = False
        Me.ChForce.Location = New System.Drawing.Point(591, 72)
        Me.ChForce.Name = "ChForce"
        Me.ChForce.Size = New System.Drawing.Size(134, 17)
        Me.ChForce.TabIndex = 65
        Me.ChForce.Text = "强制删页眉页脚水印"
        Me.ChForce.UseVisualStyleBackColor = True
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(142, 73)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(52, 13)
        Me.Label38.TabIndex = 64
        Me.Label38.Text = "M的文档"
        '
        'NFileSize
        '
        Me.NFileSize.Enabled = False
        Me.NFileSize.Location = New System.Drawing.Point(86, 71)
        Me.NFileSize.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NFileSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NFileSize.Name = "NFileSize"
        Me.NFileSize.Size = New System.Drawing.Size(54, 20)
        Me.NFileSize.TabIndex = 63
        Me.NFileSize.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'ChBat
        '
        Me.ChBat.AutoSize = True
        Me.ChBat.Location = New System.Drawing.Point(155, 19)
        Me.ChBat.Name = "ChBat"
        Me.ChBat.Size = New System.Drawing.Size(50, 17)
        Me.ChBat.TabIndex = 55
        Me.ChBat.Text = "批量"
        Me.ChBat.UseVisualStyleBackColor = True
        '
        'ChOmitFiles
        '
        Me.ChOmitFiles.AutoSize = True
        Me.ChOmitFiles.Location = New System.Drawing.Point(6, 73)
        Me.ChOmitFiles.Name = "ChOmitFiles"
        Me.ChOmitFiles.Size = New System.Drawing.Size(86, 17)
        Me.ChOmitFiles.TabIndex = 62
        Me.ChOmitFiles.Text = "忽略处理>="
        Me.ChOmitFiles.UseVisualStyleBackColor = True
        '
        'ChToBin
        '
        Me.ChToBin.AutoSize = True
        Me.ChToBin.Enabled = False
        Me.ChToBin.Location = New System.Drawing.Point(181, 45)
        Me.ChToBin.Name = "ChToBin"
        Me.ChToBin.Size = New System.Drawing.Size(74, 17)
        Me.ChToBin.TabIndex = 59
        Me.ChToBin.Text = "到回收站"
        Me.ChToBin.UseVisualStyleBackColor = True
        '
        'ChDelOri
        '
        Me.ChDelOri.AutoSize = True
        Me.ChDelOri.Location = New System.Drawing.Point(95, 43)
        Me.ChDelOri.Name = "ChDelOri"
        Me.ChDelOri.Size = New System.Drawing.Size(86, 17)
        Me.ChDelOri.TabIndex = 58
        Me.ChDelOri.Text = "删除原文件"
        Me.ChDelOri.UseVisualStyleBackColor = True
        '
        'CmbDateSet
        '
        Me.CmbDateSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDateSet.FormattingEnabled = True
        Me.CmbDateSet.Items.AddRange(New Object() {"文件日期时间属性不做任何操作", "保存时保持原文件的修改日期时间"})
        Me.CmbDateSet.Location = New System.Drawing.Point(553, 18)
        Me.CmbDateSet.Name = "CmbDateSet"
        Me.CmbDateSet.Size = New System.Drawing.Size(199, 21)
        Me.CmbDateSet.TabIndex = 57
        '
        'ChShutDown
        '
        Me.ChShutDown.AutoSize = True
        Me.ChShutDown.Location = New System.Drawing.Point(545, 46)
        Me.ChShutDown.Name = "ChShutDown"
        Me.ChShutDown.Size = New System.Drawing.Size(74, 17)
        Me.ChShutDown.TabIndex = 54
        Me.ChShutDown.Tag = "12"
        Me.ChShutDown.Text = "断电记忆"
        Me.ChShutDown.UseVisualStyleBackColor = True
        '
        'ChKeepDir
        '
        Me.ChKeepDir.AutoSize = True
        Me.ChKeepDir.Location = New System.Drawing.Point(262, 45)
        Me.ChKeepDir.Name = "ChKeepDir"
        Me.ChKeepDir.Size = New System.Drawing.Size(110, 17)
        Me.ChKeepDir.TabIndex = 44
        Me.ChKeepDir.Text = "保持源目录结构"
        Me.ChKeepDir.UseVisualStyleBackColor = True
        '
        'ChOverWR
        '
        Me.ChOverWR.AutoSize = True
        Me.ChOverWR.Location = New System.Drawing.Point(8, 43)
        Me.ChOverWR.Name = "ChOverWR"
        Me.ChOverWR.Size = New System.Drawing.Size(86, 17)
        Me.ChOverWR.TabIndex = 43
        Me.ChOverWR.Tag = "914725836"
        Me.ChOverWR.Text = "覆盖原文件"
        Me.ChOverWR.UseVisualStyleBackColor = True
        '
        'CmbType
        '
        Me.CmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbType.FormattingEnabled = True
        Me.CmbType.Items.AddRange(New Object() {"Word", "PPT", "Pdf", "Excel", "Txt类"})
        Me.CmbType.Location = New System.Drawing.Point(79, 16)
        Me.CmbType.Name = "CmbType"
        Me.CmbType.Size = New System.Drawing.Size(69, 21)
        Me.CmbType.TabIndex = 42
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "处理类型："
        '
        'LElapse
        '
        Me.LElapse.AutoSize = True
        Me.LElapse.Location = New System.Drawing.Point(543, 641)
        Me.LElapse.Name = "LElapse"
        Me.LElapse.Size = New System.Drawing.Size(172, 13)
        Me.LElapse.TabIndex = 45
        Me.LElapse.Text = "耗时：00:00:00；平均588份/min"
        '
        'LN
        '
        Me.LN.AutoSize = True
        Me.LN.Location = New System.Drawing.Point(-354, 551)
        Me.LN.Name = "LN"
        Me.LN.Size = New System.Drawing.Size(79, 13)
        Me.LN.TabIndex = 44
        Me.LN.Text = "状态：未就绪"
        '
        'LSt
        '
        Me.LSt.AutoSize = True
        Me.LSt.Location = New System.Drawing.Point(5, 641)
        Me.LSt.Name = "LSt"
        Me.LSt.Size = New System.Drawing.Size(79, 13)
        Me.LSt.TabIndex = 49
        Me.LSt.Text = "状态：未就绪"
        '
        'GrpOps2
        '
        Me.GrpOps2.Controls.Add(Me.ChFooterOnly)
        Me.GrpOps2.Controls.Add(Me.G2)
        Me.GrpOps2.Controls.Add(Me.ChHeadOnly)
        Me.GrpOps2.Controls.Add(Me.RHFAddMod)
        Me.GrpOps2.Controls.Add(Me.RHFDel)
        Me.GrpOps2.Location = New System.Drawing.Point(983, 13)
        Me.GrpOps2.Name = "GrpOps2"
        Me.GrpOps2.Size = New System.Drawing.Size(399, 145)
        Me.GrpOps2.TabIndex = 53
        Me.GrpOps2.TabStop = False
        Me.GrpOps2.Text = "页眉/页脚删除、添加、修改设置："
        Me.GrpOps2.Visible = False
        '
        'ChFooterOnly
        '
        Me.ChFooterOnly.AutoSize = True
        Me.ChFooterOnly.Location = New System.Drawing.Point(233, 23)
        Me.ChFooterOnly.Name = "ChFooterOnly"
        Me.ChFooterOnly.Size = New System.Drawing.Size(62, 17)
        Me.ChFooterOnly.TabIndex = 6
        Me.ChFooterOnly.Text = "仅页脚"
        Me.ChFooterOnly.UseVisualStyleBackColor = True
        '
        'G2
        '
        Me.G2.Controls.Add(Me.ChAddPageNum)
        Me.G2.Controls.Add(Me.BFont)
        Me.G2.Controls.Add(Me.ChNoFirst)
        Me.G2.Controls.Add(Me.ChNoSame)
        Me.G2.Controls.Add(Me.ChDel)
        Me.G2.Controls.Add(Me.ChU)
        Me.G2.Controls.Add(Me.LColor)
        Me.G2.Controls.Add(Me.NFontsize)
        Me.G2.Controls.Add(Me.CmbPosF)
        Me.G2.Controls.Add(Me.CmbPosH)
        Me.G2.Controls.Add(Me.CmbFontShape)
        Me.G2.Controls.Add(Me.CmbFontname)
        Me.G2.Controls.Add(Me.TFooter)
        Me.G2.Controls.Add(Me.THeader)
        Me.G2.Enabled = False
        Me.G2.Location = New System.Drawing.Point(18, 43)
        Me.G2.Name = "G2"
        Me.G2.Size = New System.Drawing.Size(371, 94)
        Me.G2.TabIndex = 5
        Me.G2.TabStop = False
        Me.G2.Text = "页眉页脚设置："
        '
        'ChAddPageNum
        '
        Me.ChAddPageNum.AutoSize = True
        Me.ChAddPageNum.Location = New System.Drawing.Point(268, 72)
        Me.ChAddPageNum.Name = "ChAddPageNum"
        Me.ChAddPageNum.Size = New System.Drawing.Size(98, 17)
        Me.ChAddPageNum.TabIndex = 35
        Me.ChAddPageNum.Tag = "2019-01-08"
        Me.ChAddPageNum.Text = "添加居中页码"
        Me.ChAddPageNum.UseVisualStyleBackColor = True
        '
        'BFont
        '
        Me.BFont.Location = New System.Drawing.Point(181, 43)
        Me.BFont.Name = "BFont"
        Me.BFont.Size = New System.Drawing.Size(42, 23)
        Me.BFont.TabIndex = 6
        Me.BFont.Text = "字体"
        Me.BFont.UseVisualStyleBackColor = True
        Me.BFont.Visible = False
        '
        'ChNoFirst
        '
        Me.ChNoFirst.AutoSize = True
        Me.ChNoFirst.Location = New System.Drawing.Point(101, 71)
        Me.ChNoFirst.Name = "ChNoFirst"
        Me.ChNoFirst.Size = New System.Drawing.Size(74, 17)
        Me.ChNoFirst.TabIndex = 5
        Me.ChNoFirst.Text = "首页不同"
        Me.ChNoFirst.UseVisualStyleBackColor = True
        '
        'ChNoSame
        '
        Me.ChNoSame.AutoSize = True
        Me.ChNoSame.Location = New System.Drawing.Point(10, 71)
        Me.ChNoSame.Name = "ChNoSame"
        Me.ChNoSame.Size = New System.Drawing.Size(86, 17)
        Me.ChNoSame.TabIndex = 5
        Me.ChNoSame.Text = "奇偶页不同"
        Me.ChNoSame.UseVisualStyleBackColor = True
        '
        'NFontsize
        '
        Me.NFontsize.Location = New System.Drawing.Point(231, 46)
        Me.NFontsize.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.NFontsize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NFontsize.Name = "NFontsize"
        Me.NFontsize.Size = New System.Drawing.Size(41, 20)
        Me.NFontsize.TabIndex = 2
        Me.NFontsize.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'CmbPosF
        '
        Me.CmbPosF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPosF.Enabled = False
        Me.CmbPosF.FormattingEnabled = True
        Me.CmbPosF.Items.AddRange(New Object() {"左对齐", "居中", "右对齐"})
        Me.CmbPosF.Location = New System.Drawing.Point(295, 19)
        Me.CmbPosF.Name = "CmbPosF"
        Me.CmbPosF.Size = New System.Drawing.Size(67, 21)
        Me.CmbPosF.TabIndex = 1
        '
        'CmbPosH
        '
        Me.CmbPosH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPosH.FormattingEnabled = True
        Me.CmbPosH.Items.AddRange(New Object() {"左对齐", "居中", "右对齐"})
        Me.CmbPosH.Location = New System.Drawing.Point(138, 17)
        Me.CmbPosH.Name = "CmbPosH"
        Me.CmbPosH.Size = New System.Drawing.Size(62, 21)
        Me.CmbPosH.TabIndex = 1
        '
        'CmbFontShape
        '
        Me.CmbFontShape.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFontShape.FormattingEnabled = True
        Me.CmbFontShape.Items.AddRange(New Object() {"常规", "加粗", "倾斜", "加粗+倾斜"})
        Me.CmbFontShape.Location = New System.Drawing.Point(278, 46)
        Me.CmbFontShape.Name = "CmbFontShape"
        Me.CmbFontShape.Size = New System.Drawing.Size(84, 21)
        Me.CmbFontShape.TabIndex = 1
        '
        'CmbFontname
        '
        Me.CmbFontname.FormattingEnabled = True
        Me.CmbFontname.Location = New System.Drawing.Point(8, 45)
        Me.CmbFontname.Name = "CmbFontname"
        Me.CmbFontname.Size = New System.Drawing.Size(200, 21)
        Me.CmbFontname.Sorted = True
        Me.CmbFontname.TabIndex = 1
        '
        'ChHeadOnly
        '
        Me.ChHeadOnly.AutoSize = True
        Me.ChHeadOnly.Location = New System.Drawing.Point(165, 23)
        Me.ChHeadOnly.Name = "ChHeadOnly"
        Me.ChHeadOnly.Size = New System.Drawing.Size(62, 17)
        Me.ChHeadOnly.TabIndex = 2
        Me.ChHeadOnly.Text = "仅页眉"
        Me.ChHeadOnly.UseVisualStyleBackColor = True
        '
        'RHFAddMod
        '
        Me.RHFAddMod.AutoSize = True
        Me.RHFAddMod.Location = New System.Drawing.Point(72, 20)
        Me.RHFAddMod.Name = "RHFAddMod"
        Me.RHFAddMod.Size = New System.Drawing.Size(78, 17)
        Me.RHFAddMod.TabIndex = 1
        Me.RHFAddMod.TabStop = True
        Me.RHFAddMod.Text = "添加/修改"
        Me.RHFAddMod.UseVisualStyleBackColor = True
        '
        'RHFDel
        '
        Me.RHFDel.AutoSize = True
        Me.RHFDel.Checked = True
        Me.RHFDel.Location = New System.Drawing.Point(12, 20)
        Me.RHFDel.Name = "RHFDel"
        Me.RHFDel.Size = New System.Drawing.Size(49, 17)
        Me.RHFDel.TabIndex = 0
        Me.RHFDel.TabStop = True
        Me.RHFDel.Text = "删除"
        Me.RHFDel.UseVisualStyleBackColor = True
        '
        'GrpWord
        '
        Me.GrpWord.Controls.Add(Me.GrpOps18)
        Me.GrpWord.Controls.Add(Me.GrpOps19)
        Me.GrpWord.Controls.Add(Me.GrpOps10)
        Me.GrpWord.Controls.Add(Me.GrpOps16)
        Me.GrpWord.Controls.Add(Me.GrpOps1)
        Me.GrpWord.Controls.Add(Me.GrpOps13)
        Me.GrpWord.Controls.Add(Me.GrpOps17)
        Me.GrpWord.Controls.Add(Me.GrpOps12)
        Me.GrpWord.Controls.Add(Me.GrpOps11)
        Me.GrpWord.Controls.Add(Me.GrpOps9)
        Me.GrpWord.Controls.Add(Me.GrpOps15)
        Me.GrpWord.Controls.Add(Me.GrpOps14)
        Me.GrpWord.Controls.Add(Me.GrpOps2)
        Me.GrpWord.Controls.Add(Me.GrpOps8)
        Me.GrpWord.Controls.Add(Me.GrpOps3)
        Me.GrpWord.Controls.Add(Me.GrpOps7)
        Me.GrpWord.Controls.Add(Me.GrpOps4)
        Me.GrpWord.Controls.Add(Me.GrpOps6)
        Me.GrpWord.Controls.Add(Me.GrpOps5)
        Me.GrpWord.Location = New System.Drawing.Point(211, 238)
        Me.GrpWord.Name = "GrpWord"
        Me.GrpWord.Size = New System.Drawing.Size(774, 254)
        Me.GrpWord.TabIndex = 54
        Me.GrpWord.TabStop = False
        '
        'GrpOps18
        '
        Me.GrpOps18.Controls.Add(Me.ChReplaceDoc)
        Me.GrpOps18.Controls.Add(Me.ChHighMerge)
        Me.GrpOps18.Controls.Add(Me.LRepImg)
        Me.GrpOps18.Controls.Add(Me.LImgField)
        Me.GrpOps18.Controls.Add(Me.ChRepAsImg)
        Me.GrpOps18.Controls.Add(Me.ChToHyper)
        Me.GrpOps18.Controls.Add(Me.BInputMerge)
        Me.GrpOps18.Controls.Add(Me.TMergeRecords)
        Me.GrpOps18.Controls.Add(Me.Label46)
        Me.GrpOps18.Controls.Add(Me.ChFields)
        Me.GrpOps18.Controls.Add(Me.TMergeList)
        Me.GrpOps18.Controls.Add(Me.Label45)
        Me.GrpOps18.Controls.Add(Me.LDot)
        Me.GrpOps18.Controls.Add(Me.LImgRep)
        Me.GrpOps18.Location = New System.Drawing.Point(23, 346)
        Me.GrpOps18.Name = "GrpOps18"
        Me.GrpOps18.Size = New System.Drawing.Size(747, 233)
        Me.GrpOps18.TabIndex = 69
        Me.GrpOps18.TabStop = False
        Me.GrpOps18.Text = "邮件合并设置(开启则忽略其他所有操作)："
        '
        'ChReplaceDoc
        '
        Me.ChReplaceDoc.AutoSize = True
        Me.ChReplaceDoc.Enabled = False
        Me.ChReplaceDoc.Location = New System.Drawing.Point(552, 34)
        Me.ChReplaceDoc.Name = "ChReplaceDoc"
        Me.ChReplaceDoc.Size = New System.Drawing.Size(86, 17)
        Me.ChReplaceDoc.TabIndex = 13
        Me.ChReplaceDoc.Text = "替换为文档"
        Me.ChReplaceDoc.UseVisualStyleBackColor = True
        '
        'ChHighMerge
        '
        Me.ChHighMerge.AutoSize = True
        Me.ChHighMerge.Enabled = False
        Me.ChHighMerge.Location = New System.Drawing.Point(644, 34)
        Me.ChHighMerge.Name = "ChHighMerge"
        Me.ChHighMerge.Size = New System.Drawing.Size(98, 17)
        Me.ChHighMerge.TabIndex = 12
        Me.ChHighMerge.Text = "高级邮件合并"
        Me.ChHighMerge.UseVisualStyleBackColor = True
        '
        'LRepImg
        '
        Me.LRepImg.Enabled = False
        Me.LRepImg.Location = New System.Drawing.Point(126, 38)
        Me.LRepImg.Name = "LRepImg"
        Me.LRepImg.Size = New System.Drawing.Size(360, 15)
        Me.LRepImg.TabIndex = 11
        Me.LRepImg.Text = "图片文件/邮件合并数据文件/待插入文档未指定(双击指定)"
        '
        'LImgField
        '
        Me.LImgField.AutoSize = True
        Me.LImgField.Location = New System.Drawing.Point(17, 38)
        Me.LImgField.Name = "LImgField"
        Me.LImgField.Size = New System.Drawing.Size(91, 13)
        Me.LImgField.TabIndex = 10
        Me.LImgField.Text = "图   片   文  件："
        '
        'ChRepAsImg
        '
        Me.ChRepAsImg.AutoSize = True
        Me.ChRepAsImg.Enabled = False
        Me.ChRepAsImg.Location = New System.Drawing.Point(644, 15)
        Me.ChRepAsImg.Name = "ChRepAsImg"
        Me.ChRepAsImg.Size = New System.Drawing.Size(86, 17)
        Me.ChRepAsImg.TabIndex = 9
        Me.ChRepAsImg.Text = "替换为图片"
        Me.ChRepAsImg.UseVisualStyleBackColor = True
        '
        'ChToHyper
        '
        Me.ChToHyper.AutoSize = True
        Me.ChToHyper.Location = New System.Drawing.Point(552, 16)
        Me.ChToHyper.Name = "ChToHyper"
        Me.ChToHyper.Size = New System.Drawing.Size(74, 17)
        Me.ChToHyper.TabIndex = 8
        Me.ChToHyper.Text = "转超链接"
        Me.ChToHyper.UseVisualStyleBackColor = True
        '
        'BInputMerge
        '
        Me.BInputMerge.Location = New System.Drawing.Point(554, 57)
        Me.BInputMerge.Name = "BInputMerge"
        Me.BInputMerge.Size = New System.Drawing.Size(181, 27)
        Me.BInputMerge.TabIndex = 7
        Me.BInputMerge.Text = "导入邮件合并数据源(&M)..."
        Me.BInputMerge.UseVisualStyleBackColor = True
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(257, 56)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(289, 38)
        Me.Label46.TabIndex = 6
        Me.Label46.Text = "数据记录列表(每条数据独立保存为新文档，以第一合并标记为新文件名，标记内容之间用\\做分隔符)："
        '
        'ChFields
        '
        Me.ChFields.AutoSize = True
        Me.ChFields.Location = New System.Drawing.Point(195, 62)
        Me.ChFields.Name = "ChFields"
        Me.ChFields.Size = New System.Drawing.Size(62, 17)
        Me.ChFields.TabIndex = 4
        Me.ChFields.Text = "域标记"
        Me.ChFields.UseVisualStyleBackColor = True
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(12, 56)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(177, 27)
        Me.Label45.TabIndex = 2
        Me.Label45.Text = "合并标记列表(1-20项，请按模板文档中的标记/域顺序排序)："
        '
        'LDot
        '
        Me.LDot.Location = New System.Drawing.Point(127, 19)
        Me.LDot.Name = "LDot"
        Me.LDot.Size = New System.Drawing.Size(428, 14)
        Me.LDot.TabIndex = 1
        Me.LDot.Text = "邮件合并模板文档未指定(双击指定)"
        '
        'LImgRep
        '
        Me.LImgRep.AutoSize = True
        Me.LImgRep.Location = New System.Drawing.Point(14, 19)
        Me.LImgRep.Name = "LImgRep"
        Me.LImgRep.Size = New System.Drawing.Size(93, 13)
        Me.LImgRep.TabIndex = 0
        Me.LImgRep.Text = "Word模板文档："
        '
        'GrpOps19
        '
        Me.GrpOps19.Controls.Add(Me.ChKeepExif)
        Me.GrpOps19.Controls.Add(Me.ChToWhiteBlack)
        Me.GrpOps19.Controls.Add(Me.ChToGray)
        Me.GrpOps19.Controls.Add(Me.NSmallHeight)
        Me.GrpOps19.Controls.Add(Me.Label54)
        Me.GrpOps19.Controls.Add(Me.NSmallWid)
        Me.GrpOps19.Controls.Add(Me.Label53)
        Me.GrpOps19.Controls.Add(Me.ChSmallSize)
        Me.GrpOps19.Controls.Add(Me.ChSrcSize)
        Me.GrpOps19.Controls.Add(Me.Label52)
        Me.GrpOps19.Controls.Add(Me.CmbDPI)
        Me.GrpOps19.Controls.Add(Me.CmbPicSaveas)
        Me.GrpOps19.Controls.Add(Me.Label51)
    End Sub

#End Region


End Class
