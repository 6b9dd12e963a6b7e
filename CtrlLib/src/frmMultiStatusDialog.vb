' Hosts a MultiStatusControl loaded with the caller's data, and exposes it through _Ctrl so the
' editor can read the result.
Imports System.ComponentModel

Public Class frmMultiStatusDialog

    Public Sub New(ByVal Data As MultiStatus, Optional ByVal fFocus As Boolean = False)
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        ucSts.AllData = Data
        ' fFocus sets both the control's input style and whether the OK and Cancel buttons can
        ' take focus.
        ucSts.SetInputStyle(fFocus)

        btnOK._IsSelectable = fFocus
        btnCancel._IsSelectable = fFocus
    End Sub

    <Description("MultiStatusControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl As MultiStatusControl
        Get
            Return Me.ucSts
        End Get
    End Property

    Private Sub DialogOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click, ucSts.KeyDownOK
        ' Failed validation leaves DialogResult unset, so the dialog stays open.
        If ucSts.IsInputOK(False) = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucSts.KeyDownCancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
