' About dialog that fills its labels from an assembly's attributes and version, closes on Escape
' or Enter, and opens the home page link. Double-clicking the logo, depending on Shift and Ctrl,
' either opens the registration code dialog or removes the registration through AppRegistry. Both
' actions use the number given to the constructor.
Imports System.Reflection
Imports System.Windows.Forms

Public Class frmVersion
    Private _RegNum As Integer
    Public Sub New(ByVal asm As System.Reflection.Assembly, ByVal num As Integer)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ViewVersionInfo(asm)
        _RegNum = num
    End Sub

    ''' <summary>
    ''' Each attribute must be present on asm. GetCustomAttribute returns Nothing otherwise, reading
    ''' its property then throws, and so the constructor fails.
    ''' </summary>
    Private Sub ViewVersionInfo(ByVal asm As System.Reflection.Assembly)
        lblCompany.Text = CType(Attribute.GetCustomAttribute(asm, _
            GetType(AssemblyCompanyAttribute)), _
            AssemblyCompanyAttribute).Company
        lblDescription.Text = CType(Attribute.GetCustomAttribute(asm, _
            GetType(AssemblyDescriptionAttribute)), _
            AssemblyDescriptionAttribute).Description
        lblProduct.Text = CType(Attribute.GetCustomAttribute(asm, _
            GetType(AssemblyProductAttribute)), _
            AssemblyProductAttribute).Product
        lblCopyright.Text = CType(Attribute.GetCustomAttribute(asm, _
            GetType(AssemblyCopyrightAttribute)), _
            AssemblyCopyrightAttribute).Copyright

        lblVersion.Text = asm.GetName().Version.ToString()
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes the dialog when it is shown modally; Escape cancels and Enter
    ''' accepts.
    ''' </summary>
    Private Sub frmVersion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                e.Handled = True
            Case Keys.Enter
                Me.DialogResult = Windows.Forms.DialogResult.OK
                e.Handled = True
        End Select
    End Sub

    Private Sub lnkHomepage_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkHomepage.LinkClicked
        Try
            ' The link label's own text is started as the target, and any failure is ignored.
            System.Diagnostics.Process.Start(lnkHomepage.Text)
            lnkHomepage.LinkVisited = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub picLogo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLogo.DoubleClick
        Dim f As frmRegistryCode
        ' Shift+Ctrl with a removable registration asks for confirmation, removes the code files
        ' and exits the application. Without one, it continues only if a removal code was saved,
        ' opening the registration dialog with False and the negated number.
        If KeyState.IsShift() AndAlso KeyState.IsCtrl() Then
            If AppRegistry.RemoveAvailable(_RegNum) Then
                If MessageBox.Show(Me, "登録コードを削除してもよろしいですか？" & vbNewLine & vbNewLine & "※削除するとアプリケーションを強制終了します" & vbNewLine & "※次回起動時は試用版の制限がつきます", "削除確認", MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
                If Not AppRegistry.RemoveCodeFile(_RegNum) Then Exit Sub
                Application.Exit()
                Exit Sub
            End If
            Dim Code As String = AppRegistry.GetRemoveCode()
            If Code = "" Then Exit Sub
            f = New frmRegistryCode(False, _RegNum * -1)
        ElseIf KeyState.IsShift() Then
            f = New frmRegistryCode(AppRegistry.IsOk(_RegNum), _RegNum)
        Else
            f = New frmRegistryCode(True, _RegNum)
        End If

        ' The dialog is modal, so it is closed and disposed once ShowDialog returns.
        f.ShowDialog(Me)
        f.Close()
        f.Dispose()
        f = Nothing
    End Sub
End Class
