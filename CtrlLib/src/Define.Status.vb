' Holds one status-display setting: whether a device value is used for judging, the device
' address, its data type and compare value, a list of match entries, and the colours and text
' shown when nothing matches. Clone and CoptyTo make deep copies that also carry the
' event-argument state, while Convert and Convert2 translate to and from Status without it.
' ToString gives a one-line summary.
Imports System
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Text


#Region "Status2"
<Serializable(), DefaultProperty("Device")> _
Public Class Status2
  Implements System.ICloneable

  <Description("デバイス値によるStatus一致判断の使用、未使用を示します。"), Category("ステータス判定"), DefaultValue(False)> _
  Public Property Use() As Boolean
    Get
      Return Me._fUse
    End Get
    Set(value As Boolean)
      If Me._fUse <> value Then
        Me._fUse = value
      End If
    End Set
  End Property

  <Description("Status判定のデバイス名です。"), Category("ステータス判定"), Editor(GetType(CtrlLib.DeviceEditor), GetType(System.Drawing.Design.UITypeEditor)), DefaultValue("")> _
  Public Property Device() As String
    Get
      Return Me._Device
    End Get
    Set(value As String)
      Me._Device = value
    End Set
  End Property

  <Category("ステータス判定"), Description("Status判定情報です。"), Editor(GetType(CtrlLib.MatchInformationEditor), GetType(System.Drawing.Design.UITypeEditor)), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
  Public Property JudgeInfo() As List(Of MatchInformation2)
    Get
      Return Me._Info
    End Get
    Set(value As List(Of MatchInformation2))
      ' Stores the caller's list itself rather than a copy; Nothing is accepted.
      Me._Info = value
    End Set
  End Property

  <Description("比較するデータ型です。"), Category("ステータス判定"), DefaultValue(GetType(ValueCompare.DataType), "INT16")> _
  Public Property ValueType() As ValueCompare.DataType
    Get
      Return Me._ValueType
    End Get
    Set(value As ValueCompare.DataType)
      If Me._ValueType <> value Then
        Me._ValueType = value
      End If
    End Set
  End Property

  <Category("ステータス判定"), Description("比較対象のデバイス値です。"), DefaultValue(0)> _
  Public Property Value() As Integer
    Get
      Return Me._Value
    End Get
    Set(value As Integer)
      If Me._Value <> value Then
        Me._Value = value
      End If
    End Set
  End Property

  <XmlIgnore()> _
  <Description("通常時(一致判定なし)の背景色を示します。"), Category("ステータス判定"), DefaultValue(GetType(Color), "Control")> _
  Public Property BackColor() As Color
    Get
      Return Me._Back
    End Get
    Set(value As Color)
      ' Color's <> compares names as well as ARGB values, so a named colour replacing an unnamed
      ' colour with the same ARGB still counts as a change and is stored.
      If Me._Back <> value Then
        Me._Back = value
      End If
    End Set
  End Property

  <Description("通常時(一致判定なし)の文字色を示します。"), Category("ステータス判定"), XmlIgnore(), DefaultValue(GetType(Color), "ControlText")> _
  Public Property ForeColor() As Color
    Get
      Return Me._Fore
    End Get
    Set(value As Color)
      If Me._Fore <> value Then
        Me._Fore = value
      End If
    End Set
  End Property

  <Category("ステータス判定"), Description("通常時(一致判定なし)の表示文字列を示します。"), DefaultValue("")> _
  Public Property Text() As String
    Get
      Return Me._Text
    End Get
    Set(value As String)
      If Me._Text <> value Then
        Me._Text = value
      End If
    End Set
  End Property

#Region "内部変数"
  Private _fUse As Boolean = False
  Private _Device As String = ""
  Private _ValueType As ValueCompare.DataType = ValueCompare.DataType.INT16
  Private _Info As List(Of MatchInformation2) = New List(Of MatchInformation2)
  Private _Value As Integer = 0
  ''' <summary>
  ''' These system colours match the Control and ControlText DefaultValue attributes on BackColor
  ''' and ForeColor.
  ''' </summary>
  Private _Back As Color = SystemColors.Control
  Private _Fore As Color = SystemColors.ControlText
  Private _Text As String = ""
  ''' <summary>
  ''' Only the constructor, Clone and CoptyTo touch this object here; Convert and Convert2 do not
  ''' carry it.
  ''' </summary>
  Private _ArgInfo As Status.StateInfoEventArgs = New Status.StateInfoEventArgs

  ''' <summary>
  ''' None of Clone, CoptyTo, Convert or Convert2 copies these public fields, so a copy gets the
  ''' Color2 default value.
  ''' </summary>
  Public __Back2 As Color2
  Public __Fore2 As Color2

