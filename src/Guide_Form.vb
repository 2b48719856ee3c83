''' <summary>
''' One step of the download wizard: OK goes on, Back (Retry) goes back a step, Cancel abandons.
''' Guide1_Form to Guide4_Form set the step's text and hide the buttons the step has no use for.
''' </summary>
Friend Class Guide_Form
End Class

Friend Class Guide1_Form
	Inherits Guide_Form
	Public Sub New()
		Me.Text = "Download - Step 1"
		Me.Guide_Label.Text = "Connect the target board to this computer with the USB cable, then press OK."
		Me.Retry_Button.Visible = False
	End Sub
End Class

Friend Class Guide2_Form
	Inherits Guide_Form
	Public Sub New()
		Me.Text = "Download - Step 2"
		Me.Guide_Label.Text = "Set the target board to download mode and turn it on, then press OK."
	End Sub
End Class

Friend Class Guide3_Form
	Inherits Guide_Form
	Public Sub New()
		Me.Text = "Download - Step 3"
		Me.Guide_Label.Text = "Press OK to start the download. Keep the cable connected until it ends."
	End Sub
End Class

Friend Class Guide4_Form
	Inherits Guide_Form
	Public Sub New()
		Me.Text = "Download - End"
		Me.Guide_Label.Text = "The download has ended. Turn the target board off and set it back to its normal mode."
		Me.Retry_Button.Visible = False
		Me.Cancel_Button.Visible = False
	End Sub
End Class
