Partial Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeFormatRenameLinksLayout()
        '
        'GrpOps19
        '
        Me.GrpOps19.Location = New System.Drawing.Point(774, 140)
        Me.GrpOps19.Name = "GrpOps19"
        Me.GrpOps19.Size = New System.Drawing.Size(401, 96)
        Me.GrpOps19.TabIndex = 70
        Me.GrpOps19.TabStop = False
        Me.GrpOps19.Text = "文档图片提取设置："
        '
        'ChKeepExif
        '
        Me.ChKeepExif.AutoSize = True
        Me.ChKeepExif.Location = New System.Drawing.Point(160, 43)
        Me.ChKeepExif.Name = "ChKeepExif"
        Me.ChKeepExif.Size = New System.Drawing.Size(91, 17)
        Me.ChKeepExif.TabIndex = 12
        Me.ChKeepExif.Text = "保留Exif信息"
        Me.ChKeepExif.UseVisualStyleBackColor = True
        '
        'ChToWhiteBlack
        '
        Me.ChToWhiteBlack.AutoSize = True
        Me.ChToWhiteBlack.Location = New System.Drawing.Point(89, 43)
        Me.ChToWhiteBlack.Name = "ChToWhiteBlack"
        Me.ChToWhiteBlack.Size = New System.Drawing.Size(62, 17)
        Me.ChToWhiteBlack.TabIndex = 11
        Me.ChToWhiteBlack.Text = "转黑白"
        Me.ChToWhiteBlack.UseVisualStyleBackColor = True
        '
        'ChToGray
        '
        Me.ChToGray.AutoSize = True
        Me.ChToGray.Location = New System.Drawing.Point(19, 43)
        Me.ChToGray.Name = "ChToGray"
        Me.ChToGray.Size = New System.Drawing.Size(62, 17)
        Me.ChToGray.TabIndex = 10
        Me.ChToGray.Text = "转灰度"
        Me.ChToGray.UseVisualStyleBackColor = True
        '
        'NSmallHeight
        '
        Me.NSmallHeight.Enabled = False
        Me.NSmallHeight.Location = New System.Drawing.Point(300, 65)
        Me.NSmallHeight.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.NSmallHeight.Name = "NSmallHeight"
        Me.NSmallHeight.Size = New System.Drawing.Size(43, 20)
        Me.NSmallHeight.TabIndex = 9
        Me.NSmallHeight.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(239, 68)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(60, 13)
        Me.Label54.TabIndex = 8
        Me.Label54.Text = "高/像素<="
        '
        'NSmallWid
        '
        Me.NSmallWid.Enabled = False
        Me.NSmallWid.Location = New System.Drawing.Point(187, 67)
        Me.NSmallWid.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.NSmallWid.Name = "NSmallWid"
        Me.NSmallWid.Size = New System.Drawing.Size(37, 20)
        Me.NSmallWid.TabIndex = 7
        Me.NSmallWid.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(125, 69)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(60, 13)
        Me.Label53.TabIndex = 6
        Me.Label53.Text = "宽/像素<="
        '
        'ChSmallSize
        '
        Me.ChSmallSize.AutoSize = True
        Me.ChSmallSize.Location = New System.Drawing.Point(19, 67)
        Me.ChSmallSize.Name = "ChSmallSize"
        Me.ChSmallSize.Size = New System.Drawing.Size(86, 17)
        Me.ChSmallSize.TabIndex = 5
        Me.ChSmallSize.Text = "过滤小图片"
        Me.ChSmallSize.UseVisualStyleBackColor = True
        '
        'ChSrcSize
        '
        Me.ChSrcSize.AutoSize = True
        Me.ChSrcSize.Location = New System.Drawing.Point(256, 42)
        Me.ChSrcSize.Name = "ChSrcSize"
        Me.ChSrcSize.Size = New System.Drawing.Size(134, 17)
        Me.ChSrcSize.TabIndex = 4
        Me.ChSrcSize.Text = "提取图片的原始尺寸"
        Me.ChSrcSize.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(136, 20)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(28, 13)
        Me.Label52.TabIndex = 3
        Me.Label52.Text = "DPI:"
        '
        'CmbDPI
        '
        Me.CmbDPI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDPI.FormattingEnabled = True
        Me.CmbDPI.Items.AddRange(New Object() {"自动", "72", "80", "84", "86", "92", "94", "98", "128", "200", "254", "256", "300", "325", "400", "500", "600", "800", "1000", "1200"})
        Me.CmbDPI.Location = New System.Drawing.Point(166, 15)
        Me.CmbDPI.Name = "CmbDPI"
        Me.CmbDPI.Size = New System.Drawing.Size(72, 21)
        Me.CmbDPI.TabIndex = 2
        '
        'CmbPicSaveas
        '
        Me.CmbPicSaveas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPicSaveas.FormattingEnabled = True
        Me.CmbPicSaveas.Items.AddRange(New Object() {"tiff", "jpg", "png", "gif", "bmp"})
        Me.CmbPicSaveas.Location = New System.Drawing.Point(67, 16)
        Me.CmbPicSaveas.Name = "CmbPicSaveas"
        Me.CmbPicSaveas.Size = New System.Drawing.Size(64, 21)
        Me.CmbPicSaveas.TabIndex = 1
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(18, 18)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(55, 13)
        Me.Label51.TabIndex = 0
        Me.Label51.Text = "另存为："
        '
        'GrpOps10
        '
        Me.GrpOps10.Controls.Add(Me.ChGrayTiff)
        Me.GrpOps10.Controls.Add(Me.ChImgDoc)
        Me.GrpOps10.Controls.Add(Me.CmbSaveAs2)
        Me.GrpOps10.Controls.Add(Me.CmbSaveas)
        Me.GrpOps10.Controls.Add(Me.Label23)
        Me.GrpOps10.Location = New System.Drawing.Point(778, 25)
        Me.GrpOps10.Name = "GrpOps10"
        Me.GrpOps10.Size = New System.Drawing.Size(243, 103)
        Me.GrpOps10.TabIndex = 61
        Me.GrpOps10.TabStop = False
        Me.GrpOps10.Text = "文件转换设置："
        '
        'ChGrayTiff
        '
        Me.ChGrayTiff.AutoSize = True
        Me.ChGrayTiff.Enabled = False
        Me.ChGrayTiff.Location = New System.Drawing.Point(15, 73)
        Me.ChGrayTiff.Name = "ChGrayTiff"
        Me.ChGrayTiff.Size = New System.Drawing.Size(215, 17)
        Me.ChGrayTiff.TabIndex = 4
        Me.ChGrayTiff.Text = "黑白Tiff(默认为彩色，所得文件较大)"
        Me.ChGrayTiff.UseVisualStyleBackColor = True
        '
        'ChImgDoc
        '
        Me.ChImgDoc.AutoSize = True
        Me.ChImgDoc.Enabled = False
        Me.ChImgDoc.Location = New System.Drawing.Point(14, 49)
        Me.ChImgDoc.Name = "ChImgDoc"
        Me.ChImgDoc.Size = New System.Drawing.Size(160, 17)
        Me.ChImgDoc.TabIndex = 3
        Me.ChImgDoc.Text = "生成对应图片型Word文档"
        Me.ChImgDoc.UseVisualStyleBackColor = True
        '
        'CmbSaveAs2
        '
        Me.CmbSaveAs2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSaveAs2.FormattingEnabled = True
        Me.CmbSaveAs2.Items.AddRange(New Object() {"10", "21", "20", "50", "104", "40", "70", "100", "41"})
        Me.CmbSaveAs2.Location = New System.Drawing.Point(253, 20)
        Me.CmbSaveAs2.Name = "CmbSaveAs2"
        Me.CmbSaveAs2.Size = New System.Drawing.Size(53, 21)
        Me.CmbSaveAs2.TabIndex = 2
        '
        'CmbSaveas
        '
        Me.CmbSaveas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSaveas.FormattingEnabled = True
        Me.CmbSaveas.Items.AddRange(New Object() {"Doc", "docm", "docx", "html", "jpeg", "pdf", "txt", "tiff", "xps"})
        Me.CmbSaveas.Location = New System.Drawing.Point(77, 17)
        Me.CmbSaveas.Name = "CmbSaveas"
        Me.CmbSaveas.Size = New System.Drawing.Size(58, 21)
        Me.CmbSaveas.TabIndex = 1
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(11, 20)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(55, 13)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "转换为："
        '
        'GrpOps16
        '
        Me.GrpOps16.Controls.Add(Me.ChLooSpeed)
        Me.GrpOps16.Controls.Add(Me.ChHyperDeep)
        Me.GrpOps16.Controls.Add(Me.ChRemoveLink)
        Me.GrpOps16.Controls.Add(Me.ChTextBoxShape)
        Me.GrpOps16.Controls.Add(Me.ChKeepLinks)
        Me.GrpOps16.Controls.Add(Me.RClsLink)
        Me.GrpOps16.Controls.Add(Me.TNewLink)
        Me.GrpOps16.Controls.Add(Me.RReplLink)
        Me.GrpOps16.Controls.Add(Me.ChCustomHyper)
        Me.GrpOps16.Controls.Add(Me.GrpLinks)
        Me.GrpOps16.Location = New System.Drawing.Point(761, 302)
        Me.GrpOps16.Name = "GrpOps16"
        Me.GrpOps16.Size = New System.Drawing.Size(543, 191)
        Me.GrpOps16.TabIndex = 67
        Me.GrpOps16.TabStop = False
        Me.GrpOps16.Text = "超链接处理设置："
        Me.GrpOps16.Visible = False
        '
        'ChLooSpeed
        '
        Me.ChLooSpeed.AutoSize = True
        Me.ChLooSpeed.Checked = True
        Me.ChLooSpeed.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChLooSpeed.Location = New System.Drawing.Point(16, 172)
        Me.ChLooSpeed.Name = "ChLooSpeed"
        Me.ChLooSpeed.Size = New System.Drawing.Size(341, 17)
        Me.ChLooSpeed.TabIndex = 9
        Me.ChLooSpeed.Text = "低速版处理模式(处理速度会大幅下降，必须安装Office Word)"
        Me.ChLooSpeed.UseVisualStyleBackColor = True
        '
        'ChHyperDeep
        '
        Me.ChHyperDeep.AutoSize = True
        Me.ChHyperDeep.Location = New System.Drawing.Point(16, 154)
        Me.ChHyperDeep.Name = "ChHyperDeep"
        Me.ChHyperDeep.Size = New System.Drawing.Size(385, 17)
        Me.ChHyperDeep.TabIndex = 8
        Me.ChHyperDeep.Text = "深度搜索(即处理文本框中的文字/图形、自选图形中的文字等超链接)"
        Me.ChHyperDeep.UseVisualStyleBackColor = True
        '
        'ChRemoveLink
        '
        Me.ChRemoveLink.AutoSize = True
        Me.ChRemoveLink.Enabled = False
        Me.ChRemoveLink.Location = New System.Drawing.Point(371, 139)
        Me.ChRemoveLink.Name = "ChRemoveLink"
        Me.ChRemoveLink.Size = New System.Drawing.Size(212, 17)
        Me.ChRemoveLink.TabIndex = 6
        Me.ChRemoveLink.Text = "同时清除相应文字(保留非文字对象)"
        Me.ChRemoveLink.UseVisualStyleBackColor = True
        Me.ChRemoveLink.Visible = False
        '
        'ChTextBoxShape
        '
        Me.ChTextBoxShape.AutoSize = True
        Me.ChTextBoxShape.Checked = True
        Me.ChTextBoxShape.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChTextBoxShape.Location = New System.Drawing.Point(17, 138)
        Me.ChTextBoxShape.Name = "ChTextBoxShape"
        Me.ChTextBoxShape.Size = New System.Drawing.Size(314, 17)
        Me.ChTextBoxShape.TabIndex = 7
        Me.ChTextBoxShape.Text = "含文本框、自选图形、图片等非纯文字对象上的超链接"
        Me.ChTextBoxShape.UseVisualStyleBackColor = True
        '
        'RClsLink
        '
        Me.RClsLink.AutoSize = True
        Me.RClsLink.Checked = True
        Me.RClsLink.Location = New System.Drawing.Point(16, 116)
        Me.RClsLink.Name = "RClsLink"
        Me.RClsLink.Size = New System.Drawing.Size(85, 17)
        Me.RClsLink.TabIndex = 4
        Me.RClsLink.TabStop = True
        Me.RClsLink.Text = "删除超链接"
        Me.RClsLink.UseVisualStyleBackColor = True
        '
        'RReplLink
        '
        Me.RReplLink.AutoSize = True
        Me.RReplLink.Location = New System.Drawing.Point(14, 93)
        Me.RReplLink.Name = "RReplLink"
        Me.RReplLink.Size = New System.Drawing.Size(157, 17)
        Me.RReplLink.TabIndex = 2
        Me.RReplLink.Text = "使用新的超链接地址替换"
        Me.RReplLink.UseVisualStyleBackColor = True
        '
        'ChCustomHyper
        '
        Me.ChCustomHyper.AutoSize = True
        Me.ChCustomHyper.Location = New System.Drawing.Point(14, 20)
        Me.ChCustomHyper.Name = "ChCustomHyper"
        Me.ChCustomHyper.Size = New System.Drawing.Size(98, 17)
        Me.ChCustomHyper.TabIndex = 1
        Me.ChCustomHyper.Text = "自定义超链接"
        Me.ChCustomHyper.UseVisualStyleBackColor = True
        '
        'GrpLinks
        '
        Me.GrpLinks.Controls.Add(Me.CmbLinkStyle)
        Me.GrpLinks.Controls.Add(Me.TContLink)
        Me.GrpLinks.Controls.Add(Me.ChContentLink)
        Me.GrpLinks.Controls.Add(Me.ChTextLink)
        Me.GrpLinks.Controls.Add(Me.ChPicLink)
        Me.GrpLinks.Enabled = False
        Me.GrpLinks.Location = New System.Drawing.Point(118, 20)
        Me.GrpLinks.Name = "GrpLinks"
        Me.GrpLinks.Size = New System.Drawing.Size(415, 69)
        Me.GrpLinks.TabIndex = 0
        Me.GrpLinks.TabStop = False
        Me.GrpLinks.Text = "自定义超链接(默认为所有超链接)"
        '
        'CmbLinkStyle
        '
        Me.CmbLinkStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLinkStyle.Enabled = False
        Me.CmbLinkStyle.FormattingEnabled = True
        Me.CmbLinkStyle.Items.AddRange(New Object() {"所有版式", "嵌入型", "非嵌入型", "四周型", "紧密型", "穿越型", "浮于文字上方", "浮于文字下方", "上下型"})
        Me.CmbLinkStyle.Location = New System.Drawing.Point(196, 41)
        Me.CmbLinkStyle.Name = "CmbLinkStyle"
        Me.CmbLinkStyle.Size = New System.Drawing.Size(213, 21)
        Me.CmbLinkStyle.TabIndex = 4
        '
        'TContLink
        '
        Me.TContLink.Enabled = False
        Me.TContLink.Location = New System.Drawing.Point(130, 19)
        Me.TContLink.Name = "TContLink"
        Me.TContLink.Size = New System.Drawing.Size(277, 20)
        Me.TContLink.TabIndex = 3
        '
        'ChContentLink
        '
        Me.ChContentLink.AutoSize = True
        Me.ChContentLink.Checked = True
        Me.ChContentLink.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChContentLink.Location = New System.Drawing.Point(11, 20)
        Me.ChContentLink.Name = "ChContentLink"
        Me.ChContentLink.Size = New System.Drawing.Size(110, 17)
        Me.ChContentLink.TabIndex = 2
        Me.ChContentLink.Text = "超链接内容为："
        Me.ChContentLink.UseVisualStyleBackColor = True
        '
        'ChTextLink
        '
        Me.ChTextLink.AutoSize = True
        Me.ChTextLink.Location = New System.Drawing.Point(12, 44)
        Me.ChTextLink.Name = "ChTextLink"
        Me.ChTextLink.Size = New System.Drawing.Size(86, 17)
        Me.ChTextLink.TabIndex = 1
        Me.ChTextLink.Text = "文字超链接"
        Me.ChTextLink.UseVisualStyleBackColor = True
        '
        'ChPicLink
        '
        Me.ChPicLink.AutoSize = True
        Me.ChPicLink.Location = New System.Drawing.Point(104, 43)
        Me.ChPicLink.Name = "ChPicLink"
        Me.ChPicLink.Size = New System.Drawing.Size(86, 17)
        Me.ChPicLink.TabIndex = 0
        Me.ChPicLink.Text = "图片超链接"
        Me.ChPicLink.UseVisualStyleBackColor = True
        '
        'GrpOps1
        '
        Me.GrpOps1.Controls.Add(Me.TFileContentMove)
        Me.GrpOps1.Controls.Add(Me.TFilenameMove)
        Me.GrpOps1.Controls.Add(Me.LMoveDir)
        Me.GrpOps1.Controls.Add(Me.Label5)
        Me.GrpOps1.Controls.Add(Me.ChDelToBin)
        Me.GrpOps1.Controls.Add(Me.RFileDelete)
        Me.GrpOps1.Controls.Add(Me.RFileCopy)
        Me.GrpOps1.Controls.Add(Me.RFileMove)
        Me.GrpOps1.Controls.Add(Me.NFilenameChLess)
        Me.GrpOps1.Controls.Add(Me.NFNamaLess)
        Me.GrpOps1.Controls.Add(Me.NFContenLess)
        Me.GrpOps1.Controls.Add(Me.ChFilenameChLess)
        Me.GrpOps1.Controls.Add(Me.ChMoveFilenameLess)
        Me.GrpOps1.Controls.Add(Me.ChMoveFileWordCountLess)
        Me.GrpOps1.Controls.Add(Me.ChMoveFileContenIExclude)
        Me.GrpOps1.Controls.Add(Me.ChMoveFileContenInclude)
        Me.GrpOps1.Controls.Add(Me.ChMoveFileExclude)
        Me.GrpOps1.Controls.Add(Me.ChMoveFileInclude)
        Me.GrpOps1.Location = New System.Drawing.Point(836, 302)
        Me.GrpOps1.Name = "GrpOps1"
        Me.GrpOps1.Size = New System.Drawing.Size(502, 157)
        Me.GrpOps1.TabIndex = 0
        Me.GrpOps1.TabStop = False
        Me.GrpOps1.Text = "文件复制、移动、删除参数设置(命中的文件不再执行后续操作)："
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 132)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "复制/移动到："
        '
        'ChDelToBin
        '
        Me.ChDelToBin.AutoSize = True
        Me.ChDelToBin.Location = New System.Drawing.Point(297, 107)
        Me.ChDelToBin.Name = "ChDelToBin"
        Me.ChDelToBin.Size = New System.Drawing.Size(98, 17)
        Me.ChDelToBin.TabIndex = 13
        Me.ChDelToBin.Text = "删除到回收站"
        Me.ChDelToBin.UseVisualStyleBackColor = True
        '
        'RFileDelete
        '
        Me.RFileDelete.AutoSize = True
        Me.RFileDelete.Checked = True
        Me.RFileDelete.Location = New System.Drawing.Point(191, 106)
        Me.RFileDelete.Name = "RFileDelete"
        Me.RFileDelete.Size = New System.Drawing.Size(73, 17)
        Me.RFileDelete.TabIndex = 12
        Me.RFileDelete.TabStop = True
        Me.RFileDelete.Text = "删除文件"
        Me.RFileDelete.UseVisualStyleBackColor = True
        '
        'RFileCopy
        '
        Me.RFileCopy.AutoSize = True
        Me.RFileCopy.Location = New System.Drawing.Point(105, 106)
        Me.RFileCopy.Name = "RFileCopy"
        Me.RFileCopy.Size = New System.Drawing.Size(73, 17)
        Me.RFileCopy.TabIndex = 11
        Me.RFileCopy.Text = "复制文件"
        Me.RFileCopy.UseVisualStyleBackColor = True
        '
        'RFileMove
        '
        Me.RFileMove.AutoSize = True
        Me.RFileMove.Location = New System.Drawing.Point(20, 106)
        Me.RFileMove.Name = "RFileMove"
        Me.RFileMove.Size = New System.Drawing.Size(73, 17)
        Me.RFileMove.TabIndex = 10
        Me.RFileMove.Text = "移动文件"
        Me.RFileMove.UseVisualStyleBackColor = True
        '
        'NFilenameChLess
        '
        Me.NFilenameChLess.Enabled = False
        Me.NFilenameChLess.Location = New System.Drawing.Point(425, 44)
        Me.NFilenameChLess.Maximum = New Decimal(New Integer() {252, 0, 0, 0})
        Me.NFilenameChLess.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NFilenameChLess.Name = "NFilenameChLess"
        Me.NFilenameChLess.Size = New System.Drawing.Size(43, 20)
        Me.NFilenameChLess.TabIndex = 9
        Me.NFilenameChLess.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'NFNamaLess
        '
        Me.NFNamaLess.Enabled = False
        Me.NFNamaLess.Location = New System.Drawing.Point(425, 19)
        Me.NFNamaLess.Maximum = New Decimal(New Integer() {252, 0, 0, 0})
        Me.NFNamaLess.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.NFNamaLess.Name = "NFNamaLess"
        Me.NFNamaLess.Size = New System.Drawing.Size(43, 20)
        Me.NFNamaLess.TabIndex = 8
        Me.NFNamaLess.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'NFContenLess
        '
        Me.NFContenLess.Location = New System.Drawing.Point(424, 66)
        Me.NFContenLess.Maximum = New Decimal(New Integer() {327670, 0, 0, 0})
        Me.NFContenLess.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NFContenLess.Name = "NFContenLess"
        Me.NFContenLess.Size = New System.Drawing.Size(62, 20)
        Me.NFContenLess.TabIndex = 7
        Me.NFContenLess.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'ChFilenameChLess
        '
        Me.ChFilenameChLess.AutoSize = True
        Me.ChFilenameChLess.Location = New System.Drawing.Point(298, 42)
        Me.ChFilenameChLess.Name = "ChFilenameChLess"
        Me.ChFilenameChLess.Size = New System.Drawing.Size(134, 17)
        Me.ChFilenameChLess.TabIndex = 6
        Me.ChFilenameChLess.Text = "文件名中汉字数小于"
        Me.ChFilenameChLess.UseVisualStyleBackColor = True
        '
        'ChMoveFilenameLess
        '
        Me.ChMoveFilenameLess.AutoSize = True
        Me.ChMoveFilenameLess.Location = New System.Drawing.Point(297, 19)
        Me.ChMoveFilenameLess.Name = "ChMoveFilenameLess"
        Me.ChMoveFilenameLess.Size = New System.Drawing.Size(110, 17)
        Me.ChMoveFilenameLess.TabIndex = 5
        Me.ChMoveFilenameLess.Text = "文件名字数小于"
        Me.ChMoveFilenameLess.UseVisualStyleBackColor = True
        '
        'ChMoveFileWordCountLess
        '
        Me.ChMoveFileWordCountLess.AutoSize = True
        Me.ChMoveFileWordCountLess.Checked = True
        Me.ChMoveFileWordCountLess.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChMoveFileWordCountLess.Location = New System.Drawing.Point(297, 66)
        Me.ChMoveFileWordCountLess.Name = "ChMoveFileWordCountLess"
        Me.ChMoveFileWordCountLess.Size = New System.Drawing.Size(122, 17)
        Me.ChMoveFileWordCountLess.TabIndex = 4
        Me.ChMoveFileWordCountLess.Text = "文件内容字数小于"
        Me.ChMoveFileWordCountLess.UseVisualStyleBackColor = True
        '
        'ChMoveFileContenIExclude
        '
        Me.ChMoveFileContenIExclude.AutoSize = True
        Me.ChMoveFileContenIExclude.Location = New System.Drawing.Point(139, 63)
        Me.ChMoveFileContenIExclude.Name = "ChMoveFileContenIExclude"
        Me.ChMoveFileContenIExclude.Size = New System.Drawing.Size(146, 17)
        Me.ChMoveFileContenIExclude.TabIndex = 3
        Me.ChMoveFileContenIExclude.Text = "文件内容不含指定字符"
        Me.ChMoveFileContenIExclude.UseVisualStyleBackColor = True
        '
        'ChMoveFileContenInclude
        '
        Me.ChMoveFileContenInclude.AutoSize = True
        Me.ChMoveFileContenInclude.Location = New System.Drawing.Point(6, 64)
        Me.ChMoveFileContenInclude.Name = "ChMoveFileContenInclude"
        Me.ChMoveFileContenInclude.Size = New System.Drawing.Size(134, 17)
        Me.ChMoveFileContenInclude.TabIndex = 2
        Me.ChMoveFileContenInclude.Text = "文件内容含指定字符"
        Me.ChMoveFileContenInclude.UseVisualStyleBackColor = True
        '
        'ChMoveFileExclude
        '
        Me.ChMoveFileExclude.AutoSize = True
        Me.ChMoveFileExclude.Location = New System.Drawing.Point(139, 19)
        Me.ChMoveFileExclude.Name = "ChMoveFileExclude"
        Me.ChMoveFileExclude.Size = New System.Drawing.Size(134, 17)
        Me.ChMoveFileExclude.TabIndex = 1
        Me.ChMoveFileExclude.Text = "文件名不含指定字符"
        Me.ChMoveFileExclude.UseVisualStyleBackColor = True
        '
        'ChMoveFileInclude
        '
        Me.ChMoveFileInclude.AutoSize = True
        Me.ChMoveFileInclude.Checked = True
        Me.ChMoveFileInclude.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChMoveFileInclude.Location = New System.Drawing.Point(6, 19)
        Me.ChMoveFileInclude.Name = "ChMoveFileInclude"
        Me.ChMoveFileInclude.Size = New System.Drawing.Size(122, 17)
        Me.ChMoveFileInclude.TabIndex = 0
        Me.ChMoveFileInclude.Text = "文件名含指定字符"
        Me.ChMoveFileInclude.UseVisualStyleBackColor = True
        '
        'GrpOps13
        '
        Me.GrpOps13.Controls.Add(Me.Label31)
        Me.GrpOps13.Controls.Add(Me.LDemo)
        Me.GrpOps13.Controls.Add(Me.LNameAddColor)
        Me.GrpOps13.Controls.Add(Me.ChNameAddDel)
        Me.GrpOps13.Controls.Add(Me.ChNameAddItalic)
        Me.GrpOps13.Controls.Add(Me.ChNameAddBold)
        Me.GrpOps13.Controls.Add(Me.ChNameAddU)
        Me.GrpOps13.Controls.Add(Me.NNameAddFontsize)
        Me.GrpOps13.Controls.Add(Me.CmbNameAddFont)
        Me.GrpOps13.Controls.Add(Me.CmbAfterRename)
        Me.GrpOps13.Controls.Add(Me.Label30)
        Me.GrpOps13.Controls.Add(Me.TNameMid)
        Me.GrpOps13.Controls.Add(Me.TNameEnd)
        Me.GrpOps13.Controls.Add(Me.TNameHead)
        Me.GrpOps13.Controls.Add(Me.NNameAdd)
        Me.GrpOps13.Controls.Add(Me.Label29)
        Me.GrpOps13.Controls.Add(Me.Label28)
        Me.GrpOps13.Controls.Add(Me.Label27)
        Me.GrpOps13.Controls.Add(Me.TNameAdd)
        Me.GrpOps13.Controls.Add(Me.ChNameAdd)
        Me.GrpOps13.Controls.Add(Me.ChNameRepDel)
        Me.GrpOps13.Location = New System.Drawing.Point(20, 19)
        Me.GrpOps13.Name = "GrpOps13"
        Me.GrpOps13.Size = New System.Drawing.Size(541, 204)
        Me.GrpOps13.TabIndex = 64
        Me.GrpOps13.TabStop = False
        Me.GrpOps13.Text = "文件名更名设置(先替换或删除，在添加处理模式)："
        Me.GrpOps13.Visible = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.ForeColor = System.Drawing.Color.Red
        Me.Label31.Location = New System.Drawing.Point(204, 20)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(225, 13)
        Me.Label31.TabIndex = 18
        Me.Label31.Text = "文件名中不能含有： \/:*?""""<>|等禁用字符"
        '
        'LDemo
        '
        Me.LDemo.AutoSize = True
        Me.LDemo.Location = New System.Drawing.Point(421, 16)
        Me.LDemo.Name = "LDemo"
        Me.LDemo.Size = New System.Drawing.Size(31, 13)
        Me.LDemo.TabIndex = 17
        Me.LDemo.Text = "示例"
        Me.LDemo.Visible = False
        '
        'NNameAddFontsize
        '
        Me.NNameAddFontsize.Enabled = False
        Me.NNameAddFontsize.Location = New System.Drawing.Point(337, 175)
        Me.NNameAddFontsize.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.NNameAddFontsize.Name = "NNameAddFontsize"
        Me.NNameAddFontsize.Size = New System.Drawing.Size(49, 20)
        Me.NNameAddFontsize.TabIndex = 13
        Me.NNameAddFontsize.Value = New Decimal(New Integer() {85, 0, 0, 65536})
        '
        'CmbNameAddFont
        '
        Me.CmbNameAddFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbNameAddFont.Enabled = False
        Me.CmbNameAddFont.FormattingEnabled = True
        Me.CmbNameAddFont.Location = New System.Drawing.Point(212, 175)
        Me.CmbNameAddFont.Name = "CmbNameAddFont"
        Me.CmbNameAddFont.Size = New System.Drawing.Size(121, 21)
        Me.CmbNameAddFont.TabIndex = 12
        '
        'CmbAfterRename
        '
        Me.CmbAfterRename.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAfterRename.FormattingEnabled = True
        Me.CmbAfterRename.Items.AddRange(New Object() {"仅文件更名", "新文件名插入到文档首", "新文件名插入的文档尾", "新文件名替换文档首第一非空段"})
        Me.CmbAfterRename.Location = New System.Drawing.Point(11, 177)
        Me.CmbAfterRename.Name = "CmbAfterRename"
        Me.CmbAfterRename.Size = New System.Drawing.Size(195, 21)
        Me.CmbAfterRename.TabIndex = 11
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.ForeColor = System.Drawing.Color.Red
        Me.Label30.Location = New System.Drawing.Point(186, 96)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(175, 13)
        Me.Label30.TabIndex = 10
        Me.Label30.Text = "无需添加的位置直接留空白即可"
        Me.Label30.Visible = False
        '
        'TNameMid
        '
        Me.TNameMid.Enabled = False
        Me.TNameMid.Location = New System.Drawing.Point(163, 152)
        Me.TNameMid.Name = "TNameMid"
        Me.TNameMid.Size = New System.Drawing.Size(367, 20)
        Me.TNameMid.TabIndex = 9
        Me.TNameMid.WordWrap = False
        '
        'TNameEnd
        '
        Me.TNameEnd.Enabled = False
        Me.TNameEnd.Location = New System.Drawing.Point(133, 131)
        Me.TNameEnd.Name = "TNameEnd"
        Me.TNameEnd.Size = New System.Drawing.Size(397, 20)
        Me.TNameEnd.TabIndex = 8
        Me.TNameEnd.WordWrap = False
        '
        'TNameHead
        '
        Me.TNameHead.Enabled = False
        Me.TNameHead.Location = New System.Drawing.Point(133, 112)
        Me.TNameHead.MaxLength = 100
        Me.TNameHead.Name = "TNameHead"
        Me.TNameHead.Size = New System.Drawing.Size(397, 20)
        Me.TNameHead.TabIndex = 7
        Me.TNameHead.WordWrap = False
        '
        'NNameAdd
        '
        Me.NNameAdd.Enabled = False
        Me.NNameAdd.Location = New System.Drawing.Point(121, 152)
        Me.NNameAdd.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NNameAdd.Name = "NNameAdd"
        Me.NNameAdd.Size = New System.Drawing.Size(42, 20)
        Me.NNameAdd.TabIndex = 6
        Me.NNameAdd.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(12, 152)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(103, 13)
        Me.Label29.TabIndex = 5
        Me.Label29.Text = "添加文件名中的："
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(11, 130)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(127, 13)
        Me.Label28.TabIndex = 4
        Me.Label28.Text = "添加在文件名末尾的："
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(12, 115)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(115, 13)
        Me.Label27.TabIndex = 3
        Me.Label27.Text = "添加在文件名首的："
        '
        'ChNameAdd
        '
        Me.ChNameAdd.AutoSize = True
        Me.ChNameAdd.Location = New System.Drawing.Point(11, 93)
        Me.ChNameAdd.Name = "ChNameAdd"
        Me.ChNameAdd.Size = New System.Drawing.Size(158, 17)
        Me.ChNameAdd.TabIndex = 1
        Me.ChNameAdd.Text = "在文件名中添加指定字符"
        Me.ChNameAdd.UseVisualStyleBackColor = True
        '
        'ChNameRepDel
        '
        Me.ChNameRepDel.AutoSize = True
        Me.ChNameRepDel.Checked = True
        Me.ChNameRepDel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChNameRepDel.Location = New System.Drawing.Point(11, 20)
        Me.ChNameRepDel.Name = "ChNameRepDel"
        Me.ChNameRepDel.Size = New System.Drawing.Size(163, 17)
        Me.ChNameRepDel.TabIndex = 0
        Me.ChNameRepDel.Text = "替换/删除文件名指定字符"
        Me.ChNameRepDel.UseVisualStyleBackColor = True
        '
        'GrpOps17
        '
        Me.GrpOps17.Controls.Add(Me.GrpStyle)
        Me.GrpOps17.Controls.Add(Me.ChStyleSet)
        Me.GrpOps17.Location = New System.Drawing.Point(915, 168)
        Me.GrpOps17.Name = "GrpOps17"
        Me.GrpOps17.Size = New System.Drawing.Size(760, 210)
        Me.GrpOps17.TabIndex = 68
        Me.GrpOps17.TabStop = False
        Me.GrpOps17.Text = "文档格式设置："
        Me.GrpOps17.Visible = False
        '
        'GrpStyle
        '
        Me.GrpStyle.Controls.Add(Me.ChSubTitleBold)
        Me.GrpStyle.Controls.Add(Me.CmbSubTitleFontsize)
        Me.GrpStyle.Controls.Add(Me.CmbSubTitleFont)
        Me.GrpStyle.Controls.Add(Me.ChTitleBold)
        Me.GrpStyle.Controls.Add(Me.CmbTitleFontsize)
        Me.GrpStyle.Controls.Add(Me.CmbTitleFont)
        Me.GrpStyle.Controls.Add(Me.ChDelSpace)
        Me.GrpStyle.Controls.Add(Me.ChDelblank)
        Me.GrpStyle.Controls.Add(Me.ChIndent)
        Me.GrpStyle.Controls.Add(Me.ChAlignBoth)
        Me.GrpStyle.Controls.Add(Me.TRowSpace)
        Me.GrpStyle.Controls.Add(Me.ChBoldPara)
        Me.GrpStyle.Controls.Add(Me.ChToSubTitle)
        Me.GrpStyle.Controls.Add(Me.ChToTitle)
        Me.GrpStyle.Controls.Add(Me.ChBreakRep)
        Me.GrpStyle.Controls.Add(Me.ChRowSpace)
        Me.GrpStyle.Controls.Add(Me.ChParaAfter)
        Me.GrpStyle.Controls.Add(Me.ChParaBefore)
        Me.GrpStyle.Controls.Add(Me.TextBox1)
        Me.GrpStyle.Controls.Add(Me.TParaAfter)
        Me.GrpStyle.Controls.Add(Me.TParaBefore)
        Me.GrpStyle.Controls.Add(Me.TFontSize)
        Me.GrpStyle.Controls.Add(Me.ChFontSize)
        Me.GrpStyle.Controls.Add(Me.CmbFont)
        Me.GrpStyle.Controls.Add(Me.ChFont)
        Me.GrpStyle.Location = New System.Drawing.Point(22, 20)
        Me.GrpStyle.Name = "GrpStyle"
        Me.GrpStyle.Size = New System.Drawing.Size(728, 187)
        Me.GrpStyle.TabIndex = 3
        Me.GrpStyle.TabStop = False
        Me.GrpStyle.Text = "格式设置："
        '
        'ChSubTitleBold
        '
        Me.ChSubTitleBold.AutoSize = True
        Me.ChSubTitleBold.Enabled = False
        Me.ChSubTitleBold.Location = New System.Drawing.Point(584, 122)
        Me.ChSubTitleBold.Name = "ChSubTitleBold"
        Me.ChSubTitleBold.Size = New System.Drawing.Size(50, 17)
        Me.ChSubTitleBold.TabIndex = 20
        Me.ChSubTitleBold.Text = "加粗"
        Me.ChSubTitleBold.UseVisualStyleBackColor = True
        '
        'CmbSubTitleFontsize
        '
        Me.CmbSubTitleFontsize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSubTitleFontsize.Enabled = False
        Me.CmbSubTitleFontsize.FormattingEnabled = True
        Me.CmbSubTitleFontsize.Items.AddRange(New Object() {"不设置"})
        Me.CmbSubTitleFontsize.Location = New System.Drawing.Point(500, 120)
        Me.CmbSubTitleFontsize.Name = "CmbSubTitleFontsize"
        Me.CmbSubTitleFontsize.Size = New System.Drawing.Size(72, 21)
        Me.CmbSubTitleFontsize.TabIndex = 19
        '
        'CmbSubTitleFont
        '
        Me.CmbSubTitleFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSubTitleFont.Enabled = False
        Me.CmbSubTitleFont.FormattingEnabled = True
        Me.CmbSubTitleFont.Items.AddRange(New Object() {"不设置"})
        Me.CmbSubTitleFont.Location = New System.Drawing.Point(321, 120)
        Me.CmbSubTitleFont.Name = "CmbSubTitleFont"
        Me.CmbSubTitleFont.Size = New System.Drawing.Size(170, 21)
        Me.CmbSubTitleFont.TabIndex = 18
        '
        'ChTitleBold
        '
        Me.ChTitleBold.AutoSize = True
        Me.ChTitleBold.Enabled = False
        Me.ChTitleBold.Location = New System.Drawing.Point(582, 96)
        Me.ChTitleBold.Name = "ChTitleBold"
        Me.ChTitleBold.Size = New System.Drawing.Size(50, 17)
        Me.ChTitleBold.TabIndex = 17
        Me.ChTitleBold.Text = "加粗"
        Me.ChTitleBold.UseVisualStyleBackColor = True
        '
        'CmbTitleFontsize
        '
        Me.CmbTitleFontsize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTitleFontsize.Enabled = False
        Me.CmbTitleFontsize.FormattingEnabled = True
        Me.CmbTitleFontsize.Items.AddRange(New Object() {"不设置"})
        Me.CmbTitleFontsize.Location = New System.Drawing.Point(500, 96)
        Me.CmbTitleFontsize.Name = "CmbTitleFontsize"
        Me.CmbTitleFontsize.Size = New System.Drawing.Size(72, 21)
        Me.CmbTitleFontsize.TabIndex = 16
        '
        'CmbTitleFont
        '
        Me.CmbTitleFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTitleFont.Enabled = False
        Me.CmbTitleFont.FormattingEnabled = True
        Me.CmbTitleFont.Items.AddRange(New Object() {"不设置"})
        Me.CmbTitleFont.Location = New System.Drawing.Point(321, 96)
        Me.CmbTitleFont.Name = "CmbTitleFont"
        Me.CmbTitleFont.Size = New System.Drawing.Size(171, 21)
        Me.CmbTitleFont.TabIndex = 15
        '
        'ChDelSpace
        '
        Me.ChDelSpace.AutoSize = True
        Me.ChDelSpace.Location = New System.Drawing.Point(316, 73)
        Me.ChDelSpace.Name = "ChDelSpace"
        Me.ChDelSpace.Size = New System.Drawing.Size(74, 17)
        Me.ChDelSpace.TabIndex = 14
        Me.ChDelSpace.Text = "删除空格"
        Me.ChDelSpace.UseVisualStyleBackColor = True
        '
        'ChAlignBoth
        '
        Me.ChAlignBoth.AutoSize = True
        Me.ChAlignBoth.Checked = True
        Me.ChAlignBoth.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChAlignBoth.Location = New System.Drawing.Point(10, 70)
        Me.ChAlignBoth.Name = "ChAlignBoth"
        Me.ChAlignBoth.Size = New System.Drawing.Size(98, 17)
        Me.ChAlignBoth.TabIndex = 11
        Me.ChAlignBoth.Text = "正文两端对齐"
        Me.ChAlignBoth.UseVisualStyleBackColor = True
        '
        'TRowSpace
        '
        Me.TRowSpace.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TRowSpace.Location = New System.Drawing.Point(680, 18)
        Me.TRowSpace.MaxLength = 6
        Me.TRowSpace.Name = "TRowSpace"
        Me.TRowSpace.Size = New System.Drawing.Size(43, 20)
        Me.TRowSpace.TabIndex = 3
        Me.TRowSpace.Text = "20"
        '
        'ChBoldPara
        '
        Me.ChBoldPara.AutoSize = True
        Me.ChBoldPara.Location = New System.Drawing.Point(234, 42)
        Me.ChBoldPara.Name = "ChBoldPara"
        Me.ChBoldPara.Size = New System.Drawing.Size(383, 17)
        Me.ChBoldPara.TabIndex = 10
        Me.ChBoldPara.Text = "段首形如一、二、(一)、(二)、一. 二. (一). (二).且少于35字的自动加粗"
        Me.ChBoldPara.UseVisualStyleBackColor = True
        '
        'ChToSubTitle
        '
        Me.ChToSubTitle.AutoSize = True
        Me.ChToSubTitle.Enabled = False
        Me.ChToSubTitle.Location = New System.Drawing.Point(13, 122)
        Me.ChToSubTitle.Name = "ChToSubTitle"
        Me.ChToSubTitle.Size = New System.Drawing.Size(308, 17)
        Me.ChToSubTitle.TabIndex = 9
        Me.ChToSubTitle.Text = "文首第2非空段且少于35字自动识别拾取设置为副标题"
        Me.ChToSubTitle.UseVisualStyleBackColor = True
        '
        'ChToTitle
        '
        Me.ChToTitle.AutoSize = True
        Me.ChToTitle.Location = New System.Drawing.Point(13, 95)
        Me.ChToTitle.Name = "ChToTitle"
        Me.ChToTitle.Size = New System.Drawing.Size(296, 17)
        Me.ChToTitle.TabIndex = 8
        Me.ChToTitle.Text = "文首第1非空段且少于35字自动识别拾取设置为标题"
        Me.ChToTitle.UseVisualStyleBackColor = True
        '
        'ChBreakRep
        '
        Me.ChBreakRep.AutoSize = True
        Me.ChBreakRep.Location = New System.Drawing.Point(9, 44)
        Me.ChBreakRep.Name = "ChBreakRep"
        Me.ChBreakRep.Size = New System.Drawing.Size(182, 17)
        Me.ChBreakRep.TabIndex = 7
        Me.ChBreakRep.Text = "将行回车符替换成段落回车符"
        Me.ChBreakRep.UseVisualStyleBackColor = True
        '
        'ChRowSpace
        '
        Me.ChRowSpace.AutoSize = True
        Me.ChRowSpace.Checked = True
        Me.ChRowSpace.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChRowSpace.Location = New System.Drawing.Point(615, 20)
        Me.ChRowSpace.Name = "ChRowSpace"
        Me.ChRowSpace.Size = New System.Drawing.Size(68, 17)
        Me.ChRowSpace.TabIndex = 6
        Me.ChRowSpace.Text = "行距(磅)"
        Me.ChRowSpace.UseVisualStyleBackColor = True
        '
        'ChParaAfter
        '
        Me.ChParaAfter.AutoSize = True
        Me.ChParaAfter.Location = New System.Drawing.Point(496, 19)
        Me.ChParaAfter.Name = "ChParaAfter"
        Me.ChParaAfter.Size = New System.Drawing.Size(68, 17)
        Me.ChParaAfter.TabIndex = 5
        Me.ChParaAfter.Text = "段后(磅)"
        Me.ChParaAfter.UseVisualStyleBackColor = True
        '
        'ChParaBefore
        '
        Me.ChParaBefore.AutoSize = True
        Me.ChParaBefore.Location = New System.Drawing.Point(385, 19)
        Me.ChParaBefore.Name = "ChParaBefore"
        Me.ChParaBefore.Size = New System.Drawing.Size(68, 17)
        Me.ChParaBefore.TabIndex = 5
        Me.ChParaBefore.Text = "段前(磅)"
        Me.ChParaBefore.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(11, 144)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(710, 33)
        Me.TextBox1.TabIndex = 4
        Me.TextBox1.Text = "大特号=63磅，特号=54磅，初号=42磅，小初号=36磅，一号=27.5号，小一号=24磅，二号=21磅，小二=18磅，三号=16磅，小三=15磅，四号=14磅" & _
            "，小四=12磅，五号=10.5磅，小五=9磅，六号=7.87磅；小六号=7.78磅；七号=5.25磅。"
        '
        'TParaAfter
        '
        Me.TParaAfter.Enabled = False
        Me.TParaAfter.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TParaAfter.Location = New System.Drawing.Point(572, 17)
        Me.TParaAfter.MaxLength = 6
        Me.TParaAfter.Name = "TParaAfter"
        Me.TParaAfter.Size = New System.Drawing.Size(38, 20)
        Me.TParaAfter.TabIndex = 3
        Me.TParaAfter.Text = "10.5"
        '
        'TParaBefore
        '
        Me.TParaBefore.Enabled = False
        Me.TParaBefore.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TParaBefore.Location = New System.Drawing.Point(454, 17)
        Me.TParaBefore.MaxLength = 6
        Me.TParaBefore.Name = "TParaBefore"
        Me.TParaBefore.Size = New System.Drawing.Size(38, 20)
        Me.TParaBefore.TabIndex = 3
        Me.TParaBefore.Text = "10.5"
        '
        'ChFontSize
        '
        Me.ChFontSize.AutoSize = True
        Me.ChFontSize.Location = New System.Drawing.Point(274, 18)
        Me.ChFontSize.Name = "ChFontSize"
        Me.ChFontSize.Size = New System.Drawing.Size(68, 17)
        Me.ChFontSize.TabIndex = 2
        Me.ChFontSize.Text = "字号(磅)"
        Me.ChFontSize.UseVisualStyleBackColor = True
        '
        'CmbFont
        '
        Me.CmbFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFont.Enabled = False
        Me.CmbFont.FormattingEnabled = True
        Me.CmbFont.Items.AddRange(New Object() {"不设置"})
        Me.CmbFont.Location = New System.Drawing.Point(83, 16)
        Me.CmbFont.Name = "CmbFont"
        Me.CmbFont.Size = New System.Drawing.Size(185, 21)
        Me.CmbFont.TabIndex = 1
        '
        'ChFont
        '
        Me.ChFont.AutoSize = True
        Me.ChFont.Location = New System.Drawing.Point(10, 17)
        Me.ChFont.Name = "ChFont"
        Me.ChFont.Size = New System.Drawing.Size(74, 17)
        Me.ChFont.TabIndex = 0
        Me.ChFont.Text = "正文字体"
        Me.ChFont.UseVisualStyleBackColor = True
        '
        'ChStyleSet
        '
        Me.ChStyleSet.AutoSize = True
        Me.ChStyleSet.Checked = True
        Me.ChStyleSet.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChStyleSet.Location = New System.Drawing.Point(110, 13)
        Me.ChStyleSet.Name = "ChStyleSet"
        Me.ChStyleSet.Size = New System.Drawing.Size(74, 17)
        Me.ChStyleSet.TabIndex = 1
        Me.ChStyleSet.Text = "格式设置"
        Me.ChStyleSet.UseVisualStyleBackColor = True
        Me.ChStyleSet.Visible = False
        '
        'GrpOps12
        '
        Me.GrpOps12.Controls.Add(Me.ChDetectProtect)
        Me.GrpOps12.Controls.Add(Me.ChReadWCCount)
        Me.GrpOps12.Controls.Add(Me.ChReadPages)
        Me.GrpOps12.Location = New System.Drawing.Point(864, 21)
        Me.GrpOps12.Name = "GrpOps12"
        Me.GrpOps12.Size = New System.Drawing.Size(329, 48)
        Me.GrpOps12.TabIndex = 63
        Me.GrpOps12.TabStop = False
        Me.GrpOps12.Text = "文件读取、检测设置："
        Me.GrpOps12.Visible = False
        '
        'ChDetectProtect
        '
        Me.ChDetectProtect.AutoSize = True
        Me.ChDetectProtect.Location = New System.Drawing.Point(179, 21)
        Me.ChDetectProtect.Name = "ChDetectProtect"
        Me.ChDetectProtect.Size = New System.Drawing.Size(134, 17)
        Me.ChDetectProtect.TabIndex = 2
        Me.ChDetectProtect.Text = "检测文档是否有保护"
        Me.ChDetectProtect.UseVisualStyleBackColor = True
        '
        'ChReadWCCount
        '
        Me.ChReadWCCount.AutoSize = True
        Me.ChReadWCCount.Location = New System.Drawing.Point(87, 21)
        Me.ChReadWCCount.Name = "ChReadWCCount"
        Me.ChReadWCCount.Size = New System.Drawing.Size(86, 17)
        Me.ChReadWCCount.TabIndex = 1
        Me.ChReadWCCount.Text = "读取总字数"
        Me.ChReadWCCount.UseVisualStyleBackColor = True
        '
        'ChReadPages
        '
        Me.ChReadPages.AutoSize = True
        Me.ChReadPages.Checked = True
        Me.ChReadPages.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChReadPages.Location = New System.Drawing.Point(13, 21)
        Me.ChReadPages.Name = "ChReadPages"
        Me.ChReadPages.Size = New System.Drawing.Size(74, 17)
        Me.ChReadPages.TabIndex = 0
        Me.ChReadPages.Text = "读取页数"
        Me.ChReadPages.UseVisualStyleBackColor = True
        '
        'GrpOps11
        '
        Me.GrpOps11.Controls.Add(Me.Label32)
        Me.GrpOps11.Controls.Add(Me.CmbInsertBreak)
        Me.GrpOps11.Controls.Add(Me.NMergeMax)
        Me.GrpOps11.Controls.Add(Me.Label24)
        Me.GrpOps11.Controls.Add(Me.TMergeName)
        Me.GrpOps11.Controls.Add(Me.Label26)
        Me.GrpOps11.Controls.Add(Me.CmbPrnt)
        Me.GrpOps11.Controls.Add(Me.ChSinglePrnt)
        Me.GrpOps11.Controls.Add(Me.GrpPrnt)
        Me.GrpOps11.Controls.Add(Me.ChMergeAndPrnt)
        Me.GrpOps11.Controls.Add(Me.RMerge)
        Me.GrpOps11.Controls.Add(Me.RprintOnly)
        Me.GrpOps11.Location = New System.Drawing.Point(902, 392)
        Me.GrpOps11.Name = "GrpOps11"
    End Sub

End Class
