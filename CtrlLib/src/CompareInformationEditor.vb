' Supplies the design-time modal editor for properties typed as List(Of CompareInformation) or
' List(Of CompareInformation2). GetEditStyle asks the property grid for a dialog button on those
' two types, and EditValue then opens frmCompareInformationDialog through the host's
' IWindowsFormsEditorService, seeding it with the current list and reading the edited rows back
' from its control on OK. CompareInformation2 items are converted to CompareInformation for
' editing and converted back afterwards.
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Text

''' <summary>
''' CompareInformation構造体のデザインモードエディタ
''' </summary>
''' <remarks></remarks>
Public Class CompareInformationEditor
    Inherits UITypeEditor

    ''' <summary>
    ''' デザインモードであることを知らせます
    ''' </summary>
    ''' <param name="context"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle

        'CompareInformation構造体のエディタであるばあい
        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(List(Of CompareInformation)) Then
            Return UITypeEditorEditStyle.Modal
        End If

        'CompareInformation構造体のエディタであるばあい
        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(List(Of CompareInformation2)) Then
            Return UITypeEditorEditStyle.Modal
        End If

        ' Any other property type, or a null context, gets the base style, so no dialog button is
        ' shown.
        Return MyBase.GetEditStyle(context)
    End Function

    ''' <summary>
    ''' ダイアログボックスを表します
    ''' </summary>
    ''' <param name="context"></param>
    ''' <param name="provider"></param>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>
    Public Overloads Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object

        ' This is the same type test as GetEditStyle, so only properties that asked for Modal
        ' reach the dialog.
        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(List(Of CompareInformation)) Then

            'エディタを表示するダイアログを取り出す
            Dim wfes As System.Windows.Forms.Design.IWindowsFormsEditorService = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
            Dim Lst As List(Of CompareInformation)
            ' A null list has nothing to edit, so the error message is shown and the property
            ' keeps Nothing.
            If value Is Nothing Then
                EditStyle.ShowEditErrorMessage()
                Return value
            Else
                Lst = CType(value, List(Of CompareInformation))
            End If

            'フォーカス有り無し設定読込
            '読込元項目は下記のリストに記載あり
            'http://msdn2.microsoft.com/en-us/library/system.windows.forms.design.propertygrid(vs.80).aspx
            'DesignMode.Win32
            Dim Ctl As New CtrlLib.frmCompareInformationDialog(Lst, EditStyle.WithFocus)

            ' Only OK replaces the list; on Cancel the instance that was passed in is returned
            ' unchanged.
            If wfes.ShowDialog(Ctl) = DialogResult.OK Then
                Lst = Ctl._Ctrl.AllData
            End If
            ' The dialog is created for each edit and disposed here, whichever way it closed.
            Ctl.Dispose()
            Ctl = Nothing

            Return Lst
        End If

        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(List(Of CompareInformation2)) Then

            'エディタを表示するダイアログを取り出す
            Dim wfes As System.Windows.Forms.Design.IWindowsFormsEditorService = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
            ' The dialog works only on CompareInformation, so a separate working list is filled
            ' with a converted copy of each CompareInformation2 item.
            Dim Lst As New List(Of CompareInformation)
            Dim Lst2 As List(Of CompareInformation2)
            If value Is Nothing Then
                EditStyle.ShowEditErrorMessage()
                Return value
            Else
                Lst2 = CType(value, List(Of CompareInformation2))

                For Each _CompareInformation2 As CompareInformation2 In Lst2
                    Lst.Add(_CompareInformation2.Convert)
                Next

            End If

            'フォーカス有り無し設定読込
            '読込元項目は下記のリストに記載あり
            'http://msdn2.microsoft.com/en-us/library/system.windows.forms.design.propertygrid(vs.80).aspx
            'DesignMode.Win32
            Dim Ctl As New CtrlLib.frmCompareInformationDialog(Lst, EditStyle.WithFocus)

            If wfes.ShowDialog(Ctl) = DialogResult.OK Then
                Lst = Ctl._Ctrl.AllData
                ' The original list instance is cleared and refilled in place with Convert2
                ' results, so three edited rows leave Lst2 holding exactly three entries.
                Lst2.Clear()
                For Each _CompareInformation As CompareInformation In Lst
                    Lst2.Add(CompareInformation2.Convert2(_CompareInformation))
                Next

            End If
            Ctl.Dispose()
            Ctl = Nothing

            ' After Cancel, Lst2 was never touched, so the property keeps its previous contents.
            Return Lst2
        End If


        Return MyBase.EditValue(context, provider, value)
    End Function
End Class
