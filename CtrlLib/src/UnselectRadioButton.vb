' A radio button drawn as a push button that cannot take focus by default and shows its state
' through its background: _SelectionColor when checked and _NormalColor otherwise. The color
' setters and OnCheckedChanged are the code in this class that writes BackColor, so the designer
' hides BackColor, ForeColor and Appearance.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Drawing.Design

<Description("フォーカス無しのラジオボタンコントロールです。(RadioButtonの継承クラス)"), _
    ToolboxBitmap(GetType(RadioButton))> _
<Designer(GetType(UnselectRadioButton.UnselectRadioButtonDesigner))> _
Public Class UnselectRadioButton
    Inherits RadioButton

    Private _NmlColor As Color = System.Drawing.SystemColors.Control
    Private _SelColor As Color = Color.Lime

    Public Sub New()
        ' Button appearance with centered text is fixed here and then locked, because the designer
        ' hides Appearance.
        Me.SetStyle(Windows.Forms.ControlStyles.Selectable, False)
        Me.Appearance = Windows.Forms.Appearance.Button
        Me.TextAlign = ContentAlignment.MiddleCenter
    End Sub

    <Description("コントロールのフォーカス取得の可・不可を指定します。"), Category("カスタム"), DefaultValue(False)> _
    Public Property _IsSelectable() As Boolean
        Get
            Return MyBase.GetStyle(Windows.Forms.ControlStyles.Selectable)
        End Get
        Set(ByVal value As Boolean)
            MyBase.SetStyle(Windows.Forms.ControlStyles.Selectable, value)
        End Set
    End Property

    <Category("カスタム"), Description("コントロール非選択時の背景色を指定します。"), DefaultValue(GetType(Color), "Control")> _
    Public Property _NormalColor() As Color
        Get
            Return _NmlColor
        End Get
        Set(ByVal value As Color)
            _NmlColor = value
            ' Applied at once only when unchecked. For example, changing _NormalColor while
            ' checked takes effect the next time the button is unchecked.
            If Me.Checked = False Then
                Me.BackColor = value
            End If
        End Set
    End Property

    <Description("コントロール選択時の背景色を指定します。"), Category("カスタム"), DefaultValue(GetType(Color), "Lime")> _
    Public Property _SelectionColor() As Color
        Get
            Return _SelColor
        End Get
        Set(ByVal value As Color)
            _SelColor = value
            ' The same rule applies for the checked state.
            If Me.Checked = True Then
                Me.BackColor = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fires for both directions of a Checked change, including a radio being cleared when a
    ''' sibling in the same container is checked. Each button in a group therefore repaints itself.
    ''' </summary>
    Protected Overrides Sub OnCheckedChanged(ByVal e As System.EventArgs)
        MyBase.OnCheckedChanged(e)
        If Me.Checked = True Then
            Me.BackColor = _SelColor
        Else
            Me.BackColor = _NmlColor
        End If
    End Sub

    Friend Class UnselectRadioButtonDesigner
        Inherits System.Windows.Forms.Design.ControlDesigner

        Protected Overrides Sub PostFilterProperties(ByVal properties As System.Collections.IDictionary)
            MyBase.PostFilterProperties(properties)
            properties.Remove("_IsSelectable")
            properties.Remove("Appearance")
            properties.Remove("BackColor")
            properties.Remove("ForeColor")
        End Sub
    End Class
End Class
