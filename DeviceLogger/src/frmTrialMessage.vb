''' <summary>
''' Notice dialog whose tmrOK enables btnOK 5000 ms after construction. Clicking the button then
''' closes the dialog with DialogResult OK.
''' </summary>
Public Class frmTrialMessage

    Public Sub New()
        InitializeComponent()
        tmrOK.Interval = 5000
        tmrOK.Start()
    End Sub

    Private Sub tmrOK_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrOK.Tick
        btnOK.Enabled = True
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
