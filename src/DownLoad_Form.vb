' Lets the user choose a folder and a list of load files, keeps that choice in an ini file under
' the application's Resources folder, and streams each file line by line to a USB-connected
' target. On load the ini is read, or a default list is used, and the address list is filled. The
' download button walks three guide dialogs and then StartDownload, which checks that every file
' exists before SendAllList opens the USB link. For each file, SendAllList requests a download
' start, records a baseline block value, sends the file with SendFile, sends an empty end write,
' and polls the target until it reports completion. The CanselSend flag, set from the progress
' window, is checked between steps. Loops count LoadFileNameList items but take names from
' LoadFileName, so the two must stay aligned by index.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Friend Class DownLoad_Form
	Inherits System.Windows.Forms.Form
	
	' select Language in VB.net
	' ManageResources of PjectWindow
	' Language and Neutral Language set English (United-State)
	
	Const OK As Short = 0
	Const NG As Short = 1
	
	''' <summary>
	''' Read on load and written on save, always in the Resources folder under the application
	''' directory.
	''' </summary>
	Const MyIni As String = "DLtool.ini"
	
	Dim LoadFilePath As String
    ''' <summary>
    ''' Names parallel to LoadFileNameList items, so index i in one matches index i in the other.
    ''' The slots run 0 to 12.
    ''' </summary>
    Dim LoadFileName(12) As String
	
	''' <summary>
	''' Reset at the start of each download and set by the progress window's cancel event. The send
	''' loops see it only after DoEvents lets that event run.
	''' </summary>
	Dim CanselSend As Boolean
	
	''' <summary>
	''' Declared WithEvents so mCancelReceive_CancelClick receives its CancelClick. A new window is
	''' created for each SendAllList run and closed at its end.
	''' </summary>
	Dim WithEvents mCancelReceive As frmCansel
	
	''' <summary>
	''' Returns OK only if every listed file was started, sent, ended and confirmed. lastID is left
	''' at the index of the file being handled when the loop stopped, so the caller can name it.
	''' </summary>
	Private Function SendAllList(ByRef lastID As Short) As Short
		Dim statusCH As Byte
		Dim block As Byte ' 0000 xxxx b ; total block
		Dim nowBlock As Byte ' 0000 yyyy b ; now block ID
		
		Dim fname As String
		Dim ret As Short
		Dim retry As Short
		Dim i As Short
		Dim sData As Byte
		
		Dim cnt As Integer
		
        Dim retcode As Short

        lastID = 0
        retcode = OK

        ret = OK
        ' The selected index is passed as the address. Load adds one leading entry and then 1 to
        ' 127, so for those entries the index equals the number shown.
        If (MyUsb.USBopen((AdrList.SelectedIndex), hUSB) = NG) Then
            MsgBox(My.Resources.MSG_CANT_CONNECT, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Resources.MYNAME)
            retcode = NG
        Else
            ' wait 200msec after open USB
            MyGlobal.Sleep(200)
            mCancelReceive = New frmCansel
            mCancelReceive.Show()
            cnt = countAllDLfiles()
            ' The progress range is the total line count over all files, because SendFile advances
            ' the bar by one for each line chunk it sends.
            mCancelReceive.SetMaxMin(0, cnt)

            i = 0
            Do While (i < LoadFileNameList.Items.Count)
                lastID = i
                DispStatusMsg(My.Resources.ST_REQUEST_DOWNLOAD)

                System.Windows.Forms.Application.DoEvents()

                ' Retries until the target accepts. After three refused replies, 500 ms apart,
                ' retry exceeds 2 and ret is left as NG.
                retry = 0
                Do
                    ret = MyUsb.sendRequest(REQ_START_DOWNLOAD, sData)
                    If (ret = NG) Then Exit Do
                    If (sData = NG) Then Exit Do

                    ret = NG
                    MyGlobal.Sleep(500)
                    System.Windows.Forms.Application.DoEvents()
                    retry = retry + 1
                    If (retry > 2) Then Exit Do
                Loop
                System.Windows.Forms.Application.DoEvents()

                If (ret = NG) Then
                    MsgBox(My.Resources.MSG_CONFIRM_MODE, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Resources.MYNAME)
                    Exit Do
                End If

                If (CanselSend = True) Then
                    System.Windows.Forms.Application.DoEvents()
                    ret = NG
                    Exit Do
                End If
                System.Windows.Forms.Application.DoEvents()

                ' This check before sending gives the baseline block value that the polling after
                ' the end write compares against.
                ret = MyUsb.sendRequest(REQ_CHECK_DOWNLOAD, sData)

                If (ret = NG) Then Exit Do
                ' Dividing by 16 keeps the high part of the status byte. For example, 50 (&H32)
                ' gives 3.125, which becomes block 3.
                block = CByte(sData / 16)

                fname = LoadFilePath + "\" + LoadFileName(i)
                DispStatusMsg(My.Resources.ST_FILE_IN_TRANSFER + " / " + LoadFileName(i))
                System.Windows.Forms.Application.DoEvents()


                If (SendFile(fname) = NG) Then
                    MsgBox(My.Resources.MSG_ERR_IN_TRANSFER_FILE, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Resources.MYNAME)
                    ret = NG
                    Exit Do
                End If

                System.Windows.Forms.Application.DoEvents()
                If (CanselSend = True) Then
                    System.Windows.Forms.Application.DoEvents()
                    ret = NG
                    Exit Do
                End If
                System.Windows.Forms.Application.DoEvents()

                DispStatusMsg(My.Resources.ST_TERMINATE_TRANSFER_MESSAGE)

                ' An empty write marks the end of the current file for the target.
                ret = SendEndMsg()

                If (ret = NG) Then
                    MsgBox(My.Resources.MSG_ERR_AT_TRANSFER_END, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Resources.MYNAME)
                    ret = NG
                    Exit Do
                End If

                DispStatusMsg(My.Resources.ST_CHECK_DOWNLOAD_RESULT)
                System.Windows.Forms.Application.DoEvents()

                ' Polls up to five times, 500 ms apart. A status of 3 or a block above the
                ' baseline means done. A status of 0 marks NG but keeps polling, so a later good
                ' reply clears it. A failed request ends the loop with NG.
                For retry = 0 To 4
                    ret = MyUsb.sendRequest(REQ_CHECK_DOWNLOAD, sData)

                    ' Example: a reply of &H42 gives status 2 and block 4.
                    statusCH = CByte(sData And &HF)
                    nowBlock = CByte(sData / 16)
                    If (ret = OK) Then
                        If (statusCH = 2) Then
                            MsgBox(My.Resources.MSG_ERR_FROM_TARGET, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Resources.MYNAME)
                            ret = NG
                            ' Leaves the file loop directly, so the check-result message below is
                            ' not shown on top of this one.
                            Exit Do
                        ElseIf (statusCH = &H3) Then
                            Exit For
                        ElseIf (block < nowBlock) Then
                            Exit For
                        ElseIf (statusCH = 0) Then
                            ret = NG
                        Else
                        End If
                        MyGlobal.Sleep(500)
                        System.Windows.Forms.Application.DoEvents()
                    Else
                        Exit For
                    End If
                Next
                If (ret = NG) Then
                    MsgBox(My.Resources.MSG_ERR_CHECK_RESULT, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Resources.MYNAME)
                    Exit Do
                End If
                System.Windows.Forms.Application.DoEvents()

                i = i + 1
            Loop

            ' Every failure above leaves the loop with Exit Do instead of returning, so the USB
            ' link and the progress window are always released after a successful open.
            retcode = ret
            ' close USB driver
            MyUsb.USBclose()
            mCancelReceive.Close()
            mCancelReceive.Dispose()
        End If

        SendAllList = retcode
    End Function
	
	''' <summary>
	''' Used only to size the progress bar. Each file is read once here to count its lines and again
	''' when it is sent.
	''' </summary>
	Private Function countAllDLfiles() As Long
        Dim i As Integer
        Dim totalCnt As Long
        Dim fname As String

        totalCnt = 0
        i = 0
        While (i < LoadFileNameList.Items.Count)
            fname = LoadFilePath + "\" + LoadFileName(i)
            totalCnt = totalCnt + countFileLine(fname)
            i = i + 1
        End While

        countAllDLfiles = totalCnt
    End Function
	
	''' <summary>
	''' Counts lines as LineInput sees them. An open or read error jumps to ErrLabel and returns the
	''' count reached so far.
	''' </summary>
	Private Function countFileLine(ByRef fname As String) As Integer
		Dim fid As Short
		Dim lineCNT As Integer
		Dim sLine As String
		On Error GoTo ErrLabel
		
        fid = FreeFile()
        FileOpen(fid, fname, OpenMode.Input)
		
        lineCNT = 0
        While (EOF(fid) = False)
            sLine = LineInput(fid)
            System.Windows.Forms.Application.DoEvents()
            lineCNT = lineCNT + 1
        End While
		
