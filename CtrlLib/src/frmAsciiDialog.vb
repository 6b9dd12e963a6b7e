' Hosts an AsciiControl in a dialog; the constructor passes it the data and input style, and the
' OK button or the control's KeyDownOK event closes with OK only when the control's input check
' passes, while KeyDownCancel closes with Cancel.
Imports System.ComponentModel

Public Class frmAsciiDialog


    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New(ByVal Data As AscData, Optional ByVal fFocus As Boolean = False)

        InitializeComponent()

        ucAsc.AllData = Data
        ucAsc.SetInputStyle(fFocus)

        ' The buttons can take focus only when fFocus is True, the same flag given to the
        ' control's input style.
        btnOK._IsSelectable = fFocus
        btnCancel._IsSelectable = fFocus

    End Sub

    <Description("AsciiControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
Public ReadOnly Property _Ctrl() As AsciiControl
        Get
            Return ucAsc
        End Get
    End Property

    '+++++++++++++++++++++
    '（内部処理）

    ''' <summary>
    ''' OKボタンクリック時の処理
    ''' </summary>
    Private Sub DialogOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnOK.Click, ucAsc.KeyDownOK

        ' When the check fails, DialogResult is left unset, so the dialog stays open.
        If ucAsc.IsInputOK(False) = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    ''' <summary>
    ''' キャンセルボタンクリック時の処理
    ''' </summary>
    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ucAsc.KeyDownCancel

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

End Class
