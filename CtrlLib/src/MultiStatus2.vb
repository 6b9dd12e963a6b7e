' Holds a list of comparison entries plus the back color, fore color and text shown when no entry
' matches, with deep copy, a text summary and two-way conversion to MultiStatus. Clone and CoptyTo
' clone each CompareInformation2, so copies never share list entries, and they also copy the
' StateInfoEventArgs values that the constructor sets up. Convert and Convert2 translate the list
' entry by entry through CompareInformation2's own conversions but carry only the list, colors and
' text. ShouldSerializeJudgeInfo and ResetJudgeInfo follow the designer naming convention for
' JudgeInfo.
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Text
Imports System.Collections.Generic

''' <summary>
''' MultiStatus用判定情報クラス
''' </summary>
<Serializable()> _
<System.ComponentModel.DefaultProperty("JudgeInfo")> _
Public Class MultiStatus2
    Implements ICloneable

    Private _Info As New List(Of CompareInformation2)
    '通常時表示色
    Private _Back As Color = SystemColors.Control
    Private _Fore As Color = SystemColors.ControlText
    Private _Text As String = ""

    ''' <summary>
    ''' Per-instance event-argument object. The constructor resets its colors to Color.Empty and its
    ''' text to an empty string, and only Clone and CoptyTo read it.
    ''' </summary>
    Private _ArgInfo As New MultiStatus.StateInfoEventArgs()

    Public __Back2 As Color2
    Public __Fore2 As Color2

#Region "Property"

    <System.ComponentModel.Description("MultiStatus判定情報です。")> _
    <System.ComponentModel.Editor(GetType(CompareInformationEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <System.ComponentModel.Category("ステータス判定")> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property JudgeInfo() As List(Of CompareInformation2)
        Get
            Return _Info
        End Get
        Set(ByVal Value As List(Of CompareInformation2))
            _Info = Value
        End Set
    End Property
    '通常時表示色
    <System.ComponentModel.DefaultValue(GetType(Color), "Control")> _
    <System.Xml.Serialization.XmlIgnore()> _
    <System.ComponentModel.Category("ステータス判定"), _
    System.ComponentModel.Description("通常時(一致判定なし)の背景色を示します。")> _
    Public Property BackColor() As Color
        Get
            Return _Back
        End Get
        Set(ByVal Value As Color)
            ' Assigns only when the value differs; nothing else happens on a change.
            If _Back <> Value Then
                _Back = Value
            End If
        End Set
    End Property
    <System.ComponentModel.DefaultValue(GetType(Color), "ControlText")> _
    <System.Xml.Serialization.XmlIgnore()> _
    <System.ComponentModel.Category("ステータス判定"), _
    System.ComponentModel.Description("通常時(一致判定なし)の文字色を示します。")> _
    Public Property ForeColor() As Color
        Get
            Return _Fore
        End Get
        Set(ByVal Value As Color)
            If _Fore <> Value Then
                _Fore = Value
            End If
        End Set
    End Property
    <System.ComponentModel.DefaultValue("")> _
    <System.ComponentModel.Category("ステータス判定"), _
    System.ComponentModel.Description("通常時(一致判定なし)の表示文字列を示します。")> _
    Public Property Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal Value As String)
            If _Text <> Value Then
                _Text = Value
            End If
        End Set
    End Property

#End Region

#Region "Construnct"
    Public Sub New()
        _ArgInfo.BackColor = Color.Empty
        _ArgInfo.ForeColor = Color.Empty
        _ArgInfo.StatusText = ""
    End Sub
#End Region

#Region "Method"

    ''' <summary>
    ''' Clones each entry in order into the new instance's list, which comes from the field
    ''' initializer. It then copies the colors, text and event-argument values field by field rather
    ''' than sharing the _ArgInfo object.
    ''' </summary>
    Public Function [Clone]() As Object Implements System.ICloneable.Clone
        Dim ret As New MultiStatus2()
        With ret
            For i As Integer = 0 To _Info.Count - 1
                ._Info.Add(DirectCast(_Info(i).Clone(), CompareInformation2))
            Next
            ._Back = Me._Back
            ._Fore = Me._Fore
            ._Text = Me._Text
            ._ArgInfo.BackColor = Me._ArgInfo.BackColor
            ._ArgInfo.ForeColor = Me._ArgInfo.ForeColor
            ._ArgInfo.StatusText = Me._ArgInfo.StatusText
        End With

        Return ret
    End Function

    ''' <summary>
    ''' Reuses dest's list object when present, clearing it first, and creates one when dest's is
    ''' Nothing. Either way the list ends with clones of this instance's entries in the same order.
    ''' </summary>
    Public Sub CoptyTo(ByVal dest As MultiStatus2)
        With dest
            If ._Info Is Nothing Then
                ._Info = New List(Of CompareInformation2)
            Else
                ._Info.Clear()
            End If
            For i As Integer = 0 To _Info.Count - 1
                ._Info.Add(DirectCast(_Info(i).Clone(), CompareInformation2))
            Next
            ._Back = Me._Back
            ._Fore = Me._Fore
            ._Text = Me._Text
            ._ArgInfo.BackColor = Me._ArgInfo.BackColor
            ._ArgInfo.ForeColor = Me._ArgInfo.ForeColor
            ._ArgInfo.StatusText = Me._ArgInfo.StatusText
        End With
    End Sub

    ''' <summary>
    ''' Prints the entry count instead of the entries: three entries with default colors give
    ''' "JudgeInfo(3), Back=Control, Fore=ControlText, Text=". A Nothing list prints as a count of
    ''' 0.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New StringBuilder(512)

        If (_Info IsNot Nothing) Then
            sb.Append("JudgeInfo(" & _Info.Count.ToString() & "), ")
        Else
            sb.Append("JudgeInfo(0), ")
        End If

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
    ''' Each entry goes through CompareInformation2.Convert into the new MultiStatus's JudgeInfo
    ''' list; _ArgInfo has no counterpart here.
    ''' </summary>
    Public Function Convert() As MultiStatus
        Dim ret As New MultiStatus()
        With ret
            For Each info As CompareInformation2 In _Info
                .JudgeInfo.Add(info.Convert())
            Next
            .BackColor = _Back
            .ForeColor = _Fore
            .Text = _Text
        End With
        Return ret
    End Function
    ''' <summary>
    ''' Entries come from src.JudgeInfo through CompareInformation2.Convert2, and the new instance
    ''' keeps the _ArgInfo values its constructor set.
    ''' </summary>
    Public Shared Function Convert2(ByVal src As MultiStatus) As MultiStatus2
        Dim ret As New MultiStatus2()
        With src
            For Each info As CompareInformation In src.JudgeInfo
                ret._Info.Add(CompareInformation2.Convert2(info))
            Next
            ret._Back = .BackColor
            ret._Fore = .ForeColor
            ret._Text = .Text
        End With
        Return ret
    End Function
#End Region

#Region "Private"
    ''' <summary>
    ''' Returns False only for an existing empty list; a Nothing list still reports True.
    ''' </summary>
    Private Function ShouldSerializeJudgeInfo() As Boolean
        Return If(_Info IsNot Nothing AndAlso _Info.Count = 0, False, True)
    End Function

    Private Sub ResetJudgeInfo()
        _Info = New List(Of CompareInformation2)
    End Sub
#End Region

End Class