ErrLabel: 
		
        FileClose(fid)
		
		countFileLine = lineCNT
	End Function
	
	''' <summary>
	''' Reads the file in binary one character at a time and builds chunks that end with, and
	''' include, each LF. Each chunk goes to the target in one ausb_dlwrite call. Example: "AB" LF
	''' "C" is sent as "AB" LF, then "C". Cancel leaves retcode at OK, and SendAllList tests
	''' CanselSend itself right after.
	''' </summary>
	Private Function SendFile(ByRef fname As String) As Short
		Dim sData As String
		Dim fid As Short
		Dim i As Integer
		Dim retcode As Short
        Dim tmp As String
		On Error GoTo ErrLabel
		
		retcode = OK
		
		fid = FreeFile()
		FileOpen(fid, fname, OpenMode.Binary, OpenAccess.Read)
		
        While (i < LOF(fid))
            sData = ""
            While (i < LOF(fid))
                tmp = InputString(fid, 1)
                sData = sData + tmp
                If (tmp = ControlChars.Lf) Then Exit While
                System.Windows.Forms.Application.DoEvents()
                ' Loc is the number of bytes consumed so far, which ends the inner loop at end of
                ' file.
                i = CInt(Loc(fid))
            End While

            If (sData <> "") Then
                System.Windows.Forms.Application.DoEvents()

                If (DispSnedData_Check.CheckState = CheckState.Checked) Then
                    DispStatusMsg2(sData)
                End If

                ' A non-zero return is a write failure, which stops this file and fails it.
                If (ausb_dlwrite(hUSB, sData) <> 0) Then
                    MsgBox(My.Resources.MSG_ERR_STOP_TRANSFER, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Resources.MYNAME)
                    retcode = NG
                    Exit While
                End If
            End If

            System.Windows.Forms.Application.DoEvents()
            mCancelReceive.ProgressInc(1)
            If (CanselSend = True) Then
                System.Windows.Forms.Application.DoEvents()
                Exit While
            End If
            ' Re-read here because the inner loop exits on LF before updating i.
            i = CInt(Loc(fid))
        End While

