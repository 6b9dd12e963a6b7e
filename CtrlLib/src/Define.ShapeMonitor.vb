' Holds the settings of one drawn shape, all exposed to a property grid through the attributes on
' each property. These cover outline and fill, polygon and pipe options, position and size, the
' shape's own text, a view condition and a list of judgement entries. GetDeviceName and
' GetDeviceSize walk the same entries in the same order, so the address list and the word count
' stay in step and must be changed together. Clone and CoptyTo deep-copy the nested objects, while
' Convert and Convert2 translate to and from ShapeData field by field. The ShouldSerialize/Reset
' pairs decide which nested values the designer writes out.
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Text


#Region "ShapeData2"

<Serializable(), DefaultProperty("JudgeInfo")> _
Public Class ShapeData2
  Implements ICloneable, IDrawItem2

  Public Event SettingChanged As EventHandler

  <Description("ステータス判定情報です。"), Category("デバイス判定"), Editor(GetType(CtrlLib.CompareDrawInfoEditor), GetType(System.Drawing.Design.UITypeEditor)), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
  Public Property JudgeInfo() As List(Of CompareDrawInfo2)
    Get
      Return Me._Info
    End Get
    Set(value As List(Of CompareDrawInfo2))
      ' Stores the given list itself, not a copy, so later changes to the caller's list show up
      ' here; Nothing is accepted, and GetDeviceName and GetDeviceSize then skip the entries.
      Me._Info = value
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Editor(GetType(CtrlLib.ValueCompareEditor), GetType(System.Drawing.Design.UITypeEditor)), Description("図形の表示条件を示します。"), TypeConverter(GetType(ExpandableObjectConverter)), Category("描画設定")> _
  Public Property ViewCondition() As ValueCompare Implements IDrawItem2.ViewCondition
    Get
      Return Me._View
    End Get
    Set(value As ValueCompare)
      Me._View = value
    End Set
  End Property

  <DefaultValue(""), Description("図形の名称を示します。(リスト表示に使用されます)"), Category("描画設定")> _
  Public Property Comment() As String Implements IDrawItem2.Comment
    Get
      Return Me._Comment
    End Get
    Set(value As String)
      Me._Comment = value
    End Set
  End Property

  <Category("描画設定"), DefaultValue(GetType(ShapeData.ShapeType), "Rectangle"), Description("描画する図形の形状を示します。")> _
  Public Property Type() As ShapeData.ShapeType
    Get
      Return Me._ShapeType
    End Get
    Set(value As ShapeData.ShapeType)
      If _ShapeType <> value Then
        _ShapeType = value
      End If
    End Set
  End Property

  ''' <summary>
  ''' XmlIgnore keeps this colour out of XML output, so an XML round trip leaves it at its White
  ''' default; the binary Serializable path still carries the field.
  ''' </summary>
  <XmlIgnore()> _
  <Description("通常時(一致判定なし)に描画する図形の塗りつぶし色を示します。")> _
    <Category("描画設定")> _
    <DefaultValue(GetType(System.Drawing.Color), "White")> _
  Public Property FillColor() As System.Drawing.Color
    Get
      Return Me._FillColor
    End Get
    Set(value As System.Drawing.Color)
      If Me._FillColor.Equals(value) = False Then
        Me._FillColor = value
      End If
    End Set
  End Property

  <XmlIgnore()> _
  <Description("描画する線色を示します。")> _
    <Category("描画設定")> _
    <DefaultValue(GetType(System.Drawing.Color), "Black")> _
  Public Property LineColor() As System.Drawing.Color
    Get
      Return Me._LineColor
    End Get
    Set(value As System.Drawing.Color)
      If Me._LineColor.Equals(value) = False Then
        Me._LineColor = value
      End If
    End Set
  End Property

  <Description("描画する線幅を示します。"), Category("描画設定"), DefaultValue(1.0F)> _
  Public Property LineWidth() As Single
    Get
      Return Me._LineWidth
    End Get
    Set(value As Single)
      ' Values below 1.0 are dropped silently: setting 0.5 keeps the previous width and raises no
      ' error.
      If 1.0F <= value AndAlso _LineWidth <> value Then
        Me._LineWidth = value
      End If
    End Set
  End Property

  <Description("描画する回転角度を示します。形状が多角形(Polygon)でのみ有効です。"), Category("描画設定"), DefaultValue(0.0F)> _
  Public Property Angle() As Single
    Get
      Return Me._Angle
    End Get
    Set(value As Single)
      If Me._Angle <> value Then
        Me._Angle = value
      End If
    End Set
  End Property

  <Category("描画設定"), DefaultValue(6), Description("多角形の頂点数を示します。形状が多角形(Polygon)でのみ有効です。")> _
  Public Property Vertices() As Integer
    Get
      Return Me._Vertices
    End Get
    Set(ByVal value As Integer)
      ' Accepts only 3 to 36 vertices inclusive; setting 2 or 40 leaves the current count (6 by
      ' default) unchanged.
      If 3 <= value AndAlso value <= 36 AndAlso Me._Vertices <> value Then
        Me._Vertices = value
      End If
    End Set
  End Property

  <Description("始点の形状を示します。形状がパイプ(**Pipe)でのみ有効です。"), Category("描画設定"), DefaultValue(GetType(ShapeData.EdgeType), "Normal")> _
  Public Property StartEdge() As ShapeData.EdgeType
    Get
      Return Me._StartEdge
    End Get
    Set(value As ShapeData.EdgeType)
      If Me._StartEdge <> value Then
        Me._StartEdge = value
      End If
    End Set
  End Property

  <Category("描画設定"), Description("終点の形状を示します。形状がパイプ(**Pipe)でのみ有効です。"), DefaultValue(GetType(ShapeData.EdgeType), "Normal")> _
  Public Property EndEdge() As ShapeData.EdgeType
    Get
      Return Me._EndEdge
    End Get
    Set(value As ShapeData.EdgeType)
      If Me._EndEdge <> value Then
        Me._EndEdge = value
      End If
    End Set
  End Property

  <Category("配置"), Description("図形の描画中心位置(横方向)を示します。"), DefaultValue(10)> _
  Public Property X() As Integer Implements IDrawItem2.X
    Get
      Return Me._X
    End Get
    Set(value As Integer)
      If Me._X <> value Then
        Me._X = value
      End If
    End Set
  End Property

  <Description("図形の描画中心位置(縦方向)を示します。"), Category("配置"), DefaultValue(10)> _
  Public Property Y() As Integer Implements IDrawItem2.Y
    Get
      Return Me._Y
    End Get
    Set(value As Integer)
      If Me._Y <> value Then
        Me._Y = value
      End If
    End Set
  End Property

  <Description("図形の幅を示します。"), Category("配置")> _
  Public Property Width() As Integer
    Get
      Return Me._Width
    End Get
    Set(value As Integer)
      ' Zero and negative widths are ignored through this property; Convert2 writes the field
      ' directly and does not apply this check.
      If value > 0 AndAlso Me._Width <> value Then
        Me._Width = value
      End If
    End Set
  End Property

  <Category("配置"), Description("図形の高さを示します。")> _
  Public Property Height() As Integer
    Get
      Return Me._Height
    End Get
    Set(value As Integer)
      ' Same positive-only rule as Width.
      If value > 0 AndAlso Me._Height <> value Then
        Me._Height = value
      End If
    End Set
  End Property

  '//テキストオプション
  <Category("テキスト"), Description("通常時(一致判定なし)に描画する文字データを示します。"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Editor(GetType(CtrlLib.DrawTextDataEditor), GetType(System.Drawing.Design.UITypeEditor)), TypeConverter(GetType(ExpandableObjectConverter))> _
  Public Property Text() As DrawTextData
    Get
      Return Me._Text
    End Get
    Set(value As DrawTextData)
      ' Copies the incoming values into the object already held instead of keeping the caller's
      ' reference, so _Text is never replaced here and later edits to value do not reach this
      ' shape.
      If Me._Text.EqualsValue(value) = False Then
        value.CoptyTo(Me._Text)
      End If
    End Set
  End Property

  <XmlIgnore()> _
  <Category("テキスト"), Description("通常時(一致判定なし)に描画する文字色を示します。"), DefaultValue(GetType(System.Drawing.Color), "Black")> _
  Public Property ForeColor() As System.Drawing.Color
    Get
      Return Me._ForeColor
    End Get
    Set(value As System.Drawing.Color)
      If Me._ForeColor.Equals(value) = False Then
        Me._ForeColor = value
      End If
    End Set
  End Property

  <Category("テキスト"), DefaultValue(GetType(ContentAlignment), "MiddleCenter"), Description("文字列の配置を示します。")> _
  Public Property TextAlign() As ContentAlignment
    Get
      Return Me._TextAlign
    End Get
    Set(value As ContentAlignment)
      If Me._TextAlign <> value Then
        Me._TextAlign = value
      End If
    End Set
  End Property

  <Category("テキスト"), Description("文字列の描画位置調整(横方向)を示します。"), DefaultValue(0)> _
  Public Property XAdjust() As Integer
    Get
      Return Me._XAdjust
    End Get
    Set(value As Integer)
      If Me._XAdjust <> value Then
        Me._XAdjust = value
      End If
    End Set
  End Property

  <Description("文字列の描画位置調整(縦方向)を示します。"), Category("テキスト"), DefaultValue(0)> _
  Public Property YAdjust() As Integer
    Get
      Return Me._YAdjust
    End Get
    Set(value As Integer)
      If Me._YAdjust <> value Then
        Me._YAdjust = value
      End If
    End Set
  End Property

#Region "内部変数"
  ''' <summary>
  ''' Each initialiser matches the DefaultValue attribute of its property; Width and Height (20)
  ''' have no DefaultValue, so designers have no default to compare them against.
  ''' </summary>
  Private _Info As List(Of CompareDrawInfo2) = New List(Of CompareDrawInfo2)
  Private _View As ValueCompare = New ValueCompare

  Private _Comment As String = ""

  Private _ShapeType As ShapeData.ShapeType = ShapeData.ShapeType.Rectangle
  Private _FillColor As Color = Color.White
  Private _LineColor As Color = Color.Black
  Private _LineWidth As Single = 1.0F
  Private _Angle As Single = 0.0F

  Private _Vertices As Integer = 6
  Private _StartEdge As ShapeData.EdgeType = ShapeData.EdgeType.Normal
  Private _EndEdge As ShapeData.EdgeType = ShapeData.EdgeType.Normal

  Private _X As Integer = 10
  Private _Y As Integer = 10
  Private _Width As Integer = 20
  Private _Height As Integer = 20

  Private _Text As DrawTextData = New DrawTextData
  Private _ForeColor As Color = System.Drawing.Color.Black
  Private _TextAlign As ContentAlignment = ContentAlignment.MiddleCenter
  Private _XAdjust As Integer = 0
  Private _YAdjust As Integer = 0

#End Region

#Region "内部処理用変数"
  ''' <summary>
  ''' These snapshots are taken from fields declared above, which are initialised first in
  ''' declaration order, so they start from the defaults. NonSerialized keeps them out of binary
  ''' serialization, and binary deserialization does not run these initialisers, so afterwards they
  ''' hold type defaults. Clone and CoptyTo copy them; Convert2 leaves them at their construction
  ''' values.
  ''' </summary>
  <NonSerialized()> _
  Public _MemView As Boolean = _View.Compare
  <NonSerialized()> _
  Private _MemFill As Color = _FillColor
  <NonSerialized()> _
  Private _MemFore As Color = _ForeColor
  <NonSerialized()> _
  Private _MemText As String = _Text.MakeText
#End Region

#Region "コンストラクタ"
  ''' <summary>
  ''' All setup is done by the field initialisers, which run before this body.
  ''' </summary>
  Public Sub New()

  End Sub
#End Region

  ''' <summary>
  ''' Builds a line-feed separated address list in a fixed order: each judgement entry's value
  ''' device, then its text device, then the view condition's device, then the shape text's device.
  ''' With fOnlyUse False every device is listed, including unused entries, Fixed texts and empty
  ''' addresses. With True, a value device needs Use, and a text device needs a non-Fixed type, plus
  ''' the entry's Use for entry text.
  ''' </summary>
  Public Function GetDeviceName(fOnlyUse As Boolean) As String Implements IDrawItem2.GetDeviceName
    Dim sb As System.Text.StringBuilder = New StringBuilder(512)

    ' fFirst keeps the first address from getting a leading line feed; every later address is
    ' prefixed with vbLf.
    Dim fFirst As Boolean = True

    If Me._Info IsNot Nothing Then
      For Each item In Me._Info
        If item.Use OrElse Not fOnlyUse Then
          If fFirst Then
            fFirst = False
            sb.Append(item.Device)
          Else
            sb.Append(vbLf + item.Device)
          End If
          ' Types from INT32 upward take two words, so a second address from
          ' PLCDev.RebuildDevice(item.Device, 1) is listed. This depends on the enum order and
          ' must match the +2 in GetDeviceSize.
          If item.ValueType >= ValueCompare.DataType.INT32 Then
            sb.Append(vbLf + PLCDev.RebuildDevice(item.Device, 1))
          End If
        End If
        '文字列データ
        If (item.Use AndAlso item.Text.TextType <> DrawTextData.TxtType.Fixed) OrElse Not fOnlyUse Then
          If fFirst Then
            fFirst = False
            sb.Append(item.Text.Device)
          Else
            sb.Append(vbLf + item.Text.Device)
          End If
          ' Text data types from ASC4LH upward likewise add a second word, matching the +2 for
          ' text in GetDeviceSize; this too relies on the enum order.
          If item.Text.DataType >= DrawTextData.DatType.ASC4LH Then
            sb.Append(vbLf + PLCDev.RebuildDevice(item.Text.Device, 1))
          End If
        End If
      Next
    End If

    If Me._View IsNot Nothing Then
      If Me._View.Use OrElse Not fOnlyUse Then
        If fFirst Then
          fFirst = False
          sb.Append(Me._View.Device)
        Else
          sb.Append(vbLf + Me._View.Device)
        End If
        If Me._View.ValueType >= ValueCompare.DataType.INT32 Then
          sb.Append(vbLf + PLCDev.RebuildDevice(Me._View.Device, 1))
        End If
      End If
    End If

    ' The shape's own text has no Use flag, so with fOnlyUse True it is listed whenever its type
    ' is not Fixed.
    If Me._Text IsNot Nothing Then
      If (Me._Text.TextType <> DrawTextData.TxtType.Fixed) OrElse Not fOnlyUse Then
        If fFirst Then
          fFirst = False
          sb.Append(Me._Text.Device)
        Else
          sb.Append(vbLf + Me._Text.Device)
        End If
        If Me._Text.DataType >= DrawTextData.DatType.ASC4LH Then
          sb.Append(vbLf + PLCDev.RebuildDevice(Me._Text.Device, 1))
        End If
      End If
    End If
    Return sb.ToString
  End Function

  ''' <summary>
  ''' Word count paired with GetDeviceName: one per value below INT32 or ASC4LH, two from there
  ''' upward. For example, two used entries (one INT16, one INT32) with Fixed text, an unused
  ''' view and Fixed text give 1 + 2 = 3, and GetDeviceName lists three lines.
  ''' </summary>
  Public Function GetDeviceSize(fOnlyUse As Boolean) As Integer Implements IDrawItem2.GetDeviceSize
    Dim iSize As Integer = 0
    If Me._Info IsNot Nothing Then
      For Each item In Me._Info
        If item.Use OrElse Not fOnlyUse Then
          If item.ValueType < ValueCompare.DataType.INT32 Then
            iSize += 1
          Else
            iSize += 2
          End If
        End If
        '文字列データ
        If (item.Use AndAlso item.Text.TextType <> DrawTextData.TxtType.Fixed) OrElse Not fOnlyUse Then
          If item.Text.DataType < DrawTextData.DatType.ASC4LH Then
            iSize += 1
          Else
            iSize += 2
          End If
        End If
      Next
    End If

    If Me._View IsNot Nothing Then
      If Me._View.Use OrElse Not fOnlyUse Then
        If Me._View.ValueType < ValueCompare.DataType.INT32 Then
          iSize += 1
        Else
          iSize += 2
        End If
      End If
    End If

    If Me._Text IsNot Nothing Then
      If (Me._Text.TextType <> DrawTextData.TxtType.Fixed) OrElse Not fOnlyUse Then
        If Me._Text.DataType < DrawTextData.DatType.ASC4LH Then
          iSize += 1
        Else
          iSize += 2
        End If
      End If
    End If

    Return iSize
  End Function

  'ディープコピーのために使用する
  Public Function Clone() As Object Implements ICloneable.Clone
    ' A fresh instance starts with its own empty list, so entries are appended without clearing.
    ' Each entry, the view condition and the text are cloned so the copy shares none of these
    ' objects with this one.
    Dim dest As ShapeData2 = New ShapeData2

    With dest
      For i As Integer = 0 To Me._Info.Count - 1
        ._Info.Add(CType(Me._Info(i).Clone, CompareDrawInfo2))
      Next
      ._View = CType(Me._View.Clone, ValueCompare)

      ._Comment = Me._Comment
      ._ShapeType = Me._ShapeType
      ._FillColor = Me._FillColor
      ._LineColor = Me._LineColor
      ._LineWidth = Me._LineWidth
      ._Angle = Me._Angle
      ._Vertices = Me._Vertices
      ._StartEdge = Me._StartEdge
      ._EndEdge = Me._EndEdge
      ._X = Me._X
      ._Y = Me._Y
      ._Width = Me._Width
      ._Height = Me._Height
      ._Text = CType(Me._Text.Clone, DrawTextData)
      ._ForeColor = Me._ForeColor
      ._TextAlign = Me._TextAlign
      ._XAdjust = Me._XAdjust
      ._YAdjust = Me._YAdjust

      ._MemView = Me._MemView
      ._MemFill = Me._MemFill
      ._MemFore = Me._MemFore
      ._MemText = Me._MemText
    End With
    Return dest
  End Function

  ''' <summary>
  ''' Clears dest's list and refills it with clones, so dest keeps the same list object and holders
  ''' of dest.JudgeInfo see the new entries; _View and _Text, by contrast, are replaced with new
  ''' cloned objects.
  ''' </summary>
  Public Sub CoptyTo(dest As ShapeData2)
    With dest
      ._Info.Clear()
      For i As Integer = 0 To Me._Info.Count - 1
        ._Info.Add(CType(Me._Info(i).Clone, CompareDrawInfo2))
      Next
      ._View = CType(Me._View.Clone, ValueCompare)

      ._Comment = Me._Comment
      ._ShapeType = Me._ShapeType
      ._FillColor = Me._FillColor
      ._LineColor = Me._LineColor
      ._LineWidth = Me._LineWidth
      ._Angle = Me._Angle
      ._Vertices = Me._Vertices
      ._StartEdge = Me._StartEdge
      ._EndEdge = Me._EndEdge
      ._X = Me._X
      ._Y = Me._Y
      ._Width = Me._Width
      ._Height = Me._Height
      ._Text = CType(Me._Text.Clone, DrawTextData)
      ._ForeColor = Me._ForeColor
      ._TextAlign = Me._TextAlign
      ._XAdjust = Me._XAdjust
      ._YAdjust = Me._YAdjust

      ._MemView = Me._MemView
      ._MemFill = Me._MemFill
      ._MemFore = Me._MemFore
      ._MemText = Me._MemText
    End With
  End Sub

  ''' <summary>
  ''' Polygon includes its vertex count, so a six-vertex polygon gives Polygon(6); every other type
  ''' gives just its enum name, such as Rectangle.
  ''' </summary>
  Public Overrides Function ToString() As String
    Dim sb As New StringBuilder(64)

    If Me.Type = ShapeData.ShapeType.Polygon Then
      sb.Append(Me.Type.ToString & "(" & Me.Vertices.ToString & ")")
    Else
      sb.Append(Me.Type.ToString)
    End If

    Return sb.ToString
  End Function

  ''' <summary>
  ''' Values go through ShapeData's properties rather than its fields, each judgement entry is
  ''' converted by its own Convert, and CheckStatus runs on the result only after everything is set.
  ''' The snapshot fields are not carried over.
  ''' </summary>
  Public Function Convert() As ShapeData
    Dim dest As ShapeData = New ShapeData
    With dest
      For Each item In Me._Info
        '' CompareDrawInfo2.Convert を呼びだす
        .JudgeInfo.Add(item.Convert)
      Next
      .ViewCondition = CType(Me._View.Clone, ValueCompare)
      .Comment = Me._Comment
      .Type = Me._ShapeType
      .FillColor = Me._FillColor
      .LineColor = Me._LineColor
      .LineWidth = Me._LineWidth
      .Angle = Me._Angle
      .Vertices = Me._Vertices
      .StartEdge = Me._StartEdge
      .EndEdge = Me._EndEdge
      .X = Me._X
      .Y = Me._Y
      .Width = Me._Width
      .Height = Me._Height
      .Text = CType(Me._Text.Clone, DrawTextData)
      .ForeColor = Me._ForeColor
      .TextAlign = Me._TextAlign
      .XAdjust = Me._XAdjust
      .YAdjust = Me._YAdjust
      .CheckStatus()
    End With
    Return dest
  End Function

  ''' <summary>
  ''' Most values are written straight to fields, bypassing this class's setter checks, so a source
  ''' LineWidth of 0.5 or Vertices of 40 is kept as is; only Comment, StartEdge and EndEdge go
  ''' through their properties.
  ''' </summary>
  Public Shared Function Convert2(src As ShapeData) As ShapeData2
    Dim dest As ShapeData2 = New ShapeData2

    With src
      For Each item In src.JudgeInfo
        dest._Info.Add(CompareDrawInfo2.Convert2(item))
      Next
      dest._View = CType(.ViewCondition.Clone(), ValueCompare)
      dest.Comment = .Comment
      dest._ShapeType = .Type
      dest._FillColor = .FillColor
      dest._LineColor = .LineColor
      dest._LineWidth = .LineWidth
      dest._Angle = .Angle
      dest._Vertices = .Vertices
      dest.StartEdge = .StartEdge
      dest.EndEdge = .EndEdge
      dest._X = .X
      dest._Y = .Y
      dest._Width = .Width
      dest._Height = .Height
      dest._Text = CType(.Text.Clone, DrawTextData)
      dest._ForeColor = .ForeColor
      dest._TextAlign = .TextAlign
      dest._XAdjust = .XAdjust
      dest._YAdjust = .YAdjust
    End With
    Return dest
  End Function

#Region "IDrawItem2"
  Public Sub Draw(g As System.Drawing.Graphics) Implements IDrawItem2.Draw

  End Sub

  Public Function CheckStatus() As Integer Implements IDrawItem2.CheckStatus
    Return 0
  End Function
#End Region

  ''' <summary>
  ''' Returns False only for an existing empty list, so that list is not written by the designer,
  ''' while Nothing still reports True.
  ''' </summary>
  Private Function ShouldSerializeJudgeInfo() As Boolean
    If Me._Info IsNot Nothing AndAlso Me._Info.Count = 0 Then
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' Installs a new empty list instead of clearing the old one, so other holders of the previous
  ''' list keep their entries.
  ''' </summary>
  Private Sub ResetJudgeInfo()
    Me._Info = New List(Of CompareDrawInfo2)
  End Sub

  ''' <summary>
  ''' Reports False only when Use is False, Device is empty, JudgeValue and Value are 0, JudgeType
  ''' is Equal and ValueType is INT16; changing any one of them, say Value to 1, makes the designer
  ''' write the condition out.
  ''' </summary>
  Public Function ShouldSerializeViewCondition() As Boolean Implements IDrawItem2.ShouldSerializeViewCondition
    With Me._View
      If .Use = False AndAlso .Device = "" AndAlso .JudgeValue = 0 AndAlso .JudgeType = ValueCompare.Matching.Equal AndAlso .ValueType = ValueCompare.DataType.INT16 AndAlso .Value = 0 Then
        Return False
      End If
    End With
    Return True
  End Function

  Public Sub ResetViewCondition() Implements IDrawItem2.ResetViewCondition
    Me._View = New ValueCompare
  End Sub

  ''' <summary>
  ''' Returns False only for Fixed text with empty Text and Device, INT16, no option and Value 0;
  ''' any difference, such as a non-empty Text, makes the designer write it out.
  ''' </summary>
  Public Function ShouldSerializeText() As Boolean
    With Me._Text
      If .TextType = DrawTextData.TxtType.Fixed AndAlso .Text = "" AndAlso .Device = "" AndAlso .DataType = DrawTextData.DatType.INT16 AndAlso .DataOption = DrawTextData.DatOption.None AndAlso .Value = 0 Then
        Return False
      End If
    End With
    Return True
  End Function

  Public Sub ResetText()
    Me._Text = New DrawTextData
  End Sub

End Class

#End Region
