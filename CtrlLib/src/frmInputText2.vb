' An on-screen keyboard dialog that edits one line of text by injecting synthetic keystrokes
' through SendInput, not by writing to the text box directly. The constructor wires the designer
' buttons into arrays, fills the parallel key-code tables and preloads the current value. A
' character button looks up its key code from the number in its control name and sends it, wrapped
' in the toggled Shift and Ctrl states; the keystrokes go wherever keyboard focus is. Shift and
' Caps Lock changes relabel the buttons, and a timer polls the real Caps Lock state. Enter in
' txtNewData commits ResultText with OK, and Escape closes with Cancel.
Imports System.Runtime.InteropServices

Public Class frmInputText2

#Region "定数・構造体宣言"
    '##### キー送信用構造体 #############################################################
    Const KEYEVENTF_EXTENDEDKEY As Integer = &H1
    Const KEYEVENTF_KEYUP As Integer = &H2
    Const KEYEVENTF_UNICODE As Integer = &H4
    Const KEYEVENTF_SCANCODE As Integer = &H8
    Const dwFLAG_KEYDN As Integer = (KEYEVENTF_EXTENDEDKEY Or 0)
    Const dwFLAG_KEYUP As Integer = (KEYEVENTF_EXTENDEDKEY Or KEYEVENTF_KEYUP)

    Const INPUT_MOUSE = 0
    Const INPUT_KEYBOARD = 1
    Const INPUT_HARDWARE = 2

    Const MAPVK_VK_TO_VSC = 0
    Const MAPVK_VSC_TO_VK = 1
    Const MAPVK_VK_TO_CHAR = 2
    Const MAPVK_VSC_TO_VK_EX = 3 '/* ;win98 or higher

    Const vbKeyA As Integer = Keys.A
    Const vbKey0 As Integer = Keys.D0
    Const vbKeySpace As Integer = Keys.Space
    Const vbKeyCapital As Integer = Keys.Capital
    Const vbKeyEscape As Integer = Keys.Escape

    ''' <summary>
    ''' Takes the array of INPUT records, their count and the byte size of one record; the size
    ''' passed comes from Marshal.SizeOf of the padded INPUT structure.
    ''' </summary>
    Private Declare Auto Function SendInput Lib "user32.dll" ( _
        ByVal nInputs As Integer, _
        ByVal pInputs() As INPUT, _
        ByVal cbsize As Integer) As Integer

    Private Declare Function MapVirtualKey Lib "user32.dll" Alias "MapVirtualKeyA" ( _
        ByVal uCode As Integer, _
        ByVal uMapType As Integer) As Integer

    ''' <summary>
    ''' The two padding fields extend the structure past KEYBDINPUT to the full INPUT size
    ''' (28 bytes in a 32-bit process, 40 in a 64-bit one). Marshal.SizeOf passes this as
    ''' cbsize, and SendInput rejects a size it does not expect.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure INPUT
        Dim type As Integer
        Dim ki As KEYBDINPUT
        Dim padding1 As Integer
        Dim padding2 As Integer
    End Structure

    ''' <summary>
    ''' dwExtraInfo is IntPtr, so its width follows the process bitness and the structure size
    ''' changes with it.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Private Structure KEYBDINPUT
        Dim wVk As Short
        Dim wScan As Short
        Dim dwFlags As Integer
        Dim time As Integer
        Dim dwExtraInfo As IntPtr
    End Structure
#End Region

#Region "属性・変数"
    ''' <summary>
    ''' Character buttons in display order (letters, digits, symbols, space) and the extra-key
    ''' buttons, all filled by InitializeControlsArray; ChangeCharacter relabels through _btnChar.
    ''' </summary>
    Private _btnChar(48) As UnselectButton
    Private _btnExChar(7) As UnselectButton
    ''' <summary>
    ''' Key codes indexed by the number in a button's name, not by its position in _btnChar; _ExCode
    ''' does the same for the btnEx buttons.
    ''' </summary>
    Private _CharCode(48) As Integer
    Private _ExCode(7) As Integer

    ''' <summary>
    ''' Result stays Nothing until Enter is pressed in txtNewData, so a cancelled dialog reports
    ''' Nothing through ResultText.
    ''' </summary>
    Private _DlgData As DialogData
    Private Structure DialogData
        Dim Current As String
        Dim MaxLen As Integer
        Dim Result As String
    End Structure
#End Region

#Region "結果取得用プロパティ"
    Public ReadOnly Property ResultText() As String
        Get
            Return _DlgData.Result
        End Get
    End Property
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' InitializeControlsArray must run before CheckCapsStatus, because ChangeCharacter writes
    ''' labels through _btnChar.
    ''' </summary>
    Public Sub New(ByVal sTitle As String, ByVal sCurrent As String, ByVal lMaxLen As Integer)
        '呼び出しは１回のみ

        Call InitializeComponent()

        Call InitializeControlsArray()

        Call InitializeKeyCode()

        _DlgData.Current = sCurrent
        ' A zero or negative limit falls back to 32 characters.
        If lMaxLen < 1 Then
            _DlgData.MaxLen = 32
        Else
            _DlgData.MaxLen = lMaxLen
        End If

        txtNewData.MaxLength = _DlgData.MaxLen
        lblCurrentData.Text = _DlgData.Current
        txtNewData.Text = _DlgData.Current
        ' Selecting the whole preloaded value lets the first injected keystroke replace it instead
        ' of appending to it.
        If _DlgData.Current <> "" Then
            txtNewData.SelectionStart = 0
            txtNewData.SelectionLength = _DlgData.Current.Length
        End If
        txtNewData.ImeMode = Windows.Forms.ImeMode.Off
        ' An empty title keeps the caption set in the designer.
        If sTitle <> "" Then Me.Text = sTitle

        ' Brings the Caps Lock button and labels in line with the real keyboard state before the
        ' timer starts polling.
        Call CheckCapsStatus()

        tmrCaps.Start()
    End Sub
#End Region

#Region "初期化コード"
    Private Sub InitializeControlsArray()

        _btnChar(0) = btnChar0
        _btnChar(1) = btnChar1
        _btnChar(2) = btnChar2
        _btnChar(3) = btnChar3
        _btnChar(4) = btnChar4
        _btnChar(5) = btnChar5
        _btnChar(6) = btnChar6
        _btnChar(7) = btnChar7
        _btnChar(8) = btnChar8
        _btnChar(9) = btnChar9
        _btnChar(10) = btnChar10
        _btnChar(11) = btnChar11
        _btnChar(12) = btnChar12
        _btnChar(13) = btnChar13
        _btnChar(14) = btnChar14
        _btnChar(15) = btnChar15
        _btnChar(16) = btnChar16
        _btnChar(17) = btnChar17
        _btnChar(18) = btnChar18
        _btnChar(19) = btnChar19
        _btnChar(20) = btnChar20
        _btnChar(21) = btnChar21
        _btnChar(22) = btnChar22
        _btnChar(23) = btnChar23
        _btnChar(24) = btnChar24
        _btnChar(25) = btnChar25
        ' Positions 26-34 take btnChar27-btnChar35 and position 35 takes btnChar26, so the labels
        ' run 1..9 then 0 while each name still points at its own _CharCode entry: btnChar27 is
        ' labelled 1 and sends _CharCode(27) = D1, and btnChar26 is labelled 0 and sends
        ' _CharCode(26) = D0.
        _btnChar(26) = btnChar27
        _btnChar(27) = btnChar28
        _btnChar(28) = btnChar29
        _btnChar(29) = btnChar30
        _btnChar(30) = btnChar31
        _btnChar(31) = btnChar32
        _btnChar(32) = btnChar33
        _btnChar(33) = btnChar34
        _btnChar(34) = btnChar35
        _btnChar(35) = btnChar26
        _btnChar(36) = btnChar36
        _btnChar(37) = btnChar37
        _btnChar(38) = btnChar38
        _btnChar(39) = btnChar39
        _btnChar(40) = btnChar40
        _btnChar(41) = btnChar41
        _btnChar(42) = btnChar42
        _btnChar(43) = btnChar43
        _btnChar(44) = btnChar44
        _btnChar(45) = btnChar45
        _btnChar(46) = btnChar46
        _btnChar(47) = btnChar47
        _btnChar(48) = btnChar48

        _btnExChar(0) = btnEx0
        _btnExChar(1) = btnEx1
        _btnExChar(2) = btnEx2
        _btnExChar(3) = btnEx3
        _btnExChar(4) = btnEx4
        _btnExChar(5) = btnEx5
        _btnExChar(6) = btnEx6
        _btnExChar(7) = btnEx7
    End Sub

    Private Sub InitializeKeyCode()
        Dim i As Integer

        ' Indices 0-25 are the letter keys, e.g. index 2 = Keys.A + 2 = Keys.C; indices 26-35 are
        ' the digit keys D0-D9.
        For i = 0 To 25
            _CharCode(i) = vbKeyA + i
        Next

        For i = 0 To 9
            _CharCode(i + 26) = vbKey0 + i
        Next

        ' Each code is the key whose unshifted character is in the trailing comment; the shifted
        ' character comes from sending Shift with the same code.
        _CharCode(36) = 189 ' -
        _CharCode(37) = 222 ' ^
        _CharCode(38) = 220 ' \
        _CharCode(39) = 192 ' @
        _CharCode(40) = 219 ' [
        _CharCode(41) = 187 ' ;
        _CharCode(42) = 186 ' :
        _CharCode(43) = 221 ' ]
        _CharCode(44) = 188 ' ,
        _CharCode(45) = 190 ' .
        _CharCode(46) = 191 ' /
        _CharCode(47) = 226 ' /+\

        _CharCode(48) = vbKeySpace

        '----------------------

        _ExCode(0) = 25
        ' Together with entry 0, these are the codes the btnEx buttons send without modifiers,
        ' indexed by the digit after "btnEx".
        _ExCode(1) = 8
        _ExCode(2) = 13
        _ExCode(3) = 29
        _ExCode(4) = 28
        _ExCode(5) = 21
        _ExCode(6) = 37
        _ExCode(7) = 39
    End Sub
#End Region

#Region "キー送信Function"
    ''' <summary>
    ''' Builds one batch in the order Shift down, Ctrl down, key down, key up, Shift up, Ctrl up,
    ''' and sends it in a single SendInput call, so other input is not interleaved between the
    ''' records.
    ''' </summary>
    Private Sub SendKeyCode(ByVal vk As Integer, ByVal fshift As Boolean, ByVal fctrl As Boolean, ByVal fcaps As Boolean)
        Dim num As Integer
        Dim lngLen As Integer
        Dim i As Integer
        Dim ir() As INPUT

        ' Two records for the key itself, plus a press and a release for each modifier: Shift
        ' alone gives 4, and Shift with Ctrl gives 6.
        lngLen = 2 'KeyDownとKeyUp

        If fshift = True Then
            lngLen += 2
        End If

        If fctrl = True Then
            lngLen += 2
        End If

        ' An upper bound of lngLen - 1 gives exactly lngLen slots, and num walks through them so
        ' each slot is filled by the end.
        ReDim ir(lngLen - 1)

        'はじめにmodifier key
        num = 0
        If fshift = True Then
            ir(num).type = INPUT_KEYBOARD
            ir(num).ki.wVk = Keys.ShiftKey
            ir(num).ki.wScan = 0
            ir(num).ki.dwFlags = KEYEVENTF_EXTENDEDKEY
            ir(num).ki.time = 0
            ir(num).ki.dwExtraInfo = IntPtr.Zero

            num += 1
        End If

        If fctrl = True Then
            ir(num).type = INPUT_KEYBOARD
            ir(num).ki.wVk = Keys.ControlKey
            ir(num).ki.wScan = 0
            ir(num).ki.dwFlags = KEYEVENTF_EXTENDEDKEY
            ir(num).ki.time = 0
            ir(num).ki.dwExtraInfo = IntPtr.Zero

            num += 1
        End If

        'KeyDownとKeyUp
        For i = 0 To 1
            ir(num + i).type = INPUT_KEYBOARD

            ' Key codes used here are at most 226, so the Short conversion cannot overflow.
            ir(num + i).ki.wVk = CType(vk, Short)
            ir(num + i).ki.wScan = 0

            If i = 0 Then
                ir(num + i).ki.dwFlags = KEYEVENTF_EXTENDEDKEY
            Else
                ir(num + i).ki.dwFlags = KEYEVENTF_KEYUP Or KEYEVENTF_EXTENDEDKEY
            End If
            ir(num + i).ki.time = 0
            ir(num + i).ki.dwExtraInfo = IntPtr.Zero
        Next

        ' num now points past the key pair, where the modifier releases go.
        num += 2

        'おしまいにShift
        If fshift = True Then
            ir(num).type = INPUT_KEYBOARD
            ir(num).ki.wVk = Keys.ShiftKey
            ir(num).ki.wScan = 0
            ir(num).ki.dwFlags = KEYEVENTF_EXTENDEDKEY Or KEYEVENTF_KEYUP
            ir(num).ki.time = 0
            ir(num).ki.dwExtraInfo = IntPtr.Zero

            num += 1
        End If

        If fctrl = True Then
            ir(num).type = INPUT_KEYBOARD
            ir(num).ki.wVk = Keys.ControlKey
            ir(num).ki.wScan = 0
            ir(num).ki.dwFlags = KEYEVENTF_EXTENDEDKEY Or KEYEVENTF_KEYUP
            ir(num).ki.time = 0
            ir(num).ki.dwExtraInfo = IntPtr.Zero

            num += 1
        End If

        SendInput(ir.Length, ir, Marshal.SizeOf(GetType(INPUT)))

        Exit Sub
    End Sub
