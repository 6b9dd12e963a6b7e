' Provides the design-time editor for properties typed List(Of MatchInformation) or List(Of
' MatchInformation2). GetEditStyle gives both types a modal "..." button, and EditValue opens
' frmMatchInformationDialog through the Windows Forms editor service. On OK it returns the data
' read from the dialog's control. For List(Of MatchInformation2), each item is converted to
' MatchInformation before the dialog opens and converted back after OK. Any other property type
' falls back to the base UITypeEditor.
Option Explicit On 
Option Strict Off

Imports System.ComponentModel
Imports System.Drawing.Design

''' <summary>
''' MatchInformationコレクションを編集する為のエディタクラス
''' </summary>
Public Class MatchInformationEditor

    Inherits UITypeEditor

    'Editセレクタで表示されるモーダルダイアログ(値を編集するUITypeEditorエディタ)を呼び出すには、
    'オーバライドして呼び出し

    '--- 編集モード
    Public Overrides Function GetEditStyle( _
            ByVal context As ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle

        ' When context is Nothing, as when the editor is queried outside a property grid, the base
        ' style is returned.
        If Not context Is Nothing Then
            If context.PropertyDescriptor.PropertyType Is GetType(List(Of MatchInformation)) Then
                'ダイアログボックスを開く[...]ボタンが表示されます。
                Return UITypeEditorEditStyle.Modal
            ElseIf context.PropertyDescriptor.PropertyType Is GetType(List(Of MatchInformation2)) Then
                ' The older element type gets the same modal button, because EditValue converts
                ' its items so one dialog serves both types.
                Return UITypeEditorEditStyle.Modal
            End If
        End If

        'それ以外(通常はNone):デフォルトのエディタを使う
        Return MyBase.GetEditStyle(context)
    End Function

    Public Overloads Overrides Function EditValue( _
        ByVal context As ITypeDescriptorContext, _
        ByVal provider As IServiceProvider, _
        ByVal value As Object _
    ) As Object

        ' Taken from the provider; showing the form through this service makes it modal to the
        ' property grid.
        Dim edSv As System.Windows.Forms.Design.IWindowsFormsEditorService

        If Not context Is Nothing Then
            If context.PropertyDescriptor.PropertyType Is GetType(List(Of MatchInformation)) Then
                'IWindowsFormsEditorServiceの取得
                edSv = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
                ' A Nothing collection shows an error message and is returned unchanged, so the
                ' property keeps its value.
                If value Is Nothing Then
                    EditStyle.ShowEditErrorMessage()
                    Return value
                End If

                '編集の開始(描画前の設定処理)
                Dim info As List(Of MatchInformation) = CType(value, List(Of MatchInformation)) '現在の設定情報の取り出し
                ' EditStyle.WithFocus decides whether the dialog's controls and buttons are
                ' focusable.
                Dim frm As New frmMatchInformationDialog(info, EditStyle.WithFocus)  'コレクションエディタの準備
                If edSv.ShowDialog(frm) = Windows.Forms.DialogResult.OK Then
                    ' On Cancel, info remains the incoming list object, so the property is left as
                    ' it was.
                    info = frm._Ctrl.AllData '編集結果の決定
                End If
                ' The form is disposed only after AllData has been read from its control.
                frm.Dispose()
                frm = Nothing
                Return info '返り値に決定した値を指定

            ElseIf context.PropertyDescriptor.PropertyType Is GetType(List(Of MatchInformation2)) Then
                '旧バージョンのプロパティを読み込んで上記と同様の処理を
                edSv = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
                If value Is Nothing Then
                    EditStyle.ShowEditErrorMessage()
                    Return value
                End If

                ' Each MatchInformation2 is converted into a separate list, so the dialog only
                ' ever handles MatchInformation items.
                Dim buf As New List(Of MatchInformation)
                Dim info As List(Of MatchInformation2) = CType(value, List(Of MatchInformation2))
                For Each tmp As MatchInformation2 In info
                    buf.Add(tmp.Convert)
                Next
                Dim frm As New frmMatchInformationDialog(buf, EditStyle.WithFocus)
                If edSv.ShowDialog(frm) = Windows.Forms.DialogResult.OK Then
                    buf = frm._Ctrl.AllData '編集結果の決定
                    ' On OK the incoming list is cleared and refilled in place through Convert2,
                    ' so the returned object is the same list instance that came in. On Cancel it
                    ' is returned untouched.
                    info.Clear()
                    For Each tmp As MatchInformation In buf
                        info.Add(MatchInformation2.Convert2(tmp))
                    Next
                End If
                frm.Dispose()
                frm = Nothing
                Return info '返り値に決定した値を指定
            End If
        End If

        ' Properties of any other type, or a Nothing context, get the base editor behaviour.
        Return MyBase.EditValue(context, provider, value)
    End Function
End Class
