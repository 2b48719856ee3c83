''' <summary>
''' Modeless progress window of a download; its Cancel button raises CancelClick.
''' </summary>
Friend Class frmCansel
	Public Event CancelClick()

	Public Sub SetMaxMin(ByVal min As Integer, ByVal max As Integer)
		ProgressBar1.Minimum = min
		ProgressBar1.Maximum = max
		ProgressBar1.Value = min
	End Sub

	Public Sub ProgressInc(ByVal n As Integer)
		ProgressBar1.Value = Math.Min(ProgressBar1.Value + n, ProgressBar1.Maximum)
	End Sub

	Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
		RaiseEvent CancelClick()
	End Sub
End Class