ErrLabel: 
        ' An open or read error fails the file.
        If (Err.Number <> 0) Then retcode = NG

        ' Clears the echoed chunk so the status bar does not keep showing the last line sent.
        DispStatusMsg2("")
        FileClose(fid)
		
		SendFile = retcode
	End Function
	
    ''' <summary>
    ''' Writes an empty string to signal the end of a file. Failure is shown here and returned as
    ''' NG.
    ''' </summary>
    Function SendEndMsg() As Short
        Dim retcode As Short

        retcode = OK
        If (ausb_dlwrite(hUSB, "") <> 0) Then
            MsgBox(My.Resources.MSG_ERR_STOP_TRANSFER, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Resources.MYNAME)
            retcode = NG
        End If

        SendEndMsg = retcode
    End Function
	
    ''' <summary>
    ''' Dir returns an empty string when no file matches. The check stops at the first missing file,
    ''' so only one message appears.
    ''' </summary>
    Function CheckAllFile() As Short
        Dim fname As String
        Dim str As String
        Dim i As Short
        Dim retcode As Short

        retcode = OK
        i = 0
        While (i < LoadFileNameList.Items.Count)
            fname = LoadFilePath + "\" + LoadFileName(i)
            str = Dir(fname)
            If (str = "") Then
                MsgBox(My.Resources.MSG_ERR_FILE_NOTFOUND + ControlChars.CrLf + fname, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Resources.MYNAME)
                retcode = NG
                Exit While
            End If
            i = i + 1
        End While

        CheckAllFile = retcode
    End Function

	Private Sub DownLoad_Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim iniPath As String
        Dim i As Short
        Dim retcode As Short
        Dim StrVer As String

        ' Kept as the label text when the ini has no [Version] section or cannot be read.
        StrVer = "Other Version"

        iniPath = My.Application.Info.DirectoryPath + "\Resources\" + MyIni

        ClearAllStatusMsg()
        ' When the read fails, ReadMyIni has already cleared any names it added, so the default
        ' list does not mix with partial ini entries.
        retcode = ReadMyIni(iniPath, LoadFilePath, LoadFileNameList, LoadFileName, StrVer)
        If (retcode = NG) Then
            setDefaultFileList()
        End If
        ' setDefaultFileList sets the application folder, so this Resources fallback applies only
        ' when the ini was read but had no [Directory] entry.
        If (LoadFilePath = "") Then
            LoadFilePath = My.Application.Info.DirectoryPath + "\Resources"
        End If
        ' Only the folder is shown. The file name argument is not used by refineDispParam.
        refineDispParam(LoadFilePath, LoadFileName(0))
        LoadFileNameList.SelectedIndex = 0

        ' The leading entry sits at index 0, so the entries 1 to 127 that follow line up with
        ' their indexes.
        AdrList.Items.Add("指定しない")
        i = 1
        Do While (i <= 127)
            AdrList.Items.Add(CStr(i))
            i = i + 1
        Loop
        AdrList.SelectedIndex = 0

        spRevLabel.Text = StrVer

    End Sub
	
	''' <summary>
	''' Fills the list box and the name array with the same five names in the same order, keeping
	''' their indexes aligned.
	''' </summary>
	Private Sub setDefaultFileList()
		
		LoadFilePath = My.Application.Info.DirectoryPath
		
		LoadFileNameList.Items.Add("ROM0.s")
		LoadFileNameList.Items.Add("ROM3.s")
		LoadFileNameList.Items.Add("ROM4.s")
		LoadFileNameList.Items.Add("ROM5.s")
		LoadFileNameList.Items.Add("ROM6.s")
		
		LoadFileName(0) = "ROM0.s"
		LoadFileName(1) = "ROM3.s"
		LoadFileName(2) = "ROM4.s"
		LoadFileName(3) = "ROM5.s"
		LoadFileName(4) = "ROM6.s"
	End Sub
	
	Private Sub EnableControl()
		Me.Enabled = True
		ControlFormState(True)
	End Sub
	
	''' <summary>
	''' The whole form is disabled during a download, so clicks reaching it during the many DoEvents
	''' calls cannot start a second run. The separate progress window stays usable for cancel.
	''' </summary>
	Private Sub DisableControl()
		ControlFormState(False)
		Me.Enabled = False
	End Sub
	
	Private Sub ControlFormState(ByRef state As Boolean)
		Me.ChgDir_Button.Enabled = state
		Me.saveINIfile_Button.Enabled = state
        Me.ExecDownLoad_Button.Enabled = state
		Me.LoadFileNameList.Enabled = state
		Me.DispSnedData_Check.Enabled = state
	End Sub
	
    ''' <summary>
    ''' Panel 0 shows the current stage. Each update also stamps StopTime_Label, so after an aborted
    ''' run it shows the time of the last status change.
    ''' </summary>
    Private Sub DispStatusMsg(ByRef s As String)
        Me.StatusBar1.Items(0).Text = s
        StopTime_Label.Text = Now
    End Sub

    ''' <summary>
    ''' Panel 1 shows detail, such as the chunk being sent or the file that failed.
    ''' </summary>
    Private Sub DispStatusMsg2(ByRef s As String)
        Me.StatusBar1.Items(1).Text = s
        StopTime_Label.Text = Now
    End Sub
	
	Private Sub ClearAllStatusMsg()
		Me.StatusBar1.Items(0).Text = ""
		Me.StatusBar1.Items(1).Text = ""
	End Sub
	
	''' <summary>
	''' scase moves through three guide dialogs. OK steps forward, Retry steps back from the second
	''' or third, and Cancel abandons. Any other result shows the same dialog again. The download
	''' starts once scase reaches 3, and Guide4_Form follows whatever the outcome.
	''' </summary>
	Private Sub ExecDownLoad_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExecDownLoad_Button.Click
        Dim scase As Integer
        Dim rt As Windows.Forms.DialogResult

        scase = 0
        Do
            Select Case scase
                Case 0
                    rt = Guide1_Form.ShowDialog()
                    If (rt = Windows.Forms.DialogResult.Cancel) Then Exit Sub
                    If (rt = Windows.Forms.DialogResult.OK) Then
                        scase = scase + 1
                    End If
                Case 1
                    rt = Guide2_Form.ShowDialog()
                    If (rt = Windows.Forms.DialogResult.Cancel) Then Exit Sub
                    If (rt = Windows.Forms.DialogResult.Retry) Then
                        scase = scase - 1
                    End If
                    If (rt = Windows.Forms.DialogResult.OK) Then
                        scase = scase + 1
                    End If
                Case 2
                    rt = Guide3_Form.ShowDialog()
                    If (rt = Windows.Forms.DialogResult.Cancel) Then Exit Sub
                    If (rt = Windows.Forms.DialogResult.Retry) Then
                        scase = scase - 1
                    End If
                    If (rt = Windows.Forms.DialogResult.OK) Then
                        scase = scase + 1
                    End If
            End Select
        Loop While (scase < 3)

        StartDownload()

        Guide4_Form.ShowDialog()
    End Sub
	
	''' <summary>
	''' Only sets the flag. The send loops act on it at their next check.
	''' </summary>
	Private Sub mCancelReceive_CancelClick() Handles mCancelReceive.CancelClick
		CanselSend = True
	End Sub
	
	Private Sub Cancel_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel_Button.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' The cancel flag is cleared before any sending. The existence check runs first, so no USB
	''' link is opened when a file is missing.
	''' </summary>
	Private Sub StartDownload()
		Dim retcode As Short
        Dim lastID As Short

		DisableControl()
        StartTime_Label.Text = Now
		
		ClearAllStatusMsg()
		
		CanselSend = False
		
		retcode = CheckAllFile()
		If (retcode = OK) Then
            retcode = SendAllList(lastID)
		End If
		If (retcode = OK) Then
            DispStatusMsg(My.Resources.ST_RESULT_OK)
        Else
            DispStatusMsg(My.Resources.ST_RESULT_NG)
            ' lastID comes from SendAllList and picks the file named in the failure detail.
            DispStatusMsg2(LoadFileName(lastID) + " " + My.Resources.ST_ERR_IN_TRANSFER_FILE)
        End If
        StopTime_Label.Text = Now
        EnableControl()

	End Sub

    ''' <summary>
    ''' Uses an open-file dialog and keeps only the folder of the chosen file. The file list is not
    ''' changed.
    ''' </summary>
    Private Sub ChgDir_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChgDir_Button.Click
        Dim len1 As Short

        ClearAllStatusMsg()

        On Error GoTo ErrLabel
        With CommonDialog1Open
            .InitialDirectory = LoadFilePath
            CommonDialog1Save.InitialDirectory = LoadFilePath
            .Title = "ロードファイル フォルダの指定"
            CommonDialog1Save.Title = "ロードファイル フォルダの指定"
            .FileName = ""
            CommonDialog1Save.FileName = ""
            .ShowReadOnly = False
            .Filter = "s ファイル (*.s)|*.s|テキスト ファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
            CommonDialog1Save.Filter = "s ファイル (*.s)|*.s|テキスト ファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
            .FilterIndex = 1
            CommonDialog1Save.FilterIndex = 1
            .ShowDialog()
        End With
        CommonDialog1Save.FileName = CommonDialog1Open.FileName
        len1 = CShort(Len(System.IO.Path.GetFileName(CommonDialog1Open.FileName)))
        ' Strips the file name and its separator. Example: "C:\work\ROM0.s" has length 14 and a
        ' 6-character name, so Left keeps 7 characters, "C:\work". On cancel the length becomes
        ' -1, Left raises, and On Error skips to the end with the folder unchanged.
        LoadFilePath = VB.Left(CommonDialog1Open.FileName, Len(CommonDialog1Open.FileName) - len1 - 1)

        ' 新しい値を設定する
        refineDispParam(LoadFilePath, CommonDialog1Open.FileName)

ErrLabel: 

    End Sub
	
	Public Sub refineDispParam(ByRef pathname As String, ByRef filename As String)
		ObjDir_txt.Text = pathname
	End Sub
	
	''' <summary>
	''' Parses the file line by line, with mode tracking the last exact header seen. Lines before
	''' any header are ignored, and lines starting with ";" are skipped. Under [FileName] each line
	''' is added to both the list and the array in order. [Directory] and [Version] keep their last
	''' value.
	''' </summary>
	Private Function ReadMyIni(ByRef iniFname As String, ByRef dirname As String, ByRef DLlist As Object, ByRef fname() As String, ByRef strVer As String) As Short
		Dim fid As Short
        Dim sLine As String
		Dim keya As String
		Dim mode As Short
		Dim cnt As Short
		On Error GoTo No_INI
		
		fid = FreeFile()
		FileOpen(fid, iniFname, OpenMode.Input, OpenAccess.Read)
		
		mode = 0
		cnt = 0
		
		While (EOF(fid) = False)
            sLine = LineInput(fid)

            If (sLine <> "") Then
                If (sLine = "[Directory]") Then
                    mode = 1
                ElseIf (sLine = "[FileName]") Then
                    mode = 2
                ElseIf (sLine = "[Version]") Then
                    mode = 3
                Else
                    keya = Mid(sLine, 1, 1)
                    If (keya <> ";") Then
                        If (mode = 2) Then
                            DLlist.items.add(sLine)
                            fname(cnt) = sLine
                            cnt = cnt + 1
                        ElseIf (mode = 1) Then
                            dirname = sLine
                        ElseIf (mode = 3) Then
                            strVer = sLine
                        End If
                    End If
                End If
            End If
        End While

        FileClose(fid)
        ReadMyIni = OK
        Exit Function

' Any open or read error lands here. Names already added are cleared, while dirname or strVer may
' already hold values from the file.
No_INI:
        FileClose(fid)
        DLlist.Items.Clear()
        DispStatusMsg(My.Resources.MSG_INI_NOT_FOUND)
        ReadMyIni = NG
    End Function
	
	Private Sub saveINIfile_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles saveINIfile_Button.Click
		ClearAllStatusMsg()
		' Always saves to the fixed Resources path. SaveINIfile reports its own failure in the
		' status bar.
		If (SaveINIfile(My.Application.Info.DirectoryPath + "\Resources\" + MyIni) = OK) Then
			DispStatusMsg(My.Resources.MSG_INI_SAVED)
		End If
	End Sub
	
	''' <summary>
	''' Writes the [Directory] and [FileName] sections in the layout ReadMyIni parses, taking names
	''' from the list box rather than the array. No [Version] section is written, so after a save
	''' the next load leaves the version label at its preset text.
	''' </summary>
	Private Function SaveINIfile(ByRef iniFname As String)
		Dim fid As Short
		Dim i As Short
		On Error GoTo ErrLabel
		
		fid = FreeFile()
		FileOpen(fid, iniFname, OpenMode.Output)
		
		PrintLine(fid, "[Directory]")
		PrintLine(fid, LoadFilePath)
        PrintLine(fid, "[FileName]")
        i = 0
        While i < LoadFileNameList.Items.Count
            PrintLine(fid, VB6.GetItemString(LoadFileNameList, i))
            i = i + 1
            System.Windows.Forms.Application.DoEvents()
        End While

        FileClose(fid)
        SaveINIfile = OK
        Exit Function

