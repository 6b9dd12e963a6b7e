' A modal dialog that hosts a ColorStatusControl. The constructor loads a ColorStatus and the
' focus mode. OK, or Enter inside the control, closes the dialog with OK only after the input
' check passes, and Escape closes it with Cancel. Results are read back through _Ctrl.AllData.
Imports System.ComponentModel

Public Class frmColorStatusDialog

    Public Sub New(ByVal Data As ColorStatus, Optional ByVal fFocus As Boolean = False)

        ' この呼び出しはデザイナーで必要です。
        Call InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加してください。
        Me.ucSts.AllData = Data
        ' The focus flag reaches the colour buttons, ucInfo and both dialog buttons.
        ucSts.SetInputStyle(fFocus)
        Me.btnOK._IsSelectable = fFocus
        Me.btnCancel._IsSelectable = fFocus

    End Sub

#Region "publicプロパティ"
    <Description("ColorStatusControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As ColorStatusControl
        Get
            Return Me.ucSts
        End Get
    End Property
#End Region

#Region "KeyDowOK/Cancelイベントのハンドラ"
    Private Sub DialogOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click, ucSts.KeyDownOK
        ' The check runs with fNoDeviceOK set to False. If it fails, no DialogResult is set and
        ' the dialog stays open.
        If ucSts.IsInputOK(False) Then Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucSts.KeyDownCancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
#End Region
End Class
