Imports Res = USBdownload1.My.Resources.Resources

Public Class StartTests
	<Fact>
	Public Sub LoadShowsTheSettingsOfTheIniFile()
		' A ; comment line and a [Version] section are accepted, and the version text goes to
		' spRevLabel.
		Using form = Window.Start({"; download settings", "[Directory]", "/firmware/board", "[FileName]", "A.s", "B.s", "[Version]", "Rev 7"})
			Assert.Equal("/firmware/board", form.ObjDir_txt.Text)
			Assert.Equal({"A.s", "B.s"}, form.LoadFileNameList.Items.Cast(Of String))
			Assert.Equal(0, form.LoadFileNameList.SelectedIndex)
			Assert.Equal("Rev 7", form.spRevLabel.Text)
			' The address list holds 0 to 127, which is 128 entries, and the first is selected.
			Assert.Equal(128, form.AdrList.Items.Count)
			Assert.Equal("127", form.AdrList.Items(127))
			Assert.Equal(0, form.AdrList.SelectedIndex)
		End Using
	End Sub

	<Fact>
	Public Sub NoIniGivesTheDefaultFilesInTheAppFolder()
		' Nothing deletes the settings file, which leads to the default folder and the five
		' default files.
		Using form = Window.Start(Nothing)
			Assert.Equal(Res.MSG_INI_NOT_FOUND, Window.Status(form, 0))
			Assert.Equal(Window.AppFolder, form.ObjDir_txt.Text)
			Assert.Equal({"ROM0.s", "ROM3.s", "ROM4.s", "ROM5.s", "ROM6.s"}, form.LoadFileNameList.Items.Cast(Of String))
		End Using
	End Sub

	<Fact>
	Public Sub IniWithoutDirectoryGivesTheResourcesFolder()
		' Without [Directory], the folder falls back to the Resources folder and no status message
		' is shown.
		Using form = Window.Start({"[FileName]", "A.s"})
			Assert.Equal(Window.AppFolder & "\Resources", form.ObjDir_txt.Text)
			Assert.Equal("", Window.Status(form, 0))
		End Using
	End Sub
End Class
