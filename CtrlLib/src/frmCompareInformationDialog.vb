' Modal form hosting a CompareInformationControl; the design-time editor reads the edited rows
' through _Ctrl after OK.
Imports System.ComponentModel

Partial Public Class frmCompareInformationDialog
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal Data As List(Of CompareInformation), Optional ByVal fFocus As Boolean = False)
        InitializeComponent()

        ucInfo.AllData = Data
        ucInfo.SetInputStyle(fFocus)
        ' The focus flag sets both the control's input style and whether the buttons can take
        ' focus.
        btnOK._IsSelectable = fFocus
        btnCancel._IsSelectable = fFocus
    End Sub

    <Description("CompareInformationControlクラス(ユーザーコントロール)のプロパティにアクセスします。")>
    Public ReadOnly Property _Ctrl() As CompareInformationControl
        Get
            Return Me.ucInfo
        End Get
    End Property

    Private Sub DialogOK_KeyDownOK(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, ucInfo.KeyDownOK
        Dim fNoDeviceOK As Boolean
        ' DialogResult is set only for valid input, so an invalid entry keeps the dialog open.
        If Me.ucInfo.IsInputOK(fNoDeviceOK) = True Then
            'OK
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub
    Private Sub DialogCancel_KeyDownCancel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ucInfo.KeyDownCancel
        'Cancel
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class
