' A button that by default cannot take focus, so clicking it leaves focus where it was.
' _IsSelectable reads and writes the Selectable control style directly, and the designer hides
' that property.
Option Strict On
Option Explicit On

Imports System.ComponentModel

<Description("フォーカス無しのボタンコントロールです。(Buttonの継承クラス)"), _
    ToolboxBitmap(GetType(Button))> _
<Designer(GetType(UnselectButton.UnselectButtonDesigner))> _
Public Class UnselectButton
    Inherits Button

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
        ' Selectable is turned off here, which matches the False default declared on
        ' _IsSelectable.
        MyBase.SetStyle(ControlStyles.Selectable, False)
        Me.Cursor = Cursors.Hand
    End Sub

    Friend Class UnselectButtonDesigner
        Inherits System.Windows.Forms.Design.ControlDesigner

        Protected Overrides Sub PostFilterProperties(ByVal properties As System.Collections.IDictionary)
            MyBase.PostFilterProperties(properties)
            properties.Remove("_IsSelectable")
        End Sub
    End Class
End Class
