' A property-grid editor that opens a modal dialog for properties typed exactly List(Of
' CompareDrawInfo) or List(Of CompareDrawInfo2), and leaves every other case to the base
' UITypeEditor. The first list type is handed to frmCompareDrawInfoDialog as is; on OK, the
' control's AllData becomes the new value. The second type is converted item by item into
' CompareDrawInfo for editing. On OK, the results are converted back into the same list instance
' that was passed in.
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.ComponentModel

Public Class CompareDrawInfoEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        If context IsNot Nothing Then
            ' The type check is exact identity, so a subclass of either list type gets the base
            ' edit style.
            If context.PropertyDescriptor.PropertyType Is GetType(List(Of CompareDrawInfo)) Then Return UITypeEditorEditStyle.Modal
            If context.PropertyDescriptor.PropertyType Is GetType(List(Of CompareDrawInfo2)) Then Return UITypeEditorEditStyle.Modal
        End If
        Return MyBase.GetEditStyle(context)

    End Function

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If context IsNot Nothing Then
            If context.PropertyDescriptor.PropertyType Is GetType(List(Of CompareDrawInfo)) Then
                Dim service As IWindowsFormsEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
                ' A null value shows EditStyle's error message and is returned unchanged, without
                ' opening the dialog.
                If value Is Nothing Then
                    EditStyle.ShowEditErrorMessage()
                    Return value
                End If
                Dim Data As List(Of CompareDrawInfo) = CType(value, List(Of CompareDrawInfo))

                Dim dialog As New frmCompareDrawInfoDialog(Data, EditStyle.WithFocus) ' With Focus
                If service.ShowDialog(dialog) = Windows.Forms.DialogResult.OK Then
                    ' On any result other than OK, the list that came in is returned.
                    Data = dialog._Ctrl.AllData
                End If
                dialog.Dispose()
                dialog = Nothing
                Return Data

            ElseIf context.PropertyDescriptor.PropertyType Is GetType(List(Of CompareDrawInfo2)) Then
                Dim service As IWindowsFormsEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
                If value Is Nothing Then
                    EditStyle.ShowEditErrorMessage()
                    Return value
                End If
                ' Editing happens on converted copies, so Org stays untouched unless the user
                ' confirms with OK.
                Dim Data As New List(Of CompareDrawInfo)
                Dim Org As List(Of CompareDrawInfo2) = CType(value, List(Of CompareDrawInfo2))

                For Each old As CompareDrawInfo2 In Org
                    Data.Add(old.Convert())
                Next

                Dim dialog As New frmCompareDrawInfoDialog(Data, EditStyle.WithFocus) ' With Focus
                If service.ShowDialog(dialog) = Windows.Forms.DialogResult.OK Then
                    Data = dialog._Ctrl.AllData
                    ' Org is cleared and refilled in place, so the caller's own list object is
                    ' updated and returned rather than a new one.
                    Org.Clear()
                    For Each old As CompareDrawInfo In Data
                        Org.Add(CompareDrawInfo2.Convert2(old))
                    Next
                End If
                dialog.Dispose()
                dialog = Nothing
                Return Org
            End If
        End If
        ' A null context, or any other property type, is handled by the base editor.
        Return MyBase.EditValue(context, provider, value)

    End Function

End Class
