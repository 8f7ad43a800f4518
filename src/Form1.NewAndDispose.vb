Partial Public Class Form1
	Inherits System.Windows.Forms.Form

	'Required by the Windows Form Designer

	Private NewFileName As String = ""
	Private FormatStyle As Integer = 0
	Private IsLowHandleMode As Boolean = False

	Public Sub New()
		InitializeComponent()
	End Sub

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			' Skipped when called from the finalizer, or when the designer created no container.
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			' Runs in Finally so the base form is disposed even if releasing components throws.
			MyBase.Dispose(disposing)
		End Try
	End Sub

End Class
