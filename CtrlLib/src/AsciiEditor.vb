Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
''' <summary>
''' プロパティグリッド用の詳細エディタ (AscData)
''' </summary>
Public Class AsciiEditor
    Inherits UITypeEditor

    ''' <summary>
    ''' Modal makes the property grid show a button that opens EditValue. Properties of any other
    ''' type keep the base style.
    ''' </summary>
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        If (context IsNot Nothing) AndAlso (context.PropertyDescriptor.PropertyType Is GetType(AscData)) Then
            Return UITypeEditorEditStyle.Modal
        End If
        Return MyBase.GetEditStyle(context)
    End Function

    ''' <summary>
    ''' Uses the same AscData test as GetEditStyle, so the dialog opens only where the button was
    ''' offered. Other calls fall to the base editor.
    ''' </summary>
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If (context IsNot Nothing) AndAlso (context.PropertyDescriptor.PropertyType Is GetType(AscData)) Then
            Dim edSvc As IWindowsFormsEditorService = _
                DirectCast(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)

            ' With no AscData there is nothing to load into the dialog.
            ' EditStyle.ShowEditErrorMessage is called and Nothing is returned as the value.
            If value Is Nothing Then
                EditStyle.ShowEditErrorMessage()
                Return value
            End If

            Dim ASC_DATA As AscData = DirectCast(value, AscData)
            Dim frm As New frmAsciiDialog(ASC_DATA, EditStyle.WithFocus)
            ' On cancel the object passed in is returned, so the property is left as it was.
            If edSvc.ShowDialog(frm) = DialogResult.OK Then
                ' On OK the new value is whatever AllData on the dialog's control holds.
                ASC_DATA = frm._Ctrl.AllData
            End If
            ' The form is disposed only after AllData has been read from it.
            frm.Dispose()
            Return ASC_DATA
        End If
        Return MyBase.EditValue(context, provider, value)
    End Function
End Class
