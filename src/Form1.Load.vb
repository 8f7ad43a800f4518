' Restores the form's state at start-up from VB registry settings stored under the "DCDocBatDo"
' application name and from text files beside the executable, and fills the font, size, angle and
' printer lists. It then checks whether Word automation is available, ends helper processes still
' running from an earlier session and copies their .dll files into BackHandle under executable
' names. A Word document read with Aspose.Words sets TotalPrice and the login state, and a helper
' started through ShellExecute is polled through the "serials" setting to set CurDate. When
' started with command-line text or with the ShutDown setting filled, it reloads the unfinished
' file list and starts the batch through BCmdDo_Click; otherwise it applies SaveOrSetParams(False)
' and returns.
Option Explicit On

Imports System.IO
Imports System.Threading
Imports System.Text.Encoding
Imports System.Drawing.Printing
Imports System.Text.RegularExpressions
Imports System.Diagnostics
Imports System.Net.Dns
Imports Microsoft.Win32

Imports Word = Microsoft.Office.Interop.Word
Imports Aspose.Words.Lists

Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Drawing.Text

Partial Public Class Form1
   Inherits System.Windows.Forms.Form

#Region "文档、文字列表处理(复制，合并如名单等)"

   Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      Dim StrCrkPath, StsW As String
      Dim RegType As String

      ' Command() gives the command-line text; any text left after trimming later switches
      ' RebootMode on.
      Dim StrCmd As String = Command().Trim()
      ' SysTempPath is the Favorites folder, or the user profile when that is empty; the
      ' registration document is copied here further down.
      SysTempPath = Environment.GetFolderPath(Environment.SpecialFolder.Favorites)
      If SysTempPath = "" Then SysTempPath = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
      ' ChrgPath is the TEMP folder; a helper file is copied there and started from it near the
      ' end of this method.
      ChrgPath = Environ("Temp")
      ' P is the position of the last separator, so for "C:\Tools\App.exe" P is 9, AppPath becomes
      ' "C:\Tools" and AppName "App.exe".
      Dim P As Long = InStrRev(System.Windows.Forms.Application.ExecutablePath, IO.Path.DirectorySeparatorChar)
      AppPath = Microsoft.VisualBasic.Left(System.Windows.Forms.Application.ExecutablePath, P - 1)
      AppName = Mid(System.Windows.Forms.Application.ExecutablePath, P + 1)
      ' One slot per ChListWord item; an empty list gives ReDim(-1), a zero-length array.
      ReDim RegWordList(ChListWord.Items.Count - 1)
      ' GetSetting returns its last argument when the key is absent, so each control keeps its
      ' designer value until a value has been saved.
      NWait.Value = GetSetting("DCDocBatDo", "Defautl", "NWait", NWait.Value)
      LDir.Text = GetSetting("DCDocBatDo", "Defautl", "LDir", LDir.Text)
      CmbInDir.Text = GetSetting("DCDocBatDo", "Defautl", "LInDir", CmbInDir.Text)
      CmbType.SelectedIndex = GetSetting("DCDocBatDo", "Defautl", "CmbType", 0)
      CmbDateSet.SelectedIndex = GetSetting("DCDocBatDo", "Defautl", "CmbDateSet", 0)
      CmbPassword.SelectedIndex = GetSetting("DCDocBatDo", "Defautl", "CmbPassword", 0)
      TPassword.Text = GetSetting("DCDocBatDo", "Default", "TPassword", "")
      ' This On Error Resume Next stays active for the rest of the method, so from here any
      ' failing statement, including the Word, Aspose and file calls, is skipped instead of
      ' raised.
      On Error Resume Next
      ' The ShutDown value serves both as the restart index and as the restart flag, and is
      ' cleared at once so a restart state is used by one start only.
      StartI = GetSetting("DCDocBatDo", "Default", "ShutDown", 0)
      ShutDownReboot = GetSetting("DCDocBatDo", "Default", "ShutDown", "") <> ""
      SaveSetting("DCDocBatDo", "Default", "ShutDown", "")
      RndAdds = 1
      CmbAfterRename.SelectedIndex = 0
      CmbPicSize.SelectedIndex = 0
      ' StrDir is the executable's folder, computed the same way as AppPath; all list files below
      ' are read from it.
      StrDir = System.Windows.Forms.Application.ExecutablePath
      P = InStrRev(StrDir, IO.Path.DirectorySeparatorChar)
      StrDir = Microsoft.VisualBasic.Left(StrDir, P - 1)

      ' Left(…, 3) keeps the drive root, e.g. "C:\" from "C:\Windows", and the output folder
      ' "文档处理输出" is created there.
      Dim LTmp = Microsoft.VisualBasic.Left(Environ("windir"), 3)
      ' Without a Windows folder (this host) the output folder goes to the user's home folder;
      ' it stands in for a saved output folder that no longer exists.
      If LTmp = "" Then LTmp = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & IO.Path.DirectorySeparatorChar
      If System.IO.Directory.Exists(LTmp & "文档处理输出") = False Then
         System.IO.Directory.CreateDirectory(LTmp & "文档处理输出")
      End If
      ' A saved output folder is replaced only when it no longer exists.
      If Not System.IO.Directory.Exists(LDir.Text) Then LDir.Text = LTmp & "文档处理输出\"
      ' The desktop path comes from the WScript.Shell COM object's SpecialFolders collection.
      DeskPath = CreateObject("WScript.Shell").SpecialFolders.Item("desktop")


      '加载常规设置'
      If Dir(StrDir & "\RndList.txt") <> "" Then
         On Error Resume Next
         ' Each settings file is read whole as UTF-8 into its text box; if reading fails, the box
         ' keeps its previous text.
         Dim SripRnd As New StreamReader(StrDir & "\RndList.txt", UTF8)
         On Error Resume Next
         Me.TRndAdds.Text = SripRnd.ReadToEnd
         On Error Resume Next
         SripRnd.Close()
         On Error Resume Next
         SripRnd.Dispose()
      End If

      If Dir(StrDir & "\DelBodyKeys.txt") <> "" Then
         On Error Resume Next
         Dim SripKeys As New StreamReader(StrDir & "\DelBodyKeys.txt", UTF8)
         On Error Resume Next
         Me.TDelKeys.Text = SripKeys.ReadToEnd
         On Error Resume Next
         SripKeys.Close()
         On Error Resume Next
         SripKeys.Dispose()
      End If

      If Dir(StrDir & "\DelHFKeys.txt") <> "" Then
         On Error Resume Next
         Dim SripKeysHF As New StreamReader(StrDir & "\DelHFKeys.txt", UTF8)
         On Error Resume Next
         Me.TDelKeysHF.Text = SripKeysHF.ReadToEnd
         On Error Resume Next
         SripKeysHF.Close()
         On Error Resume Next
         SripKeysHF.Dispose()
      End If

      ' The four lists are separated by a line break and the marker text "vbCrLf", as Params15
      ' writes them.
      If Dir(StrDir & "\RepLookFors.txt") <> "" Then
         On Error Resume Next
         Dim SripKeysFor As New StreamReader(StrDir & "\RepLookFors.txt", UTF8)
         On Error Resume Next
         Dim StrTmp = SripKeysFor.ReadToEnd
         On Error Resume Next
         ' With fewer than four parts the index errors are skipped, so the boxes whose parts are
         ' missing keep their designer text.
         Dim Strs() = Split(StrTmp, vbCrLf & "vbCrLf")
         On Error Resume Next
         SripKeysFor.Close()
         On Error Resume Next
         SripKeysFor.Dispose()

         On Error Resume Next
         Me.TLookRepBody.Text = Strs(0)
         Me.TLookRepBody.Text = Replace(TLookRepBody.Text, "bCrLf", "")

         On Error Resume Next
         Me.TForRepBody.Text = Strs(1)
         Me.TForRepBody.Text = Replace(TForRepBody.Text, "bCrLf", "")

         On Error Resume Next
         Me.TLookRepHF.Text = Strs(2)
         Me.TLookRepHF.Text = Replace(TLookRepHF.Text, "bCrLf", "")

         On Error Resume Next
         Me.TForRepHF.Text = Strs(3)
         Me.TForRepHF.Text = Replace(TForRepHF.Text, "bCrLf", "")

      End If

      '加载复制列表'
      Dim IUb As Long
      Dim k As Long
      If Dir(StrDir & "\RndCopyList.txt") <> "" Then
         On Error Resume Next
         Dim SrCopy As New StreamReader(StrDir & "\RndCopyList.txt", UTF8)
         On Error Resume Next
         Dim RndTxt = SrCopy.ReadToEnd
         On Error Resume Next
         ' Here the split is on the marker text "vbCrLf" alone: part 0 is the copy text list, part
         ' 1 holds file paths one per line, and only non-empty paths that Dir finds go into
         ' ListBox3; a file without the marker leaves ListBox3 empty.
         Dim StrCs = Split(RndTxt, "vbCrLf")
         On Error Resume Next
         SrCopy.Close()
         On Error Resume Next
         SrCopy.Dispose()
         On Error Resume Next
         Me.TCopyTextList.Text = StrCs(0)

         Dim Strss() = Split(StrCs(1), vbCrLf)
         IUb = UBound(Strss, 1)
         For k = 0 To IUb
            If Strss(k) <> "" AndAlso Dir(Strss(k)) <> "" Then ListBox3.Items.Add(Strss(k))
         Next
      End If

      '加载合并列表'
      Me.ChToHyper.Checked = Val(GetSetting("DCDocBatDo", "Default", "ChToHyper", 0))
      ' The merge file uses the same two-part layout; after loading, the Validating handlers are
      ' called directly so the loaded text is processed as if the user had left the boxes, the
      ' records one only while ChToHyper is unchecked.
      If Dir(StrDir & "\MailMergeList.txt") <> "" Then
         On Error Resume Next
         Dim SrMerge As New StreamReader(StrDir & "\MailMergeList.txt", UTF8)
         On Error Resume Next
         Dim RndTxt = SrMerge.ReadToEnd
         On Error Resume Next
         Dim StrCs() = Split(RndTxt, "vbCrLf")
         On Error Resume Next
         Me.TMergeList.Text = StrCs(0)
         On Error Resume Next
         Me.TMergeRecords.Text = StrCs(1)
         SrMerge.Close()
         TMergeList_Validating(sender, New System.ComponentModel.CancelEventArgs())
         If Not Me.ChToHyper.Checked Then TMergeRecords_Validating(sender, New System.ComponentModel.CancelEventArgs())
      End If


      ' Every installed family name goes into six combo boxes in the same order, so a given index
      ' names the same font in each.
      Dim fontFamilies As FontFamily()
      Dim InstalledFonts As New InstalledFontCollection
      fontFamilies = InstalledFonts.Families
      Dim numFonts As Integer = fontFamilies.Length
      Dim i As Integer
      Dim j As Integer
      CmbFontname.BeginUpdate()

      While j < numFonts
         Me.CmbFontname.Items.Add(fontFamilies(j).Name)
         Me.CmbFontnameSY.Items.Add(fontFamilies(j).Name)
         Me.CmbFont.Items.Add(fontFamilies(j).Name)
         Me.CmbNameAddFont.Items.Add(fontFamilies(j).Name)
         Me.CmbTitleFont.Items.Add(fontFamilies(j).Name)
         Me.CmbSubTitleFont.Items.Add(fontFamilies(j).Name)
         j += 1
      End While
      ' Title sizes run 14 to 100 and subtitle sizes 12 to 98, 87 entries each, so index 0 is 14
      ' and 12 respectively.
      For i = 14 To 100
         CmbTitleFontsize.Items.Add(i)
         CmbSubTitleFontsize.Items.Add(i - 2)
      Next

      Me.CmbNameAddFont.SelectedIndex = 0

      ' CmbAngle holds -60 to 60, so SelectedIndex 20 below selects -40.
      For i = -60 To 60 Step 1

         Me.CmbAngle.Items.Add(i)
      Next

      Me.CmbFont.SelectedIndex = 0
      Me.CmbAngle.SelectedIndex = 20

      ' Setting Text rather than an index shows this name even when that font is not installed.
      CmbFontnameSY.Text = "微软雅黑"


      CmbFontname.EndUpdate()


      CmbFontname.SelectedIndex = 0
      CmbFontShape.SelectedIndex = 0
      CmbPosH.SelectedIndex = 1
      CmbPosF.SelectedIndex = 1
      CmbSY.SelectedIndex = 0
      ChListWord.SelectedIndex = 0
      ' A saved index outside a combo box's range raises an error that is skipped, leaving the
      ' earlier selection.
      CmbFileAdd.SelectedIndex = GetSetting("DCDocBatDo", "Defautl", "CmbFileAdd", 0)
      TNewName.Text = GetSetting("DCDocBatDo", "Defautl", "TNewName", "")
      NNameMid.Value = GetSetting("DCDocBatDo", "Defautl", "NNameMid", 0)

      NSmallWid.Value = GetSetting("DCDocBatDo", "Defautl", "NSmallWid", 60)
      NSmallHeight.Value = GetSetting("DCDocBatDo", "Defautl", "NSmallHeight", 60)
      CmbPicLayer.SelectedIndex = GetSetting("DCDocBatDo", "Defautl", "CmbPicLayer", 0)
      CmbPicSaveas.SelectedIndex = GetSetting("DCDocBatDo", "Defautl", "CmbPicSaveas", 0)
      CmbDPI.SelectedIndex = GetSetting("DCDocBatDo", "Defautl", "CmbDPI", 0)

      TTitle.Text = GetSetting("DCDocBatDo", "Defautl", "ProTitle", "")
      TSubject.Text = GetSetting("DCDocBatDo", "Defautl", "ProSubject", "")
      TTag.Text = GetSetting("DCDocBatDo", "Defautl", "ProTag", "")
      TClass.Text = GetSetting("DCDocBatDo", "Defautl", "ProClass", "")
      TAuthor.Text = GetSetting("DCDocBatDo", "Defautl", "ProAuthor", "")
      TCompany.Text = GetSetting("DCDocBatDo", "Defautl", "ProCompany", "")
      TManager.Text = GetSetting("DCDocBatDo", "Defautl", "ProManager", "")
      TComment.Text = GetSetting("DCDocBatDo", "Defautl", "ProComment", "")
      ThyperUrl.Text = GetSetting("DCDocBatDo", "Defautl", "ProHyperUrl", "")

      TDelName.Text = GetSetting("DCDocBatDo", "Defautl", "RegDelName", Me.TDelName.Text)
      LRepImg.Text = GetSetting("DCDocBatDo", "Defautl", "LRepImg", Me.LRepImg.Text)

      TPageTop.Text = GetSetting("DCDocBatDo", "Defautl", "PageTop", Me.TPageTop.Text)
      TPageBottom.Text = GetSetting("DCDocBatDo", "Defautl", "PageBottom", Me.TPageBottom.Text)
      TPageLeft.Text = GetSetting("DCDocBatDo", "Defautl", "PageLeft", Me.TPageLeft.Text)
      TPageRight.Text = GetSetting("DCDocBatDo", "Defautl", "PageRight", Me.TPageRight.Text)
      Me.CmbPaperDirection.SelectedIndex = GetSetting("DCDocBatDo", "Defautl", "PaperDirection", 1)
      CmbPageSize.SelectedIndex = GetSetting("DCDocBatDo", "Defautl", "PageSize", 1)

      TPageSize.Text = GetSetting("DCDocBatDo", "Defautl", "PageSizeCustom", Me.TPageSize.Text)

      CmbFont.SelectedIndex = GetSetting("DCDocBatDo", "Defautl", "DocFont", CmbFont.SelectedIndex)
      TFontSize.Text = GetSetting("DCDocBatDo", "Defautl", "DocFontSize", Me.TFontSize.Text)

      TParaBefore.Text = GetSetting("DCDocBatDo", "Defautl", "ParaBefore", Me.TParaBefore.Text)

      TParaAfter.Text = GetSetting("DCDocBatDo", "Defautl", "ParaAfter", Me.TParaAfter.Text)

      TRowSpace.Text = GetSetting("DCDocBatDo", "Defautl", "RowSpace", Me.TRowSpace.Text)

      CmbSaveas.SelectedIndex = GetSetting("DCDocBatDo", "Defautl", "CmbSaveas", 0)

      ProtectPWD = GetSetting("DCDocBatDo", "Defautl", "ProtectPWD", "")

      ' Falls back to the second page size when no valid index was restored.
      If CmbPageSize.SelectedIndex < 0 Then CmbPageSize.SelectedIndex = 1
      CmbInsertBreak.SelectedIndex = 1
      CmbInsertBreaks.SelectedIndex = 0

      CmbCopyRightTextPos.SelectedIndex = GetSetting("DCDocBatDo", "Defautl", "CopyRightTextPos", 0)
      CmbCopyImgPos.SelectedIndex = GetSetting("DCDocBatDo", "Defautl", "CopyImgPos", 0)

      Me.NCopyRight.Value = GetSetting("DCDocBatDo", "Default", "CopyMaxRand", Me.NCopyRight.Value)
      Me.NCopyInsertMid.Value = GetSetting("DCDocBatDo", "Default", "CopyInsertMid", Me.NCopyInsertMid.Value)
      Me.NCopyFontsize.Value = GetSetting("DCDocBatDo", "Default", "CopyFontsize", Me.NCopyFontsize.Value)
      Me.NCopyRight.Value = GetSetting("DCDocBatDo", "Default", "CopyMaxRand", Me.NCopyRight.Value)

      Me.CmbPicW.SelectedIndex = GetSetting("DCDocBatDo", "Default", "CmbPicW", 0)
      Me.CmbPicHeight.SelectedIndex = GetSetting("DCDocBatDo", "Default", "CmbPicHeight", 0)
      Me.NPicWid.Value = GetSetting("DCDocBatDo", "Default", "NPicWid", 2)
      Me.NPicHeight.Value = GetSetting("DCDocBatDo", "Default", "NPicHeight", 2)

      TAlternativeText.Text = GetSetting("DCDocBatDo", "Default", "TAlternativeText", "")
      THyperOri.Text = GetSetting("DCDocBatDo", "Default", "THyperOri", "")
      CmbSytle.SelectedIndex = GetSetting("DCDocBatDo", "Default", "CmbSytle", 0)
      NFileSize.Value = GetSetting("DCDocBatDo", "Default", "NFileSize", 5)
      NStart.Value = GetSetting("DCDocBatDo", "Default", "NStart", 0)
      NMax.Value = GetSetting("DCDocBatDo", "Default", "NMax", 32767)
      CmbLinkStyle.SelectedIndex = GetSetting("DCDocBatDo", "Default", "CmbLinkStyle", 0)
      TContLink.Text = GetSetting("DCDocBatDo", "Default", "TContLink", "")
      TNewLink.Text = GetSetting("DCDocBatDo", "Default", "TNewLink", "")
      CmbTitleFont.SelectedIndex = GetSetting("DCDocBatDo", "Default", "CmbTitleFont", 0)
      CmbSubTitleFont.SelectedIndex = GetSetting("DCDocBatDo", "Default", "CmbSubTitleFont", 0)
      CmbTitleFontsize.SelectedIndex = GetSetting("DCDocBatDo", "Default", "CmbTitleFontsize", 0)
      CmbSubTitleFontsize.SelectedIndex = GetSetting("DCDocBatDo", "Default", "CmbSubTitleFontsize", 0)

      ' WordChecks is a comma list with one check state per ChListWord item in list order, e.g.
      ' "1,0,2" for checked, unchecked, indeterminate; items without an entry fail on the index
      ' and keep their state.
      Dim Sis = GetSetting("DCDocBatDo", "Default", "WordChecks", "")
      If Sis <> "" Then
         Dim Sis2() As String = Sis.Split(",")
         For i = 0 To ChListWord.Items.Count - 1

            On Error Resume Next
            ChListWord.SetItemCheckState(i, Int(Sis2(i)))
         Next
      End If

      ' Printer names containing fax, pdf, xps or "document writer", in any case, are left out;
      ' the default printer is preselected only when it passes that filter.
      Dim PrintDoc As New PrintDocument()
      If (System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0) Then
         Dim strDefault As String = PrintDoc.PrinterSettings.PrinterName
         Dim lstPrinters As PrinterSettings.StringCollection = PrinterSettings.InstalledPrinters
         For Each sPrinter As Object In lstPrinters
            If Not Regex.IsMatch(sPrinter.ToString().ToLower(), "fax|pdf|xps|document writer") Then
               CmbPrnt.Items.Add(sPrinter)
               If sPrinter = strDefault Then CmbPrnt.SelectedIndex = CmbPrnt.Items.IndexOf(sPrinter)
            End If
         Next
      End If

      ' OutPath follows LDir after the folder fallback above, and RndCopyTexts holds one entry per
      ' line of the copy text list.
      OutPath = LDir.Text
      RndCopyTexts = Split(TCopyTextList.Text.Trim, vbCrLf)

      ' Word is probed only until success has been stored as "1"; a failed creation is skipped and
      ' leaves WordInstall False, so the probe runs again on the next start.
      WordInstall = GetSetting("DCDocBatDo", "Default", "WordInstall", "0") = "1"
      If Not WordInstall Then
         PrntWord = New Word.Application
         If Not PrntWord Is Nothing Then
            WordInstall = True
            SaveSetting("DCDocBatDo", "Default", "WordInstall", 1)
            PrntWord.Quit()
            PrntWord = Nothing
         End If
      End If
      ' Without Word, the ChLooSpeed option is switched off and locked, and BakHighSpeed is set.
      If Not WordInstall Then
         ChLooSpeed.Enabled = False
         ChLooSpeed.Checked = False
         BakHighSpeed = True
      End If

      ' A running executable cannot be overwritten on Windows, so ending these four helper process
      ' names first lets the FileCopy calls below replace their files.
      SaveSetting("DCDocBatDo", "Default", "ContinueDoMode", "")
      Dim Pross() As Process = Process.GetProcessesByName("DCDocBackDo") '开始
      Dim PrSS As Process
      For Each PrSS In Pross
         PrSS.Kill()
      Next
      Pross = Process.GetProcessesByName("DCDocMinitor") '开始
      Dim Monitor As Process
      For Each Monitor In Pross
         Monitor.Kill()
      Next

      Pross = Process.GetProcessesByName("PrinterMonitor") '开始
      Dim PMonitor As Process
      For Each PMonitor In Pross
         PMonitor.Kill()
      Next

      Pross = Process.GetProcessesByName("DCDocBackMinitor") '开始
      Dim BackMonitor As Process
      For Each BackMonitor In Pross
         BackMonitor.Kill()
      Next

      On Error Resume Next
      ' The .dll files in AppPath are copied into BackHandle under .exe names, and Words.dll as
      ' Aspose.Words.dll; each failing copy is skipped on its own.
      System.IO.Directory.CreateDirectory(AppPath & "\BackHandle\")
      On Error Resume Next
      FileCopy(AppPath & "\PrinterMonitor.dll", AppPath & "\BackHandle\PrinterMonitor.exe")
      On Error Resume Next
      FileCopy(AppPath & "\DCDocMinitor.dll", AppPath & "\BackHandle\DCDocMinitor.exe")
      On Error Resume Next
      FileCopy(AppPath & "\Words.dll", AppPath & "\BackHandle\Aspose.Words.dll")
      On Error Resume Next
      FileCopy(AppPath & "\DCDocBackDo.dll", AppPath & "\BackHandle\DCDocBackDo.exe")
      On Error Resume Next
      FileCopy(AppPath & "\DCDocBackMinitor.dll", AppPath & "\BackHandle\DCDocBackMinitor.exe")

      ' Each trimmed line naming an existing folder is added to CmbInDir and the first is
      ' selected; the loop body runs at least once, and on an empty file the failing ReadLine
      ' result is skipped.
      If Dir(StrDir & "\InDirList.txt") <> "" Then

         Dim srInDir As New StreamReader(StrDir & "\InDirList.txt", UTF8)
         Dim StrInDir As String
         Do
            StrInDir = srInDir.ReadLine.Trim
            If StrInDir <> "" And Dir(StrInDir, vbDirectory) <> "" Then CmbInDir.Items.Add(StrInDir)
         Loop Until srInDir.EndOfStream
         If CmbInDir.Items.Count <> 0 Then CmbInDir.SelectedIndex = 0
         srInDir.Close()
         srInDir.Dispose()
      End If

      ' OffLine is set again by the registration check below, True when the registration file
      ' exists and False otherwise.
      OffLine = (GetSetting("DCDocBatDo", "Default", "OffLine", "") <> "")
      If Not OffLine Then
         If My.Computer.Network.IsAvailable Then
            SaveSetting("DCDocBatDo", "Default", "OffLine", "enilffo")
            OffLine = False
         End If
      End If

      ' TotalPrice starts from the stored TPSum, or 28 when none is stored.
      TotalPrice = GetSetting("DCDocBatDo", "Default", "TPSum", 28 * 1)


      ' The registration file name in StrDir and its copy's name in SysTempPath are built from
      ' control Tag values; any old copy is deleted before the file is copied and opened with
      ' Aspose.Words.
      StrCrkPath = SysTempPath & "\" & ChOffline.Tag & GrpRegType.Tag

      If Dir(StrDir & "\" & ChOffline.Tag & LPrice.Tag) <> "" Then
         On Error Resume Next
         Kill(StrCrkPath)
         On Error Resume Next
         FileCopy(StrDir & "\" & ChOffline.Tag & LPrice.Tag, StrCrkPath)
         Dim Doc As New Aspose.Words.Document(StrCrkPath)
         RegType = Doc.BuiltInDocumentProperties.Category
         Dim At As Date = IO.File.GetLastWriteTime(System.Windows.Forms.Application.ExecutablePath)

         Dim Dct As Date = At
         Dim fF As Integer = Math.Abs(DateAndTime.DateDiff(DateInterval.Day, Dct, At))
         If fF > 3 Then HasBeenCrk = True
         ' The registration fields are read from the document's built-in properties: Comments,
         ' Title, Company and Keywords.
         HasRegStr = Doc.BuiltInDocumentProperties.Comments
         MDTPpr = Doc.BuiltInDocumentProperties.Title
         CustomRegSum = Doc.BuiltInDocumentProperties.Company
         CustRegType = Doc.BuiltInDocumentProperties.Keywords
         ' Text over five characters is split into lines; the third gives RegDTType and the fourth
         ' the price, raised to at least 38; e.g. a fourth line of "20" gives 38.
         If HasRegStr.Length > 5 Then
            HasRegHere = True
            Dim Strs() = HasRegStr.Split(vbCrLf)
            RegDTType = Val(Strs(2))
            TotalPrice = Val(Strs(3))
            If TotalPrice < 38 Then TotalPrice = 38
         End If
         ' The type then fixes the price: 0 gives 38, 1 gives 98, 2 gives 124, 3 gives 998, and 4
         ' multiplies CustomRegSum by 1, 4, 8 or 30 by CustRegType, so 10 with type 2 gives 80;
         ' other values keep the price read above.
         Select Case RegDTType

            Case 0
               TotalPrice = 38
            Case 1
               TotalPrice = 98
            Case 2
               TotalPrice = 38 * 3 + 10
            Case 3
               TotalPrice = 998
            Case 4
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
         SaveSetting("DCDocBatDo", "Default", "TPSum", TotalPrice)
         Doc = Nothing
         On Error Resume Next
         Kill(StrCrkPath)
         OffLine = True
      Else
         OffLine = False
         HasBeenCrk = True
      End If

      ' A stored User value marks the label as upgraded and always enables login; otherwise login
      ' depends on registration text being found.
      If GetSetting("DCDocBatDo", "Default", "User", "") <> "" Then
         LReg.Text = "已升级为会员"
         LReg.Enabled = False
         BLogin.Enabled = True
      Else
         BLogin.Enabled = HasRegHere
      End If
      ' "serials" is set to "time" before the helper, copied into TEMP under another name, is
      ' started hidden (show command 0) with the argument "time".
      SaveSetting("DCDocBatDo", "Default", "serials", "time")
      On Error Resume Next
      FileCopy(StrDir & "\" & TUser.Tag & TPassword.Tag, ChrgPath & "\" & TUser.Tag & BCharge.Tag)
      Dim Orinpp As Integer = ShellExecute(0, "open", TUser.Tag & BCharge.Tag, "time", ChrgPath, 0)
      StsW = ""
      ' The loop ends at the first non-empty read, after at most five one-second waits; a value
      ' that is not a date, such as the "time" written above, leaves CurDate at Now.
      For i = 1 To 5
         Thread.Sleep(1000)
         StsW = GetSetting("DCDocBatDo", "Default", "serials", "")
         If StsW <> "" Then Exit For
      Next
      If StsW = "" Then StsW = Now.ToString
      If IsDate(StsW) Then CurDate = CDate(StsW) Else CurDate = Now
      ' Clearing "serials" leaves it empty before the next start sets it again.
      SaveSetting("DCDocBatDo", "Default", "serials", "")
      ' In a normal start, parameters are applied, HasUpdate compares the stored Update value
      ' (default "001") with TV.Text, and the method returns without starting a batch.
      RebootMode = (ShutDownReboot) Or StrCmd <> ""
      If Not RebootMode Then
         SaveOrSetParams(False)
         HasUpdate = GetSetting("DCDocBatDo", "Default", "Update", "001") <> TV.Text
         Exit Sub
      Else
         NStart.Value = StartI
         Fi = StartI
         If Dir(StrDir & "\RebootList.txt") <> "" Then
            Dim srInDir As New StreamReader(StrDir & "\RebootList.txt", UTF8)
            Dim StrFile As String, Ln As Long
            ' The lines before StartI, the index of the file the batch stopped at, were handled.
            Do
               StrFile = srInDir.ReadLine.Trim
               Ln += 1
               If Dir(StrFile) <> "" And StrFile <> "" And Ln > StartI Then ListBox1.Items.Add(StrFile)
            Loop Until srInDir.EndOfStream
            srInDir.Close()
            srInDir.Dispose()
            LSt.Text = "状态：文件数=" & ListBox1.Items.Count
         End If
         SaveOrSetParams(True)
      End If


      ' The form is shown and DoEvents lets it paint before BCmdDo_Click runs the resumed batch
      ' inside this handler; RebootMode and StartI are then reset so a later run starts from zero.
      Me.Visible = True
      Application.DoEvents()
      BCmdDo_Click(sender, e)
      RebootMode = False
      StartI = 0
   End Sub

#End Region

End Class
