' A modal dialog that hosts a CmdActControl. The constructor loads the list and the focus mode.
' OK, or Enter inside the control, closes the dialog with OK only if the control's input check
' passes, and Escape closes it with Cancel. The caller then reads the edited list through
' _Ctrl.AllData.
Imports System.ComponentModel

Public Class frmCmdActDialog
    Public Sub New(ByVal Data As List(Of CmdAct), Optional ByVal fFocus As Boolean = False)

        ' この呼び出しはデザイナーで必要です。
        Call InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加してください。
        Me.ucAct.AllData = Data
        ' The focus mode is applied to the control and to both buttons alike.
        ucAct.SetInputStyle(fFocus)
        Me.btnOK._IsSelectable = fFocus
        Me.btnCancel._IsSelectable = fFocus
    End Sub

#Region "publicプロパティ"
    <Description("CmdActControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As CmdActControl
        Get
            Return Me.ucAct
        End Get
    End Property
#End Region

#Region "KeyDowOK/Cancelイベントのハンドラ"
    Private Sub DialogOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click, ucAct.KeyDownOK
        Dim fBitOnOff As Boolean
        ' fBitOnOff is never assigned, so IsInputOK receives False. If the check fails,
        ' DialogResult stays unset and the dialog remains open.
        If ucAct.IsInputOK(fBitOnOff) Then Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucAct.KeyDownCancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
#End Region
End Class
