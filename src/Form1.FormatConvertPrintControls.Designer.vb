Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents CmbPageSize As System.Windows.Forms.ComboBox
    Friend WithEvents GrpStyle As System.Windows.Forms.GroupBox
    Friend WithEvents CmbFont As System.Windows.Forms.ComboBox
    Friend WithEvents ChFont As System.Windows.Forms.CheckBox
    Friend WithEvents ChFontSize As System.Windows.Forms.CheckBox
    Friend WithEvents TFontSize As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ChParaAfter As System.Windows.Forms.CheckBox
    Friend WithEvents ChParaBefore As System.Windows.Forms.CheckBox
    Friend WithEvents TParaAfter As System.Windows.Forms.TextBox
    Friend WithEvents TParaBefore As System.Windows.Forms.TextBox
    Friend WithEvents ChRowSpace As System.Windows.Forms.CheckBox
    Friend WithEvents TRowSpace As System.Windows.Forms.TextBox
    Friend WithEvents ChHighInsert As System.Windows.Forms.CheckBox
    Friend WithEvents ChProBack As System.Windows.Forms.CheckBox
    Friend WithEvents ChBat As System.Windows.Forms.CheckBox
    Friend WithEvents ChBreakRep As System.Windows.Forms.CheckBox
    Friend WithEvents GrpOps10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents CmbSaveAs2 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbSaveas As System.Windows.Forms.ComboBox
    Friend WithEvents BUnselectAll As System.Windows.Forms.Button
    Friend WithEvents GrpOps11 As System.Windows.Forms.GroupBox
    Friend WithEvents RprintOnly As System.Windows.Forms.RadioButton
    Friend WithEvents RMerge As System.Windows.Forms.RadioButton
    Friend WithEvents ChMergeAndPrnt As System.Windows.Forms.CheckBox
    Friend WithEvents GrpPrnt As System.Windows.Forms.GroupBox
    Friend WithEvents ChSinglePrnt As System.Windows.Forms.CheckBox
    Friend WithEvents CmbPrnt As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents NCopy As System.Windows.Forms.NumericUpDown
    Friend WithEvents RPrntAll As System.Windows.Forms.RadioButton
    Friend WithEvents RPrntCustom As System.Windows.Forms.RadioButton
    Friend WithEvents TPrntCustom As System.Windows.Forms.TextBox
    Friend WithEvents ChAllPage As System.Windows.Forms.CheckBox
    Friend WithEvents ChPage As System.Windows.Forms.CheckBox
    Friend WithEvents ChEven As System.Windows.Forms.CheckBox
    Friend WithEvents ChOdd As System.Windows.Forms.CheckBox
    Friend WithEvents ChMamal As System.Windows.Forms.CheckBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TMergeName As System.Windows.Forms.TextBox
    Friend WithEvents ChPrntBrk As System.Windows.Forms.CheckBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents NMergeMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents GrpOps12 As System.Windows.Forms.GroupBox
    Friend WithEvents ChReadWCCount As System.Windows.Forms.CheckBox
    Friend WithEvents ChReadPages As System.Windows.Forms.CheckBox
    Friend WithEvents ChDetectProtect As System.Windows.Forms.CheckBox
    Friend WithEvents LHome As System.Windows.Forms.Label

End Class
