' Shows a modal dialog hosting a MatchInformationControl loaded with the list to edit; the caller
' reads the edited list from _Ctrl.AllData after OK. DialogResult becomes OK only when the control
' validates, triggered by the OK button or by Enter in the control. Escape in the control sets
' Cancel.
Option Explicit On 
Option Strict Off

Imports System.ComponentModel

''' <summary>
''' フォーカス無Windows Fromの表示形式設定を行うダイアログフォーム
''' </summary>
Public Class frmMatchInformationDialog

    Public Sub New(ByVal Data As List(Of MatchInformation), Optional ByVal fFocus As Boolean = False)
        MyBase.New()
        '---------------------------------------------------------------------
        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' The list is handed to the control before SetInputStyle, and fFocus is also applied to
        ' both buttons, so the whole dialog uses one input style.
        Me.ucInfo.AllData = Data
        Me.ucInfo.SetInputStyle(fFocus)
        btnOK._IsSelectable = fFocus
        btnCancel._IsSelectable = fFocus
        '---------------------------------------------------------------------
    End Sub

    <Description("MatchInformationControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As MatchInformationControl
        Get
            Return ucInfo
        End Get
    End Property

    Private Sub DialogOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnOK.Click, ucInfo.KeyDownOK
        Dim fRange As Boolean
        ' fRange keeps its default of False and is passed as is. When validation fails,
        ' DialogResult is left unset and the dialog stays open.
        If Me.ucInfo.IsInputOK(fRange) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles ucInfo.KeyDownCancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
