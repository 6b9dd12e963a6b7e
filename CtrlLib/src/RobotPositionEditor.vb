' Supplies a property-grid editor that opens frmRobotPositionDialog modally for properties typed
' List(Of RobotPosition) or List(Of RobotPosition2). GetEditStyle and EditValue test the same two
' property types, so the grid offers a modal button only where EditValue can handle the value, and
' every other type falls back to the base UITypeEditor. A RobotPosition2 list is converted entry
' by entry to RobotPosition for the dialog and written back into the same list on OK.
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports System.ComponentModel
Imports System.Drawing.Design

''' <summary>
''' ロボット位置設定エディタ
''' </summary>
Public Class RobotPositionEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        If context Is Nothing = False Then
            ' Only the exact generic list types match, so a derived list type falls through to the
            ' base style.
            If context.PropertyDescriptor.PropertyType Is GetType(List(Of RobotPosition)) Then
                Return UITypeEditorEditStyle.Modal
            End If
            If context.PropertyDescriptor.PropertyType Is GetType(List(Of RobotPosition2)) Then
                Return UITypeEditorEditStyle.Modal
            End If
        End If

        Return MyBase.GetEditStyle(context)
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, _
                                        ByVal provider As System.IServiceProvider, _
                                        ByVal value As Object) As Object

        If context Is Nothing = False Then
            If context.PropertyDescriptor.PropertyType Is GetType(List(Of RobotPosition)) Then
                Dim service As IWindowsFormsEditorService = provider.GetService(GetType(IWindowsFormsEditorService))

                ' A null list is reported through EditStyle.ShowEditErrorMessage and returned as
                ' is, so the dialog is never opened with no data.
                If value Is Nothing Then
                    EditStyle.ShowEditErrorMessage()
                    Return value
                End If

                Dim Data As List(Of RobotPosition) = CType(value, List(Of RobotPosition))

                Dim f As New frmRobotPositionDialog(Data, EditStyle.WithFocus)
                If service.ShowDialog(f) = DialogResult.OK Then
                    ' On Cancel the original list object is returned unchanged; on OK the property
                    ' receives whatever list the dialog's control now holds.
                    Data = f._Ctrl.AllData
                End If
                f.Dispose()
                f = Nothing
                Return Data
            End If

            If context.PropertyDescriptor.PropertyType Is GetType(List(Of RobotPosition2)) Then
                Dim service As IWindowsFormsEditorService = provider.GetService(GetType(IWindowsFormsEditorService))

                If value Is Nothing Then
                    EditStyle.ShowEditErrorMessage()
                    Return value
                End If

                ' The dialog works only on RobotPosition, so edits happen on this converted copy
                ' and leave data2 untouched until OK.
                Dim data1 As New List(Of RobotPosition)
                Dim data2 As List(Of RobotPosition2) = CType(value, List(Of RobotPosition2))

                For Each d As RobotPosition2 In data2
                    data1.Add(d.Convert)
                Next

                Dim f As New frmRobotPositionDialog(data1, EditStyle.WithFocus)
                If service.ShowDialog(f) = DialogResult.OK Then
                    data1 = f._Ctrl.AllData

                    ' data2 is cleared and refilled in place, so the returned object is the same
                    ' list instance; for example, three entries edited down to two leave data2
                    ' holding two converted entries.
                    data2.Clear()
                    For Each d As RobotPosition In data1
                        data2.Add(RobotPosition2.Convert2(d))
                    Next
                End If
                f.Dispose()
                f = Nothing

                Return data2
            End If
        End If

        Return MyBase.EditValue(context, provider, value)
    End Function

End Class
