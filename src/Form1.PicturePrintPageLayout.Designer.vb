Partial Class Form1
    Inherits System.Windows.Forms.Form

    <DebuggerStepThrough()> _
    Private Sub InitializePicturePrintPageLayout()
        Me.GrpOps11.Size = New System.Drawing.Size(480, 206)
        Me.GrpOps11.TabIndex = 62
        Me.GrpOps11.TabStop = False
        Me.GrpOps11.Text = "文件打印(须安装有实体打印机)、合并设置(须指定合并上限数)："
        Me.GrpOps11.Visible = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(22, 188)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(247, 13)
        Me.Label32.TabIndex = 13
        Me.Label32.Text = "打印队列超过20个文件则暂停发送打印指令！"
        '
        'NMergeMax
        '
        Me.NMergeMax.Enabled = False
        Me.NMergeMax.Location = New System.Drawing.Point(376, 20)
        Me.NMergeMax.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NMergeMax.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NMergeMax.Name = "NMergeMax"
        Me.NMergeMax.Size = New System.Drawing.Size(57, 20)
        Me.NMergeMax.TabIndex = 10
        Me.NMergeMax.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(310, 20)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(67, 13)
        Me.Label24.TabIndex = 9
        Me.Label24.Text = "合并上限："
        '
        'TMergeName
        '
        Me.TMergeName.Enabled = False
        Me.TMergeName.Location = New System.Drawing.Point(101, 38)
        Me.TMergeName.MaxLength = 30
        Me.TMergeName.Name = "TMergeName"
        Me.TMergeName.Size = New System.Drawing.Size(161, 20)
        Me.TMergeName.TabIndex = 8
        Me.TMergeName.Tag = "在此指定合并后的新文件名"
        Me.TMergeName.Text = "在此指定合并后的新文件名"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(16, 162)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(79, 13)
        Me.Label26.TabIndex = 7
        Me.Label26.Text = "实体打印机："
        '
        'CmbPrnt
        '
        Me.CmbPrnt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPrnt.FormattingEnabled = True
        Me.CmbPrnt.Location = New System.Drawing.Point(95, 161)
        Me.CmbPrnt.Name = "CmbPrnt"
        Me.CmbPrnt.Size = New System.Drawing.Size(245, 21)
        Me.CmbPrnt.TabIndex = 5
        '
        'ChSinglePrnt
        '
        Me.ChSinglePrnt.AutoSize = True
        Me.ChSinglePrnt.Checked = True
        Me.ChSinglePrnt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChSinglePrnt.Location = New System.Drawing.Point(21, 41)
        Me.ChSinglePrnt.Name = "ChSinglePrnt"
        Me.ChSinglePrnt.Size = New System.Drawing.Size(74, 17)
        Me.ChSinglePrnt.TabIndex = 4
        Me.ChSinglePrnt.Text = "直接打印"
        Me.ChSinglePrnt.UseVisualStyleBackColor = True
        '
        'GrpPrnt
        '
        Me.GrpPrnt.Controls.Add(Me.ChPrntBrk)
        Me.GrpPrnt.Controls.Add(Me.ChMamal)
        Me.GrpPrnt.Controls.Add(Me.ChOdd)
        Me.GrpPrnt.Controls.Add(Me.ChEven)
        Me.GrpPrnt.Controls.Add(Me.ChPage)
        Me.GrpPrnt.Controls.Add(Me.ChAllPage)
        Me.GrpPrnt.Controls.Add(Me.TPrntCustom)
        Me.GrpPrnt.Controls.Add(Me.RPrntCustom)
        Me.GrpPrnt.Controls.Add(Me.RPrntAll)
        Me.GrpPrnt.Controls.Add(Me.NCopy)
        Me.GrpPrnt.Controls.Add(Me.Label25)
        Me.GrpPrnt.Enabled = False
        Me.GrpPrnt.Location = New System.Drawing.Point(15, 66)
        Me.GrpPrnt.Name = "GrpPrnt"
        Me.GrpPrnt.Size = New System.Drawing.Size(413, 93)
        Me.GrpPrnt.TabIndex = 3
        Me.GrpPrnt.TabStop = False
        Me.GrpPrnt.Text = "自定义打印设置："
        '
        'ChPrntBrk
        '
        Me.ChPrntBrk.AutoSize = True
        Me.ChPrntBrk.Enabled = False
        Me.ChPrntBrk.Location = New System.Drawing.Point(321, 46)
        Me.ChPrntBrk.Name = "ChPrntBrk"
        Me.ChPrntBrk.Size = New System.Drawing.Size(86, 17)
        Me.ChPrntBrk.TabIndex = 10
        Me.ChPrntBrk.Text = "打印指定节"
        Me.ChPrntBrk.UseVisualStyleBackColor = True
        '
        'ChMamal
        '
        Me.ChMamal.AutoSize = True
        Me.ChMamal.Location = New System.Drawing.Point(24, 67)
        Me.ChMamal.Name = "ChMamal"
        Me.ChMamal.Size = New System.Drawing.Size(98, 17)
        Me.ChMamal.TabIndex = 9
        Me.ChMamal.Text = "人工双面打印"
        Me.ChMamal.UseVisualStyleBackColor = True
        '
        'ChOdd
        '
        Me.ChOdd.AutoSize = True
        Me.ChOdd.Enabled = False
        Me.ChOdd.Location = New System.Drawing.Point(321, 19)
        Me.ChOdd.Name = "ChOdd"
        Me.ChOdd.Size = New System.Drawing.Size(62, 17)
        Me.ChOdd.TabIndex = 8
        Me.ChOdd.Text = "奇数页"
        Me.ChOdd.UseVisualStyleBackColor = True
        '
        'ChEven
        '
        Me.ChEven.AutoSize = True
        Me.ChEven.Enabled = False
        Me.ChEven.Location = New System.Drawing.Point(253, 20)
        Me.ChEven.Name = "ChEven"
        Me.ChEven.Size = New System.Drawing.Size(62, 17)
        Me.ChEven.TabIndex = 7
        Me.ChEven.Text = "偶数页"
        Me.ChEven.UseVisualStyleBackColor = True
        '
        'ChPage
        '
        Me.ChPage.AutoSize = True
        Me.ChPage.Location = New System.Drawing.Point(128, 67)
        Me.ChPage.Name = "ChPage"
        Me.ChPage.Size = New System.Drawing.Size(74, 17)
        Me.ChPage.TabIndex = 6
        Me.ChPage.Text = "逐份打印"
        Me.ChPage.UseVisualStyleBackColor = True
        '
        'ChAllPage
        '
        Me.ChAllPage.AutoSize = True
        Me.ChAllPage.Checked = True
        Me.ChAllPage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChAllPage.Location = New System.Drawing.Point(174, 20)
        Me.ChAllPage.Name = "ChAllPage"
        Me.ChAllPage.Size = New System.Drawing.Size(74, 17)
        Me.ChAllPage.TabIndex = 5
        Me.ChAllPage.Text = "所有页面"
        Me.ChAllPage.UseVisualStyleBackColor = True
        '
        'RPrntCustom
        '
        Me.RPrntCustom.AutoSize = True
        Me.RPrntCustom.Location = New System.Drawing.Point(102, 46)
        Me.RPrntCustom.Name = "RPrntCustom"
        Me.RPrntCustom.Size = New System.Drawing.Size(85, 17)
        Me.RPrntCustom.TabIndex = 3
        Me.RPrntCustom.TabStop = True
        Me.RPrntCustom.Text = "打印指定页"
        Me.RPrntCustom.UseVisualStyleBackColor = True
        '
        'RPrntAll
        '
        Me.RPrntAll.AutoSize = True
        Me.RPrntAll.Checked = True
        Me.RPrntAll.Location = New System.Drawing.Point(21, 44)
        Me.RPrntAll.Name = "RPrntAll"
        Me.RPrntAll.Size = New System.Drawing.Size(73, 17)
        Me.RPrntAll.TabIndex = 2
        Me.RPrntAll.TabStop = True
        Me.RPrntAll.Text = "打印全部"
        Me.RPrntAll.UseVisualStyleBackColor = True
        '
        'NCopy
        '
        Me.NCopy.Location = New System.Drawing.Point(90, 17)
        Me.NCopy.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.NCopy.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NCopy.Name = "NCopy"
        Me.NCopy.Size = New System.Drawing.Size(69, 20)
        Me.NCopy.TabIndex = 1
        Me.NCopy.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(13, 19)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(67, 13)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "打印份数："
        '
        'ChMergeAndPrnt
        '
        Me.ChMergeAndPrnt.AutoSize = True
        Me.ChMergeAndPrnt.Enabled = False
        Me.ChMergeAndPrnt.Location = New System.Drawing.Point(269, 42)
        Me.ChMergeAndPrnt.Name = "ChMergeAndPrnt"
        Me.ChMergeAndPrnt.Size = New System.Drawing.Size(98, 17)
        Me.ChMergeAndPrnt.TabIndex = 2
        Me.ChMergeAndPrnt.Text = "合并后再打印"
        Me.ChMergeAndPrnt.UseVisualStyleBackColor = True
        '
        'RMerge
        '
        Me.RMerge.AutoSize = True
        Me.RMerge.Location = New System.Drawing.Point(211, 17)
        Me.RMerge.Name = "RMerge"
        Me.RMerge.Size = New System.Drawing.Size(85, 17)
        Me.RMerge.TabIndex = 1
        Me.RMerge.Text = "仅文件合并"
        Me.RMerge.UseVisualStyleBackColor = True
        '
        'RprintOnly
        '
        Me.RprintOnly.AutoSize = True
        Me.RprintOnly.Checked = True
        Me.RprintOnly.Location = New System.Drawing.Point(15, 19)
        Me.RprintOnly.Name = "RprintOnly"
        Me.RprintOnly.Size = New System.Drawing.Size(163, 17)
        Me.RprintOnly.TabIndex = 0
        Me.RprintOnly.TabStop = True
        Me.RprintOnly.Text = "仅打印(忽略所有其他操作)"
        Me.RprintOnly.UseVisualStyleBackColor = True
        '
        'GrpOps9
        '
        Me.GrpOps9.Controls.Add(Me.GrpPage)
        Me.GrpOps9.Controls.Add(Me.ChPageSetup)
        Me.GrpOps9.Location = New System.Drawing.Point(937, 19)
        Me.GrpOps9.Name = "GrpOps9"
        Me.GrpOps9.Size = New System.Drawing.Size(413, 138)
        Me.GrpOps9.TabIndex = 60
        Me.GrpOps9.TabStop = False
        Me.GrpOps9.Text = "文档页面、格式设置："
        Me.GrpOps9.Visible = False
        '
        'GrpPage
        '
        Me.GrpPage.Controls.Add(Me.Label43)
        Me.GrpPage.Controls.Add(Me.TPageSize)
        Me.GrpPage.Controls.Add(Me.ChOmitEdge)
        Me.GrpPage.Controls.Add(Me.CmbPaperDirection)
        Me.GrpPage.Controls.Add(Me.CmbPageSize)
        Me.GrpPage.Controls.Add(Me.Label22)
        Me.GrpPage.Controls.Add(Me.TPageRight)
        Me.GrpPage.Controls.Add(Me.Label21)
        Me.GrpPage.Controls.Add(Me.TPageLeft)
        Me.GrpPage.Controls.Add(Me.Label20)
        Me.GrpPage.Controls.Add(Me.TPageBottom)
        Me.GrpPage.Controls.Add(Me.Label19)
        Me.GrpPage.Controls.Add(Me.TPageTop)
        Me.GrpPage.Controls.Add(Me.Label18)
        Me.GrpPage.Location = New System.Drawing.Point(12, 38)
        Me.GrpPage.Name = "GrpPage"
        Me.GrpPage.Size = New System.Drawing.Size(395, 94)
        Me.GrpPage.TabIndex = 2
        Me.GrpPage.TabStop = False
        Me.GrpPage.Text = "页面设置(厘米)："
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(183, 21)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(67, 13)
        Me.Label43.TabIndex = 8
        Me.Label43.Text = "纸张方向："
        '
        'TPageSize
        '
        Me.TPageSize.Enabled = False
        Me.TPageSize.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TPageSize.Location = New System.Drawing.Point(261, 66)
        Me.TPageSize.MaxLength = 11
        Me.TPageSize.Name = "TPageSize"
        Me.TPageSize.Size = New System.Drawing.Size(125, 20)
        Me.TPageSize.TabIndex = 7
        Me.TPageSize.Text = "21.0x29.7"
        '
        'ChOmitEdge
        '
        Me.ChOmitEdge.AutoSize = True
        Me.ChOmitEdge.Location = New System.Drawing.Point(9, 18)
        Me.ChOmitEdge.Name = "ChOmitEdge"
        Me.ChOmitEdge.Size = New System.Drawing.Size(98, 17)
        Me.ChOmitEdge.TabIndex = 6
        Me.ChOmitEdge.Text = "忽略边距设置"
        Me.ChOmitEdge.UseVisualStyleBackColor = True
        '
        'CmbPaperDirection
        '
        Me.CmbPaperDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPaperDirection.FormattingEnabled = True
        Me.CmbPaperDirection.Items.AddRange(New Object() {"忽略设置", "纵向", "横向"})
        Me.CmbPaperDirection.Location = New System.Drawing.Point(260, 17)
        Me.CmbPaperDirection.Name = "CmbPaperDirection"
        Me.CmbPaperDirection.Size = New System.Drawing.Size(126, 21)
        Me.CmbPaperDirection.TabIndex = 5
        '
        'CmbPageSize
        '
        Me.CmbPageSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPageSize.FormattingEnabled = True
        Me.CmbPageSize.Items.AddRange(New Object() {"0-A3", "1-A4", "2-A5", "3-B4", "4-B5", "5-Executive", "6-Folio", "7-Ledger", "8-Legal", "9-Letter", "10-EnvelopDL", "11-Quarto", "12-Statement", "13-Tabloid", "14-Paper10x14", "15-Paper11x17", "16-自定义", "忽略纸张设置"})
        Me.CmbPageSize.Location = New System.Drawing.Point(259, 41)
        Me.CmbPageSize.Name = "CmbPageSize"
        Me.CmbPageSize.Size = New System.Drawing.Size(128, 21)
        Me.CmbPageSize.TabIndex = 4
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(190, 45)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(67, 13)
        Me.Label22.TabIndex = 3
        Me.Label22.Text = "纸张大小："
        '
        'TPageRight
        '
        Me.TPageRight.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TPageRight.Location = New System.Drawing.Point(101, 59)
        Me.TPageRight.MaxLength = 5
        Me.TPageRight.Name = "TPageRight"
        Me.TPageRight.Size = New System.Drawing.Size(40, 20)
        Me.TPageRight.TabIndex = 1
        Me.TPageRight.Text = "1.5"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(77, 62)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(31, 13)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "右："
        '
        'TPageLeft
        '
        Me.TPageLeft.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TPageLeft.Location = New System.Drawing.Point(31, 61)
        Me.TPageLeft.MaxLength = 5
        Me.TPageLeft.Name = "TPageLeft"
        Me.TPageLeft.Size = New System.Drawing.Size(40, 20)
        Me.TPageLeft.TabIndex = 1
        Me.TPageLeft.Text = "1.5"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(7, 64)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(31, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "左："
        '
        'TPageBottom
        '
        Me.TPageBottom.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TPageBottom.Location = New System.Drawing.Point(101, 37)
        Me.TPageBottom.MaxLength = 5
        Me.TPageBottom.Name = "TPageBottom"
        Me.TPageBottom.Size = New System.Drawing.Size(40, 20)
        Me.TPageBottom.TabIndex = 1
        Me.TPageBottom.Text = "1.5"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(77, 40)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(31, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "下："
        '
        'TPageTop
        '
        Me.TPageTop.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TPageTop.Location = New System.Drawing.Point(31, 38)
        Me.TPageTop.MaxLength = 5
        Me.TPageTop.Name = "TPageTop"
        Me.TPageTop.Size = New System.Drawing.Size(40, 20)
        Me.TPageTop.TabIndex = 1
        Me.TPageTop.Text = "1.5"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(7, 38)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(31, 13)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "上："
        '
        'ChPageSetup
        '
        Me.ChPageSetup.AutoSize = True
        Me.ChPageSetup.Checked = True
        Me.ChPageSetup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChPageSetup.Location = New System.Drawing.Point(9, 18)
        Me.ChPageSetup.Name = "ChPageSetup"
        Me.ChPageSetup.Size = New System.Drawing.Size(74, 17)
        Me.ChPageSetup.TabIndex = 0
        Me.ChPageSetup.Text = "页面设置"
        Me.ChPageSetup.UseVisualStyleBackColor = True
        '
        'GrpOps15
        '
        Me.GrpOps15.Controls.Add(Me.ChCopyMul)
        Me.GrpOps15.Controls.Add(Me.BAddCopyImg)
        Me.GrpOps15.Controls.Add(Me.ListBox3)
        Me.GrpOps15.Controls.Add(Me.ChCopyRightImg)
        Me.GrpOps15.Controls.Add(Me.CmbCopyImgPos)
        Me.GrpOps15.Controls.Add(Me.ChCopyRightText)
        Me.GrpOps15.Controls.Add(Me.GrpText)
        Me.GrpOps15.Location = New System.Drawing.Point(975, 173)
        Me.GrpOps15.Name = "GrpOps15"
        Me.GrpOps15.Size = New System.Drawing.Size(553, 238)
        Me.GrpOps15.TabIndex = 65
        Me.GrpOps15.TabStop = False
        Me.GrpOps15.Text = "版权文图、文字插入设置："
        Me.GrpOps15.Visible = False
        '
        'BAddCopyImg
        '
        Me.BAddCopyImg.Enabled = False
        Me.BAddCopyImg.Location = New System.Drawing.Point(205, 148)
        Me.BAddCopyImg.Name = "BAddCopyImg"
        Me.BAddCopyImg.Size = New System.Drawing.Size(133, 22)
        Me.BAddCopyImg.TabIndex = 15
        Me.BAddCopyImg.Text = "导入版权图片文件(&C)..."
        Me.BAddCopyImg.UseVisualStyleBackColor = True
        '
        'CmbCopyImgPos
        '
        Me.CmbCopyImgPos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCopyImgPos.Enabled = False
        Me.CmbCopyImgPos.FormattingEnabled = True
        Me.CmbCopyImgPos.Items.AddRange(New Object() {"仅文档首", "仅文档尾", "文档首尾", "文档中随机位置"})
        Me.CmbCopyImgPos.Location = New System.Drawing.Point(90, 151)
        Me.CmbCopyImgPos.Name = "CmbCopyImgPos"
        Me.CmbCopyImgPos.Size = New System.Drawing.Size(105, 21)
        Me.CmbCopyImgPos.TabIndex = 3
        '
        'GrpText
        '
        Me.GrpText.Controls.Add(Me.NCopyInsertMid)
        Me.GrpText.Controls.Add(Me.TTMess)
        Me.GrpText.Controls.Add(Me.TCopyTextList)
        Me.GrpText.Controls.Add(Me.ChRndCopyRightText)
        Me.GrpText.Controls.Add(Me.NCopyRight)
        Me.GrpText.Controls.Add(Me.CmbCopyRightTextPos)
        Me.GrpText.Controls.Add(Me.Label33)
        Me.GrpText.Controls.Add(Me.ChCopyMessChars)
        Me.GrpText.Controls.Add(Me.LCopyColor)
        Me.GrpText.Controls.Add(Me.Label35)
        Me.GrpText.Controls.Add(Me.NCopyFontsize)
        Me.GrpText.Controls.Add(Me.Label34)
        Me.GrpText.Location = New System.Drawing.Point(22, 23)
        Me.GrpText.Name = "GrpText"
        Me.GrpText.Size = New System.Drawing.Size(524, 119)
        Me.GrpText.TabIndex = 16
        Me.GrpText.TabStop = False
        '
        'NCopyInsertMid
        '
        Me.NCopyInsertMid.Enabled = False
        Me.NCopyInsertMid.Location = New System.Drawing.Point(327, 13)
        Me.NCopyInsertMid.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NCopyInsertMid.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NCopyInsertMid.Name = "NCopyInsertMid"
        Me.NCopyInsertMid.Size = New System.Drawing.Size(53, 20)
        Me.NCopyInsertMid.TabIndex = 5
        Me.NCopyInsertMid.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'TCopyTextList
        '
        Me.TCopyTextList.Location = New System.Drawing.Point(12, 67)
        Me.TCopyTextList.Multiline = True
        Me.TCopyTextList.Name = "TCopyTextList"
        Me.TCopyTextList.Size = New System.Drawing.Size(506, 44)
        Me.TCopyTextList.TabIndex = 12
        Me.TCopyTextList.Text = "在此粘贴要随机抽取添加到文档中的版权文字列表1，每行最多30字" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "在此粘贴要随机抽取添加到文档中的版权文字列表2，每行最多30字"
        '
        'ChRndCopyRightText
        '
        Me.ChRndCopyRightText.AutoSize = True
        Me.ChRndCopyRightText.Location = New System.Drawing.Point(12, 18)
        Me.ChRndCopyRightText.Name = "ChRndCopyRightText"
        Me.ChRndCopyRightText.Size = New System.Drawing.Size(74, 17)
        Me.ChRndCopyRightText.TabIndex = 1
        Me.ChRndCopyRightText.Text = "随机文字"
        Me.ChRndCopyRightText.UseVisualStyleBackColor = True
        '
        'CmbCopyRightTextPos
        '
        Me.CmbCopyRightTextPos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCopyRightTextPos.FormattingEnabled = True
        Me.CmbCopyRightTextPos.Items.AddRange(New Object() {"仅文档首", "仅文档尾", "文档首尾", "文档中随机位置"})
        Me.CmbCopyRightTextPos.Location = New System.Drawing.Point(154, 16)
        Me.CmbCopyRightTextPos.Name = "CmbCopyRightTextPos"
        Me.CmbCopyRightTextPos.Size = New System.Drawing.Size(105, 21)
        Me.CmbCopyRightTextPos.TabIndex = 3
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(268, 16)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(187, 13)
        Me.Label33.TabIndex = 4
        Me.Label33.Text = "平均间隔                      段落插入1次"
        '
        'ChCopyMessChars
        '
        Me.ChCopyMessChars.AutoSize = True
        Me.ChCopyMessChars.Enabled = False
        Me.ChCopyMessChars.Location = New System.Drawing.Point(143, 46)
        Me.ChCopyMessChars.Name = "ChCopyMessChars"
        Me.ChCopyMessChars.Size = New System.Drawing.Size(134, 17)
        Me.ChCopyMessChars.TabIndex = 10
        Me.ChCopyMessChars.Text = "仅使用随机乱码字符"
        Me.ChCopyMessChars.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(132, 19)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(19, 13)
        Me.Label35.TabIndex = 7
        Me.Label35.Text = "个"
        '
        'NCopyFontsize
        '
        Me.NCopyFontsize.Location = New System.Drawing.Point(47, 41)
        Me.NCopyFontsize.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NCopyFontsize.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NCopyFontsize.Name = "NCopyFontsize"
        Me.NCopyFontsize.Size = New System.Drawing.Size(39, 20)
        Me.NCopyFontsize.TabIndex = 8
        Me.NCopyFontsize.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(12, 43)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(43, 13)
        Me.Label34.TabIndex = 6
        Me.Label34.Text = "字号："
        '
        'GrpOps14
        '
        Me.GrpOps14.Controls.Add(Me.RResetPic)
        Me.GrpOps14.Controls.Add(Me.GrpResetPic)
        Me.GrpOps14.Controls.Add(Me.BNewPic)
        Me.GrpOps14.Controls.Add(Me.TNewPic)
        Me.GrpOps14.Controls.Add(Me.RPicReplace)
        Me.GrpOps14.Controls.Add(Me.RDelPics)
        Me.GrpOps14.Controls.Add(Me.GroupBox3)
        Me.GrpOps14.Location = New System.Drawing.Point(1009, 307)
        Me.GrpOps14.Name = "GrpOps14"
        Me.GrpOps14.Size = New System.Drawing.Size(740, 241)
        Me.GrpOps14.TabIndex = 66
        Me.GrpOps14.TabStop = False
        Me.GrpOps14.Text = "图片处理设置(尺寸单位：毫米)："
        Me.GrpOps14.Visible = False
        '
        'RResetPic
        '
        Me.RResetPic.AutoSize = True
        Me.RResetPic.Location = New System.Drawing.Point(29, 116)
        Me.RResetPic.Name = "RResetPic"
        Me.RResetPic.Size = New System.Drawing.Size(73, 17)
        Me.RResetPic.TabIndex = 5
        Me.RResetPic.TabStop = True
        Me.RResetPic.Text = "重设图片"
        Me.RResetPic.UseVisualStyleBackColor = True
        '
        'GrpResetPic
        '
        Me.GrpResetPic.Controls.Add(Me.CmbPicLayer)
        Me.GrpResetPic.Controls.Add(Me.Label50)
        Me.GrpResetPic.Controls.Add(Me.ChCrop)
        Me.GrpResetPic.Controls.Add(Me.GrpCrop)
        Me.GrpResetPic.Controls.Add(Me.NBright)
        Me.GrpResetPic.Controls.Add(Me.NContrast)
        Me.GrpResetPic.Controls.Add(Me.ChConBrt)
        Me.GrpResetPic.Controls.Add(Me.TScreenTip)
        Me.GrpResetPic.Controls.Add(Me.ChScreenTip)
        Me.GrpResetPic.Controls.Add(Me.ChFloat)
        Me.GrpResetPic.Controls.Add(Me.ChInLine)
        Me.GrpResetPic.Controls.Add(Me.ChVertical)
        Me.GrpResetPic.Controls.Add(Me.ChHorizone)
        Me.GrpResetPic.Controls.Add(Me.NRotate)
        Me.GrpResetPic.Controls.Add(Me.ChRotate)
        Me.GrpResetPic.Controls.Add(Me.Label36)
        Me.GrpResetPic.Controls.Add(Me.NPicZoom)
        Me.GrpResetPic.Controls.Add(Me.ChZoom)
        Me.GrpResetPic.Controls.Add(Me.TResetHyper)
        Me.GrpResetPic.Controls.Add(Me.ChResetHyper)
        Me.GrpResetPic.Controls.Add(Me.NResetH)
        Me.GrpResetPic.Controls.Add(Me.ChResetW)
        Me.GrpResetPic.Controls.Add(Me.TResetAlt)
        Me.GrpResetPic.Controls.Add(Me.ChResetALt)
        Me.GrpResetPic.Controls.Add(Me.ChResetH)
        Me.GrpResetPic.Controls.Add(Me.NResetW)
        Me.GrpResetPic.Enabled = False
        Me.GrpResetPic.Location = New System.Drawing.Point(33, 117)
        Me.GrpResetPic.Name = "GrpResetPic"
        Me.GrpResetPic.Size = New System.Drawing.Size(692, 118)
        Me.GrpResetPic.TabIndex = 6
        Me.GrpResetPic.TabStop = False
        '
        'CmbPicLayer
        '
        Me.CmbPicLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPicLayer.Enabled = False
        Me.CmbPicLayer.FormattingEnabled = True
        Me.CmbPicLayer.Items.AddRange(New Object() {"浮于文字上方", "浮于文字下方", "四周型", "上下行"})
        Me.CmbPicLayer.Location = New System.Drawing.Point(373, 92)
        Me.CmbPicLayer.Name = "CmbPicLayer"
        Me.CmbPicLayer.Size = New System.Drawing.Size(119, 21)
        Me.CmbPicLayer.TabIndex = 28
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(294, 93)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(67, 13)
        Me.Label50.TabIndex = 27
        Me.Label50.Text = "文字环绕："
        '
        'ChCrop
        '
        Me.ChCrop.AutoSize = True
        Me.ChCrop.Location = New System.Drawing.Point(482, 17)
        Me.ChCrop.Name = "ChCrop"
        Me.ChCrop.Size = New System.Drawing.Size(50, 17)
        Me.ChCrop.TabIndex = 26
        Me.ChCrop.Text = "裁剪"
        Me.ChCrop.UseVisualStyleBackColor = True
        '
        'GrpCrop
        '
        Me.GrpCrop.Controls.Add(Me.ChPercent)
        Me.GrpCrop.Controls.Add(Me.NCropRight)
        Me.GrpCrop.Controls.Add(Me.NCropLeft)
        Me.GrpCrop.Controls.Add(Me.NCropBottom)
        Me.GrpCrop.Controls.Add(Me.NCropTop)
        Me.GrpCrop.Controls.Add(Me.Label42)
        Me.GrpCrop.Controls.Add(Me.Label40)
        Me.GrpCrop.Controls.Add(Me.Label41)
        Me.GrpCrop.Controls.Add(Me.Label39)
        Me.GrpCrop.Enabled = False
        Me.GrpCrop.Location = New System.Drawing.Point(500, 18)
        Me.GrpCrop.Name = "GrpCrop"
        Me.GrpCrop.Size = New System.Drawing.Size(187, 88)
        Me.GrpCrop.TabIndex = 24
        Me.GrpCrop.TabStop = False
        '
        'ChPercent
        '
        Me.ChPercent.AutoSize = True
        Me.ChPercent.Location = New System.Drawing.Point(38, 68)
        Me.ChPercent.Name = "ChPercent"
        Me.ChPercent.Size = New System.Drawing.Size(62, 17)
        Me.ChPercent.TabIndex = 5
        Me.ChPercent.Text = "百分比"
        Me.ChPercent.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(92, 40)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(31, 13)
        Me.Label42.TabIndex = 0
        Me.Label42.Text = "右："
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(6, 40)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(31, 13)
        Me.Label40.TabIndex = 0
        Me.Label40.Text = "下："
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(93, 18)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(31, 13)
        Me.Label41.TabIndex = 0
        Me.Label41.Text = "左："
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(7, 18)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(31, 13)
        Me.Label39.TabIndex = 0
        Me.Label39.Text = "上："
        '
        'ChConBrt
        '
        Me.ChConBrt.AutoSize = True
        Me.ChConBrt.Location = New System.Drawing.Point(293, 71)
        Me.ChConBrt.Name = "ChConBrt"
        Me.ChConBrt.Size = New System.Drawing.Size(92, 17)
        Me.ChConBrt.TabIndex = 21
        Me.ChConBrt.Text = "亮度对比度="
        Me.ChConBrt.UseVisualStyleBackColor = True
        '
        'TScreenTip
        '
        Me.TScreenTip.Enabled = False
        Me.TScreenTip.Location = New System.Drawing.Point(98, 88)
        Me.TScreenTip.Name = "TScreenTip"
        Me.TScreenTip.Size = New System.Drawing.Size(180, 20)
        Me.TScreenTip.TabIndex = 20
        '
        'ChScreenTip
        '
        Me.ChScreenTip.AutoSize = True
        Me.ChScreenTip.Location = New System.Drawing.Point(16, 90)
        Me.ChScreenTip.Name = "ChScreenTip"
        Me.ChScreenTip.Size = New System.Drawing.Size(74, 17)
        Me.ChScreenTip.TabIndex = 19
        Me.ChScreenTip.Text = "屏幕提示"
        Me.ChScreenTip.UseVisualStyleBackColor = True
        '
        'ChFloat
        '
        Me.ChFloat.AutoSize = True
        Me.ChFloat.Location = New System.Drawing.Point(364, 35)
        Me.ChFloat.Name = "ChFloat"
        Me.ChFloat.Size = New System.Drawing.Size(74, 17)
        Me.ChFloat.TabIndex = 18
        Me.ChFloat.Text = "转浮动式"
        Me.ChFloat.UseVisualStyleBackColor = True
        '
        'ChInLine
        '
        Me.ChInLine.AutoSize = True
        Me.ChInLine.Location = New System.Drawing.Point(293, 37)
        Me.ChInLine.Name = "ChInLine"
        Me.ChInLine.Size = New System.Drawing.Size(74, 17)
        Me.ChInLine.TabIndex = 17
        Me.ChInLine.Text = "转嵌入式"
        Me.ChInLine.UseVisualStyleBackColor = True
        '
        'ChVertical
        '
        Me.ChVertical.AutoSize = True
        Me.ChVertical.Location = New System.Drawing.Point(364, 56)
        Me.ChVertical.Name = "ChVertical"
        Me.ChVertical.Size = New System.Drawing.Size(74, 17)
        Me.ChVertical.TabIndex = 16
        Me.ChVertical.Text = "垂直居中"
        Me.ChVertical.UseVisualStyleBackColor = True
        '
        'ChHorizone
        '
        Me.ChHorizone.AutoSize = True
        Me.ChHorizone.Location = New System.Drawing.Point(292, 56)
        Me.ChHorizone.Name = "ChHorizone"
        Me.ChHorizone.Size = New System.Drawing.Size(74, 17)
        Me.ChHorizone.TabIndex = 15
        Me.ChHorizone.Text = "水平居中"
        Me.ChHorizone.UseVisualStyleBackColor = True
        '
        'ChRotate
        '
        Me.ChRotate.AutoSize = True
        Me.ChRotate.Location = New System.Drawing.Point(383, 20)
        Me.ChRotate.Name = "ChRotate"
        Me.ChRotate.Size = New System.Drawing.Size(56, 17)
        Me.ChRotate.TabIndex = 13
        Me.ChRotate.Text = "旋转="
        Me.ChRotate.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(358, 21)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(15, 13)
        Me.Label36.TabIndex = 12
        Me.Label36.Text = "%"
        '
        'NPicZoom
        '
        Me.NPicZoom.Location = New System.Drawing.Point(313, 17)
        Me.NPicZoom.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.NPicZoom.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NPicZoom.Name = "NPicZoom"
        Me.NPicZoom.Size = New System.Drawing.Size(41, 20)
        Me.NPicZoom.TabIndex = 11
        Me.NPicZoom.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'ChZoom
        '
        Me.ChZoom.AutoSize = True
        Me.ChZoom.Location = New System.Drawing.Point(233, 19)
        Me.ChZoom.Name = "ChZoom"
        Me.ChZoom.Size = New System.Drawing.Size(80, 17)
        Me.ChZoom.TabIndex = 10
        Me.ChZoom.Text = "等比缩放="
        Me.ChZoom.UseVisualStyleBackColor = True
        '
        'TResetHyper
        '
        Me.TResetHyper.Enabled = False
        Me.TResetHyper.Location = New System.Drawing.Point(98, 67)
        Me.TResetHyper.Name = "TResetHyper"
        Me.TResetHyper.Size = New System.Drawing.Size(180, 20)
        Me.TResetHyper.TabIndex = 9
        '
        'ChResetHyper
        '
        Me.ChResetHyper.AutoSize = True
        Me.ChResetHyper.Location = New System.Drawing.Point(16, 67)
        Me.ChResetHyper.Name = "ChResetHyper"
        Me.ChResetHyper.Size = New System.Drawing.Size(74, 17)
        Me.ChResetHyper.TabIndex = 8
        Me.ChResetHyper.Text = "原超链接"
        Me.ChResetHyper.UseVisualStyleBackColor = True
        '
        'ChResetW
        '
        Me.ChResetW.AutoSize = True
        Me.ChResetW.Location = New System.Drawing.Point(16, 19)
        Me.ChResetW.Name = "ChResetW"
        Me.ChResetW.Size = New System.Drawing.Size(44, 17)
        Me.ChResetW.TabIndex = 2
        Me.ChResetW.Text = "宽="
        Me.ChResetW.UseVisualStyleBackColor = True
        '
        'TResetAlt
        '
        Me.TResetAlt.Enabled = False
        Me.TResetAlt.Location = New System.Drawing.Point(98, 43)
        Me.TResetAlt.Name = "TResetAlt"
        Me.TResetAlt.Size = New System.Drawing.Size(180, 20)
        Me.TResetAlt.TabIndex = 7
        '
        'ChResetALt
        '
        Me.ChResetALt.AutoSize = True
        Me.ChResetALt.Location = New System.Drawing.Point(15, 41)
        Me.ChResetALt.Name = "ChResetALt"
        Me.ChResetALt.Size = New System.Drawing.Size(74, 17)
        Me.ChResetALt.TabIndex = 6
        Me.ChResetALt.Text = "可选文字"
        Me.ChResetALt.UseVisualStyleBackColor = True
        '
        'ChResetH
        '
        Me.ChResetH.AutoSize = True
        Me.ChResetH.Location = New System.Drawing.Point(128, 19)
        Me.ChResetH.Name = "ChResetH"
        Me.ChResetH.Size = New System.Drawing.Size(44, 17)
        Me.ChResetH.TabIndex = 2
        Me.ChResetH.Text = "高="
        Me.ChResetH.UseVisualStyleBackColor = True
        '
        'BNewPic
        '
        Me.BNewPic.Enabled = False
        Me.BNewPic.Location = New System.Drawing.Point(655, 87)
        Me.BNewPic.Name = "BNewPic"
        Me.BNewPic.Size = New System.Drawing.Size(76, 24)
        Me.BNewPic.TabIndex = 4
        Me.BNewPic.Text = "新图片..."
        Me.BNewPic.UseVisualStyleBackColor = True
        '
        'TNewPic
        '
        Me.TNewPic.Enabled = False
        Me.TNewPic.Location = New System.Drawing.Point(257, 90)
        Me.TNewPic.Name = "TNewPic"
        Me.TNewPic.ReadOnly = True
        Me.TNewPic.Size = New System.Drawing.Size(384, 20)
        Me.TNewPic.TabIndex = 3
        '
        'RPicReplace
        '
        Me.RPicReplace.AutoSize = True
        Me.RPicReplace.Location = New System.Drawing.Point(147, 90)
        Me.RPicReplace.Name = "RPicReplace"
        Me.RPicReplace.Size = New System.Drawing.Size(97, 17)
        Me.RPicReplace.TabIndex = 2
        Me.RPicReplace.TabStop = True
        Me.RPicReplace.Text = "用新图片替换"
        Me.RPicReplace.UseVisualStyleBackColor = True
        '
        'RDelPics
        '
        Me.RDelPics.AutoSize = True
        Me.RDelPics.Location = New System.Drawing.Point(27, 90)
        Me.RDelPics.Name = "RDelPics"
        Me.RDelPics.Size = New System.Drawing.Size(109, 17)
        Me.RDelPics.TabIndex = 1
        Me.RDelPics.TabStop = True
        Me.RDelPics.Text = "删除命中的图片"
        Me.RDelPics.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CmbSytle)
        Me.GroupBox3.Controls.Add(Me.TScreenTips)
        Me.GroupBox3.Controls.Add(Me.ChScreenTips)
        Me.GroupBox3.Controls.Add(Me.THyperOri)
        Me.GroupBox3.Controls.Add(Me.ChHyperOri)
        Me.GroupBox3.Controls.Add(Me.TAlternativeText)
        Me.GroupBox3.Controls.Add(Me.ChAlternativeText)
        Me.GroupBox3.Controls.Add(Me.ChOriSize)
        Me.GroupBox3.Controls.Add(Me.NPicHeight)
        Me.GroupBox3.Controls.Add(Me.CmbPicHeight)
        Me.GroupBox3.Controls.Add(Me.NPicWid)
        Me.GroupBox3.Controls.Add(Me.ChPicHeight)
        Me.GroupBox3.Controls.Add(Me.CmbPicW)
        Me.GroupBox3.Controls.Add(Me.ChPicWid)
        Me.GroupBox3.Controls.Add(Me.RShapeCustom)
        Me.GroupBox3.Controls.Add(Me.RAllShape)
        Me.GroupBox3.Location = New System.Drawing.Point(18, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(719, 68)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "目标图片："
        '
        'CmbSytle
        '
        Me.CmbSytle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSytle.Enabled = False
        Me.CmbSytle.FormattingEnabled = True
        Me.CmbSytle.Items.AddRange(New Object() {"所有版式", "仅嵌入式", "仅浮动式", "仅浮于文字上方", "仅浮于文字下方"})
        Me.CmbSytle.Location = New System.Drawing.Point(552, 16)
        Me.CmbSytle.Name = "CmbSytle"
        Me.CmbSytle.Size = New System.Drawing.Size(154, 21)
        Me.CmbSytle.TabIndex = 12
        '
        'TScreenTips
        '
        Me.TScreenTips.Enabled = False
        Me.TScreenTips.Location = New System.Drawing.Point(580, 41)
        Me.TScreenTips.Name = "TScreenTips"
        Me.TScreenTips.Size = New System.Drawing.Size(124, 20)
        Me.TScreenTips.TabIndex = 11
        '
        'ChScreenTips
        '
        Me.ChScreenTips.AutoSize = True
        Me.ChScreenTips.Enabled = False
        Me.ChScreenTips.Location = New System.Drawing.Point(507, 42)
        Me.ChScreenTips.Name = "ChScreenTips"
        Me.ChScreenTips.Size = New System.Drawing.Size(74, 17)
        Me.ChScreenTips.TabIndex = 10
        Me.ChScreenTips.Text = "屏幕提示"
        Me.ChScreenTips.UseVisualStyleBackColor = True
        '
        'THyperOri
        '
        Me.THyperOri.Enabled = False
        Me.THyperOri.Location = New System.Drawing.Point(338, 42)
        Me.THyperOri.Name = "THyperOri"
        Me.THyperOri.Size = New System.Drawing.Size(160, 20)
        Me.THyperOri.TabIndex = 9
        '
        'ChHyperOri
        '
        Me.ChHyperOri.AutoSize = True
        Me.ChHyperOri.Enabled = False
        Me.ChHyperOri.Location = New System.Drawing.Point(258, 44)
        Me.ChHyperOri.Name = "ChHyperOri"
        Me.ChHyperOri.Size = New System.Drawing.Size(74, 17)
        Me.ChHyperOri.TabIndex = 8
        Me.ChHyperOri.Text = "原超链接"
        Me.ChHyperOri.UseVisualStyleBackColor = True
        '
        'TAlternativeText
        '
        Me.TAlternativeText.Enabled = False
        Me.TAlternativeText.Location = New System.Drawing.Point(97, 41)
        Me.TAlternativeText.Name = "TAlternativeText"
        Me.TAlternativeText.Size = New System.Drawing.Size(151, 20)
        Me.TAlternativeText.TabIndex = 7
        '
        'ChAlternativeText
        '
        Me.ChAlternativeText.AutoSize = True
        Me.ChAlternativeText.Enabled = False
        Me.ChAlternativeText.Location = New System.Drawing.Point(12, 43)
        Me.ChAlternativeText.Name = "ChAlternativeText"
        Me.ChAlternativeText.Size = New System.Drawing.Size(74, 17)
        Me.ChAlternativeText.TabIndex = 6
        Me.ChAlternativeText.Text = "可选文字"
        Me.ChAlternativeText.UseVisualStyleBackColor = True
        '
        'ChOriSize
        '
        Me.ChOriSize.AutoSize = True
        Me.ChOriSize.Enabled = False
        Me.ChOriSize.Location = New System.Drawing.Point(442, 23)
        Me.ChOriSize.Name = "ChOriSize"
        Me.ChOriSize.Size = New System.Drawing.Size(98, 17)
        Me.ChOriSize.TabIndex = 5
        Me.ChOriSize.Text = "使用原始尺寸"
        Me.ChOriSize.UseVisualStyleBackColor = True
        '
        'NPicHeight
        '
        Me.NPicHeight.Enabled = False
        Me.NPicHeight.Location = New System.Drawing.Point(377, 20)
        Me.NPicHeight.Maximum = New Decimal(New Integer() {580, 0, 0, 0})
        Me.NPicHeight.Name = "NPicHeight"
        Me.NPicHeight.Size = New System.Drawing.Size(50, 20)
        Me.NPicHeight.TabIndex = 4
        Me.NPicHeight.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'CmbPicHeight
        '
        Me.CmbPicHeight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPicHeight.Enabled = False
        Me.CmbPicHeight.FormattingEnabled = True
        Me.CmbPicHeight.Items.AddRange(New Object() {"<=", "=", ">=", ">", "<", "<>"})
        Me.CmbPicHeight.Location = New System.Drawing.Point(338, 18)
        Me.CmbPicHeight.Name = "CmbPicHeight"
        Me.CmbPicHeight.Size = New System.Drawing.Size(32, 21)
        Me.CmbPicHeight.TabIndex = 3
        '
        'ChPicHeight
        '
        Me.ChPicHeight.AutoSize = True
        Me.ChPicHeight.Enabled = False
        Me.ChPicHeight.Location = New System.Drawing.Point(292, 21)
        Me.ChPicHeight.Name = "ChPicHeight"
        Me.ChPicHeight.Size = New System.Drawing.Size(38, 17)
        Me.ChPicHeight.TabIndex = 2
        Me.ChPicHeight.Text = "高"
        Me.ChPicHeight.UseVisualStyleBackColor = True
        '
        'CmbPicW
        '
        Me.CmbPicW.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPicW.Enabled = False
        Me.CmbPicW.FormattingEnabled = True
        Me.CmbPicW.Items.AddRange(New Object() {"<=", "=", ">=", ">", "<", "<>"})
        Me.CmbPicW.Location = New System.Drawing.Point(188, 17)
        Me.CmbPicW.Name = "CmbPicW"
        Me.CmbPicW.Size = New System.Drawing.Size(32, 21)
        Me.CmbPicW.TabIndex = 3
        '
        'ChPicWid
        '
        Me.ChPicWid.AutoSize = True
        Me.ChPicWid.Enabled = False
        Me.ChPicWid.Location = New System.Drawing.Point(142, 20)
        Me.ChPicWid.Name = "ChPicWid"
        Me.ChPicWid.Size = New System.Drawing.Size(38, 17)
        Me.ChPicWid.TabIndex = 2
        Me.ChPicWid.Text = "宽"
        Me.ChPicWid.UseVisualStyleBackColor = True
        '
        'RShapeCustom
        '
        Me.RShapeCustom.AutoSize = True
        Me.RShapeCustom.Location = New System.Drawing.Point(69, 17)
        Me.RShapeCustom.Name = "RShapeCustom"
        Me.RShapeCustom.Size = New System.Drawing.Size(61, 17)
        Me.RShapeCustom.TabIndex = 1
        Me.RShapeCustom.TabStop = True
        Me.RShapeCustom.Text = "自定义"
        Me.RShapeCustom.UseVisualStyleBackColor = True
        '
        'RAllShape
        '
        Me.RAllShape.AutoSize = True
        Me.RAllShape.Checked = True
        Me.RAllShape.Location = New System.Drawing.Point(10, 17)
        Me.RAllShape.Name = "RAllShape"
        Me.RAllShape.Size = New System.Drawing.Size(49, 17)
        Me.RAllShape.TabIndex = 0
        Me.RAllShape.TabStop = True
        Me.RAllShape.Text = "所有"
        Me.RAllShape.UseVisualStyleBackColor = True
        '
        'GrpOps8
        '
        Me.GrpOps8.Controls.Add(Me.NInsertMid)
        Me.GrpOps8.Controls.Add(Me.ChInsertMid)
        Me.GrpOps8.Controls.Add(Me.CmbInsertBreaks)
        Me.GrpOps8.Controls.Add(Me.ChHighInsert)
        Me.GrpOps8.Controls.Add(Me.ChInsertRear)
        Me.GrpOps8.Controls.Add(Me.LDocRear)
        Me.GrpOps8.Controls.Add(Me.LDocHead)
        Me.GrpOps8.Controls.Add(Me.ChInsertHead)
        Me.GrpOps8.Location = New System.Drawing.Point(1042, 276)
        Me.GrpOps8.Name = "GrpOps8"
        Me.GrpOps8.Size = New System.Drawing.Size(527, 120)
        Me.GrpOps8.TabIndex = 59
        Me.GrpOps8.TabStop = False
        Me.GrpOps8.Text = "插入文档设置："
        Me.GrpOps8.Visible = False
        '
        'ChInsertMid
        '
        Me.ChInsertMid.AutoSize = True
        Me.ChInsertMid.Enabled = False
    End Sub

End Class
