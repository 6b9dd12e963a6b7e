' Reports whether Shift, Ctrl, Alt or Pause is down by asking user32 GetKeyState for a virtual-key
' code and testing the sign of the result. Overloads taking a Key number check the left-hand key
' for 1, the right-hand key for 2 and the side-neutral key otherwise. GetKeyState returns the
' state recorded with the calling thread's input messages, so the answer matches the message being
' handled rather than the live keyboard.
Imports System.Runtime.InteropServices


Public Class KeyState

	''' <summary>
	''' The high bit of the returned Short is set while the key is down, which makes the value
	''' negative; the low toggle bit is never tested here.
	''' </summary>
	<DllImport("user32", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
	Private Shared Function GetKeyState(ByVal nVirtKey As Integer) As Short
	End Function

	''' <summary>
	''' Side-neutral codes report either physical key, e.g. VK_SHIFT is down when the left or the
	''' right Shift is.
	''' </summary>
	Private Const VK_SHIFT As Integer = &H10			' SHIFT key
	Private Const VK_CONTROL As Integer = &H11			' CTRL key
	Private Const VK_MENU As Integer = &H12				' MENU key
	Private Const VK_PAUSE As Integer = &H13			' PAUSE key
	''' <summary>
	''' Side-specific codes, used by the L and R methods and by Key values 1 and 2.
	''' </summary>
	Private Const VK_LSHIFT As Integer = &HA0
	Private Const VK_RSHIFT As Integer = &HA1
	Private Const VK_LCONTROL As Integer = &HA2
	Private Const VK_RCONTROL As Integer = &HA3
	Private Const VK_LMENU As Integer = &HA4
	Private Const VK_RMENU As Integer = &HA5


#Region "Shift Key"

	Public Shared Function IsShift() As Boolean
		If GetKeyState(VK_SHIFT) < 0 Then Return True
		Return False
	End Function


	''' <summary>
	''' Key 1 checks only the left Shift and 2 only the right; any other value, 0 included, falls
	''' back to VK_SHIFT.
	''' </summary>
	Public Shared Function IsShift(ByVal Key As Integer) As Boolean
		If Key = 1 Then
			If GetKeyState(VK_LSHIFT) < 0 Then Return True
		ElseIf Key = 2 Then
			If GetKeyState(VK_RSHIFT) < 0 Then Return True
		Else
			If GetKeyState(VK_SHIFT) < 0 Then Return True
		End If
		Return False
	End Function


	Public Shared Function IsShiftL() As Boolean
		If GetKeyState(VK_LSHIFT) < 0 Then Return True
		Return False
	End Function


	Public Shared Function IsShiftR() As Boolean
		If GetKeyState(VK_RSHIFT) < 0 Then Return True
		Return False
	End Function

#End Region


#Region "Ctrl Key"

	Public Shared Function IsCtrl() As Boolean
		If GetKeyState(VK_CONTROL) < 0 Then Return True
		Return False
	End Function


	Public Shared Function IsCtrl(ByVal Key As Integer) As Boolean
		If Key = 1 Then
			If GetKeyState(VK_LCONTROL) < 0 Then Return True
		ElseIf Key = 2 Then
			If GetKeyState(VK_RCONTROL) < 0 Then Return True
		Else
			If GetKeyState(VK_CONTROL) < 0 Then Return True
		End If
		Return False
	End Function


	Public Shared Function IsCtrlL() As Boolean
		If GetKeyState(VK_LCONTROL) < 0 Then Return True
		Return False
	End Function


	Public Shared Function IsCtrlR() As Boolean
		If GetKeyState(VK_RCONTROL) < 0 Then Return True
		Return False
	End Function

#End Region


#Region "Alt Key"

	''' <summary>
	''' Alt is the key named MENU in the Windows virtual-key codes.
	''' </summary>
	Public Shared Function IsAlt() As Boolean
		If GetKeyState(VK_MENU) < 0 Then Return True
		Return False
	End Function


	Public Shared Function IsAlt(ByVal Key As Integer) As Boolean
		If Key = 1 Then
			If GetKeyState(VK_LMENU) < 0 Then Return True
		ElseIf Key = 2 Then
			If GetKeyState(VK_RMENU) < 0 Then Return True
		Else
			If GetKeyState(VK_MENU) < 0 Then Return True
		End If
		Return False
	End Function


	Public Shared Function IsAltL() As Boolean
		If GetKeyState(VK_LMENU) < 0 Then Return True
		Return False
	End Function


	Public Shared Function IsAltR() As Boolean
		If GetKeyState(VK_RMENU) < 0 Then Return True
		Return False
	End Function

#End Region


#Region "Pause Key"

	''' <summary>
	''' A negative state means Pause is held; whether it is toggled is not reported.
	''' </summary>
	Public Shared Function IsPause() As Boolean
		If GetKeyState(VK_PAUSE) < 0 Then Return True
		Return False
	End Function

#End Region


End Class
