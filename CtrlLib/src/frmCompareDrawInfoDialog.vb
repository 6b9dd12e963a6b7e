' A modal dialog around a CompareDrawInfoControl: the constructor loads the data and the input
' style, OK closes only after the control accepts the input, and the control's cancel key closes
' with Cancel.
Imports System.ComponentModel

Public Class frmCompareDrawInfoDialog
    Public Sub New(ByVal Data As List(Of CompareDrawInfo), Optional ByVal fFocus As Boolean = False)
        MyBase.New()

        InitializeComponent()

        ucInfo.AllData = Data
        ucInfo.SetInputStyle(fFocus)
        ' fFocus also decides whether the OK and Cancel buttons can take focus.
        btnOK._IsSelectable = fFocus
        btnCancel._IsSelectable = fFocus

    End Sub

    <Description("CompareDrawInfoControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As CompareDrawInfoControl
        Get
            Return ucInfo
        End Get
    End Property

    Private Sub DialogOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click, ucInfo.KeyDownOK
        Dim fNoDeviceOK As Boolean

        ' When IsInputOK returns False, DialogResult stays unset and the dialog remains open for
        ' correction.
        If ucInfo.IsInputOK(fNoDeviceOK) = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucInfo.KeyDownCancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

End Class
