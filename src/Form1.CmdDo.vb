Imports Microsoft.Office.Interop
Imports Word = Microsoft.Office.Interop.Word

Imports System.Drawing.Printing
Imports System.IO

Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Imports System.Security.Cryptography
Imports System.Text


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs the whole batch job from the Do button. It checks the chosen operations and their input
    ''' files, saves the settings and builds the tab-separated option string in CmdLine. It then
    ''' processes the files in one of three ways: step mode over the input directories, read-and-do
    ''' during the directory search, or the plain loop over ListBox1. At the end it stops the helper
    ''' processes, zips, reports and unlocks the controls.
    ''' </summary>
    Private Sub BCmdDo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BCmdDo.Click

        ' Without a successful login (VLD false) and outside reboot mode, answering Yes continues
        ' as a trial run, which the file loops below stop after twelve files. Answering No starts
        ' login or registration.
        If RebootMode = False And VLD = False Then
            Dim HasLogin = MsgBox("请先登录成功之后方能使用！" & vbCrLf & "是——先体验" & vbCrLf & "否——立即登录", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "消息")

            If HasLogin = vbNo Then
                ' When a registration exists here, the login handler runs and the job continues
                ' only if it leaves VLD true. Otherwise the registration handler opens and this
                ' click ends.
                If HasRegHere = True Then
                    BLogin_Click(sender, e)
                    If VLD = False Then
                        Exit Sub
                    End If
                Else
                    LReg_Click(sender, e)
                    Exit Sub
                End If

            End If

        End If

        ' Item 26 of ChListWord gates these mail-merge and find-replace checks. Each one requires
        ' the named file to exist, because Dir returns an empty string when the path matches no
        ' file.
        If ChListWord.GetItemCheckState(26) = Windows.Forms.CheckState.Checked Then

            ' The merge target document is required unless ChToHyper is checked.
            If Dir(LDot.Text) = "" And ChToHyper.Checked = False Then
                MsgBox("邮件合并操作的目标文档尚未指定！", MsgBoxStyle.Critical, "消息")
                Exit Sub
            End If

            If Dir(LRepImg.Text) = "" And ChRepAsImg.Checked = True Then
                MsgBox("批量查找替换的替换成图片的目标图片文件未指定！", MsgBoxStyle.Critical, "消息")
                Exit Sub
            End If

            If Dir(LRepImg.Text) = "" And ChReplaceDoc.Checked = True Then
                MsgBox("批量查找替换的目标新文档未指定！", MsgBoxStyle.Critical, "消息")
                Exit Sub
            End If


            If Dir(LRepImg.Text) = "" And ChFields.Checked = True Then
                MsgBox("邮件合并数据源文件未指定！", MsgBoxStyle.Critical, "消息")
                Exit Sub
            End If


        Else

            If ChListWord.GetItemCheckState(26) = Windows.Forms.CheckState.Checked And ChToHyper.Checked = False Then
                ChStep.Checked = False
                ChReadAndDo.Checked = False
            End If

        End If


        ' A run needs a loaded file list unless it reads while searching (ChReadAndDo) or steps
        ' through input directories (ChStep). With item 26 checked an empty list is accepted too.
        ' Reboot mode skips this check.
        If ChReadAndDo.Checked = False And ListBox1.Items.Count = 0 And ChStep.Checked = False Then

            If RebootMode = False Then

                If ChListWord.GetItemCheckState(26) = Windows.Forms.CheckState.Checked Then
                Else
                    MsgBox("请先加载文件列表！", MsgBoxStyle.Critical, "消息")
                    Exit Sub
                End If

            End If

        End If

        If RebootMode = False Then

            ' An enabled LUpdate means an update is pending. The run is refused, the title says so
            ' and the update handler is started instead.
            If LUpdate.Enabled = True Then
                Me.Text = Me.Tag & "  必须先更新方能继续使用！"
                LUpdate_DoubleClick(sender, e)
                Exit Sub
            End If

        End If

        If HasBeenCrk = True Then
            MsgBox("支持程序正常运行的资源文件丢失，程序禁用！请先作者索取完成升级包！", MsgBoxStyle.Critical, "消息")
            Exit Sub
        End If


        ' Item 21 is printing. Every running DCPrinterMonitor is killed first, so the executable
        ' copied below is not in use and a fresh instance gets the currently selected printer.
        If ChListWord.GetItemCheckState(21) = Windows.Forms.CheckState.Checked Then
            Dim monitor = Process.GetProcessesByName("DCPrinterMonitor")
            For Each p2 As Process In monitor
                p2.Kill()
            Next

            If RprintOnly.Checked = True Or ChMergeAndPrnt.Checked = True Then

                ' With no entry in CmbPrnt, the list is refilled from the installed printers and
                ' the run stops so the user can press again. Names matching fax, pdf, xps or
                ' document writer (case-insensitive) are left out, so a printer called "Office PDF
                ' Writer" is skipped. The default printer is preselected.
                If CmbPrnt.Items.Count = 0 Then
                    MsgBox("未安装实体打印机，功能禁用！", MsgBoxStyle.Critical, "消息")
                    ChListWord.SetItemCheckState(21, Windows.Forms.CheckState.Unchecked)

                    Dim PrntDoc As New PrintDocument

                    ' A new PrintDocument starts with the default printer in its settings, so its
                    ' name identifies which entry to preselect.
                    Dim defaultprinter As String = PrntDoc.PrinterSettings.PrinterName

                    For Each PrnName In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                        If Not Regex.IsMatch(PrnName.ToString.ToLower, "fax|pdf|xps|document writer") Then
                            CmbPrnt.Items.Add(PrnName)
                            '查找计算机中配置的打印机与默认打印机一样的，默认选中
                            If PrnName = defaultprinter Then

                                CmbPrnt.SelectedIndex = CmbPrnt.Items.IndexOf(PrnName)

                            End If
                        End If
                    Next

                    Exit Sub

                End If

            End If

            ' PrinterCheck tells the cleanup after the run to kill the monitor started here. Runtime
            ' errors are ignored while the monitor is copied, started and polled.
            PrinterCheck = True
            On Error Resume Next

            If RprintOnly.Checked = True Or ChMergeAndPrnt.Checked = True Then ' only printing needs the monitor, not a merge alone
            ' The monitor is stored as a .dll in StrDir and copied to an .exe before launch.
            ' ShellExecute starts it in StrDir with the printer name from CmbPrnt as its argument
            ' and show flag 0.
            FileCopy(StrDir & "\DCPrinterMonitor.dll", StrDir & "\DCPrinterMonitor.exe")


            ShellExecute(0, "open", "DCPrinterMonitor.exe", CmbPrnt.Text, StrDir, 0)

            ' Polls the PrinterState value in the application's stored settings. The loop ends
            ' only when it reads 正常. A retry answer waits five seconds and reads again, and any
            ' other answer ends the click without processing.
            While (True)
                Dim PrinterState = GetSetting("DCDocBatDo", "Default", "PrinterState", "")

                If PrinterState <> "正常" Then
                    Dim anser = MsgBox("打印机状态：" & PrinterState, MsgBoxStyle.Critical + MsgBoxStyle.RetryCancel, "消息")
                    If anser = vbRetry Then
                        System.Threading.Thread.Sleep(5000)
                    Else
                        Exit Sub
                    End If
                Else
                    Exit While
                End If

            End While
            End If
            On Error GoTo 0

        End If


        ' For item 0 with copy or move rather than delete, the destination folder must exist. Dir
        ' with FileAttribute.Directory returns an empty string when it does not, and the folder
        ' chooser is opened.
        If ChListWord.GetItemCheckState(0) = Windows.Forms.CheckState.Checked And RFileDelete.Checked = False Then
            On Error Resume Next
            If Dir(LMoveDir.Text, FileAttribute.Directory) = "" Then
                MsgBox("复制/移动命中的文件到指定的目录未指定！须先指定方能继续操作！", MsgBoxStyle.Critical, "消息")
                LMoveDir_DoubleClick(sender, e)
                Exit Sub
            End If

        End If

        ' Read-and-do needs an existing input path. With no saved input directories the input
        ' chooser opens; otherwise the first saved entry is selected. Either way the user must
        ' press again.
        If ChReadAndDo.Checked = True And Dir(CmbInDir.Text, FileAttribute.Directory) = "" Then
            MsgBox("请先指定输入目录！", MsgBoxStyle.Critical, "消息")
            If (CmbInDir.Items.Count = 0) Then
                BInDir_Click(sender, e)
            Else
                CmbInDir.SelectedIndex = 0
            End If
            Exit Sub
        End If

        ' Item 15 inserts other documents at the start or end. Each enabled insertion needs its
        ' document file to exist.
        If ChListWord.GetItemCheckState(15) = Windows.Forms.CheckState.Checked Then


            If ChInsertHead.Checked = True And Dir(LDocHead.Text) = "" Then
                MsgBox("插入到文档首的新文档未指定！", MsgBoxStyle.Critical, "消息")
                Exit Sub
            End If

            If ChInsertRear.Checked = True And Dir(LDocRear.Text) = "" Then
                MsgBox("插入到文档尾的新文档未指定！", MsgBoxStyle.Critical, "消息")
                Exit Sub
            End If
        End If


        If ChListWord.GetItemCheckState(0) = Windows.Forms.CheckState.Checked Then

            ' A True result here means no delete, copy or move option is chosen, so the run is
            ' refused.
            If ValidateDelCopyMove() = True Then
                MsgBox("至少选择一种文件删除、复制或者移动操作！", MsgBoxStyle.Critical, "消息")
                Exit Sub
            End If
        End If


        If ChListWord.GetItemCheckState(7) = Windows.Forms.CheckState.Checked And ChStyleSet.Checked = True Then

            ' A True result means no formatting option is chosen while item 7 and ChStyleSet are
            ' on.
            If ValidateForamt() = True Then
                MsgBox("至少选择一种文档格式设置操作！", MsgBoxStyle.Critical, "消息")
                Exit Sub
            End If
        End If

        ' Items 3 and 19 are both renaming operations and cannot run together.
        If ChListWord.GetItemCheckState(3) = Windows.Forms.CheckState.Checked And ChListWord.GetItemCheckState(19) = Windows.Forms.CheckState.Checked Then
            MsgBox("更名操作只能选取一种！", MsgBoxStyle.Critical, "消息")
            Exit Sub
        End If
        ' Stores every item's check state as a comma-terminated list of numbers. For four items
        ' with the first and last checked it stores "1,0,0,1,".
        Dim s As String = ""
        For i = 0 To ChListWord.Items.Count - 1
            s += ChListWord.GetItemCheckState(i) & ","
        Next
        SaveSetting("DCDocBatDo", "Default", "WordChecks", s)
        ' The input controls stay locked for the whole run and are unlocked again in the final
        ' cleanup.
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ChListWord.Enabled = False
        ListBox1.Enabled = False

        ' TotalPages -1 means no page total yet. The closing messages show a total only when it is
        ' positive. Abrt is polled by the file loops to stop early.
        TotalPages = -1
        BackHasRun = False

        ActionRun = True
        Abrt = False

        BStop.Enabled = True
        MergeMode = False
        Dim StartTime As Date = Now
        If ChListWord.GetItemCheckState(21) <> Windows.Forms.CheckState.Checked Then PrinterCheck = False

        BInDir.Enabled = False
        BDelIndir.Enabled = False

        ' HasPropertiesDel is 0 when item 8 is unchecked, 1 with RPropertiesDel, and otherwise 2,
        ' or 3 when ChFilenameToTitle is also checked. HasFontReplace becomes 1 only with item 6,
        ' RClsLink and ChKeepLinks.
        Dim HasFontReplace As Integer = 0
        Dim HasPropertiesDel As Integer
        If ChListWord.GetItemCheckState(8) = Windows.Forms.CheckState.Checked Then

            If RPropertiesDel.Checked = True Then
                HasPropertiesDel = 1
            Else
                HasPropertiesDel = 2
                If ChFilenameToTitle.Checked = True Then
                    HasPropertiesDel = 3
                End If
            End If
        End If

        If ChListWord.GetItemCheckState(6) = Windows.Forms.CheckState.Checked Then
            If RClsLink.Checked And ChKeepLinks.Checked Then
                HasFontReplace = 1
            End If
        End If
        ' s1 holds the first half of CmdLine as tab-separated fields in a fixed order. They are
        ' the overwrite flag, HasPropertiesDel, HasFontReplace, then the custom-link, text-link
        ' and picture-link flags, then the link style index, the remove-link flag and the to-hyper
        ' flag. The MailMergeList.txt path, mode2 and LRepImg follow. With overwrite on and item 8
        ' unchecked, it starts "1", tab, "0", tab, "0", tab.
        Dim s1 As String

        If ChOverWR.Checked = True Then

            s1 = 1 & vbTab & HasPropertiesDel & vbTab & HasFontReplace & vbTab
        Else
            s1 = 0 & vbTab & HasPropertiesDel & vbTab & HasFontReplace & vbTab
        End If

        If ChCustomHyper.Checked = True Then
            s1 += 1 & vbTab
        Else
            s1 += 0 & vbTab
        End If

        If ChTextLink.Checked = True Then
            s1 += 1 & vbTab
        Else
            s1 += 0 & vbTab
        End If


        If ChPicLink.Checked = True Then
            s1 += 1 & vbTab
        Else
            s1 += 0 & vbTab
        End If


        s1 += CmbLinkStyle.SelectedIndex & vbTab

        If ChRemoveLink.Checked = True Then
            s1 += 1 & vbTab
        Else
            s1 += 0 & vbTab
        End If

        If ChToHyper.Checked = True And ChListWord.GetItemCheckState(26) = Windows.Forms.CheckState.Checked Then
            s1 += 1 & vbTab
        Else
            s1 += 0 & vbTab
        End If

        ' mode2 is 1 to replace with a document, 2 to replace with an image and 0 for neither.
        ' ChReplaceDoc wins when both boxes are checked.
        Dim mode2 As Integer = 0
        If ChReplaceDoc.Checked = True Then
            mode2 = 1
        ElseIf ChRepAsImg.Checked = True Then
            mode2 = 2
        End If

        s1 += StrDir & "\MailMergeList.txt" & vbTab & mode2 & vbTab & LRepImg.Text & vbTab


        ' s2 holds the picture-export fields: the item 27 flag, the save-as format text, the small
        ' width and height, and the DPI. The width and height are written as two zeros when
        ' ChSmallSize is off. Val reads the leading number of CmbDPI, so "300 dpi" gives 300 and
        ' text without a leading number gives 0.
        Dim s2 As String

        If ChListWord.GetItemCheckState(27) = Windows.Forms.CheckState.Checked Then
            s2 = 1 & vbTab
        Else
            s2 = 0 & vbTab
        End If

        s2 += CmbPicSaveas.Text & vbTab


        If ChSmallSize.Checked = True Then
            s2 += NSmallWid.Value & vbTab & NSmallHeight.Value & vbTab
        Else
            s2 += 0 & vbTab & 0 & vbTab
        End If

        s2 += Val(CmbDPI.Text) & vbTab

        If ChToGray.Checked = True Then
            s2 += 1 & vbTab
        ElseIf ChRepAsImg.Checked = True Then
            s2 += 0 & vbTab
        End If

        If ChToWhiteBlack.Checked = True Then
            s2 += 1 & vbTab
        ElseIf ChRepAsImg.Checked = True Then
            s2 += 0 & vbTab
        End If

        If ChKeepExif.Checked = True Then
            s2 += 1 & vbTab
        ElseIf ChRepAsImg.Checked = True Then
            s2 += 0 & vbTab
        End If

        If ChSrcSize.Checked = True Then
            s2 += 1 & vbTab
        ElseIf ChRepAsImg.Checked = True Then
            s2 += 0 & vbTab
        End If


        ' CmdLine is the same for every file in this run and is passed to each DCWordHandle call.
        CmdLine = s1 & s2
        DrawPic = False
        MailMerge = False

        ' IsLowHandleMode is true only when item 6 and ChLooSpeed are both checked and none of the
        ' listed link-option combinations applies.
        If ChListWord.GetItemCheckState(6) = Windows.Forms.CheckState.Checked And ChLooSpeed.Checked = True Then

            If (RReplLink.Checked And ChCustomHyper.Checked And ChTextLink.Checked = False) Or (RClsLink.Checked And ChKeepLinks.Checked = False) Or (RReplLink.Checked And ChCustomHyper.Checked And ChTextLink.Checked = False And ChContentLink.Checked = False) Then
                IsLowHandleMode = False
            Else
                IsLowHandleMode = True
            End If
        Else
            IsLowHandleMode = False
        End If

        ' MergeListName and MergeDatas get one entry per line of their text boxes, split at
        ' carriage returns. With the empty list accepted above, no file reaches DCWordHandle, so
        ' the merge runs here once.
        If ChListWord.GetItemCheckState(26) = Windows.Forms.CheckState.Checked Then
            MergeListName = TMergeList.Text.Split(vbCr)
            MergeDatas = TMergeRecords.Text.Split(vbCr)
            If ListBox1.Items.Count = 0 And ChStep.Checked = False And ChReadAndDo.Checked = False And ChToHyper.Checked = False Then DCMailMerge(LDir.Text, LDot.Text)

        End If


        ' Persists the dialog's options with SaveSetting under the section names exactly as
        ' written here. Code that reads a value back must use the same section and key.
        SaveSetting("DCDocBatDo", "Defautl", "CmbFileAdd", CmbFileAdd.SelectedIndex)
        SaveSetting("DCDocBatDo", "Defautl", "TNewName", TNewName.Text)
        SaveSetting("DCDocBatDo", "Defautl", "NNameMid", NNameMid.Value)
        SaveSetting("DCDocBatDo", "Defautl", "NWait", NWait.Value)
        SaveSetting("DCDocBatDo", "Defautl", "NSmallWid", NSmallWid.Value)
        SaveSetting("DCDocBatDo", "Defautl", "NSmallHeight", NSmallHeight.Value)
        SaveSetting("DCDocBatDo", "Defautl", "LDir", LDir.Text)
        SaveSetting("DCDocBatDo", "Defautl", "LInDir", CmbInDir.Text)

        SaveSetting("DCDocBatDo", "Defautl", "CmbType", CmbType.SelectedIndex)
        SaveSetting("DCDocBatDo", "Defautl", "CmbDateSet", CmbDateSet.SelectedIndex)

        SaveSetting("DCDocBatDo", "Defautl", "CmbPassword", CmbPassword.SelectedIndex)
        SaveSetting("DCDocBatDo", "Defautl", "ProtectPWD", ProtectPWD)

        SaveSetting("DCDocBatDo", "Default", "TPassword", TPassword.Text)

        If ChToHyper.Checked = True Then
            SaveSetting("DCDocBatDo", "Default", "ChToHyper", 1)
        Else
            SaveSetting("DCDocBatDo", "Default", "ChToHyper", 0)
        End If

        SaveSetting("DCDocBatDo", "Defautl", "LRepImg", LRepImg.Text)


        SaveSetting("DCDocBatDo", "Defautl", "ProTitle", TTitle.Text)
        SaveSetting("DCDocBatDo", "Defautl", "ProSubject", TSubject.Text)
        SaveSetting("DCDocBatDo", "Defautl", "ProTag", TTag.Text)
        SaveSetting("DCDocBatDo", "Defautl", "ProClass", TClass.Text)
        SaveSetting("DCDocBatDo", "Defautl", "ProAuthor", TAuthor.Text)
        SaveSetting("DCDocBatDo", "Defautl", "ProCompany", TCompany.Text)
        SaveSetting("DCDocBatDo", "Defautl", "ProManager", TManager.Text)
        SaveSetting("DCDocBatDo", "Defautl", "ProComment", TComment.Text)
        SaveSetting("DCDocBatDo", "Defautl", "ProHyperUrl", ThyperUrl.Text)

        SaveSetting("DCDocBatDo", "Defautl", "RegDelName", TDelName.Text)


        SaveSetting("DCDocBatDo", "Defautl", "CmbPicSaveas", CmbPicSaveas.SelectedIndex)
        SaveSetting("DCDocBatDo", "Defautl", "CmbDPI", CmbDPI.SelectedIndex)

        SaveSetting("DCDocBatDo", "Defautl", "PageTop", TPageTop.Text)
        SaveSetting("DCDocBatDo", "Defautl", "PageBottom", TPageBottom.Text)
        SaveSetting("DCDocBatDo", "Defautl", "PageLeft", TPageLeft.Text)
        SaveSetting("DCDocBatDo", "Defautl", "PageRight", TPageRight.Text)
        SaveSetting("DCDocBatDo", "Defautl", "PaperDirection", CmbPaperDirection.SelectedIndex)
        SaveSetting("DCDocBatDo", "Defautl", "PageSize", CmbPageSize.SelectedIndex)
        SaveSetting("DCDocBatDo", "Defautl", "PageSizeCustom", TPageSize.Text)


        SaveSetting("DCDocBatDo", "Defautl", "DocFont", CmbFont.SelectedIndex)
        SaveSetting("DCDocBatDo", "Defautl", "DocFontSize", TFontSize.Text)

        SaveSetting("DCDocBatDo", "Defautl", "ParaBefore", TParaBefore.Text)
        SaveSetting("DCDocBatDo", "Defautl", "ParaAfter", TParaAfter.Text)
        SaveSetting("DCDocBatDo", "Defautl", "RowSpace", TRowSpace.Text)

        SaveSetting("DCDocBatDo", "Defautl", "CmbSaveas", CmbSaveas.SelectedIndex)

        SaveSetting("DCDocBatDo", "Defautl", "CopyRightTextPos", CmbCopyRightTextPos.SelectedIndex)

        SaveSetting("DCDocBatDo", "Defautl", "CopyRightTextPos", CmbCopyRightTextPos.SelectedIndex)

        SaveSetting("DCDocBatDo", "Defautl", "CopyImgPos", CmbCopyImgPos.SelectedIndex)

        SaveSetting("DCDocBatDo", "Defautl", "CmbPicLayer", CmbPicLayer.SelectedIndex)

        SaveSetting("DCDocBatDo", "Default", "CopyMaxRand", NCopyRight.Value)

        SaveSetting("DCDocBatDo", "Default", "CopyInsertMid", NCopyInsertMid.Value)

        SaveSetting("DCDocBatDo", "Default", "CopyFontsize", NCopyFontsize.Value)


        SaveSetting("DCDocBatDo", "Default", "CopyMaxRand", NCopyRight.Value)

        SaveSetting("DCDocBatDo", "Default", "NFileSize", NFileSize.Value)

        SaveSetting("DCDocBatDo", "Default", "NStart", NStart.Value)

        SaveSetting("DCDocBatDo", "Default", "NMax", NMax.Value)


        SaveSetting("DCDocBatDo", "Default", "CmbSytle", CmbSytle.SelectedIndex)

        SaveSetting("DCDocBatDo", "Default", "CmbLinkStyle", CmbLinkStyle.SelectedIndex)

        SaveSetting("DCDocBatDo", "Default", "TContLink", TContLink.Text)

        SaveSetting("DCDocBatDo", "Default", "TNewLink", TNewLink.Text)

        SaveSetting("DCDocBatDo", "Default", "CmbTitleFont", CmbTitleFont.SelectedIndex)
        SaveSetting("DCDocBatDo", "Default", "CmbSubTitleFont", CmbSubTitleFont.SelectedIndex)
        SaveSetting("DCDocBatDo", "Default", "CmbTitleFontsize", CmbTitleFontsize.SelectedIndex)
        SaveSetting("DCDocBatDo", "Default", "CmbSubTitleFontsize", CmbSubTitleFontsize.SelectedIndex)


        ' Clears BackDo and kills every DCDocBackDo process, so no background worker from an
        ' earlier run carries on into this one.
        BackHasRun = False
        SaveSetting("DCDocBatDo", "Default", "BackDo", "")

        Dim check = Process.GetProcessesByName("DCDocBackDo")
        For Each p As Process In check
            p.Kill()
        Next

        ' ContinueDoMode stays empty except during a read-and-do search, which sets it to 1 and
        ' clears it again afterwards.
        NeedTip = False
        SaveSetting("DCDocBatDo", "Default", "ContinueDoMode", "")


        ' Outside reboot mode the parameters go through SaveOrSetParams(False). A reboot run only
        ' clears RebootMode here, after the checks above have used it.
        If RebootMode = False Then
            SaveOrSetParams(False)
        Else
            RebootMode = False

        End If

        TDir.Enabled = False
        TIn.Enabled = False
        CmbPassword.Enabled = False
        TPassword.Enabled = False
        ChSub.Enabled = False
        CmbInDir.Enabled = False


        SaveSetting("DCDocBatDo", "Default", "DCDocBatDo", "")

        ' Starts DCDocMinitor from the BackHandle folder, passing the application name and path
        ' separated by a tab. Every process with that name is killed after the run. From here on
        ' runtime errors are ignored for the rest of the method, so a missing shell (or Explorer
        ' at the end) does not stop the run.
        On Error Resume Next
        ShellExecute(0, "open", "DCDocMinitor.exe", AppName & vbTab & AppPath, AppPath & "\BackHandle", 0)

        ' For one combined archive, ZipList.txt in StrDir is recreated with AutoFlush through
        ' MyWrZip. After the run the writer is closed and ZipperFoldFiles archives from that list.
        If ChZipAfter.Checked = True And ChSingleZip.Checked = False Then

            MyWrZip = New System.IO.StreamWriter(StrDir & "\ZipList.txt", False, System.Text.Encoding.UTF8)
            MyWrZip.AutoFlush = True
        End If

        BStop.Enabled = True
        BStop.BackColor = Color.Red

        ' Step and read-and-do modes search the folders with FO's filter, as a read does: Word
        ' documents, the only type CmbType lets through.
        FO.Filter = " Word文档|*.doc;*.docx;*.docm"

        ' Step mode calls SearchFile with False for each saved input directory, stopping early on
        ' Abrt, or for the CmbInDir text when none are saved. It then processes every entry of
        ' ListBox1.
        If (ChStep.Checked = True) Then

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

            StartTime = Now
            ' Keeps LUpdate's enabled state so it can be restored once the run ends.
            Dim Updated = LUpdate.Enabled

            HasDelCopyMoveSuc = 0
            FailNumSuc = 0
            ' Fi numbers the files found from 1, so NStart skips the ones below it. The list holds
            ' only what this search finds.
            Fi = 0
            ListBox1.Items.Clear()
            If CmbInDir.Items.Count <> 0 Then
                For maxi As Long = 0 To CmbInDir.Items.Count - 1
                    If Abrt = True Then
                        Exit For
                    End If
                    SearchFile(CmbInDir.Items.Item(maxi), False, StartTime)
                Next

            Else
                SearchFile(CmbInDir.Text, False, StartTime)
            End If
            ' A limit reached in the search, not the stop button (which disables itself), leaves
            ' the files found to be handled.
            If BStop.Enabled Then Abrt = False

            Dim EndTimeStep = Now

            ' RebootList.txt receives every listed path, one per line, before processing starts.
            ' It is deleted at the very end of the method, so it remains only when a run does not
            ' get that far.
            Dim tw = New System.IO.StreamWriter(StrDir & "\RebootList.txt", False, System.Text.Encoding.UTF8)
            tw.AutoFlush = True

            For filestep As Long = 0 To ListBox1.Items.Count - 1

                tw.WriteLine(ListBox1.Items(filestep))
            Next

            tw.Flush()
            tw.Close()
            tw.Dispose()

            For Nums As Long = 0 To ListBox1.Items.Count - 1

                ' ShutDown stores the number of the file about to be handled, as Fi and NStart
                ' count the files found, so a resumed step run searches again from that file.
                SaveSetting("DCDocBatDo", "Default", "ShutDown", Math.Max(NStart.Value, 1) + Nums)
                If MergeMode = True Then
                    LSt.Text = "正在文档合并中..." & (Nums + 1) & "/" & NMergeMax.Value
                Else
                    LSt.Text = "正在连续分批处理中..." & (Nums + 1) & "/" & ListBox1.Items.Count
                End If

                ' Picks the output path. Overwrite writes back to the source, ChKeepDir mirrors
                ' the source folders under OutPath, and otherwise every file goes directly into
                ' OutPath.
                Dim fs As String = ListBox1.Items(Nums)
                Dim FDir As String
                If ChOverWR.Checked = True Then
                    FDir = fs
                ElseIf ChKeepDir.Checked = True Then
                    Dim FileName = System.IO.Path.GetFileName(fs)
                    ' Mid from the first separator drops a drive letter and colon, and InStrRev cuts
                    ' off the file name. For fs "D:\a\b\x.docx" this gives "\a\b\x.docx" and then
                    ' "\a\b", so FDir becomes OutPath & "\a\b\x.docx"; "/a/b/x.docx" gives "/a/b".
                    Dim ToDir = Mid(fs, InStr(fs, IO.Path.DirectorySeparatorChar))
                    Dim j = InStrRev(ToDir, IO.Path.DirectorySeparatorChar)
                    ToDir = Strings.Left(ToDir, j - 1)
                    ToDir = OutPath & ToDir

                    On Error Resume Next
                    ' Creates the mirrored folder when it is absent. Errors are ignored here as
                    ' throughout the rest of the method.
                    If Not System.IO.Directory.Exists(ToDir) Then
                        System.IO.Directory.CreateDirectory(ToDir & "\")
                    End If

                    FDir = ToDir & "\" & FileName
                Else
                    Dim FileName = System.IO.Path.GetFileName(fs)
                    FDir = OutPath & "\" & FileName
                End If


                ' Only CmbType index 0 has a handler. BackHasDone and NewFileName are reset before
                ' every file. DCWordHandle receives the success and failure counters together with
                ' the file index and the total count.
                If CmbType.SelectedIndex = 0 Then

                    BackHasDone = False
                    NewFileName = ""

                    DCWordHandle(fs, FDir, HasDelCopyMoveSuc, Nums, ListBox1.Items.Count, FailNumSuc, CmdLine)

                ElseIf CmbType.SelectedIndex = 1 Then

                End If

                ' Shows the elapsed seconds as a time of day plus files per minute, measured from
                ' EndTimeStep, so the directory search is not counted. For example, 3 files after
                ' 90 seconds show 1 minute 30 seconds and Int(3 / 90 * 60) = 2/min.
                Dim Duration1 As Object = DateDiff(DateInterval.Second, EndTimeStep, Now)
                Dim Rate1 = Duration1
                Duration1 = DateAdd(DateInterval.Second, CDbl(Duration1), CDate("00:00:00"))
                Rate1 = Int((Nums + 1) / Rate1 * 60)
                LElapse.Text = "耗时:：" & Duration1 & "：平均速度=" & Rate1 & "/min"

                ' Builds a single-file archive beside the output file, named after it without its
                ' extension. FDir "E:\out\x.docx" gives folder "E:\out" and archive "E:\out\x.zip".
                ' ChDelZip and ChToBin are passed through.
                If ChZipAfter.Checked = True And ChSingleZip.Checked = True Then
                    Dim j = InStrRev(Replace(FDir, "/", "\"), "\")
                    Dim ZpOut = Strings.Left(FDir, j - 1)
                    Dim fn1 = Mid(FDir, j + 1)

                    j = InStrRev(fn1, ".")
                    If j > 0 Then fn1 = Strings.Left(fn1, j - 1)
                    fn1 = ZpOut & "\" & fn1 & ".zip"

                    ZipperSingle(ZpOut, fn1, FDir, ChDelZip.Checked, ChToBin.Checked)

                End If

                ' DoEvents lets the labels repaint and the stop button be handled between files.
                Windows.Forms.Application.DoEvents()

                ' Stops on Abrt. A trial run (VLD false) also stops once the index exceeds 10,
                ' which is after twelve files, indices 0 to 11.
                If Abrt = True Or (VLD = False And Nums > 10) Then
                    Abrt = True

                    Exit For
                End If

                Windows.Forms.Application.DoEvents()

            Next

            ' Restores LUpdate to its state from before the run and unlocks the controls.
            LUpdate.Enabled = Updated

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

        ElseIf (ChReadAndDo.Checked = True) Then

            ' Read-and-do handles files while SearchFile runs with True instead of from a prepared
            ' list. The ContinueDo keys are cleared before and after, and ContinueDoMode is 1
            ' during the search.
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

            StartTime = Now
            Dim Updated = LUpdate.Enabled

            HasDelCopyMoveSuc = 0
            FailNumSuc = 0

            SaveSetting("DCDocBatDo", "Default", "ContinueDo", "")
            SaveSetting("DCDocBatDo", "Default", "ContinueDoOk", "")
            SaveSetting("DCDocBatDo", "Default", "ContinueDoMode", 1)

            ' RebootMode was cleared above, so Fi starts at 0 here; on a resume SearchFile skips the
            ' files numbered below StartI.
            If RebootMode = True Then
                Fi = StartI
            Else
                Fi = 0
            End If

            If CmbInDir.Items.Count <> 0 Then
                For maxi As Long = 0 To CmbInDir.Items.Count - 1
                    If Abrt = True Then
                        Exit For
                    End If
                    SearchFile(CmbInDir.Items.Item(maxi), True, StartTime)
                Next

            Else
                SearchFile(CmbInDir.Text, True, StartTime)
            End If

            SaveSetting("DCDocBatDo", "Default", "ContinueDo", "")
            SaveSetting("DCDocBatDo", "Default", "ContinueDoOk", "")
            SaveSetting("DCDocBatDo", "Default", "ContinueDoMode", "")

            LUpdate.Enabled = Updated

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

        Else

            ' The plain mode processes ListBox1 in order, with success and failure counters local
            ' to this run.
            Dim HasDelCopyMove As Long
            Dim FailNum As Long

            Dim tw = New System.IO.StreamWriter(StrDir & "\RebootList.txt", False, System.Text.Encoding.UTF8)
            tw.AutoFlush = True

            For filestep As Long = 0 To ListBox1.Items.Count - 1

                tw.WriteLine(ListBox1.Items(filestep))
            Next

            tw.Flush()
            tw.Close()
            tw.Dispose()

            For Nums As Long = 0 To ListBox1.Items.Count - 1

                If MergeMode = True Then

                    LSt.Text = "正在文档合并中..." & (Nums + 1) & "/" & NMergeMax.Value
                Else
                    LSt.Text = "正在处理中..." & (Nums + 1) & "/" & ListBox1.Items.Count
                End If

                Dim fs As String = ListBox1.Items(Nums)
                SaveSetting("DCDocBatDo", "Default", "ShutDown", Nums)
                Dim FDir As String
                If ChOverWR.Checked = True Then
                    FDir = fs
                ElseIf ChKeepDir.Checked = True Then
                    Dim FileName = System.IO.Path.GetFileName(fs)
                    Dim ToDir = Mid(fs, InStr(fs, IO.Path.DirectorySeparatorChar))
                    Dim j = InStrRev(ToDir, IO.Path.DirectorySeparatorChar)
                    ToDir = Strings.Left(ToDir, j - 1)
                    ToDir = OutPath & ToDir

                    On Error Resume Next
                    If Not System.IO.Directory.Exists(ToDir) Then
                        System.IO.Directory.CreateDirectory(ToDir & "\")
                    End If

                    FDir = ToDir & "\" & FileName
                Else
                    Dim FileName = System.IO.Path.GetFileName(fs)
                    FDir = OutPath & "\" & FileName
                End If

                If CmbType.SelectedIndex = 0 Then

                    BackHasDone = False
                    NewFileName = ""

                    DCWordHandle(fs, FDir, HasDelCopyMove, Nums, ListBox1.Items.Count, FailNum, CmdLine)
                End If

                If ChZipAfter.Checked = True And ChSingleZip.Checked = True Then

                    Dim j = InStrRev(Replace(FDir, "/", "\"), "\")
                    Dim ZpOut = Strings.Left(FDir, j - 1)
                    Dim fn1 = Mid(FDir, j + 1)

                    j = InStrRev(fn1, ".")
                    If j > 0 Then fn1 = Strings.Left(fn1, j - 1)
                    fn1 = ZpOut & "\" & fn1 & ".zip"

                    ZipperSingle(ZpOut, fn1, FDir, ChDelZip.Checked, ChToBin.Checked)

                End If

                ' Unlike step mode, the rate here is measured from StartTime, the moment the run
                ' began.
                Dim Duration1 As Object = DateDiff(DateInterval.Second, StartTime, Now)
                Dim Rate1 = Duration1
                Duration1 = DateAdd(DateInterval.Second, CDbl(Duration1), CDate("00:00:00"))
                Rate1 = Int((Nums + 1) / Rate1 * 60)
                LElapse.Text = "耗时:：" & Duration1 & "：平均速度=" & Rate1 & "/min"


                Windows.Forms.Application.DoEvents()

                ' Same stop rule as step mode: Abrt, or a trial run once the index exceeds 10.
                If Abrt = True Or (VLD = False And Nums > 10) Then

                    Exit For
                End If

            Next

        End If

        ' Item 21 merge: the last merged document of the batch is saved (and printed) here.
        If MergeMode = True Then MergeSave(True)

        ' After any mode, DCDocBackDo is killed only when BackHasRun was set during the run, and
        ' the printer monitor only when this run started it.
        If BackHasRun = True Then

            Dim ProExs = Process.GetProcessesByName("DCDocBackDo")
            For Each eProcess As Process In ProExs
                eProcess.Kill()
            Next

        End If

        If PrinterCheck = True Then

            Dim proExs = Process.GetProcessesByName("DCPrinterMonitor")
            For Each eProcess As Process In proExs
                eProcess.Kill()
            Next

        End If

        PrinterCheck = False

        SaveSetting("DCDocBatDo", "Default", "BackDo", "")
        BackHasRun = False

        ' Closes the zip list first so it is complete on disk, then zips into LDir. The archive
        ' name is the fixed prefix followed by the year, the two-digit month and the two-digit
        ' day.
        If ChZipAfter.Checked = True And ChSingleZip.Checked = False Then

            MyWrZip.Flush()
            MyWrZip.Close()
            MyWrZip.Dispose()

            Dim zipout = LDir.Text, zpFname = zipout & "\处理后的压缩包" & Year(Now) & "-" & Format(Month(Now), "00") & "-" & Format(DateAndTime.Day(Now), "00") & ".zip"
            ZipperFoldFiles(zipout, zpFname, StrDir & "\ZipList.txt", ChDelZip.Checked, ChToBin.Checked)

        End If


        ' In overwrite mode there is no separate output folder, so only the done message appears.
        ' Otherwise the user is asked, and Explorer opens LDir when the answer is Yes. The
        ' page total is shown only when positive.
        If ChOverWR.Checked = True Then
            If TotalPages > 0 Then
                MsgBox("处理完毕！" & vbCrLf & "待检查的文档的总页数为：" & TotalPages, MsgBoxStyle.Information, "消息")
            Else
                MsgBox("处理完毕！", MsgBoxStyle.Information, "消息")
            End If
        Else
            Dim Opend As Integer
            If TotalPages > 0 Then
                Opend = MsgBox("处理完毕！" & vbCrLf & "待检查的文档的总页数为：" & TotalPages & vbCrLf & "要打开输出目录吗？", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "消息")
            Else
                Opend = MsgBox("处理完毕！要打开输出目录吗？", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "消息")
            End If

            If Opend = vbYes Then
                Shell("explorer.exe """ & LDir.Text & """", AppWinStyle.NormalFocus)
            End If
        End If


        ' Closes the shared Word instance used for printing when one exists. Marking the document
        ' Saved lets Close run without a save prompt, then Word quits and both references are
        ' cleared, each step ignoring errors.
        If ChListWord.GetItemCheckState(21) = Windows.Forms.CheckState.Checked Or PrntWord IsNot Nothing Then
            If RprintOnly.Checked = True Or ChMergeAndPrnt.Checked = True Or PrntWord IsNot Nothing Then
                If PrntWord IsNot Nothing Then
                    On Error Resume Next
                    PrntDoc.Saved = True
                    On Error Resume Next

                    PrntDoc.Close()

                    On Error Resume Next
                    PrntDoc = Nothing

                    On Error Resume Next
                    PrntWord.DisplayAlerts = -1


                    On Error Resume Next

                    PrntWord.Quit()

                    On Error Resume Next
                    PrntWord = Nothing


                End If

            End If


        End If

        ' Kills both monitor processes by name, whether or not this run started them.
        Dim killprocess = Process.GetProcessesByName("DCDocMinitor")
        For Each p As Process In killprocess
            p.Kill()
        Next

        killprocess = Process.GetProcessesByName("DCDocBackMinitor")
        For Each p As Process In killprocess
            p.Kill()
        Next

        ' TPassword is enabled only when a password option other than index 0 is selected.
        TDir.Enabled = True
        TIn.Enabled = True
        CmbPassword.Enabled = True
        TPassword.Enabled = (CmbPassword.SelectedIndex > 0)
        ChSub.Enabled = True
        CmbInDir.Enabled = True
        SaveSetting("DCDocBatDo", "Default", "DCDocBatDo", "")
        SaveSetting("DCDocBatDo", "Default", "ShutDown", "")

        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        ChListWord.Enabled = True
        ListBox1.Enabled = True
        BStop.Enabled = True

        BInDir.Enabled = True
        BDelIndir.Enabled = True

        ' Disables the stop button and resets its colour from the red set at the start.
        BStop.Enabled = False
        BStop.Enabled = False
        BStop.BackColor = Color.White

        ' Clears the drawing and mail-merge flags and the running state so the next click starts
        ' fresh.
        DrawPic = False
        MailMerge = False

        ActionRun = False
        Abrt = False

        ' Deletes RebootList.txt. Under the active error handling a missing file is simply
        ' skipped.
        On Error Resume Next

        Kill(StrDir & "\RebootList.txt")

        ' Leaves the page total in the status label when one was counted.
        If TotalPages > 0 Then
            LSt.Text = "状态：处理完毕！待检测的文档的总页数为" & TotalPages
        End If


    End Sub

End Class
