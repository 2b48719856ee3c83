<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Guide_Form
	Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private components As System.ComponentModel.IContainer
	Friend WithEvents Guide_Label As System.Windows.Forms.Label
	Friend WithEvents OK_Button As System.Windows.Forms.Button
	Friend WithEvents Retry_Button As System.Windows.Forms.Button
	Friend WithEvents Cancel_Button As System.Windows.Forms.Button

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Guide_Label = New System.Windows.Forms.Label
		Me.OK_Button = New System.Windows.Forms.Button
		Me.Retry_Button = New System.Windows.Forms.Button
		Me.Cancel_Button = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'Guide_Label
		'
		Me.Guide_Label.Location = New System.Drawing.Point(12, 12)
		Me.Guide_Label.Name = "Guide_Label"
		Me.Guide_Label.Size = New System.Drawing.Size(336, 64)
		'
		'OK_Button
		'
		Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.OK_Button.Location = New System.Drawing.Point(84, 86)
		Me.OK_Button.Name = "OK_Button"
		Me.OK_Button.Size = New System.Drawing.Size(84, 26)
		Me.OK_Button.Text = "OK"
		'
		'Retry_Button
		'
		Me.Retry_Button.DialogResult = System.Windows.Forms.DialogResult.Retry
		Me.Retry_Button.Location = New System.Drawing.Point(174, 86)
		Me.Retry_Button.Name = "Retry_Button"
		Me.Retry_Button.Size = New System.Drawing.Size(84, 26)
		Me.Retry_Button.Text = "Back"
		'
		'Cancel_Button
		'
		Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Cancel_Button.Location = New System.Drawing.Point(264, 86)
		Me.Cancel_Button.Name = "Cancel_Button"
		Me.Cancel_Button.Size = New System.Drawing.Size(84, 26)
		Me.Cancel_Button.Text = "Cancel"
		'
		'Guide_Form
		'
		Me.AcceptButton = Me.OK_Button
		Me.ClientSize = New System.Drawing.Size(360, 124)
		Me.Controls.Add(Me.Guide_Label)
		Me.Controls.Add(Me.OK_Button)
		Me.Controls.Add(Me.Retry_Button)
		Me.Controls.Add(Me.Cancel_Button)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Guide_Form"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.ResumeLayout(False)
	End Sub
End Class