#End Region

  Public Sub New()
    ' Starts the event arguments empty: no colour and no status text.
    Me._ArgInfo.BackColor = Color.Empty
    Me._ArgInfo.ForeColor = Color.Empty
    Me._ArgInfo.StatusText = ""
  End Sub

  'ディープコピーのために使用する
  Public Function Clone() As Object Implements ICloneable.Clone
    ' A source list of Nothing yields an empty list in the copy, never Nothing.
    Dim dest As Status2 = New Status2
    With dest
      ._fUse = Me._fUse
      ._Device = Me._Device
      ._ValueType = Me._ValueType
      If Me._Info IsNot Nothing Then
        For i As Integer = 0 To Me._Info.Count - 1
          ._Info.Add(CType(Me._Info(i).Clone, MatchInformation2))
        Next
      End If
      ._Value = Me._Value
      ._Back = Me._Back
      ._Fore = Me._Fore
      ._Text = Me._Text

      ._ArgInfo.BackColor = Me._ArgInfo.BackColor
      ._ArgInfo.ForeColor = Me._ArgInfo.ForeColor
      ._ArgInfo.StatusText = Me._ArgInfo.StatusText

    End With
    Return dest
  End Function

  Public Sub CoptyTo(dest As Status2)
    With dest
      ._fUse = Me._fUse
      ._Device = Me._Device
      ._ValueType = Me._ValueType
      ' dest's list is created when Nothing and cleared otherwise, so its old entries are replaced
      ' rather than appended to.
      If ._Info Is Nothing Then
        ._Info = New List(Of MatchInformation2)
      Else
        ._Info.Clear()
      End If
      If Me._Info IsNot Nothing Then
        For i As Integer = 0 To Me._Info.Count - 1
          ._Info.Add(CType(Me._Info(i).Clone, MatchInformation2))
        Next
      End If
      ._Value = Me._Value
      ._Back = Me._Back
      ._Fore = Me._Fore
      ._Text = Me._Text

      ._ArgInfo.BackColor = Me._ArgInfo.BackColor
      ._ArgInfo.ForeColor = Me._ArgInfo.ForeColor
      ._ArgInfo.StatusText = Me._ArgInfo.StatusText
    End With
  End Sub

  Public Overrides Function ToString() As String
    Dim sb As New StringBuilder(512)
    ' For example, an unused setting with default colours and text Run gives "Not use,
    ' Back=Control, Fore=ControlText, Text=Run"; the device and entry count appear only when Use
    ' is set.
    If Me._fUse Then
      sb.Append("Use, ")
      sb.Append(Me._Device & ", ")
      If Me._Info IsNot Nothing Then
        sb.Append("JudgeInfo(" & Me._Info.Count.ToString & "), ")
      Else
        sb.Append("JudgeInfo(0), ")
      End If
    Else
      sb.Append("Not use, ")
    End If
    If Me._Back.IsKnownColor Then
      sb.Append("Back=" + Me._Back.Name + ", ")
    Else
      ' A colour without a known name prints as eight-digit ARGB hex, so Color.FromArgb(255, 0,
      ' 128, 0) prints FF008000.
      sb.Append("Back=" & Me._Back.ToArgb.ToString("X8") & ", ")
    End If
    If Me._Fore.IsKnownColor Then
      sb.Append("Fore=" + Me._Fore.Name + ", ")
    Else
      sb.Append("Fore=" & Me._Fore.ToArgb.ToString("X8") & ", ")
    End If
    sb.Append("Text=" & Me._Text)
    Return sb.ToString
  End Function

  ''' <summary>
  ''' Each match entry is converted through its own Convert and the values go through Status's
  ''' properties; the loop walks _Info directly, so it expects the list to be set.
  ''' </summary>
  Public Function Convert() As Status
    Dim dest As Status = New Status

    With dest
      .Use = Me._fUse
      .Device = Me._Device
      .ValueType = Me._ValueType
      For Each info In Me._Info
        .JudgeInfo.Add(info.Convert)
      Next
      .Value = Me._Value
      .BackColor = Me._Back
      .ForeColor = Me._Fore
      .Text = Me._Text
    End With
    Return dest
  End Function

  ''' <summary>
  ''' Writes fields directly, bypassing the change checks in the setters, and leaves _ArgInfo in its
  ''' constructor state.
  ''' </summary>
  Public Shared Function Convert2(src As Status) As Status2
    Dim dest As Status2 = New Status2

    With src
      dest._fUse = .Use
      dest._Device = .Device
      dest._ValueType = .ValueType
      For Each info In src.JudgeInfo
        dest._Info.Add(MatchInformation2.Convert2(info))
      Next
      dest._Value = .Value
      dest._Back = .BackColor
      dest._Fore = .ForeColor
      dest._Text = .Text
    End With

    Return dest
  End Function

  ''' <summary>
  ''' An existing empty list is left out of designer output; Nothing or a non-empty list is written.
  ''' </summary>
  Private Function ShouldSerializeJudgeInfo() As Boolean
    If Me._Info IsNot Nothing AndAlso Me._Info.Count = 0 Then
      Return False
    End If
    Return True
  End Function

  Private Sub ResetJudgeInfo()
    Me._Info = New List(Of MatchInformation2)
  End Sub
End Class
#End Region
