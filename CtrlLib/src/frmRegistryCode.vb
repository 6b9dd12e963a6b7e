''' <summary>
''' Shows a dialog in one of three modes chosen by the constructor: a read-only removal code, a
''' read-only install code (each with a suffix from GetDummyInstallCode appended), or an editable
''' box for entering a registration code. The constructor keeps num in _RegNum, which InputCode
''' later passes to AppRegistry.CheckCode. The OK button and the Enter key both go through
''' InputCode, which closes the form by setting DialogResult.
''' </summary>
Public Class frmRegistryCode
    ''' <summary>
    ''' Stored exactly as passed, so in removal mode it holds the negative value.
    ''' </summary>
    Private _RegNum As Integer

    Public Sub New(ByVal fView As Boolean, ByVal num As Integer)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If num < 0 Then
            'インストールコードの表示
            lblInsCode.Visible = True
            lblRegCode.Visible = False
            txtCode.ReadOnly = True
            txtCode.BackColor = SystemColors.Window
            btnCancel.Visible = False
            btnOK.Left = 80

            Me.Text = "削除済みインストールコード"
            Dim str As String = AppRegistry.GetRemoveCode()
            ' Negating num maps -1 to -7 onto suffix cases 1 to 7; for example num = -3 selects
            ' case 3, and anything below -7 yields "" and the failure text.
            Dim dummy As String = GetDummyInstallCode(num * -1)
            ' If either part is empty, the failure message replaces the whole code.
            If str = "" OrElse dummy = "" Then
                str = "正常に削除できませんでした"
            Else
                str = str & dummy
            End If
            txtCode.Text = str
            txtCode.SelectionStart = 0
            txtCode.SelectionLength = 0

        ElseIf fView Then
            'インストールコードの表示
            lblInsCode.Visible = True
            lblRegCode.Visible = False
            txtCode.ReadOnly = True
            txtCode.BackColor = SystemColors.Window
            btnCancel.Visible = False
            btnOK.Left = 80

            Me.Text = "インストールコード"
            Dim str As String = AppRegistry.GetInstallCode()
            ' Here num selects the suffix directly, and values outside 0 to 7 give "" and the
            ' failure text.
            Dim dummy As String = GetDummyInstallCode(num)
            If str = "" OrElse dummy = "" Then
                str = "正常にインストールできませんでした"
            Else
                str = str & dummy
            End If

            txtCode.Text = str
        Else
            '登録コードの入力
            lblInsCode.Visible = False
            lblRegCode.Visible = True
            txtCode.ReadOnly = False
            txtCode.BackColor = SystemColors.Window

            Me.Text = "登録コード"
            btnCancel.Visible = True
        End If

        _RegNum = num
    End Sub

    Private Sub InputCode()
        ' The registration label is visible only in input mode, so it tells which branch applies.
        If lblRegCode.Visible Then
            Dim str As String = txtCode.Text
            ' Empty input does nothing, and the dialog stays open.
            If str.Length > 0 Then
                ' If the write fails, DialogResult is not set and the form stays open for another
                ' try.
                If AppRegistry.WriteRegistryCode(str) Then
                    If AppRegistry.CheckCode(_RegNum, False) Then
                        MessageBox.Show(Me, "ご登録ありがとうございます。" + vbCrLf + " *アプリケーションを再起動して下さい。", "登録確認", MessageBoxButtons.OK)
                    End If
                    ' Reached after any successful write, even when CheckCode returns False; only
                    ' the thank-you message is skipped then.
                    Me.DialogResult = DialogResult.OK
                End If
            End If
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Function GetDummyInstallCode(ByVal num As Integer) As String
        Select Case num
            Case 0
                Return "-5230"
            Case 1
                Return "-4453"
            Case 2
                Return "-444C"
            Case 3
                Return "-4445"
            Case 4
                Return "-454C"
            Case 5
                Return "-5235"
            Case 6
                Return "-5236"
            Case 7
                Return "-5237"
            Case Else
                Return ""
        End Select
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        InputCode()
    End Sub

    Private Sub txtCode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCode.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                InputCode()
                ' Marking the key as handled keeps the text box from processing Enter itself.
                e.Handled = True
            Case Keys.Escape
                ' Escape closes the dialog as cancelled in every mode.
                Me.DialogResult = DialogResult.Cancel
        End Select
    End Sub
End Class
