' Gives ValueCompare properties a modal dialog editor in the property grid. GetEditStyle asks for
' a modal button only on ValueCompare-typed properties. EditValue then opens frmValueCompareDialog
' on the current value and returns either the dialog's edited data or the original object.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
''' <summary>
''' プロパティグリッド用の詳細エディタ
''' </summary>
''' <remarks></remarks>
Public Class ValueCompareEditor
    Inherits UITypeEditor

    Public Overloads Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        ' Properties of any other type, or a missing context, fall back to the base editor
        ' behavior.
        If (context IsNot Nothing) AndAlso (context.PropertyDescriptor.PropertyType Is GetType(ValueCompare)) Then
            Return UITypeEditorEditStyle.Modal
        End If

        Return MyBase.GetEditStyle(context)
    End Function

    Public Overloads Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If (context IsNot Nothing) AndAlso (context.PropertyDescriptor.PropertyType Is GetType(ValueCompare)) Then

            Dim edSvc As IWindowsFormsEditorService = _
                DirectCast(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)

            Dim propName As String = context.PropertyDescriptor.Name

            ' A missing value shows an error message and is returned unchanged, without opening
            ' the dialog.
            If value Is Nothing Then
                EditStyle.ShowEditErrorMessage()
                Return value
            End If

            Dim WORK_VC As ValueCompare = DirectCast(value, ValueCompare)

            Dim frmVC As New frmValueCompareDialog(WORK_VC, EditStyle.WithFocus)
            If (propName IsNot Nothing) AndAlso (propName <> "") Then

                ' The title comes from the property name. View is checked last, so a name
                ' containing both words gets the display title; for example, _ViewCondition gives
                ' 表示条件設定.
                If propName.Contains("Act") Then
                    frmVC.Text = "動作条件設定"
                End If
                If propName.Contains("View") Then
                    frmVC.Text = "表示条件設定"
                End If
            End If

            ' Only OK takes the dialog control's AllData; any other result returns the object that
            ' was passed in.
            If edSvc.ShowDialog(frmVC) = DialogResult.OK Then
                WORK_VC = frmVC._Ctrl.AllData

            End If
            ' Disposed only after AllData has been read, because the result comes from the
            ' dialog's control.
            frmVC.Dispose()
            frmVC = Nothing

            Return WORK_VC
        End If

        Return MyBase.EditValue(context, provider, value)
    End Function

End Class
