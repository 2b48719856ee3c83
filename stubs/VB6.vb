' Stand-in for the one member of the VB6 compatibility library (Microsoft.VisualBasic.Compatibility) that
' the program calls; that library is not to be had under Mono.
Namespace Global.Microsoft.VisualBasic.Compatibility
	Friend Module VB6
		''' <summary>
		''' The text that the list shows for the item at Index.
		''' </summary>
		Public Function GetItemString(ByVal LB As System.Windows.Forms.ComboBox, ByVal Index As Integer) As String
			Return LB.GetItemText(LB.Items(Index))
		End Function
	End Module
End Namespace
