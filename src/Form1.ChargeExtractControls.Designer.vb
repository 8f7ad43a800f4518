Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents LInfo As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TCardNo As System.Windows.Forms.TextBox
    Friend WithEvents BCharge As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TUser As System.Windows.Forms.TextBox
    Friend WithEvents ChNameReplace As System.Windows.Forms.CheckBox
    Friend WithEvents TNewName As System.Windows.Forms.TextBox
    Friend WithEvents ChFilenameAdd As System.Windows.Forms.CheckBox
    Friend WithEvents CmbFileAdd As System.Windows.Forms.ComboBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents NNameMid As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents NWait As System.Windows.Forms.NumericUpDown
    Friend WithEvents ChReplaceDoc As System.Windows.Forms.CheckBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents CmbPicLayer As System.Windows.Forms.ComboBox
    Friend WithEvents GrpOps19 As System.Windows.Forms.GroupBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents CmbPicSaveas As System.Windows.Forms.ComboBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents CmbDPI As System.Windows.Forms.ComboBox
    Friend WithEvents ChSrcSize As System.Windows.Forms.CheckBox
    Friend WithEvents ChSmallSize As System.Windows.Forms.CheckBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents NSmallWid As System.Windows.Forms.NumericUpDown
    Friend WithEvents NSmallHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents ChToWhiteBlack As System.Windows.Forms.CheckBox
    Friend WithEvents ChToGray As System.Windows.Forms.CheckBox
    Friend WithEvents ChKeepExif As System.Windows.Forms.CheckBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
End Class
