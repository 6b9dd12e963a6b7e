''' <summary>
''' Options dialog backed by the INI file at the given path, section DevLogOption. Opening it reads
''' LastViewState, where a missing key defaults to 1 and any nonzero value checks the box. The
''' NoKeyboard box is shown from the shared CtrlLib.EditStyle.WithFocus rather than the file, so the
''' file value appears only after the shared ReadInitialData has copied it there (missing key means
''' focus on) or an earlier save set it. The OK button and the Return key write both keys as 1 or 0,
''' update WithFocus and close with OK. Escape closes with Cancel and writes nothing.
''' </summary>
Public Class frmToolOption

    Public Const INI_SECTION As String = "DevLogOption"
    Public Const INI_KEY_VIEW As String = "LastViewState"
    Public Const INI_KEY_NO_KEYBD As String = "NoKeyboard"

    Public Const DEF_INTVL As Integer = 500

    Private _Path As String

    Public Sub New(ByVal path As String)
        InitializeComponent()
        _Path = path
        ReadOptionValue()
    End Sub

    Private Sub ReadOptionValue()
        Dim ln As New CtrlLib.IniFileAccess(_Path)

        If ln.GetValueInt(INI_SECTION, INI_KEY_VIEW, 1) <> 0 Then
            chkLastView.Checked = True
        Else
            chkLastView.Checked = False
        End If
        chkNoKeyBd.Checked = Not CtrlLib.EditStyle.WithFocus
        ln = Nothing
    End Sub

    Private Sub SaveOptionValue()
        Dim ln As New CtrlLib.IniFileAccess(_Path)

        If chkLastView.Checked Then
            ln.SetValue(INI_SECTION, INI_KEY_VIEW, 1)
        Else
            ln.SetValue(INI_SECTION, INI_KEY_VIEW, 0)
        End If

        If chkNoKeyBd.Checked Then
            ln.SetValue(INI_SECTION, INI_KEY_NO_KEYBD, 1)
        Else
            ln.SetValue(INI_SECTION, INI_KEY_NO_KEYBD, 0)
        End If

        CtrlLib.EditStyle.WithFocus = Not chkNoKeyBd.Checked

        ln = Nothing
    End Sub

    Public Shared Sub ReadInitialData(ByVal path As String)
        Dim ln As New CtrlLib.IniFileAccess(path)

        If ln.GetValueInt(INI_SECTION, INI_KEY_NO_KEYBD, 0) <> 0 Then
            CtrlLib.EditStyle.WithFocus = False
        Else
            CtrlLib.EditStyle.WithFocus = True
        End If

        ln = Nothing
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveOptionValue()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub FocusCtrl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkLastView.KeyDown, _
                                                                                 chkNoKeyBd.KeyDown
        Select Case e.KeyCode
            Case Keys.Return
                SaveOptionValue()
                Me.DialogResult = Windows.Forms.DialogResult.OK
                e.Handled = True
            Case Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                e.Handled = True
            Case Else
        End Select
    End Sub

    Private Sub frmToolOption_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
        Select Case e.KeyCode
            Case Keys.Return
                SaveOptionValue()
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Case Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Case Else
        End Select
    End Sub
End Class
