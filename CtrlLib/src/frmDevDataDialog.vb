Imports System.ComponentModel
Public Class frmDevDataDialog

    Public Sub New(ByVal Data As DevData, Optional ByVal fFocus As Boolean = False)

        ' InitializeComponent must run first, since ucData and both buttons are created there.
        Me.InitializeComponent()
        Me.ucData.AllData = Data
        ' fFocus sets both the control's input style and whether the OK and Cancel buttons can be
        ' selected.
        Me.ucData.SetInputStyle(fFocus)
        Me.btnOK._IsSelectable = fFocus
        Me.btnCancel._IsSelectable = fFocus

    End Sub

    <Description("DevDataControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As DevDataControl
        Get
            Return ucData
        End Get
    End Property

    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles btnCancel.KeyDown _
        , btnOK.KeyDown
        ' Escape on either button closes the dialog as Cancel; other keys are left unhandled.
        Select Case e.KeyCode
            Case Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                e.Handled = True
            Case Else
        End Select
    End Sub

    Private Sub DialogOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnOK.Click _
        , ucData.KeyDownOK
        ' OK click and the control's KeyDownOK share this path; when IsInputOK(False) fails, the
        ' dialog stays open.
        If ucData.IsInputOK(False) = False Then Exit Sub
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ucData.KeyDownCancel
        ' Cancel from the control closes the dialog without checking input.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
