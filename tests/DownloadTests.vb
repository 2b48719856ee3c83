Imports Res = USBdownload1.My.Resources.Resources

''' <summary>
''' Each test gets its own instance, since xUnit builds a new one per test, so Folder and Target
''' start fresh every time and Dispose removes that test's folder.
''' </summary>
Public Class DownloadTests
	Implements IDisposable

	''' <summary>
	''' These are the three steps that every download shows before anything is sent; each test
	''' appends what it expects to follow them.
	''' </summary>
	Private Shared ReadOnly Wizard As String() = {"Guide1_Form", "Guide2_Form", "Guide3_Form"}
	Private ReadOnly Folder As String = Window.NewFolder()
	''' <summary>What the target wrote to standard output.</summary>
	Private ReadOnly Target As New StringWriter

	''' <summary>
	''' Starts the window on Folder with these files listed.
	''' </summary>
	Private Function Start(ByVal ParamArray files As String()) As DownLoad_Form
		' The settings file lists Folder under [Directory] and the given names under [FileName],
		' so Start("ROM0.s") writes the lines [Directory], Folder, [FileName], ROM0.s.
		Return Window.Start({"[Directory]", Folder, "[FileName]"}.Concat(files).ToArray())
	End Function

	''' <summary>
	''' Presses Download and answers the program with answer; returns what the user saw.
	''' </summary>
	Private Function Download(ByVal form As DownLoad_Form, ByVal answer As Func(Of Form, Boolean)) As List(Of String)
		Dim console = System.Console.Out
		' ausb_dlwrite echoes each line to Console.Out, so redirecting it to Target captures what
		' the target received.
		System.Console.SetOut(Target)
		Try
			Return User.Click(form.ExecDownLoad_Button, answer)
		Finally
			' The restore runs in Finally so that a failing download does not leave later output
			' going into Target.
			System.Console.SetOut(console)
		End Try
	End Function

	''' <summary>
	''' Writes a shipped sample into Folder; change edits its lines on the way.
	''' </summary>
	Private Function Sample(ByVal shipped As String, ByVal name As String, Optional ByVal change As Func(Of String(), String()) = Nothing) As String
		Dim lines = File.ReadAllLines(Path.Combine(Window.AppFolder, "Resources", shipped))
		If change IsNot Nothing Then lines = change(lines)
		' Lines are joined with CRLF and given a final CRLF, and the same text is returned so that
		' tests can compare it with the target's echo.
		Dim text = String.Join(vbCrLf, lines) & vbCrLf
		File.WriteAllText(Path.Combine(Folder, name), text)
		Return text
	End Function

	<Fact>
	Public Sub TwoFilesAreSentLineByLineAndAccepted()
		' The two files are expected back to back, in the order they are listed.
		Dim sent = Sample("ROM0.s", "ROM0.s") & Sample("ROM3.s", "ROM3.s")
		Using form = Start("ROM0.s", "ROM3.s")
			form.DispSnedData_Check.Checked = True
			Dim shown As New List(Of String)
			' With DispSnedData_Check on, panel 1 shows each line as it is sent, so joining every
			' text change must give back all of sent.
			AddHandler form.StatusBar1.Items(1).TextChanged, Sub() shown.Add(Window.Status(form, 1))

			Assert.Equal(Wizard.Append("Guide4_Form"), Download(form, AddressOf User.OkToAll))

			Assert.Equal(sent, Target.ToString())
			Assert.Equal(sent, String.Concat(shown))
			Assert.Equal(Res.ST_RESULT_OK, Window.Status(form, 0))
			Assert.NotEmpty(form.StartTime_Label.Text)
			Assert.NotEmpty(form.StopTime_Label.Text)
			Assert.True(form.ExecDownLoad_Button.Enabled)
		End Using
	End Sub

	<Fact>
	Public Sub AMissingFileStopsBeforeTheDeviceIsOpened()
		Sample("ROM3.s", "ROM3.s")
		' hUSB is cleared first, so a 0 afterwards shows that no handle was ever opened.
		MyGlobal.hUSB = 0
		Using form = Start("ROM9.s", "ROM3.s")
			' The message ends with the missing file's path, and ROM3.s is not sent either, since
			' Target stays empty.
			Assert.Equal(Wizard.Concat({Res.MSG_ERR_FILE_NOTFOUND & vbCrLf & Folder & "\ROM9.s", "Guide4_Form"}), Download(form, AddressOf User.OkToAll))
			Assert.Equal(0, MyGlobal.hUSB)
			Assert.Equal("", Target.ToString())
			Assert.Equal(Res.ST_RESULT_NG, Window.Status(form, 0))
			Assert.Equal("ROM9.s " & Res.ST_ERR_IN_TRANSFER_FILE, Window.Status(form, 1))
		End Using
	End Sub

	<Fact>
	Public Sub TheTargetRejectsAFileWithABadChecksum()
		Sample("ROM0.s", "ROM0.s")
		' Replacing the last hex digit of the third line changes its checksum, so IsGoodRecord
		' fails and the target rejects the file on the empty write.
		Sample("ROM3.s", "BAD.s", Function(lines) lines.Select(Function(l, i) If(i = 2, l.Substring(0, l.Length - 1) & "0", l)).ToArray())
		Using form = Start("ROM0.s", "BAD.s")
			Assert.Equal(Wizard.Concat({Res.MSG_ERR_FROM_TARGET, "Guide4_Form"}), Download(form, AddressOf User.OkToAll))
			Assert.Equal(Res.ST_RESULT_NG, Window.Status(form, 0))
			Assert.Equal("BAD.s " & Res.ST_ERR_IN_TRANSFER_FILE, Window.Status(form, 1))
		End Using
	End Sub

	<Fact>
	Public Sub NoTargetAtTheChosenAddress()
		Sample("ROM0.s", "ROM0.s")
		Using form = Start("ROM0.s")
			' Index 5 chooses an address the target does not answer on, because ausb_dlopen
			' accepts only address 0 or 1.
			form.AdrList.SelectedIndex = 5
			Assert.Equal(Wizard.Concat({Res.MSG_USBERR_NOTFOUND, Res.MSG_CANT_CONNECT, "Guide4_Form"}), Download(form, AddressOf User.OkToAll))
			Assert.Equal("", Target.ToString())
			Assert.Equal(Res.ST_RESULT_NG, Window.Status(form, 0))
		End Using
	End Sub

	<Fact>
	Public Sub WizardBackReturnsAStepAndCancelAbandons()
		Sample("ROM0.s", "ROM0.s")
		Using form = Start("ROM0.s")
			Dim presses As New Queue(Of String)({"OK", "Back", "Cancel"})
			' Each modal window takes the next press: OK on step 1, Back on step 2 returns to step
			' 1, and Cancel there abandons, so no start time is set.
			Assert.Equal({"Guide1_Form", "Guide2_Form", "Guide1_Form"}, Download(form, Function(f) f.Modal AndAlso User.Press(f, presses.Dequeue())))
			Assert.Equal("", form.StartTime_Label.Text)
			Assert.Equal("", Target.ToString())
		End Using
	End Sub

	<Fact>
	Public Sub CancelInTheProgressWindowStopsTheTransfer()
		' 33000 lines, more than a Short can count.
		Dim sent = Sample("ROM0.s", "LONG.s", Function(lines) Enumerable.Repeat(lines, 5500).SelectMany(Function(l) l).ToArray())
		Using form = Start("LONG.s")
			Dim range As Integer
			Download(form, Function(f)
							   Dim progress = TryCast(f, frmCansel)
							   ' The progress window is modeless, so it is handled here; OkToAll
							   ' answers only modal windows.
							   If progress Is Nothing Then Return User.OkToAll(f)
							   ' Returning False leaves the window unanswered, so the timer looks
							   ' again on its next tick, and Cancel comes mid-transfer after at
							   ' least 10 lines.
							   If progress.ProgressBar1.Value < 10 Then Return False
							   range = progress.ProgressBar1.Maximum
							   Return User.Press(f, "Cancel")
						   End Function)
			' 5500 copies of ROM0.s give 33000 lines, and the bar's maximum must hold that count.
			Assert.Equal(33000, range)
			Assert.Equal(Res.ST_RESULT_NG, Window.Status(form, 0))
			Assert.StartsWith(Target.ToString(), sent)
			Assert.True(Target.ToString().Length < sent.Length)
			Assert.Empty(Application.OpenForms.OfType(Of frmCansel))
			' ausb_dlwrite fails only when the target is closed or the handle is wrong, so a
			' non-zero result shows that Cancel closed it.
			Assert.NotEqual(0, ausb.ausb_dlwrite(MyGlobal.hUSB, ""))
		End Using
	End Sub

	<Fact>
	Public Sub AFileThatCannotBeReadFailsTheDownload()
		Sample("ROM0.s", "ROM0.s")
		' The file exists but is opened with FileShare.None, so the program gets a transfer error
		' rather than file-not-found.
		Using form = Start("ROM0.s"), locked = File.Open(Path.Combine(Folder, "ROM0.s"), FileMode.Open, FileAccess.Read, FileShare.None)
			Assert.Equal(Wizard.Concat({Res.MSG_ERR_IN_TRANSFER_FILE, "Guide4_Form"}), Download(form, AddressOf User.OkToAll))
			Assert.Equal(Res.ST_RESULT_NG, Window.Status(form, 0))
		End Using
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		Directory.Delete(Folder, True)
	End Sub
End Class
