' Edits lists of CompareColorInfo or CompareColorInfo2 in the property grid by opening a modal
' frmCompareColorInfoDialog through IWindowsFormsEditorService. GetEditStyle and EditValue check
' the same two property types, so only those two get the modal editor. The dialog works only on
' CompareColorInfo. A CompareColorInfo2 list is converted to that type before the dialog opens,
' and the results are converted back after OK. Any other property type is passed to the base
' UITypeEditor.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

Public Class CompareColorInfoEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle( _
            ByVal context As ITypeDescriptorContext) _
            As UITypeEditorEditStyle

        ' The match is on the exact property type, so a type derived from either list falls to the
        ' base style. Modal makes the grid offer a button that calls EditValue.
        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(List(Of CompareColorInfo)) Then
            Return UITypeEditorEditStyle.Modal

        ElseIf context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(List(Of CompareColorInfo2)) Then
            Return UITypeEditorEditStyle.Modal

        Else
            Return MyBase.GetEditStyle(context)
        End If
    End Function

    Public Overrides Function EditValue( _
            ByVal context As ITypeDescriptorContext, _
            ByVal provider As System.IServiceProvider, _
            ByVal value As Object) As Object

        'コントロールが、設定を行う場合
        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(List(Of CompareColorInfo)) Then

            'ダイアログの呼び出し用のサービス
            Dim edSvc As IWindowsFormsEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)

            ' A null list shows an error message and is returned as Nothing. No dialog opens.
            If value Is Nothing Then
                EditStyle.ShowEditErrorMessage()
                Return value

            Else
                Dim Data As List(Of CompareColorInfo) = CType(value, List(Of CompareColorInfo))
                Dim dlg As New CtrlLib.frmCompareColorInfoDialog(Data, EditStyle.WithFocus)
                If edSvc.ShowDialog(dlg) = DialogResult.OK Then
                    ' On OK the result is the control's AllData list. On any other result the
                    ' original list reference is returned unchanged.
                    Data = dlg._Ctrl.AllData
                End If
                'OKでもキャンセルでも、参照値を残さないため、リソースを破棄します。
                dlg.Dispose()
                dlg = Nothing
                Return Data
            End If

        'コントロールが、設定を行う場合
        ElseIf context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(List(Of CompareColorInfo2)) Then

            'ダイアログの呼び出し用のサービス
            Dim edSvc As IWindowsFormsEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)

            If value Is Nothing Then
                EditStyle.ShowEditErrorMessage()
                Return value

            Else
                ' Each CompareColorInfo2 is converted in order into a new CompareColorInfo list,
                ' because the dialog takes only that type.
                Dim Data0 As New List(Of CompareColorInfo)
                Dim Data As List(Of CompareColorInfo2) = CType(value, List(Of CompareColorInfo2))
                For Each one2 As CompareColorInfo2 In Data
                    Data0.Add(one2.Convert())
                Next
                Dim dlg As New CtrlLib.frmCompareColorInfoDialog(Data0, EditStyle.WithFocus)
                If edSvc.ShowDialog(dlg) = DialogResult.OK Then
                    Data0 = dlg._Ctrl.AllData
                    ' The caller's list is cleared and refilled in place, so the same instance
                    ' returned below holds the edited items. On cancel it keeps its old contents.
                    Data.Clear()
                    For Each one As CompareColorInfo In Data0
                        Data.Add(CompareColorInfo2.Convert2(one))
                    Next
                End If
                'OKでもキャンセルでも、参照値を残さないため、リソースを破棄します。
                dlg.Dispose()
                dlg = Nothing
                Return Data
            End If

        Else
            ' Properties of other types get the base editor's behaviour.
            Return MyBase.EditValue(context, provider, value)
        End If
    End Function


End Class