ErrLabel: 

        FileClose(fid)
        DispStatusMsg(My.Resources.MSG_INI_CANNOT_SAVED)
        SaveINIfile = NG
    End Function

	
	
	''' <summary>
	''' Shows a save dialog that starts in the application folder with the ini name filled in, then
	''' copies the chosen path into s. An error, such as a cancelled dialog that raises, skips to
	''' the end and leaves s unchanged.
	''' </summary>
	Private Sub getSaveFileName(ByRef s As String)
		On Error GoTo TakeCancel
		
        With CommonDialog1Open
            .InitialDirectory = My.Application.Info.DirectoryPath
            CommonDialog1Save.InitialDirectory = My.Application.Info.DirectoryPath
            CommonDialog1Save.Title = "設定ファイル 保存フォルダの指定"
            CommonDialog1Save.FileName = MyIni
            .ShowReadOnly = False
            CommonDialog1Save.OverwritePrompt = True
            .Filter = "ini ファイル (*.ini)|*.ini|テキスト ファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*|"
            CommonDialog1Save.Filter = "ini ファイル (*.ini)|*.ini|テキスト ファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*|"
            .FilterIndex = 1
            CommonDialog1Save.FilterIndex = 1
            CommonDialog1Save.ShowDialog()
        End With
        CommonDialog1Open.FileName = CommonDialog1Save.FileName
        s = CommonDialog1Open.FileName

TakeCancel: 
    End Sub

End Class
