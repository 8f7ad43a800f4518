Partial Class Form1
    Inherits System.Windows.Forms.Form

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializePropertiesDeleteWatermarkLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ChInsertMid.Location = New System.Drawing.Point(308, 17)
        Me.ChInsertMid.Name = "ChInsertMid"
        Me.ChInsertMid.Size = New System.Drawing.Size(122, 17)
        Me.ChInsertMid.TabIndex = 5
        Me.ChInsertMid.Text = "插入到文档段落中"
        Me.ChInsertMid.UseVisualStyleBackColor = True
        '
        'CmbInsertBreaks
        '
        Me.CmbInsertBreaks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbInsertBreaks.FormattingEnabled = True
        Me.CmbInsertBreaks.Items.AddRange(New Object() {"文档间插入回车符", "文档间插入分页符", "文档间插入分节符"})
        Me.CmbInsertBreaks.Location = New System.Drawing.Point(141, 15)
        Me.CmbInsertBreaks.Name = "CmbInsertBreaks"
        Me.CmbInsertBreaks.Size = New System.Drawing.Size(154, 21)
        Me.CmbInsertBreaks.TabIndex = 4
        '
        'ChInsertRear
        '
        Me.ChInsertRear.AutoSize = True
        Me.ChInsertRear.Checked = True
        Me.ChInsertRear.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChInsertRear.Location = New System.Drawing.Point(13, 71)
        Me.ChInsertRear.Name = "ChInsertRear"
        Me.ChInsertRear.Size = New System.Drawing.Size(98, 17)
        Me.ChInsertRear.TabIndex = 2
        Me.ChInsertRear.Text = "插入到文档尾"
        Me.ChInsertRear.UseVisualStyleBackColor = True
        '
        'LDocRear
        '
        Me.LDocRear.AutoSize = True
        Me.LDocRear.Location = New System.Drawing.Point(15, 94)
        Me.LDocRear.Name = "LDocRear"
        Me.LDocRear.Size = New System.Drawing.Size(189, 13)
        Me.LDocRear.TabIndex = 1
        Me.LDocRear.Text = "双击指定插入到文档尾的Word文档"
        '
        'LDocHead
        '
        Me.LDocHead.AutoSize = True
        Me.LDocHead.Enabled = False
        Me.LDocHead.Location = New System.Drawing.Point(15, 46)
        Me.LDocHead.Name = "LDocHead"
        Me.LDocHead.Size = New System.Drawing.Size(189, 13)
        Me.LDocHead.TabIndex = 1
        Me.LDocHead.Text = "双击指定插入到文档首的Word文档"
        '
        'ChInsertHead
        '
        Me.ChInsertHead.AutoSize = True
        Me.ChInsertHead.Location = New System.Drawing.Point(15, 21)
        Me.ChInsertHead.Name = "ChInsertHead"
        Me.ChInsertHead.Size = New System.Drawing.Size(86, 17)
        Me.ChInsertHead.TabIndex = 0
        Me.ChInsertHead.Text = "插入文档首"
        Me.ChInsertHead.UseVisualStyleBackColor = True
        '
        'GrpOps3
        '
        Me.GrpOps3.Controls.Add(Me.Label4)
        Me.GrpOps3.Controls.Add(Me.RDelWater)
        Me.GrpOps3.Controls.Add(Me.LSYPic)
        Me.GrpOps3.Controls.Add(Me.LColorSY)
        Me.GrpOps3.Controls.Add(Me.LAngle)
        Me.GrpOps3.Controls.Add(Me.CmbAngle)
        Me.GrpOps3.Controls.Add(Me.CmbFontnameSY)
        Me.GrpOps3.Controls.Add(Me.CmbSY)
        Me.GrpOps3.Controls.Add(Me.RImgWater)
        Me.GrpOps3.Controls.Add(Me.RSYText)
        Me.GrpOps3.Location = New System.Drawing.Point(1079, 267)
        Me.GrpOps3.Name = "GrpOps3"
        Me.GrpOps3.Size = New System.Drawing.Size(506, 133)
        Me.GrpOps3.TabIndex = 54
        Me.GrpOps3.TabStop = False
        Me.GrpOps3.Text = "水印删除、添加修改设置："
        Me.GrpOps3.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(140, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "颜色："
        '
        'RDelWater
        '
        Me.RDelWater.AutoSize = True
        Me.RDelWater.Location = New System.Drawing.Point(198, 22)
        Me.RDelWater.Name = "RDelWater"
        Me.RDelWater.Size = New System.Drawing.Size(73, 17)
        Me.RDelWater.TabIndex = 16
        Me.RDelWater.TabStop = True
        Me.RDelWater.Text = "删除水印"
        Me.RDelWater.UseVisualStyleBackColor = True
        '
        'LAngle
        '
        Me.LAngle.AutoSize = True
        Me.LAngle.Location = New System.Drawing.Point(16, 76)
        Me.LAngle.Name = "LAngle"
        Me.LAngle.Size = New System.Drawing.Size(67, 13)
        Me.LAngle.TabIndex = 13
        Me.LAngle.Text = "旋转角度："
        '
        'CmbFontnameSY
        '
        Me.CmbFontnameSY.FormattingEnabled = True
        Me.CmbFontnameSY.Location = New System.Drawing.Point(222, 45)
        Me.CmbFontnameSY.Name = "CmbFontnameSY"
        Me.CmbFontnameSY.Size = New System.Drawing.Size(200, 21)
        Me.CmbFontnameSY.Sorted = True
        Me.CmbFontnameSY.TabIndex = 11
        '
        'CmbSY
        '
        Me.CmbSY.FormattingEnabled = True
        Me.CmbSY.Items.AddRange(New Object() {"机密", "禁止复制"})
        Me.CmbSY.Location = New System.Drawing.Point(16, 45)
        Me.CmbSY.Name = "CmbSY"
        Me.CmbSY.Size = New System.Drawing.Size(200, 21)
        Me.CmbSY.TabIndex = 10
        '
        'RImgWater
        '
        Me.RImgWater.AutoSize = True
        Me.RImgWater.Location = New System.Drawing.Point(110, 23)
        Me.RImgWater.Name = "RImgWater"
        Me.RImgWater.Size = New System.Drawing.Size(73, 17)
        Me.RImgWater.TabIndex = 9
        Me.RImgWater.TabStop = True
        Me.RImgWater.Text = "图片水印"
        Me.RImgWater.UseVisualStyleBackColor = True
        '
        'RSYText
        '
        Me.RSYText.AutoSize = True
        Me.RSYText.Checked = True
        Me.RSYText.Location = New System.Drawing.Point(16, 22)
        Me.RSYText.Name = "RSYText"
        Me.RSYText.Size = New System.Drawing.Size(85, 17)
        Me.RSYText.TabIndex = 8
        Me.RSYText.TabStop = True
        Me.RSYText.Text = "纯文字水印"
        Me.RSYText.UseVisualStyleBackColor = True
        '
        'GrpOps7
        '
        Me.GrpOps7.Controls.Add(Me.TForRepHF)
        Me.GrpOps7.Controls.Add(Me.TForRepBody)
        Me.GrpOps7.Controls.Add(Me.TLookRepHF)
        Me.GrpOps7.Controls.Add(Me.TLookRepBody)
        Me.GrpOps7.Controls.Add(Me.ChRepFooter)
        Me.GrpOps7.Controls.Add(Me.ChRepHeader)
        Me.GrpOps7.Controls.Add(Me.ChRepBox)
        Me.GrpOps7.Controls.Add(Me.ChReplace)
        Me.GrpOps7.Location = New System.Drawing.Point(1056, 60)
        Me.GrpOps7.Name = "GrpOps7"
        Me.GrpOps7.Size = New System.Drawing.Size(465, 195)
        Me.GrpOps7.TabIndex = 58
        Me.GrpOps7.TabStop = False
        Me.GrpOps7.Text = "文件内容替换设置(支持正则表达式，查找与替换对按顺序一一对应)："
        Me.GrpOps7.Visible = False
        '
        'TForRepHF
        '
        Me.TForRepHF.Enabled = False
        Me.TForRepHF.Location = New System.Drawing.Point(282, 116)
        Me.TForRepHF.Multiline = True
        Me.TForRepHF.Name = "TForRepHF"
        Me.TForRepHF.Size = New System.Drawing.Size(176, 65)
        Me.TForRepHF.TabIndex = 5
        Me.TForRepHF.Text = "替换1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "替换2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "替换3" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "替换关键词行数不能少于查" & _
            "找的"
        '
        'TForRepBody
        '
        Me.TForRepBody.Location = New System.Drawing.Point(14, 118)
        Me.TForRepBody.Multiline = True
        Me.TForRepBody.Name = "TForRepBody"
        Me.TForRepBody.Size = New System.Drawing.Size(246, 65)
        Me.TForRepBody.TabIndex = 5
        Me.TForRepBody.Text = "替换1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "替换2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "替换3" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "替换关键词行数不能少于查" & _
            "找的"
        '
        'TLookRepHF
        '
        Me.TLookRepHF.Enabled = False
        Me.TLookRepHF.Location = New System.Drawing.Point(281, 39)
        Me.TLookRepHF.Multiline = True
        Me.TLookRepHF.Name = "TLookRepHF"
        Me.TLookRepHF.Size = New System.Drawing.Size(177, 66)
        Me.TLookRepHF.TabIndex = 4
        Me.TLookRepHF.Text = "最长的查找关键词放第一行" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "查找关键词正则表达式1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "查找关键词正则表达式2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "最短的查找关键词放最后一行"
        '
        'TLookRepBody
        '
        Me.TLookRepBody.Location = New System.Drawing.Point(13, 41)
        Me.TLookRepBody.Multiline = True
        Me.TLookRepBody.Name = "TLookRepBody"
        Me.TLookRepBody.Size = New System.Drawing.Size(248, 66)
        Me.TLookRepBody.TabIndex = 4
        Me.TLookRepBody.Text = "最长的查找关键词放第一行" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "查找关键词正则表达式1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "查找关键词正则表达式2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "最短的查找关键词放最后一行"
        '
        'ChRepFooter
        '
        Me.ChRepFooter.AutoSize = True
        Me.ChRepFooter.Location = New System.Drawing.Point(371, 16)
        Me.ChRepFooter.Name = "ChRepFooter"
        Me.ChRepFooter.Size = New System.Drawing.Size(74, 17)
        Me.ChRepFooter.TabIndex = 3
        Me.ChRepFooter.Text = "替换页脚"
        Me.ChRepFooter.UseVisualStyleBackColor = True
        '
        'ChRepHeader
        '
        Me.ChRepHeader.AutoSize = True
        Me.ChRepHeader.Location = New System.Drawing.Point(278, 17)
        Me.ChRepHeader.Name = "ChRepHeader"
        Me.ChRepHeader.Size = New System.Drawing.Size(74, 17)
        Me.ChRepHeader.TabIndex = 2
        Me.ChRepHeader.Text = "替换页眉"
        Me.ChRepHeader.UseVisualStyleBackColor = True
        '
        'ChRepBox
        '
        Me.ChRepBox.AutoSize = True
        Me.ChRepBox.Location = New System.Drawing.Point(94, 20)
        Me.ChRepBox.Name = "ChRepBox"
        Me.ChRepBox.Size = New System.Drawing.Size(110, 17)
        Me.ChRepBox.TabIndex = 1
        Me.ChRepBox.Text = "同时替换文本框"
        Me.ChRepBox.UseVisualStyleBackColor = True
        '
        'ChReplace
        '
        Me.ChReplace.AutoSize = True
        Me.ChReplace.Checked = True
        Me.ChReplace.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChReplace.Location = New System.Drawing.Point(14, 18)
        Me.ChReplace.Name = "ChReplace"
        Me.ChReplace.Size = New System.Drawing.Size(74, 17)
        Me.ChReplace.TabIndex = 0
        Me.ChReplace.Text = "替换正文"
        Me.ChReplace.UseVisualStyleBackColor = True
        '
        'GrpOps4
        '
        Me.GrpOps4.Controls.Add(Me.ChRndFrom)
        Me.GrpOps4.Controls.Add(Me.LRndFrom)
        Me.GrpOps4.Controls.Add(Me.TRndAdds)
        Me.GrpOps4.Controls.Add(Me.NumUD1)
        Me.GrpOps4.Controls.Add(Me.Label6)
        Me.GrpOps4.Location = New System.Drawing.Point(1087, 47)
        Me.GrpOps4.Name = "GrpOps4"
        Me.GrpOps4.Size = New System.Drawing.Size(504, 162)
        Me.GrpOps4.TabIndex = 55
        Me.GrpOps4.TabStop = False
        Me.GrpOps4.Text = "在文档中的随机位置处添加隐藏文字设置(从下面列表中随机选取)："
        Me.GrpOps4.Visible = False
        '
        'ChRndFrom
        '
        Me.ChRndFrom.AutoSize = True
        Me.ChRndFrom.Location = New System.Drawing.Point(114, 20)
        Me.ChRndFrom.Name = "ChRndFrom"
        Me.ChRndFrom.Size = New System.Drawing.Size(137, 17)
        Me.ChRndFrom.TabIndex = 10
        Me.ChRndFrom.Text = "随机内容来自Txt文件"
        Me.ChRndFrom.UseVisualStyleBackColor = True
        '
        'LRndFrom
        '
        Me.LRndFrom.AutoSize = True
        Me.LRndFrom.Enabled = False
        Me.LRndFrom.Location = New System.Drawing.Point(9, 144)
        Me.LRndFrom.Name = "LRndFrom"
        Me.LRndFrom.Size = New System.Drawing.Size(373, 13)
        Me.LRndFrom.TabIndex = 9
        Me.LRndFrom.Text = "从指定的文本文件中导入随机内容(双击指定，一行作为一处随机内容)"
        '
        'TRndAdds
        '
        Me.TRndAdds.Location = New System.Drawing.Point(6, 42)
        Me.TRndAdds.Multiline = True
        Me.TRndAdds.Name = "TRndAdds"
        Me.TRndAdds.Size = New System.Drawing.Size(492, 98)
        Me.TRndAdds.TabIndex = 8
        Me.TRndAdds.Text = "待添加的隐藏文字内容1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "待添加的隐藏文字内容2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "待添加的隐藏文字内容3" & Global.Microsoft.VisualBasic.ChrW(13) & _
            Global.Microsoft.VisualBasic.ChrW(10) & "....."
        Me.TRndAdds.WordWrap = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "添加数："
        '
        'GrpOps6
        '
        Me.GrpOps6.Controls.Add(Me.ChHighSpeed)
        Me.GrpOps6.Controls.Add(Me.TDelKeysHF)
        Me.GrpOps6.Controls.Add(Me.ChFootDel)
        Me.GrpOps6.Controls.Add(Me.ChHeadDel)
        Me.GrpOps6.Controls.Add(Me.ChTextBox)
        Me.GrpOps6.Controls.Add(Me.ChDelKeys)
        Me.GrpOps6.Controls.Add(Me.ChDelNoAsc)
        Me.GrpOps6.Controls.Add(Me.ChClearStyle)
        Me.GrpOps6.Controls.Add(Me.ChDelPhone)
        Me.GrpOps6.Controls.Add(Me.ChDelEMail)
        Me.GrpOps6.Controls.Add(Me.ChDelUrls)
        Me.GrpOps6.Controls.Add(Me.TDelAfter)
        Me.GrpOps6.Controls.Add(Me.ChDelAfter)
        Me.GrpOps6.Controls.Add(Me.TDelPages)
        Me.GrpOps6.Controls.Add(Me.CDelPages)
        Me.GrpOps6.Controls.Add(Me.CmbPicSize)
        Me.GrpOps6.Controls.Add(Me.ChDelAllPics)
        Me.GrpOps6.Controls.Add(Me.ChDelFirst)
        Me.GrpOps6.Controls.Add(Me.ChDelLightGray)
        Me.GrpOps6.Controls.Add(Me.NFontsizeLess)
        Me.GrpOps6.Controls.Add(Me.ChDelFontsizeLess)
        Me.GrpOps6.Controls.Add(Me.TDelKeys)
        Me.GrpOps6.Location = New System.Drawing.Point(1119, 19)
        Me.GrpOps6.Name = "GrpOps6"
        Me.GrpOps6.Size = New System.Drawing.Size(536, 192)
        Me.GrpOps6.TabIndex = 57
        Me.GrpOps6.TabStop = False
        Me.GrpOps6.Text = "文件内容删除设置："
        Me.GrpOps6.Visible = False
        '
        'ChHighSpeed
        '
        Me.ChHighSpeed.AutoSize = True
        Me.ChHighSpeed.Enabled = False
        Me.ChHighSpeed.Location = New System.Drawing.Point(360, 44)
        Me.ChHighSpeed.Name = "ChHighSpeed"
        Me.ChHighSpeed.Size = New System.Drawing.Size(121, 17)
        Me.ChHighSpeed.TabIndex = 68
        Me.ChHighSpeed.Text = "高速删除(VIP享有)"
        Me.ChHighSpeed.UseVisualStyleBackColor = True
        '
        'TDelKeysHF
        '
        Me.TDelKeysHF.Enabled = False
        Me.TDelKeysHF.Location = New System.Drawing.Point(287, 123)
        Me.TDelKeysHF.Multiline = True
        Me.TDelKeysHF.Name = "TDelKeysHF"
        Me.TDelKeysHF.Size = New System.Drawing.Size(230, 67)
        Me.TDelKeysHF.TabIndex = 67
        Me.TDelKeysHF.Text = "最长的关键词必须放最前面" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "关键词1正则表达式" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "关键词2正则表达式" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "最短的关键词必须放最后面"
        '
        'ChFootDel
        '
        Me.ChFootDel.AutoSize = True
        Me.ChFootDel.Location = New System.Drawing.Point(410, 104)
        Me.ChFootDel.Name = "ChFootDel"
        Me.ChFootDel.Size = New System.Drawing.Size(110, 17)
        Me.ChFootDel.TabIndex = 66
        Me.ChFootDel.Text = "删除页脚关键词"
        Me.ChFootDel.UseVisualStyleBackColor = True
        '
        'ChHeadDel
        '
        Me.ChHeadDel.AutoSize = True
        Me.ChHeadDel.Location = New System.Drawing.Point(286, 106)
        Me.ChHeadDel.Name = "ChHeadDel"
        Me.ChHeadDel.Size = New System.Drawing.Size(110, 17)
        Me.ChHeadDel.TabIndex = 65
        Me.ChHeadDel.Text = "删除页眉关键词"
        Me.ChHeadDel.UseVisualStyleBackColor = True
        '
        'ChTextBox
        '
        Me.ChTextBox.AutoSize = True
        Me.ChTextBox.Enabled = False
        Me.ChTextBox.Location = New System.Drawing.Point(124, 104)
        Me.ChTextBox.Name = "ChTextBox"
        Me.ChTextBox.Size = New System.Drawing.Size(122, 17)
        Me.ChTextBox.TabIndex = 64
        Me.ChTextBox.Text = "同时作用于文本框"
        Me.ChTextBox.UseVisualStyleBackColor = True
        '
        'ChDelKeys
        '
        Me.ChDelKeys.AutoSize = True
        Me.ChDelKeys.Location = New System.Drawing.Point(6, 104)
        Me.ChDelKeys.Name = "ChDelKeys"
        Me.ChDelKeys.Size = New System.Drawing.Size(110, 17)
        Me.ChDelKeys.TabIndex = 62
        Me.ChDelKeys.Text = "正文关键词删除"
        Me.ChDelKeys.UseVisualStyleBackColor = True
        '
        'ChClearStyle
        '
        Me.ChClearStyle.AutoSize = True
        Me.ChClearStyle.Location = New System.Drawing.Point(408, 85)
        Me.ChClearStyle.Name = "ChClearStyle"
        Me.ChClearStyle.Size = New System.Drawing.Size(122, 17)
        Me.ChClearStyle.TabIndex = 60
        Me.ChClearStyle.Text = "清除段落文本格式"
        Me.ChClearStyle.UseVisualStyleBackColor = True
        '
        'ChDelPhone
        '
        Me.ChDelPhone.AutoSize = True
        Me.ChDelPhone.Location = New System.Drawing.Point(225, 85)
        Me.ChDelPhone.Name = "ChDelPhone"
        Me.ChDelPhone.Size = New System.Drawing.Size(146, 17)
        Me.ChDelPhone.TabIndex = 59
        Me.ChDelPhone.Text = "删除电话号码，手机号"
        Me.ChDelPhone.UseVisualStyleBackColor = True
        '
        'ChDelEMail
        '
        Me.ChDelEMail.AutoSize = True
        Me.ChDelEMail.Location = New System.Drawing.Point(98, 87)
        Me.ChDelEMail.Name = "ChDelEMail"
        Me.ChDelEMail.Size = New System.Drawing.Size(98, 17)
        Me.ChDelEMail.TabIndex = 58
        Me.ChDelEMail.Text = "删除电子邮箱"
        Me.ChDelEMail.UseVisualStyleBackColor = True
        '
        'ChDelUrls
        '
        Me.ChDelUrls.AutoSize = True
        Me.ChDelUrls.Checked = True
        Me.ChDelUrls.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChDelUrls.Location = New System.Drawing.Point(7, 87)
        Me.ChDelUrls.Name = "ChDelUrls"
        Me.ChDelUrls.Size = New System.Drawing.Size(74, 17)
        Me.ChDelUrls.TabIndex = 57
        Me.ChDelUrls.Text = "删除网址"
        Me.ChDelUrls.UseVisualStyleBackColor = True
        '
        'TDelAfter
        '
        Me.TDelAfter.Enabled = False
        Me.TDelAfter.Location = New System.Drawing.Point(185, 63)
        Me.TDelAfter.MaxLength = 300
        Me.TDelAfter.Name = "TDelAfter"
        Me.TDelAfter.Size = New System.Drawing.Size(333, 20)
        Me.TDelAfter.TabIndex = 9
        Me.TDelAfter.Text = "关键词正则表达式"
        '
        'ChDelAfter
        '
        Me.ChDelAfter.AutoSize = True
        Me.ChDelAfter.Location = New System.Drawing.Point(6, 65)
        Me.ChDelAfter.Name = "ChDelAfter"
        Me.ChDelAfter.Size = New System.Drawing.Size(170, 17)
        Me.ChDelAfter.TabIndex = 8
        Me.ChDelAfter.Text = "删除指定关键词之后所有页"
        Me.ChDelAfter.UseVisualStyleBackColor = True
        '
        'ChDelAllPics
        '
        Me.ChDelAllPics.AutoSize = True
        Me.ChDelAllPics.Location = New System.Drawing.Point(323, 21)
        Me.ChDelAllPics.Name = "ChDelAllPics"
        Me.ChDelAllPics.Size = New System.Drawing.Size(86, 17)
        Me.ChDelAllPics.TabIndex = 4
        Me.ChDelAllPics.Text = "所有图片<="
        Me.ChDelAllPics.UseVisualStyleBackColor = True
        '
        'ChDelFirst
        '
        Me.ChDelFirst.AutoSize = True
        Me.ChDelFirst.Location = New System.Drawing.Point(226, 20)
        Me.ChDelFirst.Name = "ChDelFirst"
        Me.ChDelFirst.Size = New System.Drawing.Size(86, 17)
        Me.ChDelFirst.TabIndex = 3
        Me.ChDelFirst.Text = "第一非空段"
        Me.ChDelFirst.UseVisualStyleBackColor = True
        '
        'ChDelLightGray
        '
        Me.ChDelLightGray.AutoSize = True
        Me.ChDelLightGray.Checked = True
        Me.ChDelLightGray.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChDelLightGray.Location = New System.Drawing.Point(129, 17)
        Me.ChDelLightGray.Name = "ChDelLightGray"
        Me.ChDelLightGray.Size = New System.Drawing.Size(86, 17)
        Me.ChDelLightGray.TabIndex = 2
        Me.ChDelLightGray.Text = "灰色浅色字"
        Me.ChDelLightGray.UseVisualStyleBackColor = True
        '
        'NFontsizeLess
        '
        Me.NFontsizeLess.Location = New System.Drawing.Point(76, 18)
        Me.NFontsizeLess.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.NFontsizeLess.Name = "NFontsizeLess"
        Me.NFontsizeLess.Size = New System.Drawing.Size(34, 20)
        Me.NFontsizeLess.TabIndex = 1
        Me.NFontsizeLess.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'ChDelFontsizeLess
        '
        Me.ChDelFontsizeLess.AutoSize = True
        Me.ChDelFontsizeLess.Checked = True
        Me.ChDelFontsizeLess.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChDelFontsizeLess.Location = New System.Drawing.Point(8, 17)
        Me.ChDelFontsizeLess.Name = "ChDelFontsizeLess"
        Me.ChDelFontsizeLess.Size = New System.Drawing.Size(62, 17)
        Me.ChDelFontsizeLess.TabIndex = 0
        Me.ChDelFontsizeLess.Text = "字号<="
        Me.ChDelFontsizeLess.UseVisualStyleBackColor = True
        '
        'TDelKeys
        '
        Me.TDelKeys.Enabled = False
        Me.TDelKeys.Location = New System.Drawing.Point(12, 123)
        Me.TDelKeys.Multiline = True
        Me.TDelKeys.Name = "TDelKeys"
        Me.TDelKeys.Size = New System.Drawing.Size(264, 68)
        Me.TDelKeys.TabIndex = 63
        Me.TDelKeys.Text = "最长的关键词必须放最前面" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "关键词1正则表达式" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "关键词2正则表达式" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "最短的关键词必须放最后面"
        '
        'GrpOps5
        '
        Me.GrpOps5.Controls.Add(Me.ChProBack)
        Me.GrpOps5.Controls.Add(Me.GrpPoperties)
        Me.GrpOps5.Controls.Add(Me.ChVoid)
        Me.GrpOps5.Controls.Add(Me.RpropertiesSet)
        Me.GrpOps5.Controls.Add(Me.RPropertiesDel)
        Me.GrpOps5.Location = New System.Drawing.Point(1119, 261)
        Me.GrpOps5.Name = "GrpOps5"
        Me.GrpOps5.Size = New System.Drawing.Size(509, 159)
        Me.GrpOps5.TabIndex = 56
        Me.GrpOps5.TabStop = False
        Me.GrpOps5.Text = "文档属性清除、设置："
        Me.GrpOps5.Visible = False
        '
        'ChProBack
        '
        Me.ChProBack.AutoSize = True
        Me.ChProBack.Location = New System.Drawing.Point(331, 18)
        Me.ChProBack.Name = "ChProBack"
        Me.ChProBack.Size = New System.Drawing.Size(128, 17)
        Me.ChProBack.TabIndex = 4
        Me.ChProBack.Text = "启用备用处理(慢速)"
        Me.ChProBack.UseVisualStyleBackColor = True
        '
        'GrpPoperties
        '
        Me.GrpPoperties.Controls.Add(Me.ChFilenameToTitle)
        Me.GrpPoperties.Controls.Add(Me.ThyperUrl)
        Me.GrpPoperties.Controls.Add(Me.Label17)
        Me.GrpPoperties.Controls.Add(Me.TComment)
        Me.GrpPoperties.Controls.Add(Me.Label16)
        Me.GrpPoperties.Controls.Add(Me.TManager)
        Me.GrpPoperties.Controls.Add(Me.Label15)
        Me.GrpPoperties.Controls.Add(Me.TCompany)
        Me.GrpPoperties.Controls.Add(Me.Label14)
        Me.GrpPoperties.Controls.Add(Me.TAuthor)
        Me.GrpPoperties.Controls.Add(Me.Label13)
        Me.GrpPoperties.Controls.Add(Me.TClass)
        Me.GrpPoperties.Controls.Add(Me.Label10)
        Me.GrpPoperties.Controls.Add(Me.TTag)
        Me.GrpPoperties.Controls.Add(Me.Label9)
        Me.GrpPoperties.Controls.Add(Me.TSubject)
        Me.GrpPoperties.Controls.Add(Me.Label8)
        Me.GrpPoperties.Controls.Add(Me.TTitle)
        Me.GrpPoperties.Controls.Add(Me.Label7)
        Me.GrpPoperties.Enabled = False
        Me.GrpPoperties.Location = New System.Drawing.Point(12, 40)
        Me.GrpPoperties.Name = "GrpPoperties"
        Me.GrpPoperties.Size = New System.Drawing.Size(484, 113)
        Me.GrpPoperties.TabIndex = 3
        Me.GrpPoperties.TabStop = False
        Me.GrpPoperties.Text = "文档属性设置："
        '
        'ChFilenameToTitle
        '
        Me.ChFilenameToTitle.AutoSize = True
        Me.ChFilenameToTitle.Location = New System.Drawing.Point(153, 16)
        Me.ChFilenameToTitle.Name = "ChFilenameToTitle"
        Me.ChFilenameToTitle.Size = New System.Drawing.Size(98, 17)
        Me.ChFilenameToTitle.TabIndex = 18
        Me.ChFilenameToTitle.Text = "文件名当标题"
        Me.ChFilenameToTitle.UseVisualStyleBackColor = True
        '
        'ThyperUrl
        '
        Me.ThyperUrl.Location = New System.Drawing.Point(57, 90)
        Me.ThyperUrl.MaxLength = 100
        Me.ThyperUrl.Name = "ThyperUrl"
        Me.ThyperUrl.Size = New System.Drawing.Size(415, 20)
        Me.ThyperUrl.TabIndex = 17
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 93)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 13)
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "链接Url："
        '
        'TComment
        '
        Me.TComment.Location = New System.Drawing.Point(58, 64)
        Me.TComment.MaxLength = 300
        Me.TComment.Multiline = True
        Me.TComment.Name = "TComment"
        Me.TComment.Size = New System.Drawing.Size(414, 26)
        Me.TComment.TabIndex = 15
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(11, 64)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(43, 13)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "备注："
        '
        'TManager
        '
        Me.TManager.Location = New System.Drawing.Point(413, 38)
        Me.TManager.MaxLength = 20
        Me.TManager.Name = "TManager"
        Me.TManager.Size = New System.Drawing.Size(71, 20)
        Me.TManager.TabIndex = 13
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(375, 37)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(43, 13)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "经理："
        '
        'TCompany
        '
        Me.TCompany.Location = New System.Drawing.Point(292, 37)
        Me.TCompany.MaxLength = 50
        Me.TCompany.Name = "TCompany"
        Me.TCompany.Size = New System.Drawing.Size(75, 20)
        Me.TCompany.TabIndex = 11
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(252, 39)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(43, 13)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "公司："
        '
        'TAuthor
        '
        Me.TAuthor.Location = New System.Drawing.Point(161, 38)
        Me.TAuthor.MaxLength = 20
        Me.TAuthor.Name = "TAuthor"
        Me.TAuthor.Size = New System.Drawing.Size(80, 20)
        Me.TAuthor.TabIndex = 9
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(114, 40)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(43, 13)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "作者："
        '
        'TClass
        '
        Me.TClass.Location = New System.Drawing.Point(43, 38)
        Me.TClass.MaxLength = 30
        Me.TClass.Name = "TClass"
        Me.TClass.Size = New System.Drawing.Size(60, 20)
        Me.TClass.TabIndex = 7
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 13)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "分类："
        '
        'TTag
        '
        Me.TTag.Location = New System.Drawing.Point(410, 13)
        Me.TTag.MaxLength = 30
        Me.TTag.Name = "TTag"
        Me.TTag.Size = New System.Drawing.Size(71, 20)
        Me.TTag.TabIndex = 5
        '
        'TSubject
        '
        Me.TSubject.Location = New System.Drawing.Point(289, 15)
        Me.TSubject.MaxLength = 100
        Me.TSubject.Name = "TSubject"
        Me.TSubject.Size = New System.Drawing.Size(75, 20)
        Me.TSubject.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(249, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "主题："
        '
        'TTitle
        '
        Me.TTitle.Location = New System.Drawing.Point(43, 17)
        Me.TTitle.MaxLength = 100
        Me.TTitle.Name = "TTitle"
        Me.TTitle.Size = New System.Drawing.Size(104, 20)
        Me.TTitle.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "标题："
        '
        'RpropertiesSet
        '
        Me.RpropertiesSet.AutoSize = True
        Me.RpropertiesSet.Location = New System.Drawing.Point(92, 18)
        Me.RpropertiesSet.Name = "RpropertiesSet"
        Me.RpropertiesSet.Size = New System.Drawing.Size(73, 17)
        Me.RpropertiesSet.TabIndex = 1
        Me.RpropertiesSet.TabStop = True
        Me.RpropertiesSet.Text = "属性设置"
        Me.RpropertiesSet.UseVisualStyleBackColor = True
        '
        'RPropertiesDel
        '
        Me.RPropertiesDel.AutoSize = True
        Me.RPropertiesDel.Checked = True
        Me.RPropertiesDel.Location = New System.Drawing.Point(13, 18)
        Me.RPropertiesDel.Name = "RPropertiesDel"
        Me.RPropertiesDel.Size = New System.Drawing.Size(73, 17)
        Me.RPropertiesDel.TabIndex = 0
        Me.RPropertiesDel.TabStop = True
        Me.RPropertiesDel.Text = "清除属性"
        Me.RPropertiesDel.UseVisualStyleBackColor = True
        '
        'ListBox2
        '
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Location = New System.Drawing.Point(842, 498)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(139, 134)
        Me.ListBox2.TabIndex = 57
        Me.ListBox2.Visible = False
        '
        'ChOffline
        '
        Me.ChOffline.AutoSize = True
        Me.ChOffline.Location = New System.Drawing.Point(256, 64)
        Me.ChOffline.Name = "ChOffline"
        Me.ChOffline.Size = New System.Drawing.Size(45, 13)
        Me.ChOffline.TabIndex = 63
        Me.ChOffline.Tag = "ProgramInfos"
        Me.ChOffline.Text = "Label44"
        Me.ChOffline.Visible = False
        '
        'LPrice
        '
        Me.LPrice.AutoSize = True
        Me.LPrice.Location = New System.Drawing.Point(308, 65)
        Me.LPrice.Name = "LPrice"
        Me.LPrice.Size = New System.Drawing.Size(45, 13)
        Me.LPrice.TabIndex = 64
        Me.LPrice.Tag = ".dll"
        Me.LPrice.Text = "Label44"
        Me.LPrice.Visible = False
        '
        'GrpRegType
        '
        Me.GrpRegType.AutoSize = True
        Me.GrpRegType.Location = New System.Drawing.Point(208, 66)
        Me.GrpRegType.Name = "GrpRegType"
        Me.GrpRegType.Size = New System.Drawing.Size(45, 13)
        Me.GrpRegType.TabIndex = 65
        Me.GrpRegType.Tag = ".docx"
        Me.GrpRegType.Text = "Label44"
        Me.GrpRegType.Visible = False
        '
        'LInfo
        '
        Me.LInfo.Location = New System.Drawing.Point(828, 42)
        Me.LInfo.Name = "LInfo"
        Me.LInfo.Size = New System.Drawing.Size(156, 45)
        Me.LInfo.TabIndex = 68
        Me.LInfo.Text = "本机必须自行安装Microsfot Office 2007及以上版本资源程序方能使用某些功能！"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TCardNo)
        Me.GroupBox4.Controls.Add(Me.BCharge)
        Me.GroupBox4.Controls.Add(Me.TextBox2)
        Me.GroupBox4.Controls.Add(Me.TUser)
        Me.GroupBox4.Location = New System.Drawing.Point(379, 63)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(47, 19)
        Me.GroupBox4.TabIndex = 69
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "GroupBox4"
        Me.GroupBox4.Visible = False
        '
        'TCardNo
        '
        Me.TCardNo.Enabled = False
        Me.TCardNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TCardNo.Location = New System.Drawing.Point(-39, 36)
        Me.TCardNo.MaxLength = 30
        Me.TCardNo.Name = "TCardNo"
        Me.TCardNo.Size = New System.Drawing.Size(310, 20)
        Me.TCardNo.TabIndex = 73
        Me.TCardNo.Tag = "GerOk.txt"
        '
        'BCharge
        '
        Me.BCharge.Enabled = False
        Me.BCharge.Location = New System.Drawing.Point(-4, 59)
        Me.BCharge.Name = "BCharge"
        Me.BCharge.Size = New System.Drawing.Size(162, 31)
        Me.BCharge.TabIndex = 72
        Me.BCharge.Tag = ".exe"
        Me.BCharge.Text = "充 值(&C)"
        Me.BCharge.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(150, 15)
        Me.TextBox2.MaxLength = 30
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox2.Size = New System.Drawing.Size(123, 20)
        Me.TextBox2.TabIndex = 71
        Me.TextBox2.Tag = ".dll"
        '
        'TUser
        '
        Me.TUser.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TUser.Location = New System.Drawing.Point(-39, 15)
        Me.TUser.MaxLength = 30
        Me.TUser.Name = "TUser"
        Me.TUser.Size = New System.Drawing.Size(126, 20)
        Me.TUser.TabIndex = 70
        Me.TUser.Tag = "LansaTraErrDetector"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(833, 21)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(67, 13)
        Me.Label49.TabIndex = 70
        Me.Label49.Text = "超时等待："
        '
        'NWait
        '
        Me.NWait.Location = New System.Drawing.Point(909, 18)
        Me.NWait.Maximum = New Decimal(New Integer() {600, 0, 0, 0})
        Me.NWait.Minimum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.NWait.Name = "NWait"
        Me.NWait.Size = New System.Drawing.Size(44, 20)
        Me.NWait.TabIndex = 71
        Me.NWait.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.ForeColor = System.Drawing.Color.Red
        Me.Label55.Location = New System.Drawing.Point(335, 640)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(187, 13)
        Me.Label55.TabIndex = 72
        Me.Label55.Text = "演示版仅第17项生效，其余禁用。"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(990, 657)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.GrpWord)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.NWait)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.BStop)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.LInfo)
        Me.Controls.Add(Me.GrpRegType)
        Me.Controls.Add(Me.LPrice)
        Me.Controls.Add(Me.ChOffline)
        Me.Controls.Add(Me.TDir)
        Me.Controls.Add(Me.LAbout)
        Me.Controls.Add(Me.LBBX)
        Me.Controls.Add(Me.LHome)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.LReg)
        Me.Controls.Add(Me.LSt)
        Me.Controls.Add(Me.LUpdate)
        Me.Controls.Add(Me.LElapse)
        Me.Controls.Add(Me.LN)
        Me.Controls.Add(Me.ChListWord)
        Me.Controls.Add(Me.BDelIndir)
        Me.Controls.Add(Me.BInDir)
        Me.Controls.Add(Me.LDir)
        Me.Controls.Add(Me.CmbInDir)
        Me.Controls.Add(Me.TIn)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ListBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(1006, 696)
        Me.MinimumSize = New System.Drawing.Size(1006, 696)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "度彩Word文档批量高速处理大师V1.0"
        Me.Text = "度彩Word文档批量高速处理大师V1.0"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.NumUD1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NInsertMid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NCopyRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NPicWid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NRotate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NContrast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NBright, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NResetH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NResetW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NCropTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NCropBottom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NCropLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NCropRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.NNameMid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NFileSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOps2.ResumeLayout(False)
        Me.GrpOps2.PerformLayout()
        Me.G2.ResumeLayout(False)
        Me.G2.PerformLayout()
        CType(Me.NFontsize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpWord.ResumeLayout(False)
        Me.GrpOps18.ResumeLayout(False)
        Me.GrpOps18.PerformLayout()
        Me.GrpOps19.ResumeLayout(False)
        Me.GrpOps19.PerformLayout()
        CType(Me.NSmallHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NSmallWid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOps10.ResumeLayout(False)
        Me.GrpOps10.PerformLayout()
        Me.GrpOps16.ResumeLayout(False)
        Me.GrpOps16.PerformLayout()
        Me.GrpLinks.ResumeLayout(False)
        Me.GrpLinks.PerformLayout()
        Me.GrpOps1.ResumeLayout(False)
        Me.GrpOps1.PerformLayout()
        CType(Me.NFilenameChLess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NFNamaLess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NFContenLess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOps13.ResumeLayout(False)
        Me.GrpOps13.PerformLayout()
        CType(Me.NNameAddFontsize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NNameAdd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOps17.ResumeLayout(False)
        Me.GrpOps17.PerformLayout()
        Me.GrpStyle.ResumeLayout(False)
        Me.GrpStyle.PerformLayout()
        Me.GrpOps12.ResumeLayout(False)
        Me.GrpOps12.PerformLayout()
        Me.GrpOps11.ResumeLayout(False)
        Me.GrpOps11.PerformLayout()
        CType(Me.NMergeMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpPrnt.ResumeLayout(False)
        Me.GrpPrnt.PerformLayout()
        CType(Me.NCopy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOps9.ResumeLayout(False)
        Me.GrpOps9.PerformLayout()
        Me.GrpPage.ResumeLayout(False)
        Me.GrpPage.PerformLayout()
        Me.GrpOps15.ResumeLayout(False)
        Me.GrpOps15.PerformLayout()
        Me.GrpText.ResumeLayout(False)
        Me.GrpText.PerformLayout()
        CType(Me.NCopyInsertMid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NCopyFontsize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOps14.ResumeLayout(False)
        Me.GrpOps14.PerformLayout()
        Me.GrpResetPic.ResumeLayout(False)
        Me.GrpResetPic.PerformLayout()
        Me.GrpCrop.ResumeLayout(False)
        Me.GrpCrop.PerformLayout()
        CType(Me.NPicZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.NPicHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOps8.ResumeLayout(False)
        Me.GrpOps8.PerformLayout()
        Me.GrpOps3.ResumeLayout(False)
        Me.GrpOps3.PerformLayout()
        Me.GrpOps7.ResumeLayout(False)
        Me.GrpOps7.PerformLayout()
        Me.GrpOps4.ResumeLayout(False)
        Me.GrpOps4.PerformLayout()
        Me.GrpOps6.ResumeLayout(False)
        Me.GrpOps6.PerformLayout()
        CType(Me.NFontsizeLess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOps5.ResumeLayout(False)
        Me.GrpOps5.PerformLayout()
        Me.GrpPoperties.ResumeLayout(False)
        Me.GrpPoperties.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.NWait, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
