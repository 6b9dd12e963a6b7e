''' <summary>
''' Static filters that decide whether a typed character belongs to an input class such as digits,
''' hex digits, signed or decimal numbers, letters or file-name characters. Each Char overload
''' converts with Asc and defers to its Integer overload, where a Select Case lists the accepted
''' codes and an empty matching Case falls through to Return True. Every filter accepts code 8,
''' backspace, so it is never rejected by them.
''' </summary>
Public Class KeyLimit

	''' <summary>
	''' Asc yields the character's code in the current ANSI code page, which the Integer overload
	''' compares with its list.
	''' </summary>
	Public Shared Function IsNumber(ByVal KeyData As Char) As Boolean
		Return IsNumber(Asc(KeyData))
	End Function

	Public Shared Function IsNumber(ByVal KeyData As Integer) As Boolean

		Select Case KeyData
			' Accepts backspace and '0' to '9' only; signs and the decimal point are rejected.
			Case 8, 48 To 57
			Case Else
				Return False
		End Select

		Return True
	End Function


	Public Shared Function IsHexNumeric(ByVal KeyData As Char) As Boolean
		Return IsHexNumeric(Asc(KeyData))
	End Function

	Public Shared Function IsHexNumeric(ByVal KeyData As Integer) As Boolean

		Select Case KeyData
			' Digits plus 'A'–'F' and 'a'–'f', so hex input passes in either letter case.
			Case 8, 48 To 57, 65 To 70, 97 To 102
			Case Else
				Return False
		End Select

		Return True
	End Function


	Public Shared Function IsNumeric(ByVal KeyData As Char) As Boolean
		Return IsNumeric(Asc(KeyData))
	End Function

	Public Shared Function IsNumeric(ByVal KeyData As Integer) As Boolean

		Select Case KeyData
			' Adds '+' (43) and '-' (45) to the digits; their position in the text is not checked,
			' so "1-2" passes key by key.
			Case 8, 43, 45, 48 To 57
			Case Else
				Return False
		End Select

		Return True
	End Function


	Public Shared Function IsDecimal(ByVal KeyData As Char) As Boolean
		Return IsDecimal(Asc(KeyData))
	End Function

	Public Shared Function IsDecimal(ByVal KeyData As Integer) As Boolean

		Select Case KeyData
			' IsNumeric's set plus '.' (46); repeated points are not detected here.
			Case 8, 43, 45, 46, 48 To 57
			Case Else
				Return False
		End Select

		Return True
	End Function


	Public Shared Function IsExponential(ByVal KeyData As Char) As Boolean
		Return IsExponential(Asc(KeyData))
	End Function

	Public Shared Function IsExponential(ByVal KeyData As Integer) As Boolean

		Select Case KeyData
			' Adds 'E' (69) and 'e' (101) for exponent input such as "1.5e-3".
			Case 8, 43, 45, 46, 48 To 57, 69, 101
			Case Else
				Return False
		End Select

		Return True
	End Function


	Public Shared Function IsAscii(ByVal KeyData As Char) As Boolean
		Return IsAscii(Asc(KeyData))
	End Function

	Public Shared Function IsAscii(ByVal KeyData As Integer) As Boolean

		' A plain range test, so backspace and the other control codes 0–31 pass too.
		If KeyData < 0 Or KeyData > 127 Then
			Return False
		Else
			Return True
		End If

	End Function


	Public Shared Function IsAsciiExt(ByVal KeyData As Char) As Boolean
		Return IsAsciiExt(Asc(KeyData))
	End Function

	Public Shared Function IsAsciiExt(ByVal KeyData As Integer) As Boolean

		' Accepts the whole 0–255 range; any negative code falls outside it.
		If KeyData < 0 Or KeyData > 255 Then
			Return False
		Else
			Return True
		End If

	End Function


	Public Shared Function IsAlphabet(ByVal KeyData As Char) As Boolean
		Return IsAlphabet(Asc(KeyData))
	End Function

	Public Shared Function IsAlphabet(ByVal KeyData As Integer) As Boolean

		Select Case KeyData
			' English letters A–Z and a–z only; accented letters are rejected.
			Case 8, 65 To 90, 97 To 122
			Case Else
				Return False
		End Select

		Return True
	End Function


	Public Shared Function IsAlphaNumeric(ByVal KeyData As Char) As Boolean
		Return IsAlphaNumeric(Asc(KeyData))
	End Function

	Public Shared Function IsAlphaNumeric(ByVal KeyData As Integer) As Boolean

		Select Case KeyData
			Case 8, 48 To 57, 65 To 90, 97 To 122
			Case Else
				Return False
		End Select

		Return True
	End Function


	Public Shared Function IsFileName(ByVal KeyData As Char) As Boolean
		Return IsFileName(Asc(KeyData))
	End Function

	Public Shared Function IsFileName(ByVal KeyData As Integer) As Boolean

		Select Case KeyData
			' Rejects control codes other than backspace, the characters " * . / : < > ? \ |, and
			' every code above 126.
			Case 8, 32 To 33, 35 To 41, 43 To 45, 48 To 57, 59, 61, 64 To 91, 93 To 123, 125, 126
				Return True
			Case Else
				Return False
		End Select

	End Function

End Class
