Namespace My
	' Starts the program: My.MyApplication (made by the compiler for MyType WindowsForms) opens DownLoad_Form.
	Partial Friend Class MyApplication
		Public Sub New()
			MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
			Me.IsSingleInstance = False
			Me.EnableVisualStyles = True
			Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
		End Sub

		Protected Overrides Sub OnCreateMainForm()
			Me.MainForm = Global.USBdownload1.DownLoad_Form
		End Sub
	End Class
End Namespace
