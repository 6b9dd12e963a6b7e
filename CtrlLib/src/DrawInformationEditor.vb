' Supplies the property-grid editor for DrawInformation and DrawInformation2 properties, giving
' both a modal "..." button that opens frmDrawInformationDialog. A DrawInformation2 value is
' converted to DrawInformation for the dialog and converted back with Convert2 only when the
' dialog returns OK. In every other case the value passed in is returned unchanged. Any other
' property type falls back to the UITypeEditor defaults.
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.ComponentModel

Public Class DrawInformationEditor
    Inherits UITypeEditor

    ' 「...」のボタンを表示する
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Dim EditorStyle As UITypeEditorEditStyle
        ' The choice rests on the declared property type, so only these two types get the modal
        ' button; any other type gets the base style, which for UITypeEditor is None.
        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(DrawInformation) Then
            EditorStyle = UITypeEditorEditStyle.Modal
        ElseIf context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(DrawInformation2) Then
            EditorStyle = UITypeEditorEditStyle.Modal
        Else
            EditorStyle = MyBase.GetEditStyle(context)
        End If
        Return EditorStyle
    End Function

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(DrawInformation) Then
            ' フォームを構成する
            Dim Data As DrawInformation
            Dim Edit As IWindowsFormsEditorService = DirectCast(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
            ' A Nothing value is reported through EditStyle.ShowEditErrorMessage, and the dialog
            ' is not opened.
            If value Is Nothing Then
                EditStyle.ShowEditErrorMessage()
                Return value
            End If
            Data = DirectCast(value, DrawInformation)

            ' EditStyle.WithFocus becomes the dialog's fFocus flag, which turns Tab/Enter movement
            ' and button selection on or off.
            Dim frm As New frmDrawInformationDialog(Data, EditStyle.WithFocus)
            If Edit.ShowDialog(frm) = DialogResult.OK Then
                ' The result is read from the dialog's control before Dispose; on Cancel or close,
                ' Data is still the original value.
                Data = frm._Ctrl.AllData
            End If
            frm.Dispose()
            frm = Nothing

            Return Data
        ElseIf context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(DrawInformation2) Then
            ' フォームを構成する
            Dim Data As DrawInformation
            Dim Data2 As DrawInformation2
            Dim Edit As IWindowsFormsEditorService = DirectCast(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)

            If value Is Nothing Then
                EditStyle.ShowEditErrorMessage()
                Return value
            End If
            Data2 = DirectCast(value, DrawInformation2)
            ' The dialog only understands DrawInformation, so the value is converted on the way in
            ' and converted back on the way out.
            Data = Data2.Convert

            Dim frm As New frmDrawInformationDialog(Data, EditStyle.WithFocus)
            If Edit.ShowDialog(frm) = DialogResult.OK Then
                Data = frm._Ctrl.AllData
                Data2 = DrawInformation2.Convert2(Data)
            End If
            frm.Dispose()
            frm = Nothing

            ' If the dialog was not confirmed, Data2 is still the original object passed in.
            Return Data2
        End If
        Return MyBase.EditValue(context, provider, value)
    End Function

End Class
