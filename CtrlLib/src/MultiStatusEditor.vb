' Provides the design-time editor for properties of type MultiStatus or MultiStatus2. Both types
' get a modal editing style. EditValue opens a frmMultiStatusDialog on the current value and
' returns the control's AllData when the dialog ends with OK. MultiStatus2 values are converted to
' MultiStatus for the dialog and converted back afterwards.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

Public Class MultiStatusEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        ' A missing context, or any other property type, falls back to the base editor's style.
        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(MultiStatus) Then
            Return UITypeEditorEditStyle.Modal
        ElseIf context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(MultiStatus2) Then
            Return UITypeEditorEditStyle.Modal
        Else
            Return MyBase.GetEditStyle(context)
        End If
    End Function

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(MultiStatus) Then
            Dim editService As IWindowsFormsEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
            ' A null value is not edited: an error message is shown and the null is returned as it
            ' came.
            If value Is Nothing Then
                EditStyle.ShowEditErrorMessage()
                Return value
            Else
                Dim objPrm As MultiStatus = CType(value, MultiStatus)
                Dim objSts As New frmMultiStatusDialog(objPrm, EditStyle.WithFocus)
                ' Only an OK result replaces the value with the control's AllData; on Cancel the
                ' original object is returned.
                If (editService.ShowDialog(objSts) = Windows.Forms.DialogResult.OK) Then
                    objPrm = objSts._Ctrl.AllData
                End If
                ' AllData must be read before this Dispose call, because the dialog is no longer
                ' used afterwards.
                objSts.Dispose()
                objSts = Nothing
                Return objPrm
            End If
        ElseIf context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(MultiStatus2) Then
            Dim editService As IWindowsFormsEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
            If value Is Nothing Then
                EditStyle.ShowEditErrorMessage()
                Return value
            Else
                Dim objTempPrm As MultiStatus2 = CType(value, MultiStatus2)
                ' The dialog only works on MultiStatus, so Convert goes in and Convert2 comes back
                ' on OK; on Cancel the original MultiStatus2 is returned.
                Dim objPrm As MultiStatus = objTempPrm.Convert()
                Dim objSts As New frmMultiStatusDialog(objPrm, EditStyle.WithFocus)
                If (editService.ShowDialog(objSts) = Windows.Forms.DialogResult.OK) Then
                    objPrm = objSts._Ctrl.AllData
                    objTempPrm = MultiStatus2.Convert2(objPrm)
                End If
                objSts.Dispose()
                objSts = Nothing
                Return objTempPrm
            End If
        Else
            ' Other property types use the base editor's behaviour.
            Return MyBase.EditValue(context, provider, value)
        End If
    End Function

End Class
