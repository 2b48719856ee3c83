Imports Res = USBdownload1.My.Resources.Resources

Public Class SettingsTests
	Implements IDisposable

	''' <summary>
	''' Chosen holds an empty NEW.s, written by the constructor, for the file dialog to pick.
	''' </summary>
	Private ReadOnly Chosen As String = Window.NewFolder()

	Public Sub New()
		File.WriteAllText(Path.Combine(Chosen, "NEW.s"), "")
	End Sub

	''' <summary>
	''' Presses Change folder and answers the file dialog with answer, a message box with OK.
	''' </summary>
	Private Shared Function ChangeFolder(ByVal form As DownLoad_Form, ByVal answer As Func(Of Form, Boolean)) As List(Of String)
		' Only modal windows are answered; when answer does not act on a window (a message box),
		' that window gets OK.
		Return User.Click(form.ChgDir_Button, Function(f) f.Modal AndAlso (answer(f) OrElse User.OkToAll(f)))
	End Function

	<Fact>
	Public Sub TheChosenFilesFolderBecomesTheLoadFolderAndCancelKeepsIt()
		Using form = Window.Start({"[Directory]", Window.AppFolder, "[FileName]", "A.s"})
			' A single answered window means that the dialog appeared and no message box followed
			' it.
			Assert.Single(ChangeFolder(form, Function(f) User.OpenFile(f, Path.Combine(Chosen, "NEW.s"))))
			Assert.Equal(Chosen, form.ObjDir_txt.Text)

			' Cancelling the dialog leaves the folder as it was.
			Assert.Single(ChangeFolder(form, Function(f) User.Press(f, "Cancel")))
			Assert.Equal(Chosen, form.ObjDir_txt.Text)
		End Using
	End Sub

	<Fact>
	Public Sub SavedSettingsComeBackAtTheNextStart()
		Using form = Window.Start({"[Directory]", Window.AppFolder, "[FileName]", "A.s", "B.s"})
			ChangeFolder(form, Function(f) User.OpenFile(f, Path.Combine(Chosen, "NEW.s")))
			form.saveINIfile_Button.PerformClick()
			Assert.Equal(Res.MSG_INI_SAVED, Window.Status(form, 0))
		End Using
		' Show reuses the settings file just saved and does not write it again.
		Using form = Window.Show()
			Assert.Equal(Chosen, form.ObjDir_txt.Text)
			Assert.Equal({"A.s", "B.s"}, form.LoadFileNameList.Items.Cast(Of String))
		End Using
	End Sub

	<Fact>
	Public Sub ASaveThatFailsSaysSo()
		' The settings file is locked against all sharing, so the save cannot write it.
		Using form = Window.Start({"[FileName]", "A.s"}), locked = File.Open(Window.IniPath, FileMode.Open, FileAccess.Read, FileShare.None)
			form.saveINIfile_Button.PerformClick()
			Assert.Equal(Res.MSG_INI_CANNOT_SAVED, Window.Status(form, 0))
		End Using
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		Directory.Delete(Chosen, True)
	End Sub
End Class
