' Modal dialog that hosts a DrawTextDataControl loaded with the passed data; the caller reads the
' edited data back through _Ctrl after the dialog closes. It can be accepted by Enter on the form,
' the OK button or the control's KeyDownOK event, and each of these sets OK only when
' IsInputOK(False) passes. Escape and KeyDownCancel cancel without any check. Assigning
' DialogResult closes the modal form.
Option Strict On
Option Explicit On

Imports System
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class frmDrawTextDataDialog

#Region "＊ダイアログのインスタンスです。 |"

        '　描画処理時(ドキュメントを書く時)のカスタムコントロール
        Public Sub New(ByVal Data As DrawTextData, Optional ByVal fFocus As Boolean = False)
            Me.InitializeComponent()
            ' Must follow InitializeComponent, because that is where ucDraw is created.
            ucDraw.AllData() = Data
            ucDraw.SetInputStyle(fFocus)
            ' The same flag drives both the control's input style and both buttons, so they stay
            ' consistent.
            btnOK._IsSelectable = fFocus
            btnCancel._IsSelectable = fFocus
        End Sub

        '　コントロールのプロパティにアクセスする場合に使用
        <Description("DrawTextDataControlクラス(ユーザーコントロール)のプロパティにアクセスします。")>
        Public ReadOnly Property _Ctrl() As DrawTextDataControl
            Get
                Return ucDraw
            End Get
        End Property


#Region "【キーハンドリング】ダイアログ操作のキーハンドル。 |"

        '　押されたキーによって制御（CR = OK、Esc = キャンセル）
        Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, _
                         btnOK.KeyDown, btnCancel.KeyDown
            '　エンターの決定はここではスルーさせる。
            Select Case e.KeyCode

                Case Keys.Enter           'キー(Enter)の場合
                    ' Enter on a button is left to that button's Click handler; invalid input
                    ' keeps the dialog open and leaves the key unhandled.
                    If (TypeOf sender Is System.Windows.Forms.Button) OrElse (Not ucDraw.IsInputOK(False)) Then Return
                    DialogResult = System.Windows.Forms.DialogResult.OK
                    'エンターキーの処理を完了済みにする。
                    e.Handled = True

                Case Keys.Escape          'キー(Esc)の場合
                    ' Escape closes the dialog with no validation.
                    DialogResult = System.Windows.Forms.DialogResult.Cancel
                    'エスケープキーの処理を完了済みにする。
                    e.Handled = True

            End Select

        End Sub

        ''' <summary>
        ''' Button click and the control's event share one path, so validation applies to both.
        ''' </summary>
        Private Sub DialogOK_KeyDownOK(ByVal sender As Object, ByVal e As EventArgs) Handles ucDraw.KeyDownOK, btnOK.Click
            ' On failed validation DialogResult stays unchanged and the dialog stays open.
            If ucDraw.IsInputOK(False) Then DialogResult = System.Windows.Forms.DialogResult.OK
        End Sub

        Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As EventArgs) Handles ucDraw.KeyDownCancel
            DialogResult = System.Windows.Forms.DialogResult.Cancel
        End Sub

#End Region

#End Region

End Class
