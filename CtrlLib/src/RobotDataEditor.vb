' Lets the property grid edit RobotData and RobotData2 properties through a modal
' frmRobotDataDialog. GetEditStyle reports Modal for those two property types so the grid offers
' an ellipsis button. EditValue opens the dialog through the editor service and returns the
' control's AllData when the user confirms. RobotData2 values are converted to RobotData for
' editing and converted back only on OK, and any other property type falls through to the base
' editor.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel

Public Class RobotDataEditor
    Inherits System.Drawing.Design.UITypeEditor


    Public Overloads Overrides Function GetEditStyle( _
                    ByVal context As ITypeDescriptorContext) _
                    As System.Drawing.Design.UITypeEditorEditStyle

        If context IsNot Nothing Then
            If context.PropertyDescriptor.PropertyType Is GetType(RobotData) Then
                Return Drawing.Design.UITypeEditorEditStyle.Modal
            End If
            If context.PropertyDescriptor.PropertyType Is GetType(RobotData2) Then
                Return Drawing.Design.UITypeEditorEditStyle.Modal
            End If
        End If
        Return MyBase.GetEditStyle(context)
    End Function
    Public Overloads Overrides Function EditValue( _
                    ByVal context As ITypeDescriptorContext, _
                    ByVal provider As IServiceProvider, _
                    ByVal value As Object) _
                    As Object

        If (context IsNot Nothing) Then
            If context.PropertyDescriptor.PropertyType Is GetType(RobotData) Then
                Dim edSvc As System.Windows.Forms.Design.IWindowsFormsEditorService = _
                    CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), _
                          System.Windows.Forms.Design.IWindowsFormsEditorService)

                ' A Nothing value cannot be loaded into the dialog, so an error message is shown
                ' and the value is returned unchanged.
                If (value Is Nothing) Then
                    EditStyle.ShowEditErrorMessage()
                    Return value
                End If

                Dim Data As RobotData = CType(value, RobotData)
                Dim frm As New frmRobotDataDialog(Data, EditStyle.WithFocus)

                ' Cancel leaves Data as the value passed in, so the grid sees no change; the form
                ' is disposed either way.
                If (edSvc.ShowDialog(frm) = DialogResult.OK) Then
                    Data = frm._Ctrl.AllData
                End If

                frm.Dispose()
                frm = Nothing

                Return Data
            End If
            If context.PropertyDescriptor.PropertyType Is GetType(RobotData2) Then
                Dim edSvc As System.Windows.Forms.Design.IWindowsFormsEditorService = _
                    CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), _
                          System.Windows.Forms.Design.IWindowsFormsEditorService)

                If (value Is Nothing) Then
                    EditStyle.ShowEditErrorMessage()
                    Return value
                End If

                Dim Data2 As RobotData2 = CType(value, RobotData2)
                ' The dialog only works on RobotData, so the value is converted before editing and
                ' converted back on OK; on cancel the original RobotData2 object is returned.
                Dim Data As RobotData = Data2.Convert
                Dim frm As New frmRobotDataDialog(Data, EditStyle.WithFocus)

                If (edSvc.ShowDialog(frm) = DialogResult.OK) Then
                    Data = frm._Ctrl.AllData
                    Data2 = RobotData2.Convert2(Data)
                End If

                frm.Dispose()
                frm = Nothing

                Return Data2
            End If
        End If
        Return MyBase.EditValue(context, provider, value)
    End Function
End Class
