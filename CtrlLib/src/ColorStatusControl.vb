' A user control that edits a ColorStatus. The judge info lives in the nested
' CompareColorInfoControl ucInfo, and the normal back and fore colours live only on the preview
' label lblView. AllData builds a ColorStatus from these parts when read and spreads one over them
' when assigned. The colour buttons open either frmSelectColor or a ColorDialog, depending on
' EditStyle.ColorSelType and the Shift/Ctrl state. Enter and Escape from ucInfo, and Escape from
' the buttons, are raised again as KeyDownOK/KeyDownCancel for the host dialog.
' ShouldSerializeAllData and ResetAllData let the designer persist and reset AllData.
Imports System.ComponentModel

Public Class ColorStatusControl

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

#Region "イベント"
    'フォーカス有コントロールでKeyDown=Keys.Enter時
    <Description("フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。")> _
    Public Event KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs)
    'フォーカス有コントロールでKeyDown=Keys.Escape時
    <Description("フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。")> _
    Public Event KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region

#Region "publicプロパティ"
    <Description("CompareColorInfoControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As CompareColorInfoControl
        Get
            Return Me.ucInfo
        End Get
    End Property

    '入力データ
    <Category("ステータス判定"), _
    Description("ColorStatusクラスを指定します。"), _
    Browsable(False)> _
    Public Property AllData() As ColorStatus
        Get
            ' Each read builds a new ColorStatus, so changes to the returned object only take
            ' effect once it is assigned back through the setter.
            Dim sts As New ColorStatus
            With sts
                .JudgeInfo = Me.ucInfo.AllData
                .BackColor = Me.NormalBackColor
                .ForeColor = Me.NormalForeColor
            End With
            Return sts
        End Get
        Set(ByVal Value As ColorStatus)
            ' Value must not be Nothing, because its members are read directly.
            With Value
                Me.ucInfo.AllData = .JudgeInfo
                Me.NormalBackColor = .BackColor
                Me.NormalForeColor = .ForeColor
            End With
        End Set
    End Property
    <Description("通常時(一致判定なし)の背景色を示します。"), _
    Category("ステータス判定"), DefaultValue(GetType(System.Drawing.Color), "Control")> _
    Public Property NormalBackColor() As System.Drawing.Color
        Get
            ' The colour is kept only on the preview label, so what the label shows is exactly
            ' what AllData returns.
            Return Me.lblView.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me.lblView.BackColor = Value
        End Set
    End Property
    <Description("通常時(一致判定なし)の文字色を示します。"), _
    Category("ステータス判定"), DefaultValue(GetType(System.Drawing.Color), "ControlText")> _
    Public Property NormalForeColor() As System.Drawing.Color
        Get
            Return Me.lblView.ForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me.lblView.ForeColor = Value
        End Set
    End Property
#End Region

#Region "publicメソッド 入力チェックOK"
    'OKボタンが押された時の入力チェック
    Public Function IsInputOK(Optional ByVal fNoDeviceOK As Boolean = False) As Boolean
        ' Only the rules in ucInfo are checked, with fNoDeviceOK. Any colours pass.
        If Me.ucInfo.IsInputOK(fNoDeviceOK) = False Then Return False
        Return True
    End Function
    'フォーカス有かを切り替える
    Public Sub SetInputStyle(ByVal fFocus As Boolean)
        ' The same flag goes to both colour buttons and to ucInfo, so the whole control switches
        ' between focusable and non-focusable at once.
        Me.btnBack._IsSelectable = fFocus
        Me.btnFore._IsSelectable = fFocus
        Me.ucInfo.SetInputStyle(fFocus)
    End Sub
#End Region

#Region "色選択"
    Private Sub SelectColor(ByVal fback As Boolean)
        Dim fSimple As Boolean = False
        Dim fType As Boolean = False
        ' Worked example: in Normal mode with no modifier key, fSimple is True and fType is False,
        ' so the standard ColorDialog opens. Holding Shift or Ctrl makes both True, so
        ' frmSelectColor opens. Outside Normal mode the choice is reversed, so Shift/Ctrl always
        ' flips the default.
        If EditStyle.ColorSelType = EditStyle.ColorSelection.Normal Then
            fSimple = True
        End If
        If KeyState.IsShift() OrElse KeyState.IsCtrl() Then
            fType = True
        End If
        If fSimple = fType Then
            'フォーカス有りの汎用入力コントロールで実行
            Dim dlg As frmSelectColor
            If fback Then
                dlg = New frmSelectColor(Me.lblView.BackColor, Me.btnBack._IsSelectable) : dlg.Text = "背景色の選択"
                If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Me.lblView.BackColor = dlg.Color
            Else
                ' SetInputStyle sets both buttons alike, so btnBack's flag serves for the
                ' foreground picker too.
                dlg = New frmSelectColor(Me.lblView.ForeColor, Me.btnBack._IsSelectable) : dlg.Text = "文字色の選択"
                If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Me.lblView.ForeColor = dlg.Color
            End If
            dlg.Dispose() : dlg = Nothing
        Else
            ' This dialog comes from EditStyle.GetColorDialog and is only released here, not
            ' disposed.
            Dim dlg As ColorDialog = EditStyle.GetColorDialog
            If fback Then
                dlg.Color = Me.lblView.BackColor
                If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Me.lblView.BackColor = dlg.Color
            Else
                dlg.Color = Me.lblView.ForeColor
                If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Me.lblView.ForeColor = dlg.Color
            End If
            dlg = Nothing
        End If
    End Sub
#End Region

#Region "protectedイベントのevoke"
    Protected Overridable Sub OnKeyDownOK(ByVal e As System.EventArgs)
        RaiseEvent KeyDownOK(Me, e)
    End Sub
    Protected Overridable Sub OnKeyDownCancel(ByVal e As System.EventArgs)
        RaiseEvent KeyDownCancel(Me, e)
    End Sub
#End Region

#Region "KeyDowOK/Cancelイベントのハンドラ"
    '色選択ボタン
    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles btnBack.Click, btnFore.Click
        ' Back or fore is chosen by whether the clicked button's Name contains "Back". A button
        ' name without that text edits the foreground colour.
        Dim Name As String = CType(sender, Button).Name
        Me.SelectColor(Name.Contains("Back"))
    End Sub

    'Enter、Esc押下時のイベントを振り分け
    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnBack.KeyDown, btnFore.KeyDown
        Dim btn As Button = TryCast(sender, Button)
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter on a colour button is left to the button and does not raise KeyDownOK.
                If btn IsNot Nothing Then Exit Sub
                Me.OnKeyDownOK(New System.EventArgs)
                e.Handled = True
            Case Keys.Escape
                ' Escape on either button raises KeyDownCancel and is marked handled, so the key
                ' goes no further.
                Me.OnKeyDownCancel(New System.EventArgs)
                e.Handled = True
        End Select
    End Sub

    'Enterのボタン動作
    Private Sub UserControlOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucInfo.KeyDownOK
        ' Enter and Escape from ucInfo are forwarded, so a host only needs to subscribe to this
        ' control's events.
        Me.OnKeyDownOK(New System.EventArgs)
    End Sub
    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucInfo.KeyDownCancel
        Me.OnKeyDownCancel(New System.EventArgs)
    End Sub
#End Region

#Region "デザイン編集時の設定記録"
    ''' <summary>
    ''' The designer writes AllData only when it differs from the default: no judge entries, Control
    ''' background and ControlText foreground. For example, an empty judge list with a Red
    ''' foreground returns True and is saved.
    ''' </summary>
    Private Function ShouldSerializeAllData() As Boolean
        Dim sts As ColorStatus = Me.AllData()
        If sts.JudgeInfo.Count = 0 Then
            ' Color.Equals also compares whether a colour is named, so an ARGB value that looks
            ' identical to SystemColors.Control still counts as changed.
            If sts.BackColor.Equals(SystemColors.Control) Then
                If sts.ForeColor.Equals(SystemColors.ControlText) Then
                    Return False
                End If
            End If
        End If
        sts = Nothing
        Return True
    End Function
    Private Sub ResetAllData()
        ' Resetting pushes a fresh ColorStatus through the setter, so the judge info and both
        ' colours take that object's initial values.
        Me.AllData = New ColorStatus
    End Sub
#End Region

End Class
