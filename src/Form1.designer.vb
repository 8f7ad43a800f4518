Partial Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.BLogin = New System.Windows.Forms.Button
        Me.BCmdDo = New System.Windows.Forms.Button
        Me.BUnselectAll = New System.Windows.Forms.Button
        Me.BAddFiles = New System.Windows.Forms.Button
        Me.BReadFiles = New System.Windows.Forms.Button
        Me.BOutdir = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TIn = New System.Windows.Forms.TextBox
        Me.TDir = New System.Windows.Forms.TextBox
        Me.CmbInDir = New System.Windows.Forms.ComboBox
        Me.LDir = New System.Windows.Forms.Label
        Me.BInDir = New System.Windows.Forms.Button
        Me.BStop = New System.Windows.Forms.Button
        Me.BDelIndir = New System.Windows.Forms.Button
        Me.FD = New System.Windows.Forms.FolderBrowserDialog
        Me.FO = New System.Windows.Forms.OpenFileDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ChResume = New System.Windows.Forms.CheckBox
        Me.ChReadAndDo = New System.Windows.Forms.CheckBox
        Me.ChStep = New System.Windows.Forms.CheckBox
        Me.LUpdate = New System.Windows.Forms.Label
        Me.LBBX = New System.Windows.Forms.Label
        Me.LReg = New System.Windows.Forms.Label
        Me.ChDel = New System.Windows.Forms.CheckBox
        Me.ChU = New System.Windows.Forms.CheckBox
        Me.TFooter = New System.Windows.Forms.TextBox
        Me.THeader = New System.Windows.Forms.TextBox
        Me.LColor = New System.Windows.Forms.Label
        Me.TFileContentMove = New System.Windows.Forms.TextBox
        Me.TFilenameMove = New System.Windows.Forms.TextBox
        Me.LMoveDir = New System.Windows.Forms.Label
        Me.LSYPic = New System.Windows.Forms.Label
        Me.LColorSY = New System.Windows.Forms.Label
        Me.CmbAngle = New System.Windows.Forms.ComboBox
        Me.NumUD1 = New System.Windows.Forms.NumericUpDown
        Me.ChVoid = New System.Windows.Forms.CheckBox
        Me.ChListWord = New System.Windows.Forms.CheckedListBox
        Me.TDelName = New System.Windows.Forms.TextBox
        Me.CmbPicSize = New System.Windows.Forms.ComboBox
        Me.TDelPages = New System.Windows.Forms.TextBox
        Me.CDelPages = New System.Windows.Forms.CheckBox
        Me.ChDelNoAsc = New System.Windows.Forms.CheckBox
        Me.TFontSize = New System.Windows.Forms.TextBox
        Me.ChHighInsert = New System.Windows.Forms.CheckBox
        Me.TPrntCustom = New System.Windows.Forms.TextBox
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.LHome = New System.Windows.Forms.Label
        Me.TNameAdd = New System.Windows.Forms.TextBox
        Me.ChNameAddU = New System.Windows.Forms.CheckBox
        Me.ChNameAddDel = New System.Windows.Forms.CheckBox
        Me.ChNameAddBold = New System.Windows.Forms.CheckBox
        Me.ChNameAddItalic = New System.Windows.Forms.CheckBox
        Me.LNameAddColor = New System.Windows.Forms.Label
        Me.CmbInsertBreak = New System.Windows.Forms.ComboBox
        Me.NInsertMid = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.ChCopyRightText = New System.Windows.Forms.CheckBox
        Me.NCopyRight = New System.Windows.Forms.NumericUpDown
        Me.LCopyColor = New System.Windows.Forms.Label
        Me.ListBox3 = New System.Windows.Forms.ListBox
        Me.TTMess = New System.Windows.Forms.TextBox
        Me.ChCopyRightImg = New System.Windows.Forms.CheckBox
        Me.ChCopyMul = New System.Windows.Forms.CheckBox
        Me.NPicWid = New System.Windows.Forms.NumericUpDown
        Me.NRotate = New System.Windows.Forms.NumericUpDown
        Me.NContrast = New System.Windows.Forms.NumericUpDown
        Me.NBright = New System.Windows.Forms.NumericUpDown
        Me.NMax = New System.Windows.Forms.NumericUpDown
        Me.NStart = New System.Windows.Forms.NumericUpDown
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.NResetH = New System.Windows.Forms.NumericUpDown
        Me.NResetW = New System.Windows.Forms.NumericUpDown
        Me.NCropTop = New System.Windows.Forms.NumericUpDown
        Me.NCropBottom = New System.Windows.Forms.NumericUpDown
        Me.NCropLeft = New System.Windows.Forms.NumericUpDown
        Me.NCropRight = New System.Windows.Forms.NumericUpDown
        Me.TPassword = New System.Windows.Forms.TextBox
        Me.ChKeepLinks = New System.Windows.Forms.CheckBox
        Me.TNewLink = New System.Windows.Forms.TextBox
        Me.ChIndent = New System.Windows.Forms.CheckBox
        Me.ChDelblank = New System.Windows.Forms.CheckBox
        Me.LAbout = New System.Windows.Forms.Label
        Me.ChZipAfter = New System.Windows.Forms.CheckBox
        Me.ChSingleZip = New System.Windows.Forms.CheckBox
        Me.ChDelZip = New System.Windows.Forms.CheckBox
        Me.TMergeRecords = New System.Windows.Forms.TextBox
        Me.TMergeList = New System.Windows.Forms.TextBox
        Me.ChNameReplace = New System.Windows.Forms.CheckBox
        Me.TNewName = New System.Windows.Forms.TextBox
        Me.ChFilenameAdd = New System.Windows.Forms.CheckBox
        Me.CD = New System.Windows.Forms.ColorDialog
        Me.SaveD = New System.Windows.Forms.SaveFileDialog
        Me.FontD = New System.Windows.Forms.FontDialog
        Me.ChSub = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TV = New System.Windows.Forms.TextBox
        Me.ChAutoMove = New System.Windows.Forms.CheckBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.NNameMid = New System.Windows.Forms.NumericUpDown
        Me.Label47 = New System.Windows.Forms.Label
        Me.CmbFileAdd = New System.Windows.Forms.ComboBox
        Me.CmbPassword = New System.Windows.Forms.ComboBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.ChForce = New System.Windows.Forms.CheckBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.NFileSize = New System.Windows.Forms.NumericUpDown
        Me.ChBat = New System.Windows.Forms.CheckBox
        Me.ChOmitFiles = New System.Windows.Forms.CheckBox
        Me.ChToBin = New System.Windows.Forms.CheckBox
        Me.ChDelOri = New System.Windows.Forms.CheckBox
        Me.CmbDateSet = New System.Windows.Forms.ComboBox
        Me.ChShutDown = New System.Windows.Forms.CheckBox
        Me.ChKeepDir = New System.Windows.Forms.CheckBox
        Me.ChOverWR = New System.Windows.Forms.CheckBox
        Me.CmbType = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.LElapse = New System.Windows.Forms.Label
        Me.LN = New System.Windows.Forms.Label
        Me.LSt = New System.Windows.Forms.Label
        Me.GrpOps2 = New System.Windows.Forms.GroupBox
        Me.ChFooterOnly = New System.Windows.Forms.CheckBox
        Me.G2 = New System.Windows.Forms.GroupBox
        Me.ChAddPageNum = New System.Windows.Forms.CheckBox
        Me.BFont = New System.Windows.Forms.Button
        Me.ChNoFirst = New System.Windows.Forms.CheckBox
        Me.ChNoSame = New System.Windows.Forms.CheckBox
        Me.NFontsize = New System.Windows.Forms.NumericUpDown
        Me.CmbPosF = New System.Windows.Forms.ComboBox
        Me.CmbPosH = New System.Windows.Forms.ComboBox
        Me.CmbFontShape = New System.Windows.Forms.ComboBox
        Me.CmbFontname = New System.Windows.Forms.ComboBox
        Me.ChHeadOnly = New System.Windows.Forms.CheckBox
        Me.RHFAddMod = New System.Windows.Forms.RadioButton
        Me.RHFDel = New System.Windows.Forms.RadioButton
        Me.GrpWord = New System.Windows.Forms.GroupBox
        Me.GrpOps18 = New System.Windows.Forms.GroupBox
        Me.ChReplaceDoc = New System.Windows.Forms.CheckBox
        Me.ChHighMerge = New System.Windows.Forms.CheckBox
        Me.LRepImg = New System.Windows.Forms.Label
        Me.LImgField = New System.Windows.Forms.Label
        Me.ChRepAsImg = New System.Windows.Forms.CheckBox
        Me.ChToHyper = New System.Windows.Forms.CheckBox
        Me.BInputMerge = New System.Windows.Forms.Button
        Me.Label46 = New System.Windows.Forms.Label
        Me.ChFields = New System.Windows.Forms.CheckBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.LDot = New System.Windows.Forms.Label
        Me.LImgRep = New System.Windows.Forms.Label
        Me.GrpOps19 = New System.Windows.Forms.GroupBox
        Me.ChKeepExif = New System.Windows.Forms.CheckBox
        Me.ChToWhiteBlack = New System.Windows.Forms.CheckBox
        Me.ChToGray = New System.Windows.Forms.CheckBox
        Me.NSmallHeight = New System.Windows.Forms.NumericUpDown
        Me.Label54 = New System.Windows.Forms.Label
        Me.NSmallWid = New System.Windows.Forms.NumericUpDown
        Me.Label53 = New System.Windows.Forms.Label
        Me.ChSmallSize = New System.Windows.Forms.CheckBox
        Me.ChSrcSize = New System.Windows.Forms.CheckBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.CmbDPI = New System.Windows.Forms.ComboBox
        Me.CmbPicSaveas = New System.Windows.Forms.ComboBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.GrpOps10 = New System.Windows.Forms.GroupBox
        Me.ChGrayTiff = New System.Windows.Forms.CheckBox
        Me.ChImgDoc = New System.Windows.Forms.CheckBox
        Me.CmbSaveAs2 = New System.Windows.Forms.ComboBox
        Me.CmbSaveas = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.GrpOps16 = New System.Windows.Forms.GroupBox
        Me.ChLooSpeed = New System.Windows.Forms.CheckBox
        Me.ChHyperDeep = New System.Windows.Forms.CheckBox
        Me.ChRemoveLink = New System.Windows.Forms.CheckBox
        Me.ChTextBoxShape = New System.Windows.Forms.CheckBox
        Me.RClsLink = New System.Windows.Forms.RadioButton
        Me.RReplLink = New System.Windows.Forms.RadioButton
        Me.ChCustomHyper = New System.Windows.Forms.CheckBox
        Me.GrpLinks = New System.Windows.Forms.GroupBox
        Me.CmbLinkStyle = New System.Windows.Forms.ComboBox
        Me.TContLink = New System.Windows.Forms.TextBox
        Me.ChContentLink = New System.Windows.Forms.CheckBox
        Me.ChTextLink = New System.Windows.Forms.CheckBox
        Me.ChPicLink = New System.Windows.Forms.CheckBox
        Me.GrpOps1 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ChDelToBin = New System.Windows.Forms.CheckBox
        Me.RFileDelete = New System.Windows.Forms.RadioButton
        Me.RFileCopy = New System.Windows.Forms.RadioButton
        Me.RFileMove = New System.Windows.Forms.RadioButton
        Me.NFilenameChLess = New System.Windows.Forms.NumericUpDown
        Me.NFNamaLess = New System.Windows.Forms.NumericUpDown
        Me.NFContenLess = New System.Windows.Forms.NumericUpDown
        Me.ChFilenameChLess = New System.Windows.Forms.CheckBox
        Me.ChMoveFilenameLess = New System.Windows.Forms.CheckBox
        Me.ChMoveFileWordCountLess = New System.Windows.Forms.CheckBox
        Me.ChMoveFileContenIExclude = New System.Windows.Forms.CheckBox
        Me.ChMoveFileContenInclude = New System.Windows.Forms.CheckBox
        Me.ChMoveFileExclude = New System.Windows.Forms.CheckBox
        Me.ChMoveFileInclude = New System.Windows.Forms.CheckBox
        Me.GrpOps13 = New System.Windows.Forms.GroupBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.LDemo = New System.Windows.Forms.Label
        Me.NNameAddFontsize = New System.Windows.Forms.NumericUpDown
        Me.CmbNameAddFont = New System.Windows.Forms.ComboBox
        Me.CmbAfterRename = New System.Windows.Forms.ComboBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.TNameMid = New System.Windows.Forms.TextBox
        Me.TNameEnd = New System.Windows.Forms.TextBox
        Me.TNameHead = New System.Windows.Forms.TextBox
        Me.NNameAdd = New System.Windows.Forms.NumericUpDown
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.ChNameAdd = New System.Windows.Forms.CheckBox
        Me.ChNameRepDel = New System.Windows.Forms.CheckBox
        Me.GrpOps17 = New System.Windows.Forms.GroupBox
        Me.GrpStyle = New System.Windows.Forms.GroupBox
        Me.ChSubTitleBold = New System.Windows.Forms.CheckBox
        Me.CmbSubTitleFontsize = New System.Windows.Forms.ComboBox
        Me.CmbSubTitleFont = New System.Windows.Forms.ComboBox
        Me.ChTitleBold = New System.Windows.Forms.CheckBox
        Me.CmbTitleFontsize = New System.Windows.Forms.ComboBox
        Me.CmbTitleFont = New System.Windows.Forms.ComboBox
        Me.ChDelSpace = New System.Windows.Forms.CheckBox
        Me.ChAlignBoth = New System.Windows.Forms.CheckBox
        Me.TRowSpace = New System.Windows.Forms.TextBox
        Me.ChBoldPara = New System.Windows.Forms.CheckBox
        Me.ChToSubTitle = New System.Windows.Forms.CheckBox
        Me.ChToTitle = New System.Windows.Forms.CheckBox
        Me.ChBreakRep = New System.Windows.Forms.CheckBox
        Me.ChRowSpace = New System.Windows.Forms.CheckBox
        Me.ChParaAfter = New System.Windows.Forms.CheckBox
        Me.ChParaBefore = New System.Windows.Forms.CheckBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TParaAfter = New System.Windows.Forms.TextBox
        Me.TParaBefore = New System.Windows.Forms.TextBox
        Me.ChFontSize = New System.Windows.Forms.CheckBox
        Me.CmbFont = New System.Windows.Forms.ComboBox
        Me.ChFont = New System.Windows.Forms.CheckBox
        Me.ChStyleSet = New System.Windows.Forms.CheckBox
        Me.GrpOps12 = New System.Windows.Forms.GroupBox
        Me.ChDetectProtect = New System.Windows.Forms.CheckBox
        Me.ChReadWCCount = New System.Windows.Forms.CheckBox
        Me.ChReadPages = New System.Windows.Forms.CheckBox
        Me.GrpOps11 = New System.Windows.Forms.GroupBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.NMergeMax = New System.Windows.Forms.NumericUpDown
        Me.Label24 = New System.Windows.Forms.Label
        Me.TMergeName = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.CmbPrnt = New System.Windows.Forms.ComboBox
        Me.ChSinglePrnt = New System.Windows.Forms.CheckBox
        Me.GrpPrnt = New System.Windows.Forms.GroupBox
        Me.ChPrntBrk = New System.Windows.Forms.CheckBox
        Me.ChMamal = New System.Windows.Forms.CheckBox
        Me.ChOdd = New System.Windows.Forms.CheckBox
        Me.ChEven = New System.Windows.Forms.CheckBox
        Me.ChPage = New System.Windows.Forms.CheckBox
        Me.ChAllPage = New System.Windows.Forms.CheckBox
        Me.RPrntCustom = New System.Windows.Forms.RadioButton
        Me.RPrntAll = New System.Windows.Forms.RadioButton
        Me.NCopy = New System.Windows.Forms.NumericUpDown
        Me.Label25 = New System.Windows.Forms.Label
        Me.ChMergeAndPrnt = New System.Windows.Forms.CheckBox
        Me.RMerge = New System.Windows.Forms.RadioButton
        Me.RprintOnly = New System.Windows.Forms.RadioButton
        Me.GrpOps9 = New System.Windows.Forms.GroupBox
        Me.GrpPage = New System.Windows.Forms.GroupBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.TPageSize = New System.Windows.Forms.TextBox
        Me.ChOmitEdge = New System.Windows.Forms.CheckBox
        Me.CmbPaperDirection = New System.Windows.Forms.ComboBox
        Me.CmbPageSize = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.TPageRight = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.TPageLeft = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.TPageBottom = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.TPageTop = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.ChPageSetup = New System.Windows.Forms.CheckBox
        Me.GrpOps15 = New System.Windows.Forms.GroupBox
        Me.BAddCopyImg = New System.Windows.Forms.Button
        Me.CmbCopyImgPos = New System.Windows.Forms.ComboBox
        Me.GrpText = New System.Windows.Forms.GroupBox
        Me.NCopyInsertMid = New System.Windows.Forms.NumericUpDown
        Me.TCopyTextList = New System.Windows.Forms.TextBox
        Me.ChRndCopyRightText = New System.Windows.Forms.CheckBox
        Me.CmbCopyRightTextPos = New System.Windows.Forms.ComboBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.ChCopyMessChars = New System.Windows.Forms.CheckBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.NCopyFontsize = New System.Windows.Forms.NumericUpDown
        Me.Label34 = New System.Windows.Forms.Label
        Me.GrpOps14 = New System.Windows.Forms.GroupBox
        Me.RResetPic = New System.Windows.Forms.RadioButton
        Me.GrpResetPic = New System.Windows.Forms.GroupBox
        Me.CmbPicLayer = New System.Windows.Forms.ComboBox
        Me.Label50 = New System.Windows.Forms.Label
        Me.ChCrop = New System.Windows.Forms.CheckBox
        Me.GrpCrop = New System.Windows.Forms.GroupBox
        Me.ChPercent = New System.Windows.Forms.CheckBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.ChConBrt = New System.Windows.Forms.CheckBox
        Me.TScreenTip = New System.Windows.Forms.TextBox
        Me.ChScreenTip = New System.Windows.Forms.CheckBox
        Me.ChFloat = New System.Windows.Forms.CheckBox
        Me.ChInLine = New System.Windows.Forms.CheckBox
        Me.ChVertical = New System.Windows.Forms.CheckBox
        Me.ChHorizone = New System.Windows.Forms.CheckBox
        Me.ChRotate = New System.Windows.Forms.CheckBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.NPicZoom = New System.Windows.Forms.NumericUpDown
        Me.ChZoom = New System.Windows.Forms.CheckBox
        Me.TResetHyper = New System.Windows.Forms.TextBox
        Me.ChResetHyper = New System.Windows.Forms.CheckBox
        Me.ChResetW = New System.Windows.Forms.CheckBox
        Me.TResetAlt = New System.Windows.Forms.TextBox
        Me.ChResetALt = New System.Windows.Forms.CheckBox
        Me.ChResetH = New System.Windows.Forms.CheckBox
        Me.BNewPic = New System.Windows.Forms.Button
        Me.TNewPic = New System.Windows.Forms.TextBox
        Me.RPicReplace = New System.Windows.Forms.RadioButton
        Me.RDelPics = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CmbSytle = New System.Windows.Forms.ComboBox
        Me.TScreenTips = New System.Windows.Forms.TextBox
        Me.ChScreenTips = New System.Windows.Forms.CheckBox
        Me.THyperOri = New System.Windows.Forms.TextBox
        Me.ChHyperOri = New System.Windows.Forms.CheckBox
        Me.TAlternativeText = New System.Windows.Forms.TextBox
        Me.ChAlternativeText = New System.Windows.Forms.CheckBox
        Me.ChOriSize = New System.Windows.Forms.CheckBox
        Me.NPicHeight = New System.Windows.Forms.NumericUpDown
        Me.CmbPicHeight = New System.Windows.Forms.ComboBox
        Me.ChPicHeight = New System.Windows.Forms.CheckBox
        Me.CmbPicW = New System.Windows.Forms.ComboBox
        Me.ChPicWid = New System.Windows.Forms.CheckBox
        Me.RShapeCustom = New System.Windows.Forms.RadioButton
        Me.RAllShape = New System.Windows.Forms.RadioButton
        Me.GrpOps8 = New System.Windows.Forms.GroupBox
        Me.ChInsertMid = New System.Windows.Forms.CheckBox
        Me.CmbInsertBreaks = New System.Windows.Forms.ComboBox
        Me.ChInsertRear = New System.Windows.Forms.CheckBox
        Me.LDocRear = New System.Windows.Forms.Label
        Me.LDocHead = New System.Windows.Forms.Label
        Me.ChInsertHead = New System.Windows.Forms.CheckBox
        Me.GrpOps3 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.RDelWater = New System.Windows.Forms.RadioButton
        Me.LAngle = New System.Windows.Forms.Label
        Me.CmbFontnameSY = New System.Windows.Forms.ComboBox
        Me.CmbSY = New System.Windows.Forms.ComboBox
        Me.RImgWater = New System.Windows.Forms.RadioButton
        Me.RSYText = New System.Windows.Forms.RadioButton
        Me.GrpOps7 = New System.Windows.Forms.GroupBox
        Me.TForRepHF = New System.Windows.Forms.TextBox
        Me.TForRepBody = New System.Windows.Forms.TextBox
        Me.TLookRepHF = New System.Windows.Forms.TextBox
        Me.TLookRepBody = New System.Windows.Forms.TextBox
        Me.ChRepFooter = New System.Windows.Forms.CheckBox
        Me.ChRepHeader = New System.Windows.Forms.CheckBox
        Me.ChRepBox = New System.Windows.Forms.CheckBox
        Me.ChReplace = New System.Windows.Forms.CheckBox
        Me.GrpOps4 = New System.Windows.Forms.GroupBox
        Me.ChRndFrom = New System.Windows.Forms.CheckBox
        Me.LRndFrom = New System.Windows.Forms.Label
        Me.TRndAdds = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.GrpOps6 = New System.Windows.Forms.GroupBox
        Me.ChHighSpeed = New System.Windows.Forms.CheckBox
        Me.TDelKeysHF = New System.Windows.Forms.TextBox
        Me.ChFootDel = New System.Windows.Forms.CheckBox
        Me.ChHeadDel = New System.Windows.Forms.CheckBox
        Me.ChTextBox = New System.Windows.Forms.CheckBox
        Me.ChDelKeys = New System.Windows.Forms.CheckBox
        Me.ChClearStyle = New System.Windows.Forms.CheckBox
        Me.ChDelPhone = New System.Windows.Forms.CheckBox
        Me.ChDelEMail = New System.Windows.Forms.CheckBox
        Me.ChDelUrls = New System.Windows.Forms.CheckBox
        Me.TDelAfter = New System.Windows.Forms.TextBox
        Me.ChDelAfter = New System.Windows.Forms.CheckBox
        Me.ChDelAllPics = New System.Windows.Forms.CheckBox
        Me.ChDelFirst = New System.Windows.Forms.CheckBox
        Me.ChDelLightGray = New System.Windows.Forms.CheckBox
        Me.NFontsizeLess = New System.Windows.Forms.NumericUpDown
        Me.ChDelFontsizeLess = New System.Windows.Forms.CheckBox
        Me.TDelKeys = New System.Windows.Forms.TextBox
        Me.GrpOps5 = New System.Windows.Forms.GroupBox
        Me.ChProBack = New System.Windows.Forms.CheckBox
        Me.GrpPoperties = New System.Windows.Forms.GroupBox
        Me.ChFilenameToTitle = New System.Windows.Forms.CheckBox
        Me.ThyperUrl = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.TComment = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.TManager = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.TCompany = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TAuthor = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.TClass = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TTag = New System.Windows.Forms.TextBox
        Me.TSubject = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TTitle = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.RpropertiesSet = New System.Windows.Forms.RadioButton
        Me.RPropertiesDel = New System.Windows.Forms.RadioButton
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.ChOffline = New System.Windows.Forms.Label
        Me.LPrice = New System.Windows.Forms.Label
        Me.GrpRegType = New System.Windows.Forms.Label
        Me.LInfo = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.TCardNo = New System.Windows.Forms.TextBox
        Me.BCharge = New System.Windows.Forms.Button
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TUser = New System.Windows.Forms.TextBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.NWait = New System.Windows.Forms.NumericUpDown
        Me.Label55 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumUD1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NInsertMid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NCopyRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NPicWid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NRotate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NContrast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NBright, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NResetH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NResetW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NCropTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NCropBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NCropLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NCropRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.NNameMid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NFileSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOps2.SuspendLayout()
        Me.G2.SuspendLayout()
        CType(Me.NFontsize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpWord.SuspendLayout()
        Me.GrpOps18.SuspendLayout()
        Me.GrpOps19.SuspendLayout()
        CType(Me.NSmallHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NSmallWid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOps10.SuspendLayout()
        Me.GrpOps16.SuspendLayout()
        Me.GrpLinks.SuspendLayout()
        Me.GrpOps1.SuspendLayout()
        CType(Me.NFilenameChLess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NFNamaLess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NFContenLess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOps13.SuspendLayout()
        CType(Me.NNameAddFontsize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NNameAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOps17.SuspendLayout()
        Me.GrpStyle.SuspendLayout()
        Me.GrpOps12.SuspendLayout()
        Me.GrpOps11.SuspendLayout()
        CType(Me.NMergeMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpPrnt.SuspendLayout()
        CType(Me.NCopy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOps9.SuspendLayout()
        Me.GrpPage.SuspendLayout()
        Me.GrpOps15.SuspendLayout()
        Me.GrpText.SuspendLayout()
        CType(Me.NCopyInsertMid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NCopyFontsize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOps14.SuspendLayout()
        Me.GrpResetPic.SuspendLayout()
        Me.GrpCrop.SuspendLayout()
        CType(Me.NPicZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.NPicHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOps8.SuspendLayout()
        Me.GrpOps3.SuspendLayout()
        Me.GrpOps7.SuspendLayout()
        Me.GrpOps4.SuspendLayout()
        Me.GrpOps6.SuspendLayout()
        CType(Me.NFontsizeLess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOps5.SuspendLayout()
        Me.GrpPoperties.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.NWait, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BLogin)
        Me.GroupBox1.Controls.Add(Me.BCmdDo)
        Me.GroupBox1.Controls.Add(Me.BUnselectAll)
        Me.GroupBox1.Controls.Add(Me.BAddFiles)
        Me.GroupBox1.Controls.Add(Me.BReadFiles)
        Me.GroupBox1.Controls.Add(Me.BOutdir)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(741, 35)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'BLogin
        '
        Me.BLogin.BackColor = System.Drawing.Color.Cyan
        Me.BLogin.Enabled = False
        Me.BLogin.Location = New System.Drawing.Point(650, 1)
        Me.BLogin.Name = "BLogin"
        Me.BLogin.Size = New System.Drawing.Size(84, 36)
        Me.BLogin.TabIndex = 5
        Me.BLogin.Text = "登录(&L)..."
        Me.ToolTip1.SetToolTip(Me.BLogin, "登录注册版，否则只能使用演示版")
        Me.BLogin.UseVisualStyleBackColor = False
        '
        'BCmdDo
        '
        Me.BCmdDo.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BCmdDo.Location = New System.Drawing.Point(548, 0)
        Me.BCmdDo.Name = "BCmdDo"
        Me.BCmdDo.Size = New System.Drawing.Size(99, 35)
        Me.BCmdDo.TabIndex = 4
        Me.BCmdDo.Text = "执行(&R)"
        Me.BCmdDo.UseVisualStyleBackColor = False
        '
        'BUnselectAll
        '
        Me.BUnselectAll.Location = New System.Drawing.Point(371, 1)
        Me.BUnselectAll.Name = "BUnselectAll"
        Me.BUnselectAll.Size = New System.Drawing.Size(177, 35)
        Me.BUnselectAll.TabIndex = 3
        Me.BUnselectAll.Text = "功能选项全部取消勾选(&U)"
        Me.ToolTip1.SetToolTip(Me.BUnselectAll, "取消操作列表的所有选中的功能项")
        Me.BUnselectAll.UseVisualStyleBackColor = True
        '
        'BAddFiles
        '
        Me.BAddFiles.Location = New System.Drawing.Point(234, 1)
        Me.BAddFiles.Name = "BAddFiles"
        Me.BAddFiles.Size = New System.Drawing.Size(137, 35)
        Me.BAddFiles.TabIndex = 3
        Me.BAddFiles.Text = "添加文件(&A)..."
        Me.BAddFiles.UseVisualStyleBackColor = True
        '
        'BReadFiles
        '
        Me.BReadFiles.Location = New System.Drawing.Point(124, 0)
        Me.BReadFiles.Name = "BReadFiles"
        Me.BReadFiles.Size = New System.Drawing.Size(109, 35)
        Me.BReadFiles.TabIndex = 2
        Me.BReadFiles.Text = "载入文件(&R)"
        Me.BReadFiles.UseVisualStyleBackColor = True
        '
        'BOutdir
        '
        Me.BOutdir.Location = New System.Drawing.Point(-1, 0)
        Me.BOutdir.Name = "BOutdir"
        Me.BOutdir.Size = New System.Drawing.Size(123, 35)
        Me.BOutdir.TabIndex = 1
        Me.BOutdir.Text = "输出目录(&O)..."
        Me.BOutdir.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "输入目录："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "输出目录："
        '
        'TIn
        '
        Me.TIn.Location = New System.Drawing.Point(512, 42)
        Me.TIn.MaxLength = 200
        Me.TIn.Name = "TIn"
        Me.TIn.Size = New System.Drawing.Size(309, 20)
        Me.TIn.TabIndex = 28
        Me.TIn.Text = "在此粘贴输入目录的全路径，双击全选中"
        '
        'TDir
        '
        Me.TDir.Location = New System.Drawing.Point(514, 64)
        Me.TDir.MaxLength = 200
        Me.TDir.Name = "TDir"
        Me.TDir.Size = New System.Drawing.Size(307, 20)
        Me.TDir.TabIndex = 27
        Me.TDir.Text = "在此粘贴输出目录的全路径，双击全选中"
        '
        'CmbInDir
        '
        Me.CmbInDir.FormattingEnabled = True
        Me.CmbInDir.Location = New System.Drawing.Point(70, 40)
        Me.CmbInDir.Name = "CmbInDir"
        Me.CmbInDir.Size = New System.Drawing.Size(380, 21)
        Me.CmbInDir.TabIndex = 29
        '
        'LDir
        '
        Me.LDir.AutoSize = True
        Me.LDir.Location = New System.Drawing.Point(67, 64)
        Me.LDir.Name = "LDir"
        Me.LDir.Size = New System.Drawing.Size(39, 13)
        Me.LDir.TabIndex = 30
        Me.LDir.Text = "C:\Out"
        '
        'BInDir
        '
        Me.BInDir.Location = New System.Drawing.Point(458, 41)
        Me.BInDir.Name = "BInDir"
        Me.BInDir.Size = New System.Drawing.Size(24, 22)
        Me.BInDir.TabIndex = 31
        Me.BInDir.Text = "+"
        Me.ToolTip1.SetToolTip(Me.BInDir, "添加输入目录入列表")
        Me.BInDir.UseVisualStyleBackColor = True
        '
        'BStop
        '
        Me.BStop.BackColor = System.Drawing.Color.White
        Me.BStop.Enabled = False
        Me.BStop.Location = New System.Drawing.Point(735, -1)
        Me.BStop.Name = "BStop"
        Me.BStop.Size = New System.Drawing.Size(74, 38)
        Me.BStop.TabIndex = 32
        Me.BStop.Text = "终止(&T)"
        Me.BStop.UseVisualStyleBackColor = False
        '
        'BDelIndir
        '
        Me.BDelIndir.Location = New System.Drawing.Point(483, 41)
        Me.BDelIndir.Name = "BDelIndir"
        Me.BDelIndir.Size = New System.Drawing.Size(25, 22)
        Me.BDelIndir.TabIndex = 33
        Me.BDelIndir.Text = "—"
        Me.ToolTip1.SetToolTip(Me.BDelIndir, "删除已添加的输入目录")
        Me.BDelIndir.UseMnemonic = False
        Me.BDelIndir.UseVisualStyleBackColor = True
        '
        'FO
        '
        Me.FO.DefaultExt = "Word文档|*.doc;*.docx"
        Me.FO.Filter = "Word,txt,html,asp等|*.doc;*.docx;*.docm;*.txt;*.html;*.htm;*.asp;*.mshtml;*.asp" & _
            "x;*.ini;*.xml;*.ass;*.srt;*.c;*.h;*.cpp"
        Me.FO.Multiselect = True
        Me.FO.Title = "添加待处理的Word文档"
        '
        'ChResume
        '
        Me.ChResume.AutoSize = True
        Me.ChResume.Location = New System.Drawing.Point(474, 45)
        Me.ChResume.Name = "ChResume"
        Me.ChResume.Size = New System.Drawing.Size(74, 17)
        Me.ChResume.TabIndex = 46
        Me.ChResume.Text = "自动恢复"
        Me.ToolTip1.SetToolTip(Me.ChResume, "某些文档导致程序卡死之后，启用自动恢复进程功能。")
        Me.ChResume.UseVisualStyleBackColor = True
        '
        'ChReadAndDo
        '
        Me.ChReadAndDo.AutoSize = True
        Me.ChReadAndDo.Location = New System.Drawing.Point(378, 45)
        Me.ChReadAndDo.Name = "ChReadAndDo"
        Me.ChReadAndDo.Size = New System.Drawing.Size(98, 17)
        Me.ChReadAndDo.TabIndex = 45
        Me.ChReadAndDo.Text = "边加载边处理"
        Me.ToolTip1.SetToolTip(Me.ChReadAndDo, "无需预先加载文件列表即可执行,边读取文件列表边处理" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "勾选时，先指定输入目录，以及是否这子文件" & _
                "夹，即可执行")
        Me.ChReadAndDo.UseVisualStyleBackColor = True
        '
        'ChStep
        '
        Me.ChStep.AutoSize = True
        Me.ChStep.Location = New System.Drawing.Point(234, 73)
        Me.ChStep.Name = "ChStep"
        Me.ChStep.Size = New System.Drawing.Size(98, 17)
        Me.ChStep.TabIndex = 47
        Me.ChStep.Text = "分批连续处理"
        Me.ToolTip1.SetToolTip(Me.ChStep, "比如一个文件中共有200万个文件，每次批量最大只能处理12万，" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "则下次接着处理时要忽略前面已处理的；" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "同一文件夹中文件数少于32767个时请勿开启！")
        Me.ChStep.UseVisualStyleBackColor = True
        '
        'LUpdate
        '
        Me.LUpdate.AutoSize = True
        Me.LUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.LUpdate.Enabled = False
        Me.LUpdate.ForeColor = System.Drawing.Color.Blue
        Me.LUpdate.Location = New System.Drawing.Point(930, 2)
        Me.LUpdate.Name = "LUpdate"
        Me.LUpdate.Size = New System.Drawing.Size(55, 13)
        Me.LUpdate.TabIndex = 48
        Me.LUpdate.Text = "检查更新"
        Me.ToolTip1.SetToolTip(Me.LUpdate, "双击检查更新")
        '
        'LBBX
        '
        Me.LBBX.AutoSize = True
        Me.LBBX.ForeColor = System.Drawing.Color.Blue
        Me.LBBX.Location = New System.Drawing.Point(729, 639)
        Me.LBBX.Name = "LBBX"
        Me.LBBX.Size = New System.Drawing.Size(215, 13)
        Me.LBBX.TabIndex = 47
        Me.LBBX.Text = "下载《度彩文件批量处理百宝箱V10.0》"
        Me.ToolTip1.SetToolTip(Me.LBBX, "双击下载；专门的批量更名工具！")
        '
        'LReg
        '
        Me.LReg.AutoSize = True
        Me.LReg.ForeColor = System.Drawing.Color.Blue
        Me.LReg.Location = New System.Drawing.Point(835, 2)
        Me.LReg.Name = "LReg"
        Me.LReg.Size = New System.Drawing.Size(55, 13)
        Me.LReg.TabIndex = 50
        Me.LReg.Tag = "Win32_NetworkAdapterConfiguration"
        Me.LReg.Text = "升级会员"
        Me.ToolTip1.SetToolTip(Me.LReg, "双击升级会员后方能大批量，绑定本单机(永久)使用，￥3000/每机。")
        '
        'ChDel
        '
        Me.ChDel.Appearance = System.Windows.Forms.Appearance.Button
        Me.ChDel.AutoSize = True
        Me.ChDel.Location = New System.Drawing.Point(211, 71)
        Me.ChDel.Name = "ChDel"
        Me.ChDel.Size = New System.Drawing.Size(23, 23)
        Me.ChDel.TabIndex = 4
        Me.ChDel.Text = "="
        Me.ToolTip1.SetToolTip(Me.ChDel, "字体删除线")
        Me.ChDel.UseVisualStyleBackColor = True
        '
        'ChU
        '
        Me.ChU.Appearance = System.Windows.Forms.Appearance.Button
        Me.ChU.AutoSize = True
        Me.ChU.Location = New System.Drawing.Point(180, 70)
        Me.ChU.Name = "ChU"
        Me.ChU.Size = New System.Drawing.Size(25, 23)
        Me.ChU.TabIndex = 4
        Me.ChU.Text = "U"
        Me.ToolTip1.SetToolTip(Me.ChU, "字体下划线")
        Me.ChU.UseVisualStyleBackColor = True
        '
        'TFooter
        '
        Me.TFooter.Location = New System.Drawing.Point(208, 19)
        Me.TFooter.MaxLength = 50
        Me.TFooter.Name = "TFooter"
        Me.TFooter.Size = New System.Drawing.Size(90, 20)
        Me.TFooter.TabIndex = 0
        Me.TFooter.Text = "页脚内容"
        Me.ToolTip1.SetToolTip(Me.TFooter, "50字以内")
        '
        'THeader
        '
        Me.THeader.Location = New System.Drawing.Point(8, 19)
        Me.THeader.MaxLength = 50
        Me.THeader.Name = "THeader"
        Me.THeader.Size = New System.Drawing.Size(128, 20)
        Me.THeader.TabIndex = 0
        Me.THeader.Text = "页眉内容"
        Me.ToolTip1.SetToolTip(Me.THeader, "50字以内")
        '
        'LColor
        '
        Me.LColor.AutoSize = True
        Me.LColor.BackColor = System.Drawing.Color.Black
        Me.LColor.Location = New System.Drawing.Point(240, 74)
        Me.LColor.Name = "LColor"
        Me.LColor.Size = New System.Drawing.Size(22, 13)
        Me.LColor.TabIndex = 3
        Me.LColor.Text = "     "
        Me.ToolTip1.SetToolTip(Me.LColor, "双击指定颜色")
        '
        'TFileContentMove
        '
        Me.TFileContentMove.Enabled = False
        Me.TFileContentMove.Location = New System.Drawing.Point(9, 86)
        Me.TFileContentMove.Name = "TFileContentMove"
        Me.TFileContentMove.Size = New System.Drawing.Size(253, 20)
        Me.TFileContentMove.TabIndex = 17
        Me.TFileContentMove.Tag = "请指定目标字符(支持正则表达式)"
        Me.TFileContentMove.Text = "请指定目标字符(支持正则表达式)"
        Me.ToolTip1.SetToolTip(Me.TFileContentMove, "支持正则表达式")
        '
        'TFilenameMove
        '
        Me.TFilenameMove.Location = New System.Drawing.Point(10, 42)
        Me.TFilenameMove.Name = "TFilenameMove"
        Me.TFilenameMove.Size = New System.Drawing.Size(253, 20)
        Me.TFilenameMove.TabIndex = 16
        Me.TFilenameMove.Tag = "请指定目标字符(支持正则表达式)"
        Me.TFilenameMove.Text = "请指定目标字符(支持正则表达式)"
        Me.ToolTip1.SetToolTip(Me.TFilenameMove, "支持正则表达式")
        '
        'LMoveDir
        '
        Me.LMoveDir.AutoSize = True
        Me.LMoveDir.Location = New System.Drawing.Point(98, 132)
        Me.LMoveDir.Name = "LMoveDir"
        Me.LMoveDir.Size = New System.Drawing.Size(222, 13)
        Me.LMoveDir.TabIndex = 15
        Me.LMoveDir.Text = "复制/移动到的目录未指定(双击指定目录)"
        Me.ToolTip1.SetToolTip(Me.LMoveDir, "双击指定目录")
        '
        'LSYPic
        '
        Me.LSYPic.AutoSize = True
        Me.LSYPic.Enabled = False
        Me.LSYPic.Location = New System.Drawing.Point(13, 104)
        Me.LSYPic.Name = "LSYPic"
        Me.LSYPic.Size = New System.Drawing.Size(127, 13)
        Me.LSYPic.TabIndex = 15
        Me.LSYPic.Text = "双击指定水印图片文件"
        Me.ToolTip1.SetToolTip(Me.LSYPic, "双击指定水印图片文件")
        '
        'LColorSY
        '
        Me.LColorSY.BackColor = System.Drawing.Color.LightGray
        Me.LColorSY.Location = New System.Drawing.Point(188, 72)
        Me.LColorSY.Name = "LColorSY"
        Me.LColorSY.Size = New System.Drawing.Size(33, 21)
        Me.LColorSY.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.LColorSY, "文字水印颜色；双击指定颜色")
        '
        'CmbAngle
        '
        Me.CmbAngle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAngle.FormattingEnabled = True
        Me.CmbAngle.Location = New System.Drawing.Point(84, 74)
        Me.CmbAngle.Name = "CmbAngle"
        Me.CmbAngle.Size = New System.Drawing.Size(47, 21)
        Me.CmbAngle.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.CmbAngle, "负值逆时针，正值顺时针")
        '
        'NumUD1
        '
        Me.NumUD1.Location = New System.Drawing.Point(60, 19)
        Me.NumUD1.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumUD1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumUD1.Name = "NumUD1"
        Me.NumUD1.Size = New System.Drawing.Size(36, 20)
        Me.NumUD1.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.NumUD1, "插入1~10处隐藏文字")
        Me.NumUD1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ChVoid
        '
        Me.ChVoid.AutoSize = True
        Me.ChVoid.Location = New System.Drawing.Point(171, 19)
        Me.ChVoid.Name = "ChVoid"
        Me.ChVoid.Size = New System.Drawing.Size(152, 17)
        Me.ChVoid.TabIndex = 2
        Me.ChVoid.Text = "本机失效(高级会员享有)"
        Me.ToolTip1.SetToolTip(Me.ChVoid, "采用默认处理方式，最终的文档的属性清除或者设置失败时启用")
        Me.ChVoid.UseVisualStyleBackColor = True
        '
        'ChListWord
        '
        Me.ChListWord.FormattingEnabled = True
        Me.ChListWord.Items.AddRange(New Object() {"1.文件复制、移动、删除", "2.页眉/页脚删除添加修改", "3.水印删除、添加、修改", "4.提取文档首段非空段重命名", "5.每段末尾添加随机白色字", "6.随机位置处添加隐藏文字", "7.超链接删除取消替换", "8.文档格式设置", "9.文件属性清除、设置", "10.繁体转简体", "11.删除隐藏/白色文字", "12.删除空白段落/页面", "13.删除Logo/二维码图/广告图片", "14.文件内容删除", "15.文件内容替换", "16.文档首/尾插入文档", "17.文档页面设置", "18.文件格式转换、转图片", "19.解除文档编辑保护", "20.文件名中字符删除/替换/添加", "21.设置文档编辑保护", "22.仅文件打印、合并", "23.文件读取检测统计", "24.文件名更名(跟4,20项不互斥)", "25.图片专用处理", "26.文档插入版权图片、文字", "27.邮件合并，文本转超链接", "28.仅提取文档中的图片(其他失效)", "29.永久版免费定制宏"})
        Me.ChListWord.Location = New System.Drawing.Point(4, 85)
        Me.ChListWord.Name = "ChListWord"
        Me.ChListWord.Size = New System.Drawing.Size(198, 544)
        Me.ChListWord.TabIndex = 41
        Me.ToolTip1.SetToolTip(Me.ChListWord, "无须关注功能项的顺序，" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "程序会自动智能调整匹配处理的顺序")
        '
        'TDelName
        '
        Me.TDelName.Enabled = False
        Me.TDelName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.TDelName.Location = New System.Drawing.Point(117, 93)
        Me.TDelName.Name = "TDelName"
        Me.TDelName.Size = New System.Drawing.Size(644, 20)
        Me.TDelName.TabIndex = 56
        Me.TDelName.Text = "^§\d+[\-\._]\d+([\-\._]\d+)?|^第\d+[讲章节][ \.、]?|^第[一二三四五六七八九十零〇]+[讲章节][ \." & _
            "、]?|^[一二三四五六七八九十零〇]+[、\.]"
        Me.ToolTip1.SetToolTip(Me.TDelName, "冗余无用字符的正则表达式")
        '
        'CmbPicSize
        '
        Me.CmbPicSize.Enabled = False
        Me.CmbPicSize.FormattingEnabled = True
        Me.CmbPicSize.Items.AddRange(New Object() {"0x0", "20x20", "60x60", "110x110", "115x115", "210x210", "400x40", "450x50"})
        Me.CmbPicSize.Location = New System.Drawing.Point(410, 21)
        Me.CmbPicSize.MaxLength = 7
        Me.CmbPicSize.Name = "CmbPicSize"
        Me.CmbPicSize.Size = New System.Drawing.Size(108, 21)
        Me.CmbPicSize.TabIndex = 5
        Me.CmbPicSize.Text = "0x0"
        Me.ToolTip1.SetToolTip(Me.CmbPicSize, "0x0表示删除所有")
        '
        'TDelPages
        '
        Me.TDelPages.Enabled = False
        Me.TDelPages.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TDelPages.Location = New System.Drawing.Point(98, 40)
        Me.TDelPages.MaxLength = 100
        Me.TDelPages.Name = "TDelPages"
        Me.TDelPages.Size = New System.Drawing.Size(117, 20)
        Me.TDelPages.TabIndex = 7
        Me.TDelPages.Text = "0"
        Me.ToolTip1.SetToolTip(Me.TDelPages, "0代表最后一页；必须按递增顺序指定，否则可能出错！" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "假设文档总页数为32页，单独的一组仅一组类" & _
                "似0-5这样的，" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "代表删除倒数第1页到第5页，即删除第28-32页；" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "否则会自动调整，则0-5会自动调整为32" & _
                "-5，" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "故在指定时必须指定为5-0才正确，自动调整为5-32才正确。")
        '
        'CDelPages
        '
        Me.CDelPages.AutoSize = True
        Me.CDelPages.Location = New System.Drawing.Point(8, 41)
        Me.CDelPages.Name = "CDelPages"
        Me.CDelPages.Size = New System.Drawing.Size(86, 17)
        Me.CDelPages.TabIndex = 6
        Me.CDelPages.Text = "删除指定页"
        Me.ToolTip1.SetToolTip(Me.CDelPages, "高级会员享有")
        Me.CDelPages.UseVisualStyleBackColor = True
        '
        'ChDelNoAsc
        '
        Me.ChDelNoAsc.AutoSize = True
        Me.ChDelNoAsc.Enabled = False
        Me.ChDelNoAsc.Location = New System.Drawing.Point(225, 43)
        Me.ChDelNoAsc.Name = "ChDelNoAsc"
        Me.ChDelNoAsc.Size = New System.Drawing.Size(122, 17)
        Me.ChDelNoAsc.TabIndex = 61
        Me.ChDelNoAsc.Text = "按自然页序号删除"
        Me.ToolTip1.SetToolTip(Me.ChDelNoAsc, "默认按页脚页码序号删除")
        Me.ChDelNoAsc.UseVisualStyleBackColor = True
        '
        'TFontSize
        '
        Me.TFontSize.Enabled = False
        Me.TFontSize.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TFontSize.Location = New System.Drawing.Point(341, 16)
        Me.TFontSize.MaxLength = 6
        Me.TFontSize.Name = "TFontSize"
        Me.TFontSize.Size = New System.Drawing.Size(42, 20)
        Me.TFontSize.TabIndex = 3
        Me.TFontSize.Text = "10.5"
        Me.ToolTip1.SetToolTip(Me.TFontSize, "大特号=63磅，特号=54磅，初号=42磅，小初号=36磅，一号=27.5号，" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "小一号=24磅，二号=21磅，小二=18磅，三号=16磅，小三=15磅，四号=14磅，" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "小四=12磅，五号=10.5磅，小五=9磅，六号=7.87磅；小六号=7.78磅；七号=5.25磅。")
        '
        'ChHighInsert
        '
        Me.ChHighInsert.AutoSize = True
        Me.ChHighInsert.Location = New System.Drawing.Point(396, 176)
        Me.ChHighInsert.Name = "ChHighInsert"
        Me.ChHighInsert.Size = New System.Drawing.Size(74, 17)
        Me.ChHighInsert.TabIndex = 3
        Me.ChHighInsert.Text = "高速插入"
        Me.ToolTip1.SetToolTip(Me.ChHighInsert, "仅VIP会员享有，比普通插入文档方式快速")
        Me.ChHighInsert.UseVisualStyleBackColor = True
        Me.ChHighInsert.Visible = False
        '
        'TPrntCustom
        '
        Me.TPrntCustom.Enabled = False
        Me.TPrntCustom.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TPrntCustom.Location = New System.Drawing.Point(198, 46)
        Me.TPrntCustom.MaxLength = 100
        Me.TPrntCustom.Name = "TPrntCustom"
        Me.TPrntCustom.Size = New System.Drawing.Size(114, 20)
        Me.TPrntCustom.TabIndex = 4
        Me.TPrntCustom.Text = "1,3-5,8-0"
        Me.ToolTip1.SetToolTip(Me.TPrntCustom, "0代表最后一页；必须按递增顺序指定，否则可能出错！" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "假设文档总页数为32页，单独的一组仅一组类" & _
                "似0-5这样的，" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "代表打印倒数第1页到第5页，即打印第28-32页；" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "否则会自动调整，则0-5会自动调整为32-5，" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "故在指定时必须指定为5-0" & _
                "，自动调整为5-32才正确。")
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(208, 497)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox1.Size = New System.Drawing.Size(774, 134)
        Me.ListBox1.TabIndex = 56
        Me.ToolTip1.SetToolTip(Me.ListBox1, "右键清空列表")
        '
        'LHome
        '
        Me.LHome.AutoSize = True
        Me.LHome.ForeColor = System.Drawing.Color.Blue
        Me.LHome.Location = New System.Drawing.Point(958, 637)
        Me.LHome.Name = "LHome"
        Me.LHome.Size = New System.Drawing.Size(31, 13)
        Me.LHome.TabIndex = 58
        Me.LHome.Text = "主页"
        Me.ToolTip1.SetToolTip(Me.LHome, "双击访问主页")
        '
        'TNameAdd
        '
        Me.TNameAdd.Location = New System.Drawing.Point(11, 37)
        Me.TNameAdd.Multiline = True
        Me.TNameAdd.Name = "TNameAdd"
        Me.TNameAdd.Size = New System.Drawing.Size(519, 51)
        Me.TNameAdd.TabIndex = 2
        Me.TNameAdd.Tag = "待替换/删除的字符正则表达式///替换为新内容的字符正则表达式"
        Me.TNameAdd.Text = "待替换/删除的字符正则表达式///替换为新内容的字符正则表达式"
        Me.ToolTip1.SetToolTip(Me.TNameAdd, "查找与替换之间用3个连续的斜杠作为分隔符")
        Me.TNameAdd.WordWrap = False
        '
        'ChNameAddU
        '
        Me.ChNameAddU.Appearance = System.Windows.Forms.Appearance.Button
        Me.ChNameAddU.AutoSize = True
        Me.ChNameAddU.Location = New System.Drawing.Point(442, 173)
        Me.ChNameAddU.Name = "ChNameAddU"
        Me.ChNameAddU.Size = New System.Drawing.Size(25, 23)
        Me.ChNameAddU.TabIndex = 15
        Me.ChNameAddU.Text = "U"
        Me.ToolTip1.SetToolTip(Me.ChNameAddU, "下划线")
        Me.ChNameAddU.UseVisualStyleBackColor = True
        '
        'ChNameAddDel
        '
        Me.ChNameAddDel.Appearance = System.Windows.Forms.Appearance.Button
        Me.ChNameAddDel.AutoSize = True
        Me.ChNameAddDel.Location = New System.Drawing.Point(468, 172)
        Me.ChNameAddDel.Name = "ChNameAddDel"
        Me.ChNameAddDel.Size = New System.Drawing.Size(23, 23)
        Me.ChNameAddDel.TabIndex = 15
        Me.ChNameAddDel.Text = "="
        Me.ToolTip1.SetToolTip(Me.ChNameAddDel, "删除线")
        Me.ChNameAddDel.UseVisualStyleBackColor = True
        '
        'ChNameAddBold
        '
        Me.ChNameAddBold.Appearance = System.Windows.Forms.Appearance.Button
        Me.ChNameAddBold.AutoSize = True
        Me.ChNameAddBold.Enabled = False
        Me.ChNameAddBold.Location = New System.Drawing.Point(392, 173)
        Me.ChNameAddBold.Name = "ChNameAddBold"
        Me.ChNameAddBold.Size = New System.Drawing.Size(24, 23)
        Me.ChNameAddBold.TabIndex = 15
        Me.ChNameAddBold.Text = "B"
        Me.ToolTip1.SetToolTip(Me.ChNameAddBold, "加粗")
        Me.ChNameAddBold.UseVisualStyleBackColor = True
        '
        'ChNameAddItalic
        '
        Me.ChNameAddItalic.Appearance = System.Windows.Forms.Appearance.Button
        Me.ChNameAddItalic.AutoSize = True
        Me.ChNameAddItalic.Enabled = False
        Me.ChNameAddItalic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChNameAddItalic.Location = New System.Drawing.Point(416, 173)
        Me.ChNameAddItalic.Name = "ChNameAddItalic"
        Me.ChNameAddItalic.Size = New System.Drawing.Size(20, 23)
        Me.ChNameAddItalic.TabIndex = 15
        Me.ChNameAddItalic.Text = "I"
        Me.ToolTip1.SetToolTip(Me.ChNameAddItalic, "斜体")
        Me.ChNameAddItalic.UseVisualStyleBackColor = True
        '
        'LNameAddColor
        '
        Me.LNameAddColor.AutoSize = True
        Me.LNameAddColor.BackColor = System.Drawing.Color.Black
        Me.LNameAddColor.Enabled = False
        Me.LNameAddColor.Location = New System.Drawing.Point(493, 179)
        Me.LNameAddColor.Name = "LNameAddColor"
        Me.LNameAddColor.Size = New System.Drawing.Size(37, 13)
        Me.LNameAddColor.TabIndex = 16
        Me.LNameAddColor.Text = "          "
        Me.ToolTip1.SetToolTip(Me.LNameAddColor, "双击指定颜色")
        '
        'CmbInsertBreak
        '
        Me.CmbInsertBreak.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbInsertBreak.Enabled = False
        Me.CmbInsertBreak.FormattingEnabled = True
        Me.CmbInsertBreak.Items.AddRange(New Object() {"插入回车符", "插入分页符", "插入分节符"})
        Me.CmbInsertBreak.Location = New System.Drawing.Point(376, 42)
        Me.CmbInsertBreak.Name = "CmbInsertBreak"
        Me.CmbInsertBreak.Size = New System.Drawing.Size(98, 21)
        Me.CmbInsertBreak.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.CmbInsertBreak, "合并的文档之间插入相应的分隔符")
        Call Me.InitializeOptionsLayout()
        Call Me.InitializeFormatRenameLinksLayout()
        Call Me.InitializePicturePrintPageLayout()
        Call Me.InitializePropertiesDeleteWatermarkLayout()
    End Sub
End Class
