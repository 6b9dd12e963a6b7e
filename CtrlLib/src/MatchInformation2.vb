' Stores a match value with the back color, fore color and text to show on a match, and can copy,
' compare, print and convert itself to and from MatchInformation. Clone, CoptyTo, EqualsValue,
' ToString and both conversions all work on the same four private fields; the public __Back2 and
' __Fore2 fields take no part in any of them.
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Xml.Serialization

''' <summary>
''' 機能                :一致判定クラス
''' </summary>
<Serializable()> _
<System.ComponentModel.DefaultProperty("Value")> _
Public Class MatchInformation2
    Implements ICloneable

#Region " メンバー変数定義 "

    Private _Val As Integer = 0

    Private _Back As Color = Color.Lime
    Private _Fore As Color = SystemColors.ControlText
    Private _Text As String = ""

    ''' <summary>
    ''' Outside every copy, compare and conversion path: Clone leaves them at their default in the
    ''' new instance and CoptyTo leaves the target's values as they were.
    ''' </summary>
    Public __Back2 As Color2
    Public __Fore2 As Color2

#End Region

#Region " コンストラクタ "

    Public Sub New()
    End Sub

#End Region

#Region " 一致判定プロパティー "

    <System.ComponentModel.DefaultValue(0)> _
    <System.ComponentModel.Category("一致判定")> _
    <System.ComponentModel.Description("一致比較判断の値を示します。")> _
    Public Property Value() As Integer
        Get
            Return _Val
        End Get
        Set(ByVal Value As Integer)
            _Val = Value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps this Color out of XmlSerializer output, and DefaultValue lets the property
    ''' grid treat Lime as the unchanged value.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    <System.ComponentModel.DefaultValue(GetType(Color), "Lime")> _
    <System.ComponentModel.Category("一致判定")> _
    <System.ComponentModel.Description("一致判断時の背景色を示します。")> _
    Public Property BackColor() As Color
        Get
            Return _Back
        End Get
        Set(ByVal Value As Color)
            _Back = Value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore()> _
    <System.ComponentModel.DefaultValue(GetType(Color), "ControlText")> _
    <System.ComponentModel.Category("一致判定")> _
    <System.ComponentModel.Description("一致判断時の文字色を示します。")> _
    Public Property ForeColor() As Color
        Get
            Return _Fore
        End Get
        Set(ByVal Value As Color)
            _Fore = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("")> _
    <System.ComponentModel.Category("一致判定")> _
    <System.ComponentModel.Description("一致判断時の表示文字列を示します。")> _
    Public Property Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal Value As String)
            _Text = Value
        End Set
    End Property

#End Region

#Region " 一致判定マネージャー "

    ''' <summary>
    ''' Copies only the four private fields into a fresh instance; the string reference is shared,
    ''' which has no effect because strings are immutable.
    ''' </summary>
    Public Overridable Function [Clone]() As Object Implements System.ICloneable.Clone
        Dim ret As New MatchInformation2()
        With ret
            ._Val = Me._Val
            ._Back = Me._Back
            ._Fore = Me._Fore
            ._Text = Me._Text
        End With

        Return ret
    End Function

    Public Overridable Sub CoptyTo(ByVal dest As MatchInformation2)
        With dest
            ._Val = Me._Val
            ._Back = Me._Back
            ._Fore = Me._Fore
            ._Text = Me._Text
        End With
    End Sub

    ''' <summary>
    ''' True only when all four fields match. Color.Equals also compares the named-color state, so
    ''' Color.Red and an ARGB color with the same components count as different.
    ''' </summary>
    Public Function EqualsValue(ByVal value As MatchInformation2) As Boolean
        With value
            If (._Val = Me._Val) AndAlso _
               (._Back.Equals(Me._Back)) AndAlso _
               (._Fore.Equals(Me._Fore)) AndAlso _
               (._Text = Me._Text) Then
                Return True
            End If
        End With

        Return False
    End Function

    ''' <summary>
    ''' Known colors print by name and others as 8-digit hex ARGB. Defaults with Value 5 and Text
    ''' "ok" give "Value=5, Back=Lime, Fore=ControlText, Text=ok", and a color built from ARGB
    ''' 255,16,32,48 prints as FF102030.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder(512)

        sb.Append("Value=" & _Val.ToString() & ", ")
        If (_Back.IsKnownColor) Then
            sb.Append("Back=" & _Back.Name & ", ")
        Else
            sb.Append("Back=" & _Back.ToArgb().ToString("X8") & ", ")
        End If
        If (_Fore.IsKnownColor) Then
            sb.Append("Fore=" & _Fore.Name & ", ")
        Else
            sb.Append("Fore=" & _Fore.ToArgb().ToString("X8") & ", ")
        End If
        sb.Append("Text=" & _Text)

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Goes through MatchInformation's public setters, whereas Convert2 reads its getters and
    ''' writes this class's fields directly.
    ''' </summary>
    Public Function Convert() As MatchInformation
        Dim ret As New MatchInformation()
        With ret
            .Value = Me._Val
            .BackColor = Me._Back
            .ForeColor = Me._Fore
            .Text = Me._Text
        End With

        Return ret
    End Function
    Public Shared Function Convert2(ByVal src As MatchInformation) As MatchInformation2
        Dim ret As New MatchInformation2()
        With src
            ret._Val = .Value
            ret._Back = .BackColor
            ret._Fore = .ForeColor
            ret._Text = .Text
        End With

        Return ret
    End Function

#End Region

End Class
