''' <summary>
''' ロボット位置設定
''' </summary>
Public Class frmRobotPositionDialog

    ''' <summary>
    ''' The list goes straight into the control, and fFocus sets both the control's input style and
    ''' whether the two buttons are selectable.
    ''' </summary>
    Public Sub New(ByVal Data As List(Of RobotPosition), Optional ByVal fFocus As Boolean = False)
        InitializeComponent()

        ucInfo.AllData = Data
        ucInfo.SetInputStyle(fFocus)
        btnOK._IsSelectable = fFocus
        btnCancel._IsSelectable = fFocus
    End Sub

    <System.ComponentModel.Description("RobotPositionControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As RobotPositionControl
        Get
            Return ucInfo
        End Get
    End Property

    ''' <summary>
    ''' The OK button and the control's KeyDownOK event share this handler, so both paths pass the
    ''' same IsInputOK check and the dialog stays open when it fails.
    ''' </summary>
    Private Sub DialogOK_KeyDownOK(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, ucInfo.KeyDownOK
        Dim fNoDeviceOK As Boolean
        If ucInfo.IsInputOK(fNoDeviceOK) = True Then
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub DialogCancel_KeyDownCancel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ucInfo.KeyDownCancel
        ' Setting DialogResult closes the modal dialog, and the editor then keeps its original
        ' list.
        DialogResult = DialogResult.Cancel
    End Sub

End Class
