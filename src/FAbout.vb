''' <summary>
''' The about box that LAbout's double-click shows: the program's title (the main window's) and
''' version, and a close button.
''' </summary>
Public Class FAbout
    Inherits System.Windows.Forms.Form
    Friend WithEvents LTitle As New Label With {.AutoSize = True, .Location = New Point(20, 20)}
    Friend WithEvents BClose As New Button With {.Text = "关闭(&C)", .Location = New Point(20, 60), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "关于"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(360, 100)
        Controls.Add(LTitle) : Controls.Add(BClose)
        CancelButton = BClose
    End Sub

    Private Sub FAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LTitle.Text = Form1.Text & "  版本 " & GetType(FAbout).Assembly.GetName.Version.ToString(2)
    End Sub
End Class
