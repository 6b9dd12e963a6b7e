' Provides a property-grid editor for a property named "Device". It shows frmDeviceDialog modally
' through the Windows Forms editor service, starting from the current string value. It returns the
' dialog control's Device when the user presses OK, and the original value otherwise. Any other
' property, or a call without a context, falls back to the base UITypeEditor behaviour.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

Public Class DeviceEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        If (context IsNot Nothing) AndAlso _
            (context.PropertyDescriptor.Name = "Device") Then
            Return UITypeEditorEditStyle.Modal
        End If
        Return MyBase.GetEditStyle(context)
    End Function

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If (context IsNot Nothing) AndAlso _
            (context.PropertyDescriptor.Name = "Device") Then
            Dim svcEditor As IWindowsFormsEditorService = _
                DirectCast(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)

            ' A Nothing value shows the edit error message and is returned unchanged, before any
            ' dialog is built.
            If value Is Nothing Then
                EditStyle.ShowEditErrorMessage()
                Return value
            End If

            Dim newValue$
            Dim frmDev As New frmDeviceDialog(CStr(value), EditStyle.WithFocus)

            If svcEditor.ShowDialog(frmDev) = DialogResult.OK Then
                newValue = frmDev._Ctrl.Device
            Else
                newValue = CStr(value)
            End If
            ' The result has already been read from _Ctrl, so the form can be disposed before
            ' returning.
            frmDev.Dispose()
            frmDev = Nothing
            Return newValue
        End If
        Return MyBase.EditValue(context, provider, value)
    End Function
End Class
