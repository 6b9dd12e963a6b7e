' Lets a property grid edit ColorStatus and ColorStatus2 properties through a modal
' frmColorStatusDialog. GetEditStyle reports Modal only for those two property types, so the grid
' shows a button that calls EditValue, and every other type falls back to the base editor.
' EditValue gets the designer's IWindowsFormsEditorService from the provider to show the dialog. A
' ColorStatus2 value is passed through ColorStatus by Convert and Convert2 because the dialog is
' built from a ColorStatus.
Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports System.Drawing.Design

''' <summary>
''' ColorStatusクラスをUITypeEditorで設定する時に使用します。
''' </summary>
''' <remarks></remarks>
Public Class ColorStatusEditor
    Inherits UITypeEditor

    ''' <summary>
    ''' エディタのスタイルを返します。
    ''' </summary>
    ''' <returns>UITypeEditorEditStyleを指定します。</returns>
    ''' <remarks></remarks>
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        ' Both type checks test context for Nothing first, because the property type is read from
        ' context.PropertyDescriptor.
        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(ColorStatus) Then
            Return UITypeEditorEditStyle.Modal
        End If
        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(ColorStatus2) Then
            Return UITypeEditorEditStyle.Modal
        End If
        Return MyBase.GetEditStyle(context)
    End Function
    ''' <summary>
    ''' エディタのダイアログを返します
    ''' </summary>
    ''' <param name="context"></param>
    ''' <param name="provider"></param>
    ''' <param name="value">プロパティ値</param>
    ''' <returns>色状態データを返します</returns>
    ''' <remarks></remarks>
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(ColorStatus) Then
            Dim edSvc As IWindowsFormsEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
            ' A null value cannot be loaded into the dialog, so an error message is shown and the
            ' same null is handed back, which leaves the property unchanged.
            If value Is Nothing Then
                EditStyle.ShowEditErrorMessage()
                Return value
            End If
            Dim Data As ColorStatus = CType(value, ColorStatus)

            ' EditStyle.WithFocus is passed as the dialog's focus setting, which prepares its
            ' controls for use from a type editor.
            Dim dlg As New frmColorStatusDialog(Data, EditStyle.WithFocus)

            ' Only OK replaces Data with the dialog's result; on Cancel the original value object
            ' is returned as it was.
            If edSvc.ShowDialog(dlg) = DialogResult.OK Then
                Data = dlg._Ctrl.AllData
            End If
            ' The result is read from dlg._Ctrl before this Dispose, so the order of these two
            ' steps matters.
            dlg.Dispose()
            dlg = Nothing
            Return Data
        ElseIf context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(ColorStatus2) Then
            Dim edSvc As IWindowsFormsEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
            If value Is Nothing Then
                EditStyle.ShowEditErrorMessage()
                Return value
            End If
            Dim Data2 As ColorStatus2 = CType(value, ColorStatus2)
            ' The ColorStatus2 value is converted to a ColorStatus for the dialog and converted
            ' back with Convert2 only on OK; on Cancel the original Data2 object is returned.
            Dim Data As ColorStatus = Data2.Convert()

            Dim dlg As New frmColorStatusDialog(Data, EditStyle.WithFocus)

            If edSvc.ShowDialog(dlg) = DialogResult.OK Then
                Data = dlg._Ctrl.AllData
                Data2 = ColorStatus2.Convert2(Data)
            End If
            dlg.Dispose()
            dlg = Nothing
            Return Data2
        End If
        Return MyBase.EditValue(context, provider, value)
    End Function
End Class
