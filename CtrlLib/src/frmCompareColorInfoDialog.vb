' Hosts a CompareColorInfoControl in a dialog. The constructor loads the list and sets the input
' style. The OK button and the control's OK key share one handler, which closes the dialog only
' when the control accepts the input. The control's cancel key closes it as Cancel.
Imports System.ComponentModel

Public Class frmCompareColorInfoDialog
    'シングルトンでは、コントロール共有が出来ない為、通常のUI構築を選択

    Public Sub New(ByVal Data As List(Of CompareColorInfo), Optional ByVal fFocus As Boolean = False)
        Me.InitializeComponent()
        Me.ucInfo.AllData = Data
        Me.ucInfo.SetInputStyle(fFocus)
        ' The fFocus flag passed to SetInputStyle also decides whether both buttons are
        ' selectable.
        Me.btnOK._IsSelectable = fFocus
        Me.btnCancel._IsSelectable = fFocus
    End Sub

#Region "ユーザーコントロールのプロパティにアクセス"
    <DescriptionAttribute("CompareColorInfoControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As CompareColorInfoControl
        Get
            Return Me.ucInfo
        End Get
    End Property
#End Region

    ''OKボタンを押した
    Private Sub DialogOK_KeyDownOK(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click, ucInfo.KeyDownOK
        Dim fNoDeviceOK As Boolean
        ' If the input check fails, DialogResult stays unset and the dialog remains open for
        ' correction.
        If Me.ucInfo.IsInputOK(fNoDeviceOK) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub
    ''Cancelボタンを押した
    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As EventArgs) Handles ucInfo.KeyDownCancel
        ' Setting DialogResult closes the modal dialog with Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class
