' A check box that by default cannot take focus. _IsSelectable reads and writes the Selectable
' control style rather than a field, so it always reflects the control's current style.
Option Explicit On
Option Strict On

Imports System.ComponentModel

<Description("フォーカス無しのチェックボックスコントロールです。(CheckBoxの継承クラス)"), _
    ToolboxBitmap(GetType(CheckBox))> _
<Designer(GetType(UnselectCheck.UnselectCheckDesigner))> _
Public Class UnselectCheck
    Inherits CheckBox

    Public Sub New()
        ' The style is off from construction, which is why the property's DefaultValue is False.
        MyBase.SetStyle(ControlStyles.Selectable, False)
    End Sub

    <Description("コントロールのフォーカス取得の可・不可を指定します。"), Category("カスタム"), DefaultValue(False)> _
    Public Property _IsSelectable() As Boolean
        Get
            Return MyBase.GetStyle(ControlStyles.Selectable)
        End Get
        Set(ByVal value As Boolean)
            MyBase.SetStyle(ControlStyles.Selectable, value)
        End Set
    End Property
    '-----------------------------------------------------------------------------------------
    '   コントロールの設定
    '-----------------------------------------------------------------------------------------
    Friend Class UnselectCheckDesigner
        Inherits System.Windows.Forms.Design.ControlDesigner

        ''' <summary>
        ''' Hides _IsSelectable and Appearance from the Properties window, so designers keep the
        ''' normal check-box look and the unfocusable default.
        ''' </summary>
        Protected Overrides Sub PostFilterProperties(ByVal properties As System.Collections.IDictionary)
            MyBase.PostFilterProperties(properties)
            properties.Remove("_IsSelectable")
            properties.Remove("Appearance")
        End Sub
    End Class
End Class
