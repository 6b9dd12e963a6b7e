' Holds a list of CompareColorInfo2 entries together with normal background and text colors, with
' designer attributes for editing them. Clone and CoptyTo copy the entries deeply by cloning each
' one, while Convert and Convert2 translate to and from ColorStatus, converting each entry through
' CompareColorInfo2. ShouldSerializeJudgeInfo and ResetJudgeInfo follow the component-model naming
' rule that lets the designer decide whether to persist the list and how to restore its default.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Xml.Serialization


<Serializable(), _
    DefaultProperty("JudgeInfo")> _
Public Class ColorStatus2
    Implements ICloneable

    ' フィールド
    Private _Info As New List(Of CompareColorInfo2)()
    Private _Back As Color = SystemColors.Control
    Private _Fore As Color = SystemColors.ControlText
    Private _ArgInfo As New ColorStatus.StateInfoEventArgs()

    Public __Back2 As Color2
    Public __Fore2 As Color2


    ''' <summary>
    ''' The event-argument colors start as Color.Empty rather than the defaults of _Back and _Fore;
    ''' Clone and CoptyTo carry them over.
    ''' </summary>
    Public Sub New()
        _ArgInfo.BackColor = Color.Empty
        _ArgInfo.ForeColor = Color.Empty
    End Sub

    ' プロパティ
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
        Category("ステータス判定"), _
        Description("ColorStatus判定情報です。"), _
        Editor(GetType(CompareColorInfoEditor), GetType(UITypeEditor))> _
    Public Property JudgeInfo() As List(Of CompareColorInfo2)
        Get
            Return _Info
        End Get
        Set(ByVal value As List(Of CompareColorInfo2))
            _Info = value
        End Set
    End Property

    <XmlIgnore()> _
    <Category("ステータス判定"), _
     Description("通常時(一致判定なし)の背景色を示します。"), _
     DefaultValue(GetType(Color), "Control")> _
    Public Property BackColor() As Color
        Get
            Return _Back
        End Get
        Set(ByVal value As Color)
            If _Back <> value Then
                _Back = value
            End If
        End Set
    End Property

    <XmlIgnore()> _
    <Category("ステータス判定"), _
     Description("通常時(一致判定なし)の文字色を示します。"), _
     DefaultValue(GetType(Color), "ControlText")> _
    Public Property ForeColor() As Color
        Get
            Return _Fore
        End Get
        Set(ByVal value As Color)
            If _Fore <> value Then
                _Fore = value
            End If
        End Set
    End Property

    ' IClonable インターフェイスの実装
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' Each entry is cloned, so the copy's list and entries are independent of this object's;
        ' the source list must not be Nothing.
        Dim obj As New ColorStatus2()

        With obj
            Dim i As Integer
            For i = 0 To Me._Info.Count - 1
                ._Info.Add(CType(Me._Info(i).Clone(), CompareColorInfo2))
            Next
            ._Back = Me._Back
            ._Fore = Me._Fore
            ._ArgInfo.BackColor = Me._ArgInfo.BackColor
            ._ArgInfo.ForeColor = Me._ArgInfo.ForeColor
        End With

        Return obj
    End Function

    ' 内容のコピー
    Public Sub CoptyTo(ByVal dest As ColorStatus2)
        With dest
            ' An existing destination list is emptied and refilled rather than replaced, so any
            ' code holding a reference to dest.JudgeInfo sees the new entries.
            If ._Info Is Nothing Then
                ._Info = New List(Of CompareColorInfo2)()
            Else
                ._Info.Clear()
            End If
            Dim i As Integer
            For i = 0 To Me._Info.Count - 1
                ._Info.Add(CType(Me._Info(i).Clone(), CompareColorInfo2))
            Next

            ._Back = Me._Back
            ._Fore = Me._Fore
            ._ArgInfo.BackColor = Me._ArgInfo.BackColor
            ._ArgInfo.ForeColor = Me._ArgInfo.ForeColor
        End With
    End Sub


    ''' <summary>
    ''' Known colors print by name and others as eight hex ARGB digits, e.g. an empty list, Control
    ''' and Color.FromArgb(255, 0, 0, 255) give "JudgeInfo(0), Back=Control, Fore=FF0000FF, "
    ''' including the trailing separator.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder(512)

        If Not _Info Is Nothing Then
            sb.Append("JudgeInfo(" & _Info.Count.ToString() & "), ")
        Else
            sb.Append("JudgeInfo(0), ")
        End If

        If _Back.IsKnownColor Then
            sb.Append("Back=" & _Back.Name & ", ")
        Else
            sb.Append("Back=" & _Back.ToArgb().ToString("X8") & ", ")
        End If
        If _Fore.IsKnownColor Then
            sb.Append("Fore=" & _Fore.Name & ", ")
        Else
            sb.Append("Fore=" & _Fore.ToArgb().ToString("X8") & ", ")
        End If


        Return sb.ToString()
    End Function

    ' Serialize 専用
    Public Function Convert() As ColorStatus
        ' Each entry is added in order to the new ColorStatus's JudgeInfo; the _ArgInfo colors are
        ' not part of the result.
        Dim obj As New ColorStatus()

        With obj
            For Each cinfo As CompareColorInfo2 In _Info
                .JudgeInfo.Add(cinfo.Convert)
            Next

            .BackColor = Me._Back
            .ForeColor = Me._Fore
        End With

        Return obj
    End Function

    'Serialize 専用
    Public Shared Function Convert2(ByVal src As ColorStatus) As ColorStatus2
        Dim obj As New ColorStatus2()

        With src
            For Each cinfo As CompareColorInfo In src.JudgeInfo
                obj._Info.Add(CompareColorInfo2.Convert2(cinfo))
            Next

            obj._Back = .BackColor
            obj._Fore = .ForeColor
        End With

        Return obj
    End Function


    '//////////////////////////////////////////////////////////////
    '   ColorStatus.JudgeInfo ShouldSerializeJudgeInfo
    '//////////////////////////////////////////////////////////////
    Private Function ShouldSerializeJudgeInfo() As Boolean

        ' Only a non-Nothing empty list is left unpersisted; a Nothing list still reports True.
        If (Not Me._Info Is Nothing) AndAlso (Me._Info.Count = 0) Then
            Return False
        End If

        Return True
    End Function


    '//////////////////////////////////////////////////////////////
    '   ColorStatus.JudgeInfo ResetJudgeInfo
    '//////////////////////////////////////////////////////////////
    Private Sub ResetJudgeInfo()
        ' Restores the default as a new empty list, after which ShouldSerializeJudgeInfo returns
        ' False.
        Me._Info = New List(Of CompareColorInfo2)
    End Sub

End Class
