' A designer property editor that opens a modal dialog for properties of type List(Of CmdAct) or
' List(Of CmdAct2) and returns the edited list. A List(Of CmdAct) is handed straight to
' frmCmdActDialog. On OK the editor returns the list read back from the dialog's control. A
' List(Of CmdAct2) is first converted item by item to CmdAct for the dialog. On OK it is refilled
' in place with the converted results. A null value or a Cancel leaves the property as it was.
Imports System.Drawing.Design
Imports System.ComponentModel

'CmdActクラス一覧エディタ
Public Class CmdActEditor
    Inherits System.Drawing.Design.UITypeEditor
    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        ' Only these two list types get the modal style; any other property type, or a null
        ' context, falls back to the base editor's style.
        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(List(Of CmdAct)) Then
            Return UITypeEditorEditStyle.Modal
        End If
        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(List(Of CmdAct2)) Then
            Return UITypeEditorEditStyle.Modal
        End If
        Return MyBase.GetEditStyle(context)
    End Function
    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(List(Of CmdAct)) Then
            Dim isp As System.Windows.Forms.Design.IWindowsFormsEditorService, lst As List(Of CmdAct)
            isp = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
            ' A null list is not edited: an error message is shown and null is returned, so the
            ' property keeps its value.
            If value Is Nothing Then
                EditStyle.ShowEditErrorMessage()
                Return value
            End If
            lst = CType(value, List(Of CmdAct))

            Dim wf As New CtrlLib.frmCmdActDialog(lst, EditStyle.WithFocus)
            Dim DialogR As System.Windows.Forms.DialogResult = isp.ShowDialog(wf)
            If DialogR = Windows.Forms.DialogResult.OK Then
                ' On any result other than OK, lst is still the original object, so Cancel returns
                ' the property unchanged.
                lst = wf._Ctrl.AllData
            End If
            wf.Dispose() : wf = Nothing
            Return lst
        End If

        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(List(Of CmdAct2)) Then
            Dim isp As System.Windows.Forms.Design.IWindowsFormsEditorService
            isp = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
            If value Is Nothing Then
                EditStyle.ShowEditErrorMessage()
                Return value
            End If
            ' The dialog works on converted copies in lstact; the CmdAct2 items in lst2 are not
            ' touched until OK is confirmed.
            Dim lstact As New List(Of CmdAct)
            Dim act As CmdAct
            Dim lst2 As List(Of CmdAct2) = CType(value, List(Of CmdAct2))
            Dim act2 As CmdAct2
            For Each act2 In lst2
                lstact.Add(act2.Convert)
            Next act2

            Dim wf As New CtrlLib.frmCmdActDialog(lstact, EditStyle.WithFocus)
            Dim DialogR As System.Windows.Forms.DialogResult = isp.ShowDialog(wf)
            If DialogR = Windows.Forms.DialogResult.OK Then
                lstact = wf._Ctrl.AllData
                ' lst2 is cleared and refilled in place, so the same list object is returned. For
                ' example, if it held three items and the user removed one, it now holds two, each
                ' converted back with Convert2.
                lst2.Clear()
                For Each act In lstact
                    lst2.Add(CmdAct2.Convert2(act))
                Next act
            End If
            wf.Dispose() : wf = Nothing
            Return lst2
        End If
        ' Properties of any other type go to the base editor.
        Return MyBase.EditValue(context, provider, value)
    End Function
End Class
