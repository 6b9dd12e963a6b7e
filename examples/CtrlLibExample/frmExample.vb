Imports CtrlLib

Public Class frmExample

    ' フォーム上のPLCコントロールのデバイスをまとめて読むための一覧
    Private _Rdm As New PLCRandomRead

    Private Sub frmExample_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call _Rdm.MakeInformation(Me)
        Call PLC.Open(0)
        tmrPoll.Start()
    End Sub

    Private Sub frmExample_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        tmrPoll.Stop()
        If PLC.IsOpen(0) Then Call PLC.Close(0)
    End Sub

    Private Sub tmrPoll_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPoll.Tick
        If PLC.IsOpen(0) Then
            ' The read runs first, so UpdateInformation then puts this tick's values into the
            ' controls.
            Call _Rdm.Execute()
            Call _Rdm.UpdateInformation(Me)
        End If
    End Sub

    ' クリックしたコントロールをプロパティグリッドに表示する(...ボタンで各エディタが開く)
    Private Sub PLCControl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles lblD100.MouseDown, stsM0.MouseDown, mltD101.MouseDown, cmdM1.MouseDown, _
                pgbPage.MouseDown, ascD200.MouseDown, drwD103.MouseDown, pnlM2.MouseDown
        pgdProperty.SelectedObject = sender
    End Sub

    ' グリッドでデバイスが変わったら読み込み一覧を作り直す
    Private Sub pgdProperty_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles pgdProperty.PropertyValueChanged
        Call _Rdm.MakeInformation(Me)
    End Sub

    Private Sub pgbPage_PageChanging(ByVal sender As Object, ByVal e As PageButton.PageEventArgs) Handles pgbPage.PageChanging
        Me.Text = "CtrlLibExample - Page " & e.Page.ToString()
    End Sub

End Class