#End Region

    ''' <summary>
    ''' Changes only the captions from the Caps Lock and left Shift states; the key codes sent are
    ''' unaffected.
    ''' </summary>
    Private Sub ChangeCharacter()
        Dim i As Integer, num As Integer

        ' Letters are uppercase when exactly one of Caps Lock and Shift is on. Caps 1 with Shift 0
        ' gives num = 65 and labels A..Z; both on gives 65 + 32 = 97 and labels a..z.
        If btnCapsLock._StateCondition.Value <> btnShiftL._StateCondition.Value Then
            num = vbKeyA
        Else
            num = vbKeyA + vbKeySpace
        End If

        For i = 0 To 25
            _btnChar(i).Text = Chr(i + num)
        Next

        ' Only left Shift is read; btnShift_Click keeps the right button mirrored to it.
        If btnShiftL._StateCondition.Value = 1 Then
            _btnChar(26).Text = "!"
            _btnChar(27).Text = """"
            _btnChar(28).Text = "#"
            _btnChar(29).Text = "$"
            _btnChar(30).Text = "%"
            _btnChar(31).Text = "&&"
            _btnChar(32).Text = "'"
            _btnChar(33).Text = "("
            _btnChar(34).Text = ")"
            ' Position 35 holds the 0 key, so it keeps its 0 label under Shift.
            _btnChar(35).Text = "0"
            _btnChar(36).Text = "="
            _btnChar(37).Text = "~"
            _btnChar(38).Text = "|"
            _btnChar(39).Text = "`" 'シャープアセント
            _btnChar(40).Text = "{"
            _btnChar(41).Text = "+"
            _btnChar(42).Text = "*"
            _btnChar(43).Text = "}"
            _btnChar(44).Text = "<"
            _btnChar(45).Text = ">"
            _btnChar(46).Text = "?"
            _btnChar(47).Text = "_" '/+\
        Else
            _btnChar(26).Text = "1"
            _btnChar(27).Text = "2"
            _btnChar(28).Text = "3"
            _btnChar(29).Text = "4"
            _btnChar(30).Text = "5"
            _btnChar(31).Text = "6"
            _btnChar(32).Text = "7"
            _btnChar(33).Text = "8"
            _btnChar(34).Text = "9"
            _btnChar(35).Text = "0"
            _btnChar(36).Text = "-"
            _btnChar(37).Text = "^"
            _btnChar(38).Text = "\"
            _btnChar(39).Text = "@"
            _btnChar(40).Text = "["
            _btnChar(41).Text = ";"
            _btnChar(42).Text = ":"
            _btnChar(43).Text = "]"
            _btnChar(44).Text = ","
            _btnChar(45).Text = "."
            _btnChar(46).Text = "/"
            _btnChar(47).Text = "\"
        End If
    End Sub

#Region "ボタンクリックEvent"
    ''' <summary>
    ''' "btnChar" is 7 characters, so the rest of the name selects the _CharCode entry; a name
    ''' outside that pattern makes the integer conversion throw. The Shift and Ctrl toggles stay set
    ''' after the key is sent, and only their own buttons clear them.
    ''' </summary>
    Private Sub btnChar0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChar1.Click, btnChar9.Click, btnChar8.Click, btnChar7.Click, btnChar6.Click, btnChar5.Click, btnChar48.Click, btnChar47.Click, btnChar46.Click, btnChar45.Click, btnChar44.Click, btnChar43.Click, btnChar42.Click, btnChar41.Click, btnChar40.Click, btnChar4.Click, btnChar39.Click, btnChar38.Click, btnChar37.Click, btnChar36.Click, btnChar35.Click, btnChar34.Click, btnChar33.Click, btnChar32.Click, btnChar31.Click, btnChar30.Click, btnChar3.Click, btnChar29.Click, btnChar28.Click, btnChar27.Click, btnChar26.Click, btnChar25.Click, btnChar24.Click, btnChar23.Click, btnChar22.Click, btnChar21.Click, btnChar20.Click, btnChar2.Click, btnChar19.Click, btnChar18.Click, btnChar17.Click, btnChar16.Click, btnChar15.Click, btnChar14.Click, btnChar13.Click, btnChar12.Click, btnChar11.Click, btnChar10.Click, btnChar0.Click
        Dim num As Integer
        Dim fshift As Boolean
        Dim fctrl As Boolean

        num = CType(CType(sender, UnselectButton).Name.Substring(7), Integer)

        If btnShiftL._StateCondition.Value = 0 Then
            fshift = False
        Else
            fshift = True
        End If

        If btnCtrl._StateCondition.Value = 0 Then
            fctrl = False
        Else
            fctrl = True
        End If

        Call SendKeyCode(_CharCode(num), fshift, fctrl, False)
    End Sub

    Private Sub btnEx0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEx0.Click, btnEx7.Click, btnEx6.Click, btnEx5.Click, btnEx4.Click, btnEx3.Click, btnEx2.Click, btnEx1.Click
        Dim num As Integer

        ' "btnEx" is 5 characters, so btnEx3 maps to _ExCode(3); extra keys never carry Shift or
        ' Ctrl.
        num = CType(CType(sender, UnselectButton).Name.Substring(5), Integer)

        Call SendKeyCode(_ExCode(num), False, False, False)
    End Sub

    ''' <summary>
    ''' Sends Caps Lock with Shift held. The button's pressed state is not set here; CheckCapsStatus
    ''' reads it from the real lock state on the next tick.
    ''' </summary>
    Private Sub btnCapsLock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCapsLock.Click
        Call SendKeyCode(vbKeyCapital, True, False, False)
    End Sub

    Private Sub tmrCaps_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCaps.Tick
        '大文字入力が出来ている状態でCapsを解除されると表示が戻らないバグを修正するために
        '　タイマーを使ってCapsが解除されたままになっていないか確認する。

        Call CheckCapsStatus()

        Exit Sub
    End Sub

    ''' <summary>
    ''' Copies the real Caps Lock state into btnCapsLock and calls ChangeCharacter only when the two
    ''' differed, so ticks with no change do nothing.
    ''' </summary>
    Private Sub CheckCapsStatus()
        Dim fcapect As Boolean

        If Control.IsKeyLocked(Keys.CapsLock) = True Then
            fcapect = True
        Else
            fcapect = False
        End If

        If fcapect = True Then
            If btnCapsLock._StateCondition.Value = 0 Then
                btnCapsLock._StateCondition.Value = 1

                Call ChangeCharacter()
            End If
        Else
            If btnCapsLock._StateCondition.Value = 0 Then
                Exit Sub
            Else
                btnCapsLock._StateCondition.Value = 0

                Call ChangeCharacter()
            End If
        End If

        Exit Sub
    End Sub

    ''' <summary>
    ''' Either Shift button flips the state held on btnShiftL and copies it to btnShiftR, so both
    ''' show the same state and ChangeCharacter needs to read only one.
    ''' </summary>
    Private Sub btnShift_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShiftL.Click, btnShiftR.Click
        With btnShiftL._StateCondition
            If .Value = 0 Then
                .Value = 1
            Else
                .Value = 0
            End If
            btnShiftR._StateCondition.Value = .Value
        End With

        Call ChangeCharacter()

        Exit Sub
    End Sub


    ''' <summary>
    ''' Only flips the flag; it takes effect when the next character button reads it.
    ''' </summary>
    Private Sub btnCtrl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCtrl.Click
        With btnCtrl._StateCondition
            If .Value = 0 Then
                .Value = 1
            Else
                .Value = 0
            End If
        End With

        Exit Sub
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' Empties the box directly, without sending keystrokes.
        txtNewData.Clear()

        Exit Sub
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel follows the same path as a typed Escape: when txtNewData has focus, the injected
        ' key reaches txtNewData_KeyDown, which sets DialogResult to Cancel.
        Call SendKeyCode(vbKeyEscape, False, False, False)
    End Sub
#End Region

    ''' <summary>
    ''' Setting DialogResult on a modal form closes it. Enter copies the text into Result first, so
    ''' ResultText holds the committed text; Escape leaves Result as Nothing.
    ''' </summary>
    Private Sub txtNewData_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNewData.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                _DlgData.Result = txtNewData.Text

                Me.DialogResult = Windows.Forms.DialogResult.OK

            Case Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Select

        Exit Sub
    End Sub
End Class
