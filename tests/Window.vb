''' <summary>
''' Starts the main window as the program does (its default instance), after writing the settings file
''' that its Load reads.
''' </summary>
Friend Module Window
	Public ReadOnly AppFolder As String = USBdownload1.My.MyProject.Application.Info.DirectoryPath
	Public ReadOnly IniPath As String = Path.Combine(AppFolder, "Resources", "DLtool.ini")

	''' <param name="ini">The settings file's lines; Nothing for no file.</param>
	Public Function Start(ByVal ini As String()) As DownLoad_Form
		If ini Is Nothing Then File.Delete(IniPath) Else File.WriteAllLines(IniPath, ini)
		Return Show()
	End Function

	''' <summary>
	''' Starts the main window with the settings file as it stands.
	''' </summary>
	Public Function Show() As DownLoad_Form
		Dim form As DownLoad_Form = USBdownload1.My.MyProject.Forms.DownLoad_Form
		form.Show()
		Return form
	End Function

	Public Function Status(ByVal form As DownLoad_Form, ByVal panel As Integer) As String
		Return form.StatusBar1.Items(panel).Text
	End Function

	''' <summary>
	''' A new empty folder for a test's files.
	''' </summary>
	Public Function NewFolder() As String
		Dim folder = Path.Combine(Path.GetTempPath(), "USBdownload1.Tests", Guid.NewGuid().ToString("N"))
		Directory.CreateDirectory(folder)
		Return folder
	End Function
End Module
