' A radio button that by default cannot take focus and keeps the standard round appearance.
' _IsSelectable maps straight onto the Selectable control style.
Option Explicit On
Option Strict On

Imports System.ComponentModel

<Description("フォーカス無しのラジオボタンコントロールです。(RadioButtonの継承クラス)"), _
    ToolboxBitmap(GetType(RadioButton))> _
<Designer(GetType(UnselectRadio.UnselectRadioDesigner))> _
Public Class UnselectRadio
    Inherits RadioButton


    <Category("カスタム"), Description("コントロールのフォーカス取得の可・不可を指定します。"), DefaultValue(False)> _
    Public Property _IsSelectable() As Boolean
        Get
            Return MyBase.GetStyle(ControlStyles.Selectable)
        End Get
        Set(ByVal value As Boolean)
            MyBase.SetStyle(ControlStyles.Selectable, value)
        End Set
    End Property
    Public Sub New()
        ' The style is off from the start, which matches the property's DefaultValue of False.
        MyBase.SetStyle(ControlStyles.Selectable, False)
    End Sub


    Friend Class UnselectRadioDesigner
        Inherits System.Windows.Forms.Design.ControlDesigner

        ''' <summary>
        ''' Hiding Appearance keeps the round look fixed at design time, and _IsSelectable is hidden
        ''' as well.
        ''' </summary>
        Protected Overrides Sub PostFilterProperties(ByVal properties As System.Collections.IDictionary)
            MyBase.PostFilterProperties(properties)
            properties.Remove("_IsSelectable")
            properties.Remove("Appearance")
        End Sub
    End Class
End Class
