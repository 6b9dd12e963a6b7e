' Provides a modal dialog that edits a PLC device string through a DeviceControl (ucDev). Its
' increment and decrement buttons step the device number through PLCDev.RebuildDevice. Holding the
' left button drives a timer state machine kept in _Info: a one-second wait, then ticks that speed
' up from 250 ms to 100 ms to 25 ms, and finally a doubling step size. Releasing before the first
' tick applies one single step. All stepping goes through DeviceOffset, and a failed step ends the
' repeat. Enter or OK closes with OK only when ucDev.IsInputOK is true, while Escape cancels only
' when no repeat is running.
Imports System.ComponentModel

Public Class frmDeviceDialog
#Region "インクリメント処理"
    ''' <summary>
    ''' Wait lasts until the first tick after one second. Repeat1 to Repeat3 each shorten the timer
    ''' interval, and Repeat4 keeps 25 ms and only enlarges the step.
    ''' </summary>
    Private Enum IncState As Integer
        Idle    '待機中
        Wait    '押していてまだリピートに入っていない状態
        Repeat1 'リピート1段階目
        Repeat2 'リピート2段階目
        Repeat3 'リピート3段階目
        Repeat4 'リピート4段階目
    End Enum
    Private Structure IncrementInformation
        ''' <summary>
        ''' Signed step, starting at +1 or -1 and doubled by a left shift, so -1 becomes -2, -4 and
        ''' so on.
        ''' </summary>
        Public Offset As Integer 'デバイス番号オフセット
        Public State As IncState 'ステート
        ''' <summary>
        ''' Ticks counted inside the current state, cleared on each state change.
        ''' </summary>
        Public Count As Integer 'カウント専用

        Public Sub Reset()
            Me.Offset = 0
            Me.State = IncState.Idle
            Me.Count = 0
        End Sub
    End Structure
    Private _Info As IncrementInformation

    ''' <summary>
    ''' fFocus goes to ucDev.SetInputStyle and to every button's _IsSelectable. Limit sets both
    ''' ucDev.Type and the title: bit device input, word device input, or generic device input.
    ''' </summary>
    Public Sub New(ByVal Device As String, ByVal fFocus As Boolean, _
                   Optional ByVal Limit As DeviceControl.LimitType = DeviceControl.LimitType.None)
        Me.InitializeComponent()

        Me.ucDev.Type = Limit
        Me.ucDev.Device = Device
        Me.ucDev.SetInputStyle(fFocus)

        Me.btnInc._IsSelectable = fFocus
        Me.btnDec._IsSelectable = fFocus
        Me.btnOK._IsSelectable = fFocus
        Me.btnCancel._IsSelectable = fFocus

        _Info = New IncrementInformation
        _Info.Reset()

        Select Case Limit
            Case DeviceControl.LimitType.OnlyBit : Me.Text = "ビットデバイス入力"
            Case DeviceControl.LimitType.OnlyWord : Me.Text = "ワードデバイス入力"
            Case Else : Me.Text = "デバイス入力"
        End Select
    End Sub

    <Description("DeviceControlクラス(ユーザーコントロール)のプロパティにアクセスします。")>
    Public ReadOnly Property _Ctrl() As DeviceControl
        Get
            Return Me.ucDev
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when the text is a device and RebuildDevice gives a non-empty string. An
    ''' empty result resets lblNum to its Minimum. A non-device falls off the end and returns the
    ''' Boolean default False.
    ''' </summary>
    Private Function DeviceOffset(ByVal Offset As Integer) As Boolean
        Dim D$ = Me.ucDev.Device
        If PLCDev.IsDevice(D) Then
            D = PLCDev.RebuildDevice(D, Offset)
            If D <> "" Then
                Me.ucDev.Device = D
                Return True
            Else
                Me.ucDev.lblNum._Data.Value = CInt(Me.ucDev.lblNum._Data.Minimum)
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Ignored while a repeat is already running or the current text is not a device, so a second
    ''' press cannot restart the sequence.
    ''' </summary>
    Private Sub StartIncrement(ByVal Offset As Integer)
        If (Me._Info.State = IncState.Idle) AndAlso _
            PLCDev.IsDevice(Me.ucDev.Device) Then

            Me._Info.Offset = Offset
            Me._Info.State = IncState.Wait
            Me._Info.Count = 0
            Me.tmrInc.Interval = 1000
            Me.tmrInc.Start()
        End If
    End Sub

    Private Sub RunIncrement()
        ' Defaults to the current state, so a tick below a threshold keeps the state unchanged.
        Dim NextState As IncState = Me._Info.State

        ' Each tick first applies the step. On failure, the state is set to Idle before
        ' StopIncrement so that it does not retry the Wait-state single step.
        If (Me._Info.State <> IncState.Idle) AndAlso _
            (Me.DeviceOffset(Me._Info.Offset) = False) Then

            '警告: ここは停止処理を行います
            Me._Info.State = IncState.Idle
            Me.StopIncrement()
            Exit Sub
        End If

        Select Case Me._Info.State
            Case IncState.Wait
                '1秒間ボタンを押していたらリピートに入りたい
                NextState = IncState.Repeat1
                Me._Info.Count = 0
                Me.tmrInc.Interval = 250
            Case IncState.Repeat1
                Me._Info.Count += 1

                ' 12 ticks at 250 ms is 3 seconds in Repeat1.
                If Me._Info.Count >= (3 * 4) Then
                    NextState = IncState.Repeat2
                    Me._Info.Count = 0
                    Me.tmrInc.Interval = 100
                End If
            Case IncState.Repeat2
                Me._Info.Count += 1

                ' 12 * 2.5 is 30, so 30 ticks at 100 ms is 3 seconds.
                If Me._Info.Count >= (12 * 2.5) Then
                    NextState = IncState.Repeat3
                    Me._Info.Count = 0
                    Me.tmrInc.Interval = 25
                End If
            ' 120 ticks at 25 ms is 3 seconds, after which the step doubles to ±2 and Repeat4
            ' begins.
            Case IncState.Repeat3
                Me._Info.Count += 1

                'カウント済 >= 40カウント/sec * 3sec
                If Me._Info.Count >= (40 * 3) Then
                    NextState = IncState.Repeat4
                    'インクリメントオフセット値を2進数的に増加
                    Me._Info.Offset <<= 1
                    Me._Info.Count = 0
                End If
            ' The step doubles at counts 120, 240 and 360, going 2 → 4 → 8 → 16. After that Count
            ' keeps rising but no longer matches, so the step stays at ±16 per 25 ms tick.
            Case IncState.Repeat4
                Me._Info.Count += 1

                'カウント済 = 40カウント/sec * 3sec * [1,2,3...]
                If (Me._Info.Count = (40 * 3 * 1)) OrElse _
                    (Me._Info.Count = (40 * 3 * 2)) OrElse _
                    (Me._Info.Count = (40 * 3 * 3)) Then

                    'インクリメントオフセット値を2進数的に増加
                    Me._Info.Offset <<= 1
                End If
        End Select

        ' The state is written only after the step, so a failed step leaves Idle in place.
        Me._Info.State = NextState
    End Sub

    ''' <summary>
    ''' The timer stops first, so no tick runs on reset data. A release while still in Wait (under
    ''' one second) applies exactly one step, which makes a short click act as a single step.
    ''' </summary>
    Private Sub StopIncrement()
        Me.tmrInc.Stop()

        If Me._Info.State = IncState.Wait Then
            Me.DeviceOffset(Me._Info.Offset)
        End If
        Me._Info.Reset()
    End Sub

    '増加要求
    Private Sub btnInc_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnInc.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.StartIncrement(1)
        End If
    End Sub

    '減少要求
    Private Sub btnDec_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnDec.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.StartIncrement(-1)
        End If
    End Sub
    '増加/減少中止
    Private Sub btnInc_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnInc.MouseUp, btnDec.MouseUp
        ' Handles both buttons, since releasing either one ends the repeat.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.StopIncrement()
        End If
    End Sub

    Private Sub tmrInc_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrInc.Tick
        ' Skips a tick that arrives before the previous RunIncrement call has returned.
        Static Busy As Boolean = False  '重複割り込み防止用

        If Not Busy Then
            Busy = True

            Me.RunIncrement()

            Busy = False
        End If
    End Sub

    Private Sub frmDeviceDialog_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ' Losing focus ends any running repeat, because the matching MouseUp may never reach the
        ' button.
        If Me._Info.State <> IncState.Idle Then
            Me.StopIncrement()
        End If
    End Sub

    Private Sub btnInc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                    Handles btnInc.KeyDown, btnDec.KeyDown
        ' Keyboard presses give single steps outside the repeat state machine, and only on buttons
        ' with _IsSelectable set. The direction comes from the button name: btnInc gives +1 and
        ' the other button -1.
        Dim ctlSender As UnselectButton = DirectCast(sender, UnselectButton)

        Select Case e.KeyCode
            Case Keys.Enter, Keys.Space
                If ctlSender._IsSelectable Then
                    If ctlSender.Name = "btnInc" Then
                        Me.DeviceOffset(1)
                    Else
                        Me.DeviceOffset(-1)
                    End If
                End If
            Case Keys.Escape
                If Me._Info.State = IncState.Idle Then
                    'ボタン上でESCが押されたのに停止中の場合はダイアログを閉じる
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Else
                    '増加/減少中はそれを停止してダイアログは閉じない
                    Me.StopIncrement()
                End If
                e.Handled = True
        End Select
    End Sub
#End Region

#Region "ダイアログ"
    Private Sub frmDeviceDialog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter is marked handled only when the input is valid, and otherwise passes on
                ' unhandled.
                If Me.ucDev.IsInputOK Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    e.Handled = True
                End If
            Case Keys.Escape
                If Me._Info.State = IncState.Idle Then
                    'ボタン上でESCが押されたのに停止中の場合はダイアログを閉じる
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Else
                    '増加/減少中はそれを停止してダイアログは閉じない
                    Me.StopIncrement()
                End If
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Shares the acceptance rule for the control's KeyDownOK and the OK button, so invalid input
    ''' never closes the dialog with OK.
    ''' </summary>
    Private Sub DialogOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucDev.KeyDownOK, btnOK.Click
        If Me.ucDev.IsInputOK Then Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Follows the same Escape rule as the buttons and the form: cancel when idle, otherwise only
    ''' stop the repeat.
    ''' </summary>
    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucDev.KeyDownCancel
        If Me._Info.State = IncState.Idle Then
            'ボタン上でESCが押されたのに停止中の場合はダイアログを閉じる
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            '増加/減少中はそれを停止してダイアログは閉じない
            Me.StopIncrement()
        End If
    End Sub
#End Region
End Class
