<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers what the program asks of its user while a test runs it: a WinForms timer looks at the open
''' windows that wait for an answer and hands each to the test's answer, which presses a button as a
''' user would and says whether it did.
''' </summary>
Friend NotInheritable Class User
	Implements IDisposable

	Private WithEvents Clock As New Timer With {.Interval = 20}
	Private ReadOnly Answer As Func(Of Form, Boolean)
	Private ReadOnly Answered As New HashSet(Of Form)
	''' <summary>The text of each message box answered, and the class name of each other window answered.</summary>
	Public ReadOnly Seen As New List(Of String)

	Public Sub New(ByVal answer As Func(Of Form, Boolean))
		Me.Answer = answer
		Clock.Start()
	End Sub

	''' <summary>
	''' Clicks a button of the program and answers what it then asks with answer; returns what the user saw.
	''' </summary>
	Public Shared Function Click(ByVal button As Button, ByVal answer As Func(Of Form, Boolean)) As List(Of String)
		Using user As New User(answer)
			button.PerformClick()
			Return user.Seen
		End Using
	End Function

	''' <summary>
	''' OK to every wizard step and message box.
	''' </summary>
	Public Shared Function OkToAll(ByVal f As Form) As Boolean
		Return f.Modal AndAlso Press(f, "OK")
	End Function

	Public Shared Function Press(ByVal f As Form, ByVal buttonText As String) As Boolean
		Dim button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Visible AndAlso b.Text = buttonText)
		If button Is Nothing Then Return False
		button.PerformClick()
		Return True
	End Function

	''' <summary>
	''' Types a path into the file name box of a file dialog and opens it.
	''' </summary>
	Public Shared Function OpenFile(ByVal f As Form, ByVal path As String) As Boolean
		Dim nameBox = f.Controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
		If nameBox Is Nothing Then Return False
		nameBox.Text = path
		Return Press(f, "Open")
	End Function

	''' <summary>
	''' The message of a message box (Mono's MessageBoxForm keeps it in msgbox_text), else Nothing.
	''' </summary>
	Private Shared Function MessageText(ByVal f As Form) As String
		Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
		Return If(field Is Nothing, Nothing, CStr(field.GetValue(f)))
	End Function

	''' <summary>
	''' A window answered waits until it is hidden: Mono keeps a dialog's last DialogResult when it is shown again.
	''' </summary>
	Private Sub Clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Clock.Tick
		Answered.RemoveWhere(Function(w) Not w.Visible)
		For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(w) w.Visible AndAlso Not Answered.Contains(w)).ToList()
			Dim text As String = MessageText(f)
			If Answer(f) Then
				Answered.Add(f)
				Seen.Add(If(text, f.GetType().Name))
			End If
		Next
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		Clock.Dispose()
	End Sub
End Class
