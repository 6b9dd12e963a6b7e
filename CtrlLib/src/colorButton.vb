' A button whose background, text color and caption are driven by a Status object. When Status
' raises ConditionChanged, the handler copies the event's colors and text onto the button.
' _UpdateStateCondition pulls the same three values on demand. Because Status supplies these
' values, the designer hides BackColor, ForeColor and Text, and it writes the members of Status
' rather than replacing the object.
Option Explicit On
Option Strict On

Imports System.ComponentModel

<DefaultProperty("_StateCondition"), ToolboxBitmap(GetType(Button)), _
    Designer(GetType(ColorButton.ColorButtonDesigner)), Description("色表示付きのボタンコントロールです。(Buttonの継承クラス)")> _
Public Class ColorButton
    Inherits Button

    Public Sub New()
        Me.SetStyle(Windows.Forms.ControlStyles.Selectable, False)
        Me.Cursor = Cursors.Hand
        _Sts = New Status
    End Sub

    ''' <summary>
    ''' The field is WithEvents, so assigning a new Status through the setter or
    ''' Reset_StateCondition moves the ConditionChanged handler to the new object.
    ''' </summary>
    Private WithEvents _Sts As Status

    <Description("コントロールのフォーカス取得の可・不可を指定します。"), DefaultValue(False), Category("カスタム")> _
    Public Property _IsSelectable() As Boolean
        Get
            Return Me.GetStyle(Windows.Forms.ControlStyles.Selectable)
        End Get
        Set(ByVal value As Boolean)
            Me.SetStyle(Windows.Forms.ControlStyles.Selectable, value)
        End Set
    End Property

    <TypeConverter(GetType(ExpandableObjectConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
        Description("コントロールの表示状態設定を示します。"), Category("カスタム")> _
    Public Property _StateCondition() As Status
        Get
            Return _Sts
        End Get
        Set(ByVal value As Status)
            _Sts = value
        End Set
    End Property

    Public Sub _UpdateStateCondition()
        Dim bColor As Color
        Dim tColor As Color
        Dim str As String = ""

        ' Status fills the three locals, and they are then copied onto the button, so it can be
        ' refreshed without waiting for ConditionChanged.
        _Sts.GetStateInfomation(bColor, tColor, str)
        Me.BackColor = bColor
        Me.ForeColor = tColor
        Me.Text = str

    End Sub

    Private Sub State_ConditionChanged(ByVal sender As Object, ByVal e As Status.StateInfoEventArgs) Handles _Sts.ConditionChanged

        Me.BackColor = e.BackColor
        Me.ForeColor = e.ForeColor
        Me.Text = e.StatusText

    End Sub

    Private Function ShouldSerialize_StateCondition() As Boolean
        With Me._Sts
            ' The state counts as untouched, and is left out of the form's code, only when every
            ' listed member matches these values. Any single difference causes it to be
            ' serialized.
            If (.Use = False) AndAlso (.Device = "") AndAlso (.ValueType = ValueCompare.DataType.INT16) AndAlso (.JudgeInfo.Count = 0) AndAlso (.Value = 0) Then
                If (.BackColor.Equals(System.Drawing.SystemColors.Control) = True) AndAlso (.ForeColor.Equals(System.Drawing.SystemColors.ControlText) = True) AndAlso (.Text = "") Then
                    Return False
                End If
            End If
        End With
        Return True
    End Function

    Private Sub Reset_StateCondition()
        _Sts = New Status
    End Sub

    Friend Class ColorButtonDesigner
        Inherits System.Windows.Forms.Design.ControlDesigner

        Protected Overrides Sub PostFilterProperties(ByVal properties As System.Collections.IDictionary)
            MyBase.PostFilterProperties(properties)
            properties.Remove("BackColor")
            properties.Remove("ForeColor")
            properties.Remove("Text")
        End Sub
    End Class
End Class
