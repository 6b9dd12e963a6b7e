' Edits one MultiStatus value: a judgement list held by the child ucInfo, plus a normal-state
' background colour, text colour and text. The colours are stored directly in lblView and the text
' in txtText. AllData builds a new MultiStatus from these controls on every get and spreads one
' over them on set. ShouldSerializeAllData and ResetAllData let the designer skip or restore the
' value when it matches the defaults. Enter and Escape from the text box, the buttons and ucInfo
' are re-raised as KeyDownOK and KeyDownCancel, so a hosting form can react. SetInputStyle
' switches between the focusable and mouse-only layouts and passes the mode down to ucInfo.
Imports System.ComponentModel

''' <summary>
''' 複数ステータス設定用コントロール
''' </summary>
Public Class MultiStatusControl

#Region "コンポーネント初期化"

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'この呼び出しはユーザー コントロール デザイナで必要です。
        InitializeComponent()

    End Sub

#End Region

#Region "イベント定義"

    ''' <summary>
    ''' Raised for Enter in txtText or from ucInfo. Enter on one of this control's buttons does not
    ''' raise it.
    ''' </summary>
    <Description("フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。")> _
    Public Event KeyDownOK As KeyDownOKEventHandler
    Public Delegate Sub KeyDownOKEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Raised for Escape on any of the four handled controls or from ucInfo.
    ''' </summary>
    <Description("フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。")> _
    Public Event KeyDownCancel As KeyDownCancelEventHandler
    Public Delegate Sub KeyDownCancelEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region "プロパティ定義"

    <Description("CompareInformationControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As CompareInformationControl
        Get
            Return ucInfo
        End Get
    End Property

    <Category("ステータス判定")> _
    <Description("MultiStatusクラスを指定します。")> _
    <Browsable(False)> _
    Public Property AllData() As MultiStatus
        Get
            ' Each get returns a fresh object, so changes to it reach the control only when it is
            ' assigned back through Set.
            Dim info As New MultiStatus()
            With info
                .JudgeInfo = Me.ucInfo.AllData
                .BackColor = Me.NormalBackColor
                .ForeColor = Me.NormalForeColor
                .Text = Me.NormalText
            End With
            Return info
        End Get
        Set(ByVal value As MultiStatus)
            ' value must not be Nothing, since every member access inside the With block
            ' dereferences it.
            With value
                Me.ucInfo.AllData = .JudgeInfo
                Me.NormalBackColor = .BackColor
                Me.NormalForeColor = .ForeColor
                Me.NormalText = .Text
            End With
        End Set
    End Property

    <DefaultValue(GetType(Color), "Control")> _
    <Description("通常時(一致判定なし)の背景色を示します。")> _
    <Category("ステータス判定")> _
    Public Property NormalBackColor() As Color
        Get
            ' The colour lives only in the preview label, which is also where SelectColor writes
            ' the chosen colour, so the property and the preview always agree.
            Return Me.lblView.BackColor
        End Get
        Set(ByVal value As Color)
            Me.lblView.BackColor = value
        End Set
    End Property

    <Description("通常時(一致判定なし)の文字色を示します。")> _
    <Category("ステータス判定")> _
    <DefaultValue(GetType(Color), "ControlText")> _
    Public Property NormalForeColor() As Color
        Get
            Return Me.lblView.ForeColor
        End Get
        Set(ByVal value As Color)
            Me.lblView.ForeColor = value
        End Set
    End Property

    <Description("通常時(一致判定なし)の表示文字列を示します。")> _
    <Category("ステータス判定")> _
    <DefaultValue("")> _
    Public Property NormalText() As String
        Get
            ' The text is kept in txtText itself; btnText edits it through a separate input
            ' dialog.
            Return Me.txtText.Text
        End Get
        Set(ByVal value As String)
            Me.txtText.Text = value
        End Set
    End Property

#End Region

#Region "パブリックメソッド定義"

    ''' <summary>
    ''' The result is True only when ucInfo reports valid input; fNoDeviceOK is passed through
    ''' unchanged.
    ''' </summary>
    Public Function IsInputOK(Optional ByVal fNoDeviceOK As Boolean = False) As Boolean
        If Me.ucInfo.IsInputOK(fNoDeviceOK) = False Then
            Return False
        End If

        Return True
    End Function

    Public Sub SetInputStyle(ByVal fFocus As Boolean)
        '各キーボタンの設定
        If fFocus Then
            ' In focus mode btnText is hidden and the box is 20 pixels wider (140 instead of 120).
            Me.txtText.Width = 140
        Else
            Me.txtText.Width = 120
        End If

        ' The buttons' _IsSelectable follows the mode, so in focus mode they can be reached from
        ' the keyboard.
        Me.btnText._IsSelectable = fFocus
        Me.btnText.Visible = Not fFocus

        Me.btnBack._IsSelectable = fFocus
        Me.btnFore._IsSelectable = fFocus

        '判定項目部分は子コンポーネントにメソッドで指定
        Me.ucInfo.SetInputStyle(fFocus)
    End Sub

#End Region

#Region "プライベートメソッド定義"

    Private Sub SelectColor(ByVal fback As Boolean)
        '色選択ダイアログをシステム/自前で切り替えて呼び出す
        Dim fsys As Boolean = False
        Dim fshift As Boolean = False

        If EditStyle.ColorSelType = EditStyle.ColorSelection.Normal Then
            fsys = True
        End If

        If KeyState.IsShift OrElse KeyState.IsCtrl Then
            fshift = True
        End If
        ' fsys is True when ColorSelType is Normal, and fshift is True when Shift or Ctrl is held.
        ' Equal values pick frmSelectColor; unequal values pick the common ColorDialog. For
        ' example, Normal with no key held gives (True, False) and the ColorDialog, while Normal
        ' with Shift held gives (True, True) and frmSelectColor.
        If fsys = fshift Then
            '自前色選択用ダイアログ初期化
            Dim newc As frmSelectColor
            If fback Then
                newc = New frmSelectColor(Me.lblView.BackColor, Me.btnBack._IsSelectable)
                newc.Text = "背景色の選択"
                ' The colour is written to lblView only on OK, so Cancel keeps the previous
                ' colour.
                If newc.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    lblView.BackColor = newc.Color
                End If

            Else
                newc = New frmSelectColor(Me.lblView.ForeColor, Me.btnBack._IsSelectable)
                newc.Text = "文字色の選択"
                If newc.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    lblView.ForeColor = newc.Color
                End If
            End If

            'ダイアログ解放
            newc.Dispose()
            newc = Nothing
        Else
            'カスタム色選択用ダイアログの初期化
            Dim sel As ColorDialog = EditStyle.GetColorDialog()
            If fback Then
                sel.Color = Me.lblView.BackColor
                If sel.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    lblView.BackColor = sel.Color
                End If
            Else
                sel.Color = Me.lblView.ForeColor
                If sel.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    lblView.ForeColor = sel.Color
                End If
            End If

            sel = Nothing
        End If
    End Sub

#End Region

#Region "イベントメソッド定義"

    Protected Overridable Sub OnKeyDownOK(ByVal e As System.EventArgs)
        RaiseEvent KeyDownOK(Me, e)
    End Sub

    Protected Overridable Sub OnKeyDownCancel(ByVal e As System.EventArgs)
        RaiseEvent KeyDownCancel(Me, e)
    End Sub

    Private Sub btnText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnText.Click
        ' The current text and txtText.MaxLength are passed in, so the dialog works with the same
        ' length limit. The text is replaced only on OK.
        Dim InputText As New frmInputText2("通常時表示文字列入力", txtText.Text, txtText.MaxLength)
        If InputText.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            txtText.Text = InputText.ResultText
        End If
        InputText.Close()
        InputText.Dispose()
        InputText = Nothing
    End Sub

    ''' <summary>
    ''' One handler serves both colour buttons: a Name containing "Back" selects the background
    ''' colour, and any other name selects the text colour.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click, btnFore.Click
        Dim btn As Button = CType(sender, Button)
        SelectColor(btn.Name.Contains("Back"))
    End Sub

    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) _
    Handles btnBack.KeyDown, btnFore.KeyDown, btnText.KeyDown, txtText.KeyDown
        ' bButton is Nothing when the sender is txtText. Enter on a button returns without raising
        ' KeyDownOK and without marking the key handled.
        Dim bButton As Button = TryCast(sender, Button)

        Select Case e.KeyCode
            Case Keys.Enter
                If Not bButton Is Nothing Then
                    Return
                Else
                    OnKeyDownOK(New EventArgs)
                    ' Marking the key handled stops the text box from processing Enter further.
                    e.Handled = True
                End If
            Case Keys.Escape
                OnKeyDownCancel(New EventArgs)
                e.Handled = True
        End Select
    End Sub

    Private Sub UserControlOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles ucInfo.KeyDownOK
        ' Events from ucInfo are re-raised with this control as the sender.
        OnKeyDownOK(New EventArgs)
    End Sub

    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles ucInfo.KeyDownCancel
        OnKeyDownCancel(New EventArgs)
    End Sub

    ''' <summary>
    ''' The designer finds this method by name. It returns False only when the judgement list is
    ''' empty, the colours are Control and ControlText, and the text is empty, which match the
    ''' DefaultValue attributes above; any other combination is serialized.
    ''' </summary>
    Private Function ShouldSerializeAllData() As Boolean
        Dim data As MultiStatus = AllData()
        If data.JudgeInfo.Count = 0 Then
            If data.BackColor.Equals(System.Drawing.SystemColors.Control) Then
                If data.ForeColor.Equals(System.Drawing.SystemColors.ControlText) Then
                    If data.Text = "" Then
                        Return False
                    End If
                End If
            End If
        End If
        Return True
    End Function

    Private Sub ResetAllData()
        ' The designer's reset assigns a new MultiStatus through the AllData setter, which
        ' rewrites the list, both colours and the text.
        AllData = New MultiStatus()
    End Sub
#End Region

End Class
