' Provides a modal dialog that hosts a DrawInformationControl (ucInfo) with OK and Cancel buttons,
' opened by DrawInformationEditor. The window size is kept in shared fields: the constructor
' applies it and FormClosing stores it, so each new dialog reopens at the last size until
' ResetDefaultFormSize restores 620x372. Confirming only sets DialogResult when ucInfo.IsInputOK
' passes, which closes the modal dialog; the caller then reads AllData through _Ctrl.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing

Public Class frmDrawInformationDialog

    ''' <summary>
    ''' Shared across all instances, so the last closed size carries over to the next dialog.
    ''' </summary>
    Private Shared __FormWidth As Integer = 620
    Private Shared __FormHeight As Integer = 372

    Public Sub New(Byval Data As DrawInformation, Optional ByVal fFocus As Boolean = False)
        InitializeComponent()

        If Me.Width <> __FormWidth OrElse Me.Height <> __FormHeight Then
            Me.Size = New Size(__FormWidth, __FormHeight)
        End If

        ' Setting AllData builds the control's UI, so this must come after InitializeComponent.
        Me.ucInfo.AllData = Data    ' プロパティ設定（UI作成）
        Me.ucInfo.SetInputStyle(fFocus) ' コントロールのタブ、エンタキー移動をオン/オフ
        Me.btnOK._IsSelectable = fFocus ' ボタンを選択状態とするかどうか
        Me.btnCancel._IsSelectable = fFocus ' 同上
    End Sub

    <Description("DrawInformationControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As DrawInformationControl
        Get
            Return Me.ucInfo
        End Get
    End Property

    Public Shared Sub ResetDefaultFormSize()
        __FormWidth = 620
        __FormHeight = 372
    End Sub

    ''' <summary>
    ''' Both the OK button and the control's own OK key route here, so input is validated the same
    ''' way either way; failed validation leaves the dialog open.
    ''' </summary>
    Private Sub DialogOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucInfo.KeyDownOK, btnOK.Click
        Dim fNoDeviceOK As Boolean
        If Me.ucInfo.IsInputOK(fNoDeviceOK) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucInfo.KeyDownCancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' At the default 620x372, ucInfo becomes 612 by 312 and both buttons sit at top 316; the width
    ''' never drops below 100 and the height never below 40.
    ''' </summary>
    Private Sub frmDrawInformationDialog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim j As Integer = (Me.Width - 8)
        If j < 100 Then
            j = 100
        End If
        Me.ucInfo.Width = j

        Dim i As Integer = (Me.Height - 60)
        If i < 40 Then
            i = 40
        End If
        Me.ucInfo.Height = i

        Dim k As Integer = i + 4
        Me.btnOK.Top = k
        Me.btnCancel.Top = k
    End Sub

    Private Sub frmDrawInformationDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The size is saved on every close, including Cancel.
        __FormWidth = Me.Width
        __FormHeight = Me.Height
    End Sub

End Class
