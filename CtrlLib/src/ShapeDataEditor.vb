''' <summary>
''' Provides a modal dialog around a ShapeDataControl, and a design-time UITypeEditor that opens
''' that dialog for properties typed ShapeData or ShapeData2. EditValue passes the current value
''' into the dialog's ucData.AllData. ShapeData2 values are converted to ShapeData first. After OK,
''' it reads AllData back and, for ShapeData2, converts the result back.
''' </summary>
Public Class frmShapeDataDialog
    Public Sub New(ByVal Data As ShapeData, Optional ByVal fFocus As Boolean = False)

        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ucData.AllData = Data
        ' The same fFocus flag sets the control's input style and whether both buttons are
        ' selectable, so the two stay consistent.
        ucData.SetInputStyle(fFocus)

        btnOK._IsSelectable = fFocus
        btnCancel._IsSelectable = fFocus

        ' A minimum of 1 keeps the width and height spinners from reaching zero or negative sizes.
        ucData.numW.Minimum = 1
        ucData.numH.Minimum = 1

    End Sub

    <ComponentModel.Description("ShapeDataControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As ShapeDataControl
        Get
            Return ucData
        End Get
    End Property

    Private Sub DialogOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click, ucData.KeyDownOK
        ' The dialog closes with OK only when IsInputOK(False) accepts the input; otherwise it
        ' stays open. The keyboard KeyDownOK event goes through the same check.
        If ucData.IsInputOK(False) Then DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucData.KeyDownCancel
        ' Cancel reached through the control's key event closes the dialog without validation.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class

Public Class ShapeDataEditor
    Inherits System.Drawing.Design.UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        ' A null context, or any other property type, falls through to the base editor behaviour.
        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(ShapeData) Then
            Return System.Drawing.Design.UITypeEditorEditStyle.Modal
        ElseIf context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(ShapeData2) Then
            Return System.Drawing.Design.UITypeEditorEditStyle.Modal
        Else
            Return MyBase.GetEditStyle(context)
        End If
    End Function

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(ShapeData) Then
            Dim svc As System.Windows.Forms.Design.IWindowsFormsEditorService = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
            ' A null value cannot be edited, so a message is shown and Nothing is returned
            ' unchanged.
            If value Is Nothing Then
                EditStyle.ShowEditErrorMessage()
                Return value
            Else
                Dim Data As ShapeData = CType(value, ShapeData)
                Dim f As New frmShapeDataDialog(Data, EditStyle.WithFocus)
                ' If the dialog is cancelled, the original Data object is returned unchanged.
                If svc.ShowDialog(f) = DialogResult.OK Then Data = f._Ctrl.AllData
                f.Dispose()
                f = Nothing
                Return Data
            End If
        ElseIf context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(ShapeData2) Then
            Dim svc As System.Windows.Forms.Design.IWindowsFormsEditorService = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
            If value Is Nothing Then
                EditStyle.ShowEditErrorMessage()
                Return value
            Else
                Dim Data2 As ShapeData2 = CType(value, ShapeData2)
                ' The dialog edits only ShapeData, so a ShapeData2 value is converted before
                ' editing.
                Dim Data As ShapeData = Data2.Convert
                Dim f As New frmShapeDataDialog(Data, EditStyle.WithFocus)
                If svc.ShowDialog(f) = DialogResult.OK Then
                    Data = f._Ctrl.AllData
                    ' Converting back only on OK means a cancel returns the original Data2
                    ' instance.
                    Data2 = ShapeData2.Convert2(Data)
                End If
                f.Dispose()
                f = Nothing
                Return Data2
            End If
        Else
            Return MyBase.EditValue(context, provider, value)
        End If
    End Function

End Class
