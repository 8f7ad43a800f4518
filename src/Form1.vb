Imports System.IO
Imports System.IO.Directory
Imports System.IO.Path
Imports System.IO.File
Imports Aspose.Words
Imports Aspose.Words.Replacing
Imports System.Math
Imports WelroRa.Word
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports vbzip
Imports System.Web
Imports System.Web.Mail
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices.Marshal
Imports WelroRa.vb2cs

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend lets any code in the same assembly reach these control fields, not only this form.
    ''' WithEvents lets a method with a Handles clause naming the field receive its events.
    ''' Assigning a new object to the field moves those handlers from the old object to the new one,
    ''' so a control replaced at run time keeps its handlers.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BOutdir As System.Windows.Forms.Button
    Friend WithEvents BAddFiles As System.Windows.Forms.Button
    Friend WithEvents BReadFiles As System.Windows.Forms.Button
    Friend WithEvents BCmdDo As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TIn As System.Windows.Forms.TextBox
    Friend WithEvents TDir As System.Windows.Forms.TextBox
    ''' <summary>
    ''' While no item is selected, a ComboBox reports SelectedIndex as -1. With an editable
    ''' drop-down style, Text can hold typed text that matches no item, so code that reads these
    ''' combos cannot assume a valid item index exists.
    ''' </summary>
    Friend WithEvents CmbInDir As System.Windows.Forms.ComboBox
    Friend WithEvents LDir As System.Windows.Forms.Label
    Friend WithEvents BInDir As System.Windows.Forms.Button
    Friend WithEvents BStop As System.Windows.Forms.Button
    Friend WithEvents BDelIndir As System.Windows.Forms.Button
    Friend WithEvents FD As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents FO As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CD As System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' SaveFileDialog.FileName holds a newly chosen path only when ShowDialog returns
    ''' DialogResult.OK, so callers check that result before they use FileName.
    ''' </summary>
    Friend WithEvents SaveD As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' FontDialog.Color is shown to the user and can be changed only when ShowColor is on.
    ''' FontDialog.Font carries the face, size and style chosen in the dialog.
    ''' </summary>
    Friend WithEvents FontD As System.Windows.Forms.FontDialog
    ''' <summary>
    ''' CheckBox.Checked is True for both the Checked and Indeterminate states when ThreeState is
    ''' on, so code that must tell those two apart reads CheckState instead.
    ''' </summary>
    Friend WithEvents ChSub As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A CheckedListBox tracks check marks separately from selection. CheckedItems and
    ''' CheckedIndices reflect the ticks, while SelectedIndex reflects only the highlighted row, so
    ''' the two can differ.
    ''' </summary>
    Friend WithEvents ChListWord As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ChKeepDir As System.Windows.Forms.CheckBox
    Friend WithEvents ChOverWR As System.Windows.Forms.CheckBox
    Friend WithEvents CmbType As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ChStep As System.Windows.Forms.CheckBox
    Friend WithEvents ChResume As System.Windows.Forms.CheckBox
    Friend WithEvents ChReadAndDo As System.Windows.Forms.CheckBox
    Friend WithEvents TV As System.Windows.Forms.TextBox
    Friend WithEvents LUpdate As System.Windows.Forms.Label
    Friend WithEvents LBBX As System.Windows.Forms.Label
    Friend WithEvents LElapse As System.Windows.Forms.Label
    Friend WithEvents LN As System.Windows.Forms.Label
    Friend WithEvents LSt As System.Windows.Forms.Label
    Friend WithEvents LReg As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal kept between Minimum and Maximum, and setting it outside
    ''' that range throws ArgumentOutOfRangeException. Converting it into the Long or Integer fields
    ''' below rounds half to even, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Friend WithEvents NStart As System.Windows.Forms.NumericUpDown
    Friend WithEvents NMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents ChShutDown As System.Windows.Forms.CheckBox
    Friend WithEvents GrpOps2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' With AutoCheck on, RadioButtons uncheck their siblings only within the same parent
    ''' container. Which of these options exclude each other therefore depends on the GroupBox each
    ''' one is placed in, not on its name.
    ''' </summary>
    Friend WithEvents RHFAddMod As System.Windows.Forms.RadioButton
    Friend WithEvents RHFDel As System.Windows.Forms.RadioButton
    Friend WithEvents ChHeadOnly As System.Windows.Forms.CheckBox
    Friend WithEvents G2 As System.Windows.Forms.GroupBox
    Friend WithEvents BFont As System.Windows.Forms.Button
    Friend WithEvents ChNoFirst As System.Windows.Forms.CheckBox
    Friend WithEvents ChNoSame As System.Windows.Forms.CheckBox
    Friend WithEvents ChDel As System.Windows.Forms.CheckBox
    Friend WithEvents ChU As System.Windows.Forms.CheckBox
    Friend WithEvents LColor As System.Windows.Forms.Label
    Friend WithEvents NFontsize As System.Windows.Forms.NumericUpDown
    Friend WithEvents CmbPosF As System.Windows.Forms.ComboBox
    Friend WithEvents CmbPosH As System.Windows.Forms.ComboBox
    Friend WithEvents CmbFontShape As System.Windows.Forms.ComboBox
    Friend WithEvents CmbFontname As System.Windows.Forms.ComboBox
    Friend WithEvents TFooter As System.Windows.Forms.TextBox
    Friend WithEvents THeader As System.Windows.Forms.TextBox
    Friend WithEvents ChAddPageNum As System.Windows.Forms.CheckBox
    Friend WithEvents GrpWord As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Dim at class level declares a Private field. StreamWriter buffers its output, so written
    ''' text reaches the file only after Flush, Close or Dispose, and the file stays open for as
    ''' long as the writer does.
    ''' </summary>
    Dim MyWrZip As StreamWriter
    ''' <summary>
    ''' Arrays declared without bounds stay Nothing until ReDim or an assignment gives them storage.
    ''' Reading Length, calling UBound or indexing before that throws.
    ''' </summary>
    Private MergeListName() As String
    Private MergeDatas() As String
    ''' <summary>
    ''' String fields start as Nothing, so calling a member such as Length on one before it is
    ''' assigned throws. VB's = operator, however, treats Nothing and an empty string as equal.
    ''' </summary>
    Private AppName As String
    Private AppPath As String
    Private ShutDownReboot As Boolean
    Private DeskPath As String
    ''' <summary>
    ''' Long is a signed 64-bit integer that starts at 0. These counters are instance fields and
    ''' persist for the life of the form, so a count meant to cover one run must be reset explicitly
    ''' before the next.
    ''' </summary>
    Private StartI As Long
    Private HasDelCopyMoveSuc As Long
    Private FailNumSuc As Long
    ''' <summary>
    ''' Boolean fields start as False. As instance fields they keep whatever was last assigned
    ''' across every operation on this form until code changes them again.
    ''' </summary>
    Private RebootMode As Boolean
    Private HasUpdate As Boolean
    Private LineBreakToParaBreak As Boolean
    Private WordInstall As Boolean
    Private BakHighSpeed As Boolean
    Private NeedTip As Boolean
    Private OutPath As String
    Private OutMoveCopyPath As String
    Private ActionRun As Boolean
    Private Abrt As Boolean
    Private CmdLine As String
    Private TotalPages As Long
    ''' <summary>
    ''' This is a 32-bit Integer, unlike the Long fields around it. Under VB's default checked
    ''' arithmetic, a value pushed past about 2.1 billion raises OverflowException instead of
    ''' wrapping.
    ''' </summary>
    Private SpecailLink As Integer
    Private Fi As Long
    Private Params As String
    Private RndAdds As Integer
    Private BackHasDone As Boolean
    ''' <summary>
    ''' These arrays also start as Nothing. HideN is a separate Long, so nothing in the declarations
    ''' keeps it equal to the length of Hides; code that uses both must update them together.
    ''' </summary>
    Private ReplDelNameOps() As String
    Private Hides() As String
    Private HideN As Long
    Private DelW As Long
    Private DelH As Long
    ''' <summary>
    ''' Like the other unbounded arrays, this stays Nothing until it is assigned or given storage
    ''' with ReDim.
    ''' </summary>
    Private RndCopyTexts() As String
    Private BackDo As Boolean
    Private BackHasRun As Boolean
    Private HasFanToJ As Boolean
    Private ProtectPWD As String
    Private PrinterCheck As Boolean
    Private MergeMode As Boolean
    ''' <summary>
    ''' Because these two fields are typed as Object, member calls on them are late bound. Such
    ''' calls compile only with Option Strict Off and are resolved at run time, where a missing
    ''' member throws MissingMemberException.
    ''' </summary>
    Private PrntWord As Object
    Private PrntDoc As Object
    ''' <summary>
    ''' A DocumentBuilder writes into the Document passed to its constructor. If MergeDoc is
    ''' reassigned, MergeBuilder keeps writing into the earlier document until it is created again
    ''' from the new one.
    ''' </summary>
    Private MergeDoc As Global.Aspose.Words.Document
    Private MergeBuilder As Global.Aspose.Words.DocumentBuilder
    Private MergeNum As Long '当前合并文档中的文档数
    Private MergeSaved As Long '本批已保存的合并文档数
    Private ForceDelHF As Boolean
    Private DrawPic As Boolean
    Private MailMerge As Boolean
End Class
