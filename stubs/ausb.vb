' Stand-in for the vendor's USB download driver (a Windows DLL) and the target board behind it.
' One target is attached, at USB address 1. It writes every line it receives to standard output and
' checks the S-records in it; an empty write ends the file, which the target then accepts or rejects.
' Every function returns 0 for success and non-zero for failure.
Module ausb
	Const TARGET_ADDRESS As Integer = 1
	Const TARGET_HANDLE As Integer = 1

	Dim opened As Boolean
	Dim block As Integer ' files accepted so far
	Dim status As Integer ' 1 receiving, 2 rejected, 3 accepted
	Dim recordsGood As Boolean

	Public Function ausb_dlstart(ByVal mode As Integer) As Integer
		Return 0
	End Function

	Public Function ausb_dlend() As Integer
		Return 0
	End Function

	''' <summary>
	''' Address 0 (not specified) or the target's address opens the target.
	''' </summary>
	Public Function ausb_dlopen(ByRef handle As Integer, ByVal address As Integer) As Integer
		If address <> 0 And address <> TARGET_ADDRESS Then Return 1
		handle = TARGET_HANDLE
		opened = True
		block = 0
		status = 1
		Return 0
	End Function

	Public Function ausb_dlclose(ByVal handle As Integer) As Integer
		opened = False
		Return 0
	End Function

	''' <summary>
	''' A vendor control request; req(1) is the request code, the answer goes to data(0).
	''' </summary>
	Public Function ausb_cntwrt(ByVal handle As Integer, ByVal req() As Byte, ByVal length As Integer, ByVal data() As Byte) As Integer
		If Not opened Or handle <> TARGET_HANDLE Then Return 1
		Select Case req(1)
			Case &HF0 ' start download
				recordsGood = True
				status = 1
				data(0) = 1
			Case &HF1 ' check download
				data(0) = CByte((block And &HF) * 16 + status)
			Case Else
				Return 1
		End Select
		Return 0
	End Function

	''' <summary>
	''' A non-empty text is a line of the file; an empty text ends the file.
	''' </summary>
	Public Function ausb_dlwrite(ByVal handle As Integer, ByVal text As String) As Integer
		If Not opened Or handle <> TARGET_HANDLE Then Return 1
		If text = "" Then
			If recordsGood Then
				block = block + 1
				status = 3
			Else
				status = 2
			End If
			Return 0
		End If
		Console.Out.Write(text)
		Console.Out.Flush()
		For Each record As String In text.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			If Not IsGoodRecord(record.Trim()) Then recordsGood = False
		Next
		Return 0
	End Function

	''' <summary>
	''' S, the type digit, then hex pairs: count (of the pairs after it), address, data, and a checksum that
	''' is the ones' complement of the low byte of the sum of the pairs before it.
	''' </summary>
	Private Function IsGoodRecord(ByVal record As String) As Boolean
		If record = "" Then Return True
		If record.Length < 6 Or record.Length Mod 2 <> 0 Or Not record.StartsWith("S") Then Return False
		Dim pairs As Integer = (record.Length - 2) \ 2
		Dim sum As Integer = 0
		Dim value As Integer
		For i As Integer = 0 To pairs - 1
			If Not Integer.TryParse(record.Substring(2 + i * 2, 2), Globalization.NumberStyles.HexNumber, Nothing, value) Then Return False
			If i = 0 And value <> pairs - 1 Then Return False
			If i < pairs - 1 Then sum = sum + value
		Next
		Return ((Not sum) And &HFF) = value
	End Function
End Module
