' Lets a Status or Status2 property be edited in a modal dialog from the property grid.
' StatusEditor asks the editor service to show a frmStatusDialog built around the current value.
' The dialog passes that value to its StatusControl, and it closes with OK only when the control
' accepts the input. On OK the editor reads AllData back; otherwise it returns the value it was
' given. A Status2 value is converted to Status for editing and converted back after OK.
Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

Public Class frmStatusDialog

    ''' <summary>
    ''' fFocus sets both the control's input style and whether the OK and Cancel buttons can be
    ''' selected.
    ''' </summary>
    Public Sub New(ByVal Data As Status, Optional ByVal fFocus As Boolean = False)
        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ucSts.AllData = Data
        ucSts.SetInputStyle(fFocus)
        btnOK._IsSelectable = fFocus
        btnCancel._IsSelectable = fFocus
    End Sub

    'デザイナ上でプロパティ設定してほしいため、あえてプロパティーを公開している
    <Description("StatusControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As StatusControl
        Get
            Return ucSts
        End Get
    End Property

    ''' <summary>
    ''' Both the control's KeyDownOK event and the button click end here; DialogResult is set, which
    ''' closes the modal form, only when IsInputOK(False) passes, so invalid input keeps the dialog
    ''' open.
    ''' </summary>
    Private Sub DialogOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucSts.KeyDownOK, btnOK.Click
        If Me.ucSts.IsInputOK(False) Then DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucSts.KeyDownCancel
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class

Public Class StatusEditor : Inherits UITypeEditor
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        ' Only Status and Status2 get the Modal button; any other type falls back to the base
        ' style.
        If context Is Nothing = False Then
            '下記の場合ボタンにする必要がある、Modalしないとウィンドウ作成中にpropertyGrid内のデータが更新されたことで例外発生。
            If context.PropertyDescriptor.PropertyType Is GetType(Status) Then Return UITypeEditorEditStyle.Modal

            If context.PropertyDescriptor.PropertyType Is GetType(Status2) Then Return UITypeEditorEditStyle.Modal
        End If

        Return MyBase.GetEditStyle(context)
    End Function

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If context Is Nothing = False Then
            '下記の場合ボタンにする必要がある、Modalしないとウィンドウ作成中にpropertyGrid内のデータが更新されたことで例外発生。
            If context.PropertyDescriptor.PropertyType Is GetType(Status) Then
                Dim DrawService As IWindowsFormsEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)

                ' With no value the message is shown and Nothing comes back, so the grid keeps the
                ' property as it was.
                If value Is Nothing Then
                    EditStyle.ShowEditErrorMessage()
                    Return value
                Else
                    Dim Data As Status = DirectCast(value, Status)
                    Dim f As New frmStatusDialog(Data, EditStyle.WithFocus)

                    ' Only OK replaces Data with AllData; on any other result the original object
                    ' is returned.
                    If DrawService.ShowDialog(f) = Windows.Forms.DialogResult.OK Then
                        Data = f._Ctrl.AllData
                    End If

                    ' A form shown with ShowDialog is not disposed on close, so it is released
                    ' here.
                    f.Dispose() : f = Nothing

                    Return Data
                End If

            ElseIf context.PropertyDescriptor.PropertyType Is GetType(Status2) Then
                Dim DrawService As IWindowsFormsEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
                If value Is Nothing Then
                    EditStyle.ShowEditErrorMessage()
                    Return value
                Else
                    Dim Data2 As Status2 = DirectCast(value, Status2)
                    ' Status2 is edited as a Status; after OK Convert2 turns the result back,
                    ' otherwise the original Data2 is returned.
                    Dim Data As Status = Data2.Convert
                    Dim f As New frmStatusDialog(Data, EditStyle.WithFocus)

                    If DrawService.ShowDialog(f) = Windows.Forms.DialogResult.OK Then
                        Data = f._Ctrl.AllData()
                        Data2 = Status2.Convert2(Data)
                    End If

                    f.Dispose() : f = Nothing

                    Return Data2
                End If

            End If
        End If

        Return MyBase.EditValue(context, provider, value)
    End Function

End Class
