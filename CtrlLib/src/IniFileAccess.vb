' Wraps the kernel32 profile functions to read and write single values, whole sections, section
' names and key names in one INI file whose path is kept per instance. Single values go through a
' StringBuilder sized by BufferSize. Multi-string results are read into unmanaged memory sized by
' BufferSizeSec, turned into one string and split on null characters. Every method passes the
' stored path to the API, so PathName can change between calls and the instance caches no file
' data. Caught exceptions are written to the console and turned into the default, Nothing or
' False.
Imports System.Runtime.InteropServices
Imports System.Text

Public Class IniFileAccess

	''' <summary>
	''' Fills the caller's StringBuilder with one value; the returned count is the number of
	''' characters copied, excluding the terminating null.
	''' </summary>
	Private Declare Auto Function GetPrivateProfileString Lib "kernel32" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, _
		<MarshalAs(UnmanagedType.LPStr)> ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As UInt32, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As UInt32

	''' <summary>
	''' Same export as GetPrivateProfileString but taking a raw pointer, so GetKeyNames can receive
	''' the null-separated key list, which a StringBuilder would cut at its first null.
	''' </summary>
	Private Declare Auto Function GetPrivateProfileString2 Lib "kernel32" Alias "GetPrivateProfileString" ( _
		<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, _
		<MarshalAs(UnmanagedType.LPStr)> ByVal lpDefault As String, ByVal lpReturnedString As IntPtr, ByVal nSize As UInt32, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As UInt32

	Private Declare Auto Function GetPrivateProfileInt Lib "kernel32" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, _
		ByVal nDefault As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

	Private Declare Auto Function WritePrivateProfileString Lib "kernel32" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, _
		<MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As UInt32

	Private Declare Auto Function GetPrivateProfileSection Lib "kernel32" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, ByVal lpReturnedString As IntPtr, _
		ByVal nSize As UInt32, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As UInt32

	''' <summary>
	''' Takes the ANSI bytes built by SetValueSection: "key=value" lines separated by nulls and
	''' ended by two nulls.
	''' </summary>
	Private Declare Auto Function WritePrivateProfileSection Lib "kernel32" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, ByVal lpString() As Byte, _
		<MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As UInt32

	Private Declare Auto Function GetPrivateProfileSectionNames Lib "kernel32" (ByVal lpszReturnBuffer As IntPtr, _
		ByVal nSize As UInt32, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As UInt32


	''' <summary>
	''' Capacity in characters for single values; longer stored values come back truncated by the
	''' API.
	''' </summary>
	Private Const DEFAULT_STRING_SIZE As UInt32 = 1024
	''' <summary>
	''' Capacity in characters for the section, section-name and key-name buffers.
	''' </summary>
	Private Const DEFAULT_SECTION_SIZE As UInt32 = 32768

	Private _IniFilePath As String
	Private _DefSize As UInt32
	Private _DefSizeSec As UInt32


	Public Sub New(ByVal IniPath As String)
		_IniFilePath = IniPath
		_DefSize = DEFAULT_STRING_SIZE
		_DefSizeSec = DEFAULT_SECTION_SIZE
	End Sub

#Region "Properties"

	Public Property PathName() As String
		Get
			Return _IniFilePath
		End Get
		Set(ByVal Value As String)
			_IniFilePath = Value
		End Set
	End Property


	Public Property BufferSize() As UInt32
		Get
			Return _DefSize
		End Get
		Set(ByVal Value As UInt32)
			' Zero is ignored and the previous size stays, so a buffer is never created with no
			' room.
			If Value > 0 Then _DefSize = Value
		End Set
	End Property
	Public Property BufferSizeSec() As UInt32
		Get
			Return _DefSizeSec
		End Get
		Set(ByVal Value As UInt32)
			If Value > 0 Then _DefSizeSec = Value
		End Set
	End Property

#End Region


#Region "methods"

	'
	' get integer value from ( inifile )
	'
	Public Function GetValueInt(ByVal sec As String, ByVal key As String, ByVal def As Integer) As Integer
		' A missing section or key gives def; otherwise the API parses the leading digits of the
		' stored text.
		Return GetPrivateProfileInt(sec, key, def, _IniFilePath)
	End Function


	'
	' get string value from ( inifile )
	'
	Public Function GetValueString(ByVal sec As String, ByVal key As String, ByVal def As String) As String

		Dim sValue As String
		Dim ret As UInt32
		Dim stbReturn As StringBuilder

		' Capacity and the nSize argument both come from BufferSize, so the API's copy fits the
		' builder.
		stbReturn = New StringBuilder(CInt(_DefSize))
		ret = GetPrivateProfileString(sec, key, def, stbReturn, _DefSize, _IniFilePath)

		' A zero count covers a key stored with an empty value, e.g. "Name=" read with def "x"
		' returns "x", and a missing key whose default is empty.
		If ret < 1 Then
			Return def
		End If

		Try
			' get it
			sValue = stbReturn.ToString()
		Catch ex As Exception
			' The default stands in for a value that could not be read.
			Console.WriteLine("IniFile.GetValueString() Failured...{0}{1}", vbCrLf, ex.ToString())
			Console.WriteLine(ex.ToString())
			sValue = def
		End Try

		Return sValue
	End Function


	'
	' write integer value into ( inifile )
	'
	Public Function SetValue(ByVal sec As String, ByVal key As String, ByVal val As Integer) As Boolean
		Dim ret As UInt32

		' The integer is stored as its decimal text, which GetValueInt parses back.
		ret = WritePrivateProfileString(sec, key, val.ToString(), _IniFilePath)

		If ret <> 0 Then
			Return True
		End If

		Return False
	End Function


	'
	' write string value into ( inifile )
	'
	Public Function SetValue(ByVal sec As String, ByVal key As String, ByVal val As String) As Boolean
		Dim ret As UInt32

		' A Nothing val makes the API delete the key instead of writing it; a nonzero return means
		' the write succeeded.
		ret = WritePrivateProfileString(sec, key, val, _IniFilePath)

		If ret <> 0 Then
			Return True
		End If

		Return False
	End Function


	'
	' get all string values on section from ( inifile )
	'
	Public Function GetValueSection(ByVal sec As String) As String()
		Dim ptrReturn As IntPtr
		Dim sValue As String
		Dim ret As UInt32

		' The unmanaged buffer is sized from BufferSizeSec and released in the Finally below
		' whatever the API call does.
		ptrReturn = Marshal.AllocCoTaskMem(CInt(_DefSizeSec) * Marshal.SizeOf(GetType(Char)))
		sValue = Nothing

		Try
			ret = GetPrivateProfileSection(sec, ptrReturn, _DefSizeSec, _IniFilePath)

			' The API returns BufferSizeSec minus 2 when the data did not fit, so a truncated
			' section is handled like an empty one and Nothing is returned.
			If ret > 0UI AndAlso ret <> _DefSizeSec - 2UI Then
				' ret counts characters up to but not including the final null; dropping one more
				' removes the null after the last entry, e.g. "a=1\0b=2\0\0" gives ret 8 and the
				' string "a=1\0b=2".
				sValue = Marshal.PtrToStringAuto(ptrReturn, CInt(ret) - 1)
			End If
		Catch ex As Exception
			Console.WriteLine("IniFile.GetValueSection() Failured...{0}{1}", vbCrLf, ex.ToString())
			Console.WriteLine(ex.ToString())
		Finally
			Marshal.FreeCoTaskMem(ptrReturn)
		End Try

		If sValue Is Nothing Then
			Return Nothing
		End If

		' Splitting on null with empty entries removed yields one "key=value" string per line,
		' e.g. {"a=1", "b=2"}.
		Return sValue.Split(vbNullChar.ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
	End Function


	'
	' write all string values on section into ( inifile )
	'
	Public Function SetValueSection(ByVal sec As String, ByVal val() As String) As Boolean
		Dim stbBuff As StringBuilder
		Dim iLen As Integer
		Dim i As Integer
		Dim ret As UInt32

		stbBuff = New StringBuilder(CInt(_DefSizeSec))
		iLen = 0

		Try
			' Entries are joined with one null between them, and iLen counts what was appended,
			' e.g. {"a=1","b=2"} reaches 7 after the loop.
			For i = 0 To (val.Length - 1)
				If i = 0 Then
					stbBuff.Append(val(i))
					iLen += val(i).Length
				Else
					stbBuff.Append(vbNullChar + val(i))
					iLen += val(i).Length + 1
				End If
			Next

			' Platform SDK : WritePrivateProfileSection
			stbBuff.Append(vbNullChar)
			' Two nulls end the block; the example above becomes "a=1\0b=2\0\0" with iLen 9, and
			' an empty array gives only the two nulls.
			stbBuff.Append(vbNullChar)
			iLen += 2

			' Bytes use the system default ANSI encoding; the API replaces all keys of the section
			' with these lines.
			ret = WritePrivateProfileSection(sec, Encoding.Default.GetBytes(stbBuff.ToString(0, iLen)), _IniFilePath)

			If ret <> 0 Then
				Return True
			End If

			Return False
		Catch ex As Exception
			Console.WriteLine("IniFile.SetValueSection() Failured...{0}{1}", vbCrLf, ex.ToString())
			Console.WriteLine(ex.ToString())
			' A Nothing array, or a Nothing entry whose Length is read, throws and ends here as
			' False.
			Return False
		End Try

	End Function


	'
	' get all section names
	'
	Public Function GetSectionNames() As String()
		Dim ptrReturn As IntPtr
		Dim sSecNames As String
		Dim ret As UInt32

		ptrReturn = Marshal.AllocCoTaskMem(CInt(_DefSizeSec) * Marshal.SizeOf(GetType(Char)))
		sSecNames = Nothing

		Try
			' Same buffer, size check and trimming as GetValueSection, here holding null-separated
			' section names.
			ret = GetPrivateProfileSectionNames(ptrReturn, _DefSizeSec, _IniFilePath)

			If (ret > 0UI) AndAlso (ret <> _DefSizeSec - 2UI) Then
				sSecNames = Marshal.PtrToStringAuto(ptrReturn, CInt(ret) - 1)
			End If
		Catch ex As Exception
			Console.WriteLine("IniFile.GetSectionNames() Failured...{0}{1}", vbCrLf, ex.ToString())
			Console.WriteLine(ex.ToString())
		Finally
			Marshal.FreeCoTaskMem(ptrReturn)
		End Try

		If sSecNames Is Nothing Then
			Return Nothing
		End If

		Return sSecNames.Split(vbNullChar.ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
	End Function


	'
	' get all key names on section
	'
	Public Function GetKeyNames(ByVal sec As String) As String()
		Dim ptrReturn As IntPtr
		Dim sKeyNames As String
		Dim ret As UInt32

		ptrReturn = Marshal.AllocCoTaskMem(CInt(_DefSizeSec) * Marshal.SizeOf(GetType(Char)))
		sKeyNames = Nothing

		Try
			' A Nothing key name makes the API list every key of the section instead of reading
			' one value; with the empty default a missing section yields a zero count and Nothing.
			ret = GetPrivateProfileString2(sec, Nothing, "", ptrReturn, _DefSizeSec, _IniFilePath)

			If ret > 0UI AndAlso ret <> _DefSizeSec - 2UI Then
				sKeyNames = Marshal.PtrToStringAuto(ptrReturn, CInt(ret) - 1)
			End If
		Catch ex As Exception
			Console.WriteLine("IniFile.GetKeyNames() Failured...{0}{1}", vbCrLf, ex.ToString())
			Console.WriteLine(ex.ToString())
		Finally
			Marshal.FreeCoTaskMem(ptrReturn)
		End Try

		If sKeyNames Is Nothing Then
			Return Nothing
		End If

		Return sKeyNames.Split(vbNullChar.ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
	End Function

#End Region


End Class
