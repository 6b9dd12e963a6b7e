Imports System.ComponentModel

Public Class frmInputIP

    Public Sub New(ByVal ip As String)

        Me.InitializeComponent()
        ' Must follow InitializeComponent, which creates ucIP; the given address then shows when
        ' the form opens.
        Me.ucIP._Data = ip

    End Sub

    <Description("IPAddressクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As IPAddress
        Get
            Return ucIP
        End Get
    End Property

    Private Sub frmInputIP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Setting Cancel closes the form when it was shown with ShowDialog, and Handled keeps
            ' the key from further processing.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            e.Handled = True
        End If
    End Sub
End Class
