' A modal form holding one CommandControl, opened by CommandEditor to edit a Command. The caller
' reads the result from _Ctrl.AllData after the form closes.
Imports System.ComponentModel

''' <summary>
''' コマンドデータ設定フォームです。
''' </summary>
''' <remarks></remarks>
Public Class frmCommandDialog

    ''' <summary>
    ''' CommandControlクラス(ユーザーコントロール)のプロパティにアクセスします。
    ''' </summary>
    <Description("CommandControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As CommandControl
        Get
            Return Me.ucCmd
        End Get
    End Property
    ''' <summary>
    ''' Commandクラスを指定します。
    ''' </summary>
    ''' <param name="Data">Commandクラス</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Data As Command, Optional ByVal fFocus As Boolean = False)
        InitializeComponent()
        ' The data is loaded before SetInputStyle, because SetInputStyle reads the check box state
        ' to decide whether the message button is visible.
        Me.ucCmd.AllData = Data
        Me.ucCmd.SetInputStyle(fFocus)
        Me.btnOK._IsSelectable = fFocus
        Me.btnCancel._IsSelectable = fFocus
    End Sub

    ''' <summary>
    ''' The OK button and Enter from the control share this handler. A failed input check leaves
    ''' DialogResult unset, so the modal form stays open.
    ''' </summary>
    Private Sub DialogOK_KeyDownOK(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click, ucCmd.KeyDownOK
        '入力エラーチェック
        If Me.ucCmd.IsInputOK = False Then Return
        Me.DialogResult = DialogResult.OK
    End Sub
    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As EventArgs) Handles ucCmd.KeyDownCancel
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
