''' <summary>
''' Drives a device through the ausb library. USBopen starts the library and opens the device into
''' the shared hUSB handle, sendRequest sends a one-byte vendor IN control request on it, and
''' USBclose ends both. USBopen must succeed before sendRequest. The helpers convert strings to
''' bytes and back, and show bytes as hex.
''' </summary>
Module MyUsb
	'return
	Public Const OK As Short = 0
	Public Const NG As Short = 1
	Public Const REQ_START_DOWNLOAD As Short = 1
	Public Const REQ_CHECK_DOWNLOAD As Short = 2

	''' <summary>
	''' Each failure shows a message, runs USBclose and returns NG.
	''' </summary>
	Public Function USBopen(ByRef targadr As Integer, ByRef hndl As Integer) As Short
		Dim ret As Integer

		ret = ausb.ausb_dlstart(3)
		If ret <> 0 Then
			MsgBox(My.Resources.MSG_USBERR_INIT, MsgBoxStyle.OkOnly + _
			MsgBoxStyle.Exclamation)

			USBclose()
			Return (NG)
		End If

		ret = ausb.ausb_dlopen(hUSB, targadr)

		If ret <> 0 Then
			MsgBox(My.Resources.MSG_USBERR_NOTFOUND, MsgBoxStyle.OkOnly + _
			MsgBoxStyle.Exclamation)

			USBclose()
			Return (NG)
		End If
		Return (OK)
	End Function

	Public Sub USBclose()
		ausb.ausb_dlclose(hUSB)
		ausb.ausb_dlend()
	End Sub

	Public Function sendRequest(ByRef reqID As Short, ByRef rdata As Byte) As Short
		Dim bmRT, bReq As Byte
		Dim data() As Byte
		Dim req() As Byte
		ReDim req(8)
		ReDim data(64)
		Dim err As Short
		Dim result As Short
		Dim w_val, w_indx, w_len As Integer


		' Preset so rdata reads 99 unless a transfer succeeds; an unknown reqID leaves result NG
		' and sends nothing.
		rdata = 99
		err = 1
		result = NG
		Select Case reqID
			Case REQ_START_DOWNLOAD
				bmRT = MYUSB_TYPEOF_REQTYPE_VENDOR + MYUSB_RECIPIENT_INTERFACE +
				MYUSB_TRANS_DIR_IN
				bReq = &HF0S
				w_val = 0
				w_indx = 0
				w_len = 1
				result = OK
			Case REQ_CHECK_DOWNLOAD
				bmRT = MYUSB_TYPEOF_REQTYPE_VENDOR + MYUSB_RECIPIENT_INTERFACE +
				MYUSB_TRANS_DIR_IN
				bReq = &HF1S
				w_val = 0
				w_indx = 0
				w_len = 1
				result = OK
		End Select

		If result = OK Then
			req(0) = bmRT
			req(1) = bReq
			' Packs the 8-byte setup packet with 16-bit fields low byte first; / is floating
			' division rounded when stored as a byte, so w_len 1 gives bytes 1 and 0.
			req(2) = w_val Mod 256
			req(3) = w_val / 256
			req(4) = w_indx Mod 256
			req(5) = w_indx / 256
			req(6) = w_len Mod 256
			req(7) = w_len / 256

			err = ausb.ausb_cntwrt(hUSB, req, w_len, data)
			If err = 0 Then
				rdata = data(0)
			Else
				' On failure the reply buffer is shown as hex.
				DispBinaryString(data, w_len)
				result = NG
			End If

		End If
		Return (result)
	End Function

	Public Sub String2Byte(ByRef charStr As String, ByRef byteStr() As Byte)
		Dim i As Short
		Dim ln As Short
		ln = Len(charStr)
		For i = 0 To ln - 1
			byteStr(i) = Asc(Mid(charStr, i + 1, 1))
		Next
	End Sub

	Private Sub ByteToString(ByRef bstr() As Byte, ByRef n As Integer, ByRef charStr As String)
		Dim i As Integer

		charStr = ""
		For i = 0 To n - 1
			If (bstr(i) <> &HAS) And (bstr(i) <> &HDS) Then
				charStr = charStr & Chr(bstr(i))
			End If
		Next
	End Sub

	Public Sub DispBinaryString(ByRef bstr() As Byte, ByRef n As Integer)
		Dim hs As String
		Dim s As String
		Dim i, j As Integer

		hs = ""
		j = 0
		For i = 0 To n - 1
			' Each byte becomes two hex digits, with four bytes per line.
			s = Right("0" & Hex(bstr(i)), 2)
			hs = hs & " " & s

			j = j + 1
			If j = 4 Then
				hs = hs & vbCrLf
				j = 0
			End If
		Next
		MsgBox(hs)
	End Sub

End Module
