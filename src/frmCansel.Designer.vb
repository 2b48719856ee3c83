<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCansel
	Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private components As System.ComponentModel.IContainer
	Friend WithEvents Progress_Label As System.Windows.Forms.Label
	Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Friend WithEvents Cancel_Button As System.Windows.Forms.Button

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Progress_Label = New System.Windows.Forms.Label
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
		Me.Cancel_Button = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'Progress_Label
		'
		Me.Progress_Label.Location = New System.Drawing.Point(12, 8)
		Me.Progress_Label.Name = "Progress_Label"
		Me.Progress_Label.Size = New System.Drawing.Size(296, 16)
		Me.Progress_Label.Text = "Downloading. Press Cancel to stop."
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Location = New System.Drawing.Point(12, 28)
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(296, 20)
		'
		'Cancel_Button
		'
		Me.Cancel_Button.Location = New System.Drawing.Point(118, 54)
		Me.Cancel_Button.Name = "Cancel_Button"
		Me.Cancel_Button.Size = New System.Drawing.Size(84, 26)
		Me.Cancel_Button.Text = "Cancel"
		'
		'frmCansel
		'
		Me.ClientSize = New System.Drawing.Size(320, 100)
		Me.ControlBox = False
		Me.Controls.Add(Me.Progress_Label)
		Me.Controls.Add(Me.ProgressBar1)
		Me.Controls.Add(Me.Cancel_Button)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Name = "frmCansel"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Download"
		Me.ResumeLayout(False)
	End Sub
End Class
