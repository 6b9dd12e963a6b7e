' Modal dialog around a RobotDataControl: the constructor loads the data and input style, _Ctrl
' lets the caller read the edited AllData, and OK or Cancel requests set DialogResult, which
' closes the modal form.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel

Partial Public Class frmRobotDataDialog

    ''' <summary>
    ''' fFocus is passed to SetInputStyle and also decides whether the OK and Cancel buttons can
    ''' take focus.
    ''' </summary>
    Public Sub New(ByVal Data As RobotData, Optional ByVal fFocus As Boolean = False)
        Me.InitializeComponent()

        ucData.AllData = Data
        ucData.SetInputStyle(fFocus)
        btnOK._IsSelectable = fFocus
        btnCancel._IsSelectable = fFocus
    End Sub

    <Description("RobotDataControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As RobotDataControl
        Get
            Return ucData
        End Get
    End Property

    Private Sub DialogOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click, ucData.KeyDownOK
        ' If IsInputOK fails, the dialog stays open, so neither Enter nor the OK button can accept
        ' input that fails the check.
        If ucData.IsInputOK(False) Then Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucData.KeyDownCancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
