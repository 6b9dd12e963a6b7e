' Holds the settings for one shape in a monitoring display, evaluates its conditions, and draws it
' with GDI+ centred on (X, Y). CheckStatus walks the JudgeInfo entries and the view condition,
' picks the effective fill colour, text colour and text, and caches them in the _Mem fields. Draw
' and GetSizeWithText read those cached values instead of the plain properties, so CheckStatus
' must run after the inputs change and before either is called. Setters raise SettingChanged only
' when the visible result changes, and several of them call CheckStatus to decide that.
' GetDeviceName and GetDeviceSize report the device addresses and word counts behind the same
' conditions.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D

'## クラス宣言(ShapeData) ======================================================================
''' <summary>
''' 図形表示データを管理します。
''' </summary>
<Serializable()> _
<DefaultProperty("JudgeInfo")> _
Public Class ShapeData
	Implements ICloneable
	Implements IDrawItem

	''' <summary>
	''' Raised through OnSettingChanged whenever a setter, or the view condition's ConditionChanged
	''' event, reports a change that affects drawing; it carries no detail, so handlers must re-read
	''' the object.
	''' </summary>
	Public Event SettingChanged As EventHandler

	''' <summary>
	''' Used by StartEdge and EndEdge: Normal pulls a pipe end in by half the line width and draws a
	''' cross cap there, while None runs the pipe to the edge with no cap.
	''' </summary>
	Public Enum EdgeType
		<Description("通常")> Normal
		<Description("なし")> None
	End Enum

	''' <summary>
	''' The declared order matters because GetShapeTypeStringTable is laid out index for index
	''' against these members.
	''' </summary>
	Public Enum ShapeType
		<Description("長方形")> Rectangle
		<Description("角丸四角形")> RoundRect
		<Description("ひし形")> Diamond
		<Description("円・楕円")> Ellipse
		<Description("三角形(上)")> UTriangle
		<Description("三角形(下)")> DTriangle
		<Description("三角形(左)")> LTriangle
		<Description("三角形(右)")> RTriangle
		<Description("多角形")> Polygon
		<Description("バルブ(縦)")> VValve
		<Description("バルブ(横)")> HValve
		<Description("矢印(上)")> UArrow
		<Description("矢印(下)")> DArrow
		<Description("矢印(左)")> LArrow
		<Description("矢印(右)")> RArrow
		<Description("線(水平)")> HLine
		<Description("線(垂直)")> VLine
		<Description("線(L字)")> LLine
		<Description("線(T字)")> TLine
		<Description("線(十字)")> XLine
		<Description("パイプ(水平)")> HPipe
		<Description("パイプ(垂直)")> VPipe
		<Description("パイプ(L字)")> LPipe
		<Description("パイプ(T字)")> TPipe
		<Description("パイプ(T/端なし)")> TPipe2
		<Description("パイプ(十字/結合)")> XPipe
		<Description("パイプ(十字/交差)")> XPipe2
	End Enum

	''' <summary>
	''' Seeds the cached state from the defaults so the first CheckStatus compares against the
	''' unmatched appearance; otherwise _MemFill would start as Color.Empty and the first call would
	''' report a fill change.
	''' </summary>
	Public Sub New()
		MyBase.New()

		' 内部データの初期化
		_MemView = _View.Compare()
		_MemFill = _FillColor
		_MemFore = _ForeColor
		_MemText = _Text.MakeText()

	End Sub

	''' <summary>
	''' Entry i is the display label for the ShapeType member with value i; the 27 labels match the
	''' 27 members, so adding a member needs a label at the same position.
	''' </summary>
	Public Shared Function GetShapeTypeStringTable() As String()

		Return New String() { _
			"長方形", _
			"角丸四角形", _
			"ひし形", _
			"円/楕円", _
			"三角形(上向き)", _
			"三角形(下向き)", _
			"三角形(左向き)", _
			"三角形(右向き)", _
			"多角形", _
			"バルブ(縦)", _
			"バルブ(横)", _
			"矢印(上向き)", _
			"矢印(下向き)", _
			"矢印(左向き)", _
			"矢印(右向き)", _
			"線(水平)", _
			"線(垂直)", _
			"線(L字)", _
			"線(T字)", _
			"線(十字)", _
			"パイプ(水平)", _
			"パイプ(垂直)", _
			"パイプ(L字)", _
			"パイプ(T字)", _
			"パイプ(T/端なし)", _
			"パイプ(十字/結合)", _
			"パイプ(十字/交差)" _
		}

	End Function

#Region " 図形表示状態情報 "

	''' <summary>
	''' The list may be replaced wholesale through this property or edited in place by the
	''' designer's editor; only the setter path checks for a visible change.
	''' </summary>
	<Category("デバイス判定")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
	<Editor(GetType(CompareDrawInfoEditor), GetType(System.Drawing.Design.UITypeEditor))> _
	<Description("ステータス判定情報です。")> _
	Public Property JudgeInfo() As List(Of CompareDrawInfo)
		Get
			Return _Info
		End Get
		Set(ByVal Value As List(Of CompareDrawInfo))
			' The list reference is stored as given, not copied, so later edits by the caller act
			' on this shape directly.
			_Info = Value
			' CheckStatus returns -1, 0 or 1; VB converts any non-zero result to True, so both
			' kinds of change raise the event, and the call also refreshes the cached state.
			If (Me.CheckStatus()) Then
				Me.OnSettingChanged(EventArgs.Empty)
			End If
		End Set
	End Property

	<Category("描画設定")> _
	<Description("図形の表示条件を示します。")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
	<TypeConverter(GetType(ExpandableObjectConverter))> _
	<Editor(GetType(ValueCompareEditor), GetType(System.Drawing.Design.UITypeEditor))> _
	Public Property ViewCondition() As ValueCompare Implements IDrawItem.ViewCondition
		Get
			Return _View
		End Get
		Set(ByVal Value As ValueCompare)
			' Raises no event itself. Because _View is declared WithEvents, assigning it moves the
			' ConditionChanged handler to the new object, so later edits to that object still
			' reach SettingChanged.
			_View = Value
		End Set
	End Property

	<Category("描画設定")> _
	<Description("図形の名称を示します。(リスト表示に使用されます)")> _
	<DefaultValue("")> _
	Public Property Comment() As String Implements IDrawItem.Comment
		Get
			Return _Comment
		End Get
		Set(ByVal Value As String)
			_Comment = Value
		End Set
	End Property

#End Region

#Region " 図形描画情報 "

	<Category("描画設定")> _
	<DefaultValue(GetType(ShapeData.ShapeType), "Rectangle")> _
	<Description("描画する図形の形状を示します。")> _
	Public Property Type() As ShapeType
		Get
			Return _ShapeType
		End Get
		Set(ByVal Value As ShapeType)
			' Any change of shape raises the event, since the outline, fill area and pipe or line
			' logic all differ between shapes.
			If (_ShapeType <> Value) Then
				_ShapeType = Value
				Me.OnSettingChanged(EventArgs.Empty)
			End If
		End Set
	End Property

	<Category("描画設定")> _
	<DefaultValue(GetType(Color), "White")> _
	<Description("通常時(一致判定なし)に描画する図形の塗りつぶし色を示します。")> _
	Public Property FillColor() As Color
		Get
			Return _FillColor
		End Get
		Set(ByVal Value As Color)
			' A new fill is visible only when no used condition currently overrides it; for
			' example, if a matching entry supplies its own BackColor, CheckStatus returns 0 here
			' and no event is raised.
			If (_FillColor.Equals(Value) = False) Then
				_FillColor = Value
				If (Me.CheckStatus()) Then
					Me.OnSettingChanged(EventArgs.Empty)
				End If
			End If
		End Set
	End Property

	<Category("描画設定")> _
	<DefaultValue(GetType(Color), "Black")> _
	<Description("描画する線色を示します。")> _
	Public Property LineColor() As Color
		Get
			Return _LineColor
		End Get
		Set(ByVal Value As Color)
			' The outline always uses this colour directly rather than a cached one, so no
			' CheckStatus call is needed before raising the event.
			If (_LineColor.Equals(Value) = False) Then
				_LineColor = Value
				Me.OnSettingChanged(EventArgs.Empty)
			End If
		End Set
	End Property

	<Category("描画設定")> _
	<DefaultValue(1.0F)> _
	<Description("描画する線幅を示します。")> _
	Public Property LineWidth() As Single
		Get
			Return _LineWidth
		End Get
		Set(ByVal Value As Single)
			' Values below 1 are ignored without error, which keeps the inset rectangle in Draw
			' from growing past the shape's Width and Height.
			If (Value >= 1.0F AndAlso _LineWidth <> Value) Then
				_LineWidth = Value
				Me.OnSettingChanged(EventArgs.Empty)
			End If
		End Set
	End Property

	<Category("描画設定")> _
	<DefaultValue(0.0F)> _
	<Description("描画する回転角度を示します。形状が多角形(Polygon)でのみ有効です。")> _
	Public Property Angle() As Single
		Get
			Return _Angle
		End Get
		Set(ByVal Value As Single)
			' The value is stored for every shape, but the event is raised only while the shape is
			' Polygon.
			If (_Angle <> Value) Then
				_Angle = Value
				If (Me.Type = ShapeData.ShapeType.Polygon) Then
					Me.OnSettingChanged(EventArgs.Empty)
				End If
			End If
		End Set
	End Property

	<Category("描画設定")> _
	<DefaultValue(6)> _
	<Description("多角形の頂点数を示します。形状が多角形(Polygon)でのみ有効です。")> _
	Public Property Vertices() As Integer
		Get
			Return _Vertices
		End Get
		Set(ByVal Value As Integer)
			' Values outside 3 to 36 are silently ignored. Draw sizes its point array from this
			' value, so the lower limit keeps the polygon to at least a triangle.
			If (3 <= Value AndAlso Value <= 36 AndAlso _Vertices <> Value) Then
				_Vertices = Value
				If (Me.Type = ShapeData.ShapeType.Polygon) Then
					Me.OnSettingChanged(EventArgs.Empty)
				End If
			End If
		End Set
	End Property

	<Category("描画設定")> _
	<DefaultValue(GetType(ShapeData.EdgeType), "Normal")> _
	<Description("始点の形状を示します。形状がパイプ(**Pipe)でのみ有効です。")> _
	Public Property StartEdge() As ShapeData.EdgeType
		Get
			Return _StartEdge
		End Get
		Set(ByVal Value As ShapeData.EdgeType)
			' Raises the event whatever the shape is, even though only the pipe branches of Draw
			' read StartEdge.
			If (_StartEdge <> Value) Then
				_StartEdge = Value
				Me.OnSettingChanged(EventArgs.Empty)
			End If
		End Set
	End Property

	<Category("描画設定")> _
	<DefaultValue(GetType(ShapeData.EdgeType), "Normal")> _
	<Description("終点の形状を示します。形状がパイプ(**Pipe)でのみ有効です。")> _
	Public Property EndEdge() As ShapeData.EdgeType
		Get
			Return _EndEdge
		End Get
		Set(ByVal Value As ShapeData.EdgeType)
			If (_EndEdge <> Value) Then
				_EndEdge = Value
				Me.OnSettingChanged(EventArgs.Empty)
			End If
		End Set
	End Property

#End Region

#Region " 座標とサイズ "

	<Category("配置")> _
	<DefaultValue(10)> _
	<Description("図形の描画中心位置(横方向)を示します。")> _
	Public Property X() As Integer Implements IDrawItem.X
		Get
			Return _X
		End Get
		Set(ByVal Value As Integer)
			' X and Y are the centre of the shape: Draw translates the origin here before drawing
			' anything.
			If (_X <> Value) Then
				_X = Value
				Me.OnSettingChanged(EventArgs.Empty)
			End If
		End Set
	End Property

	<Category("配置")> _
	<DefaultValue(10)> _
	<Description("図形の描画中心位置(縦方向)を示します。")> _
	Public Property Y() As Integer Implements IDrawItem.Y
		Get
			Return _Y
		End Get
		Set(ByVal Value As Integer)
			If (_Y <> Value) Then
				_Y = Value
				Me.OnSettingChanged(EventArgs.Empty)
			End If
		End Set
	End Property

	<Category("配置")> _
	<Description("図形の幅を示します。")> _
	Public Property Width() As Integer
		Get
			Return _Width
		End Get
		Set(ByVal Value As Integer)
			' Zero and negative sizes are rejected, so Width and Height stay at least 1 once set.
			If (Value > 0 AndAlso _Width <> Value) Then
				_Width = Value
				Me.OnSettingChanged(EventArgs.Empty)
			End If
		End Set
	End Property

	<Category("配置")> _
	<Description("図形の高さを示します。")> _
	Public Property Height() As Integer
		Get
			Return _Height
		End Get
		Set(ByVal Value As Integer)
			If (Value > 0 AndAlso _Height <> Value) Then
				_Height = Value
				Me.OnSettingChanged(EventArgs.Empty)
			End If
		End Set
	End Property

#End Region

#Region " 文字システム情報 "

	<Category("テキスト")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
	<Editor(GetType(DrawTextDataEditor), GetType(System.Drawing.Design.UITypeEditor))> _
	<TypeConverter(GetType(ExpandableObjectConverter))> _
	<Description("通常時(一致判定なし)に描画する文字データを示します。")> _
	Public Property Text() As DrawTextData
		Get
			Return _Text
		End Get
		Set(ByVal Value As DrawTextData)
			' Compares by content, so assigning an equal but separate DrawTextData raises nothing.
			If (_Text.EqualsValue(Value) = False) Then
				' 参照先変更を避けます
				Value.CoptyTo(_Text)
				' The text shown can come from a matching condition instead of this object, so
				' CheckStatus decides whether the new normal text is actually on screen.
				If (Me.CheckStatus()) Then
					Me.OnSettingChanged(EventArgs.Empty)
				End If
			End If
		End Set
	End Property

	<Category("テキスト")> _
	<DefaultValue(GetType(Color), "Black")> _
	<Description("通常時(一致判定なし)に描画する文字色を示します。")> _
	Public Property ForeColor() As Color
		Get
			Return _ForeColor
		End Get
		Set(ByVal Value As Color)
			If (_ForeColor.Equals(Value) = False) Then
				_ForeColor = Value
				' A text colour change shows only when the normal state is active and there is
				' text; CheckStatus returns 0 in the other cases.
				If (Me.CheckStatus()) Then
					Me.OnSettingChanged(EventArgs.Empty)
				End If
			End If
		End Set
	End Property

	<Category("テキスト")> _
	<DefaultValue(GetType(ContentAlignment), "MiddleCenter")> _
	<Description("文字列の配置を示します。")> _
	Public Property TextAlign() As ContentAlignment
		Get
			Return _TextAlign
		End Get
		Set(ByVal Value As ContentAlignment)
			If (_TextAlign <> Value) Then
				_TextAlign = Value

				' Placement changes matter only when text is drawn, and Draw skips text when the
				' cached text is empty.
				If (_MemText <> "") Then
					Me.OnSettingChanged(EventArgs.Empty)
				End If
			End If
		End Set
	End Property

	<Category("テキスト")> _
	<DefaultValue(0)> _
	<Description("文字列の描画位置調整(横方向)を示します。")> _
	Public Property XAdjust() As Integer
		Get
			Return _XAdjust
		End Get
		Set(ByVal Value As Integer)
			If (_XAdjust <> Value) Then
				_XAdjust = Value

				If (_MemText <> "") Then
					Me.OnSettingChanged(EventArgs.Empty)
				End If
			End If
		End Set
	End Property

	<Category("テキスト")> _
	<DefaultValue(0)> _
	<Description("文字列の描画位置調整(縦方向)を示します。")> _
	Public Property YAdjust() As Integer
		Get
			Return _YAdjust
		End Get
		Set(ByVal Value As Integer)
			If (_YAdjust <> Value) Then
				_YAdjust = Value

				If (_MemText <> "") Then
					Me.OnSettingChanged(EventArgs.Empty)
				End If
			End If
		End Set
	End Property

#End Region

	''' <summary>
	''' Draw and GetSizeWithText both build their font from these two constants, so the drawn text
	''' and the measured size always agree.
	''' </summary>
	<NonSerialized()> Public Const __FontName As String = "MS UI Gothic"
	<NonSerialized()> Public Const __FontSize As Single = 9.0F
	''' <summary>
	''' Fraction of the arrow's length taken by the head in the up and left arrows; the down and
	''' right arrows use 0.6 from the far side, which gives the same 40 percent head.
	''' </summary>
	<NonSerialized()> Private Const __ArrowH As Single = 0.4F
	<NonSerialized()> Private Const __ArrowW As Single = 0.3F

#Region " 内部データ "

	' 判定情報
	Private _Info As New List(Of CompareDrawInfo)
	' 図形表示状態
	Private WithEvents _View As New ValueCompare()
	' 図形名称
	Private _Comment As String = ""

	' 描画する図形の形状を示します
	Private _ShapeType As ShapeData.ShapeType = ShapeData.ShapeType.Rectangle
	' 描画する図形の塗りつぶし色を示します
	Private _FillColor As Color = Color.White
	' 描画する線色を示します
	Private _LineColor As Color = Color.Black
	' 描画する線幅を示します
	Private _LineWidth As Single = 1.0F
	' 描画する回転角度を示します。形状が多角形(Polygon)でのみ有効です
	Private _Angle As Single = 0.0F
	' 多角形の頂点数を示します。形状が多角形(Polygon)でのみ有効です
	Private _Vertices As Integer = 6
	' 始点の形状を示します。形状がパイプ(**Pipe)でのみ有効です
	Private _StartEdge As ShapeData.EdgeType = ShapeData.EdgeType.Normal
	' 終点の形状を示します。形状がパイプ(**Pipe)でのみ有効です
	Private _EndEdge As ShapeData.EdgeType = ShapeData.EdgeType.Normal

	' 図形の描画中心位置(横方向)を示します
	Private _X As Integer = 10
	' 図形の描画中心位置(縦方向)を示します
	Private _Y As Integer = 10
	' 図形の幅を示します
	Private _Width As Integer = 20
	' 図形の高さを示します
	Private _Height As Integer = 20

	' 文字列
	Private _Text As New DrawTextData()
	' 描画する文字色を示します
	Private _ForeColor As Color = Color.Black
	' 文字列の配置を示します
	Private _TextAlign As ContentAlignment = ContentAlignment.MiddleCenter
	' 文字列の描画位置調整(横方向)を示します
	Private _XAdjust As Integer = 0
	' 文字列の描画位置調整(縦方向)を示します
	Private _YAdjust As Integer = 0

#End Region

#Region " 内部データ(Non serialized) "

	''' <summary>
	''' These four hold the view result, fill colour, text colour and text that CheckStatus last
	''' chose; they are not serialized, so CheckStatus must rebuild them before Draw relies on them.
	''' </summary>
	<NonSerialized()> Public _MemView As Boolean
	<NonSerialized()> Private _MemFill As Color
	<NonSerialized()> Private _MemFore As Color
	<NonSerialized()> Public _MemText As String

#End Region

#Region " メソッド群 実装 "

	''' <summary>
	''' Returns -1 when visibility or the text changed, 1 when only the fill or the shown text
	''' colour changed, and 0 otherwise. For example, when a used entry starts matching and switches
	''' White to its BackColor while keeping the same text, the result is 1; if its text also
	''' differs, the result is -1.
	''' </summary>
	Public Function CheckStatus() As Integer Implements IDrawItem.CheckStatus

		' Start from the normal, unmatched appearance; the first matching condition below replaces
		' all three values together.
		Dim fill As Color = _FillColor
		Dim fore As Color = _ForeColor
		Dim txt As String = _Text.MakeText()
		Dim view As Boolean

		Dim rv As Integer = 0

		' With no view condition, the shape counts as visible.
		If (Not _View Is Nothing) Then
			view = _View.Compare()
		Else
			view = True
		End If

		' Compared against the previous result before the cache is overwritten; a visibility flip
		' outranks every other change.
		If (_MemView <> view) Then
			rv = -1
		End If
		_MemView = view

		If (Not _Info Is Nothing) Then
			' Entries are tested in list order and the loop stops at the first used entry whose
			' Compare is true, so list position is priority and later matches are ignored.
			For Each info As CompareDrawInfo In _Info
				If (info.Use) Then
					If (info.Compare()) Then
						fill = info.BackColor
						fore = info.ForeColor
						txt = info.Text.MakeText()
						Exit For
					End If
				End If
			Next
		End If

		' A text change, including from empty to non-empty, forces -1 because it changes both what
		' is drawn and its measured size.
		If (_MemText <> txt) Then
			rv = -1
		End If

		' Checked only while nothing stronger has been found, so -1 is never downgraded to 1.
		If (rv = 0) AndAlso _MemFill.Equals(fill) = False Then
			rv = 1
		End If

		' The text colour counts only when there is text. The old _MemText can be used here
		' because rv = 0 means the text did not change.
		If (rv = 0 AndAlso _MemText <> "") AndAlso _MemFore.Equals(fore) = False Then
			rv = 1
		End If

		' The cache is always updated, so a second call with unchanged inputs returns 0; the first
		' caller consumes the change and must act on it.
		_MemFill = fill
		_MemFore = fore
		_MemText = txt

		Return rv

	End Function

	''' <summary>
	''' The single place the event is raised; a derived class can override it to react before or
	''' instead of the handlers.
	''' </summary>
	Protected Overridable Sub OnSettingChanged(ByVal e As EventArgs)
		RaiseEvent SettingChanged(Me, e)
	End Sub

	''' <summary>
	''' Builds a newline-separated list of device addresses in this order: for each JudgeInfo entry
	''' its value device then its text device, then the view device, then the normal text device.
	''' With fOnlyUse True only addresses that take part in evaluation are listed; False lists all
	''' of them. When nothing qualifies the result is an empty string.
	''' </summary>
	Public Function GetDeviceName(ByVal fOnlyUse As Boolean) As String Implements IDrawItem.GetDeviceName

		Dim builder As New System.Text.StringBuilder(512)

		' Stays True until the first address is written, so the separator goes only between
		' entries and never before the first.
		Dim flg As Boolean = True

		If (Not _Info Is Nothing) Then
			For Each info As CompareDrawInfo In _Info
				If (info.Use OrElse Not fOnlyUse) Then
					If (flg) Then
						flg = False
						builder.Append(info.Device)
					Else
						builder.Append(vbLf & info.Device)
					End If
					' Data types from INT32 on in the enum take two words and add a second
					' entry built by PLCDev.RebuildDevice with argument 1.
					If (info.ValueType >= ValueCompare.DataType.INT32) Then
						builder.Append(vbLf & PLCDev.RebuildDevice(info.Device, 1))
					End If
				End If
				' A condition's text device is needed only when the entry is used and its text is
				' not Fixed, which presumably means it reads no device.
				If ((info.Use AndAlso Not info.Text.TextType = DrawTextData.TxtType.Fixed) OrElse Not fOnlyUse) Then
					If (flg) Then
						flg = False
						builder.Append(info.Text.Device)
					Else
						builder.Append(vbLf & info.Text.Device)
					End If
					' Text data types from ASC4LH on in the enum take two words, so a second
					' address is added just as for two-word values.
					If (info.Text.DataType >= DrawTextData.DatType.ASC4LH) Then
						builder.Append(vbLf & PLCDev.RebuildDevice(info.Text.Device, 1))
					End If
				End If
			Next
		End If

		If (Not _View Is Nothing) Then
			If (_View.Use OrElse Not fOnlyUse) Then
				If (flg) Then
					flg = False
					builder.Append(_View.Device)
				Else
					builder.Append(vbLf & _View.Device)
				End If
				If (_View.ValueType >= ValueCompare.DataType.INT32) Then
					builder.Append(vbLf & PLCDev.RebuildDevice(_View.Device, 1))
				End If
			End If
		End If

		If (Not _Text Is Nothing) Then
			' The normal text is read whether or not a condition currently overrides it, so it
			' does not depend on any Use flag.
			If (Not _Text.TextType = DrawTextData.TxtType.Fixed) OrElse Not fOnlyUse Then
				If (flg) Then
					flg = False
					builder.Append(_Text.Device)
				Else
					builder.Append(vbLf & _Text.Device)
				End If
				If (_Text.DataType >= DrawTextData.DatType.ASC4LH) Then
					builder.Append(vbLf & PLCDev.RebuildDevice(_Text.Device, 1))
				End If
			End If
		End If

		Return builder.ToString()

	End Function

	''' <summary>
	''' Counts words for the same addresses GetDeviceName lists, under the same conditions, so
	''' the two must change together. Types below INT32 count 1 word, the rest 2. One used
	''' condition with a one-word value and variable text of a two-word type, with the view
	''' unused and normal text Fixed, gives 1 + 2 = 3.
	''' </summary>
	Public Function GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer Implements IDrawItem.GetDeviceSize

		' Each branch below has the same condition as the matching branch in GetDeviceName, adding
		' 1 for each single address and 2 where GetDeviceName adds a second one.
		Dim size As Integer = 0

		If (Not _Info Is Nothing) Then
			For Each info As CompareDrawInfo In _Info
				If (info.Use OrElse Not fOnlyUse) Then
					If (info.ValueType < ValueCompare.DataType.INT32) Then
						size += 1
					Else
						size += 2
					End If
				End If
				If ((info.Use AndAlso Not info.Text.TextType = DrawTextData.TxtType.Fixed) OrElse Not fOnlyUse) Then
					If (info.Text.DataType < DrawTextData.DatType.ASC4LH) Then
						size += 1
					Else
						size += 2
					End If
				End If
			Next
		End If

		If (Not _View Is Nothing) Then
			If (_View.Use OrElse Not fOnlyUse) Then
				If (_View.ValueType < ValueCompare.DataType.INT32) Then
					size += 1
				Else
					size += 2
				End If
			End If
		End If

		If (Not _Text Is Nothing) Then
			If (Not _Text.TextType = DrawTextData.TxtType.Fixed) OrElse Not fOnlyUse Then
				If (_Text.DataType < DrawTextData.DatType.ASC4LH) Then
					size += 1
				Else
					size += 2
				End If
			End If
		End If

		Return size

	End Function

	''' <summary>
	''' Produces an independent copy: the list entries, the view condition and the text are cloned,
	''' and value fields are copied. SettingChanged handlers are not carried over, because dest is a
	''' new instance.
	''' </summary>
	Public Function Clone() As Object Implements ICloneable.Clone

		' インスタンスを複製します
		Dim dest As New ShapeData()

		' 参照型数値をコピーします
		With dest

			' 判定情報
			For i As Integer = 0 To _Info.Count - 1
				' The list object comes from dest's constructor, so entries are added into it
				' rather than the list being replaced.
				._Info.Add(DirectCast(_Info(i).Clone(), CompareDrawInfo))
			Next
			' 図形表示状態
			._View = DirectCast(_View.Clone(), ValueCompare)
			' 図形名称
			._Comment = _Comment

			' 描画する図形の形状を示します
			._ShapeType = _ShapeType
			' 描画する図形の塗りつぶし色を示します
			._FillColor = _FillColor
			' 描画する線色を示します
			._LineColor = _LineColor
			' 描画する線幅を示します
			._LineWidth = _LineWidth
			' 描画する回転角度を示します。形状が多角形(Polygon)でのみ有効です
			._Angle = _Angle
			' 多角形の頂点数を示します。形状が多角形(Polygon)でのみ有効です
			._Vertices = _Vertices
			' 始点の形状を示します。形状がパイプ(**Pipe)でのみ有効です
			._StartEdge = _StartEdge
			' 終点の形状を示します。形状がパイプ(**Pipe)でのみ有効です
			._EndEdge = _EndEdge

			' 図形の描画中心位置(横方向)を示します
			._X = _X
			' 図形の描画中心位置(縦方向)を示します
			._Y = _Y
			' 図形の幅を示します
			._Width = _Width
			' 図形の高さを示します
			._Height = _Height

			' 文字列
			._Text = DirectCast(_Text.Clone(), DrawTextData)
			' 描画する文字色を示します
			._ForeColor = _ForeColor
			' 文字列の配置を示します
			._TextAlign = _TextAlign
			' 文字列の描画位置調整(横方向)を示します
			._XAdjust = _XAdjust
			' 文字列の描画位置調整(縦方向)を示します
			._YAdjust = _YAdjust

			' 内部データ
			._MemView = _MemView
			' The cached state is copied too, so the clone draws exactly like the source without
			' first calling CheckStatus.
			._MemFill = _MemFill
			._MemFore = _MemFore
			._MemText = _MemText

		End With

		Return dest

	End Function

	''' <summary>
	''' Overwrites every setting of an existing dest with copies from this one. Fields are assigned
	''' directly, so dest raises no SettingChanged, and dest's _View and _Text become new objects
	''' rather than being filled in place.
	''' </summary>
	Public Sub CoptyTo(ByVal dest As ShapeData)

		With dest

			' 参照型数値をコピーします
			._Info.Clear()
			For i As Integer = 0 To _Info.Count - 1
				' dest's list is cleared and refilled with clones, so its reference is kept while
				' its entries are replaced.
				._Info.Add(DirectCast(_Info(i).Clone(), CompareDrawInfo))
			Next

			' Assigning dest's WithEvents field moves dest's ConditionChanged handler to the
			' cloned view.
			._View = DirectCast(_View.Clone(), ValueCompare)
			' 図形名称
			._Comment = _Comment

			' 描画する図形の形状を示します
			._ShapeType = _ShapeType
			' 描画する図形の塗りつぶし色を示します
			._FillColor = _FillColor
			' 描画する線色を示します
			._LineColor = _LineColor
			' 描画する線幅を示します
			._LineWidth = _LineWidth
			' 描画する回転角度を示します。形状が多角形(Polygon)でのみ有効です
			._Angle = _Angle
			' 多角形の頂点数を示します。形状が多角形(Polygon)でのみ有効です
			._Vertices = _Vertices
			' 始点の形状を示します。形状がパイプ(**Pipe)でのみ有効です
			._StartEdge = _StartEdge
			' 終点の形状を示します。形状がパイプ(**Pipe)でのみ有効です
			._EndEdge = _EndEdge

			' 図形の描画中心位置(横方向)を示します
			._X = _X
			' 図形の描画中心位置(縦方向)を示します
			._Y = _Y
			' 図形の幅を示します
			._Width = _Width
			' 図形の高さを示します
			._Height = _Height

			' 文字列
			._Text = DirectCast(_Text.Clone(), DrawTextData)
			' 描画する文字色を示します
			._ForeColor = _ForeColor
			' 文字列の配置を示します
			._TextAlign = _TextAlign
			' 文字列の描画位置調整(横方向)を示します
			._XAdjust = _XAdjust
			' 文字列の描画位置調整(縦方向)を示します
			._YAdjust = _YAdjust

			' 内部データ
			._MemView = _MemView
			._MemFill = _MemFill
			._MemFore = _MemFore
			._MemText = _MemText

		End With

		Return

	End Sub

	''' <summary>
	''' For example, a hexagon gives "Polygon(6)" and every other shape gives just its enum name.
	''' </summary>
	Public Overrides Function ToString() As String
		Dim builder As New System.Text.StringBuilder(64)

		If (_ShapeType = ShapeData.ShapeType.Polygon) Then
			builder.Append(_ShapeType.ToString() & "(" & _Vertices.ToString() & ")")
		Else
			builder.Append(_ShapeType.ToString())
		End If

		Return builder.ToString()

	End Function

	''' <summary>
	''' Draws the shape from the current settings and cached state; call CheckStatus first so the
	''' fill, text colour and text are current.
	''' </summary>
	Public Sub Draw(ByVal g As Graphics) Implements IDrawItem.Draw

		Dim rect As New RectangleF()
		' The bounds are shrunk by one line width so a stroke centred on the outline stays inside
		' Width by Height. For example, Width 20 and LineWidth 1 give a 19 by 19 rectangle at
		' (-9.5, -9.5).
		rect.Width = Width - LineWidth
		rect.Height = Height - LineWidth
		If (rect.Width < 1) Then
			rect.Width = 1
		End If
		If (rect.Height < 1) Then
			rect.Height = 1
		End If
		' The rectangle is centred on the origin because the transform below moves the origin to
		' (X, Y).
		rect.X = -rect.Width / 2
		rect.Y = -rect.Height / 2

		' アンチエイリアスを有効にします
		g.SmoothingMode = SmoothingMode.AntiAlias
		g.PixelOffsetMode = PixelOffsetMode.HighQuality

		' グラフィックスコンテキストの初期化
		g.ResetTransform()
		' Rotation by Angle applies around the centre to every shape branch below; the text is
		' drawn later after a reset without rotation.
		g.TranslateTransform(X, Y)
		g.RotateTransform(Angle)

		' 塗りと枠の色ツール
		Dim brush As New SolidBrush(_MemFill)
		' The outline uses LineColor itself, while the fill comes from the cached colour chosen by
		' CheckStatus.
		Dim pen As New Pen(LineColor, LineWidth)

		' 図形の描画
		Select Case _ShapeType
		Case ShapeData.ShapeType.Rectangle
			g.FillRectangle(brush, rect.X, rect.Y, rect.Width, rect.Height)
			g.DrawRectangle(pen, rect.X, rect.Y, rect.Width, rect.Height)

		Case ShapeData.ShapeType.RoundRect
			Dim gp As New GraphicsPath()
			gp.StartFigure()
			Dim a As Single
			If (rect.Width > rect.Height) Then
				' The corner radius is 15 percent of the shorter side; a 19 by 19 rectangle gives
				' a radius of 2.85 and arcs 5.7 across.
				a = rect.Height * 0.15F
			Else
				a = rect.Width * 0.15F
			End If
			' The arcs and straight edges run clockwise from the top-left corner, each edge ending
			' where the next arc begins, so the path stays one continuous outline.
			gp.AddArc(rect.Left, rect.Top, a * 2, a * 2, 180, 90)
			gp.AddLine(rect.Left + a, rect.Top, rect.Right - a, rect.Top)
			gp.AddArc(rect.Right - a * 2, rect.Top, a * 2, a * 2, 270, 90)
			gp.AddLine(rect.Right, rect.Top + a, rect.Right, rect.Bottom - a)
			gp.AddArc(rect.Right - a * 2, rect.Bottom - a * 2, a * 2, a * 2, 0, 90)
			gp.AddLine(rect.Right - a, rect.Bottom, rect.Left + a, rect.Bottom)
			gp.AddArc(rect.Left, rect.Bottom - a * 2, a * 2, a * 2, 90, 90)
			gp.AddLine(rect.Left, rect.Bottom - a, rect.Left, rect.Top + a)
			gp.CloseFigure()
			g.FillPath(brush, gp)
			g.DrawPath(pen, gp)
			gp.Dispose()
			gp = Nothing

		Case ShapeData.ShapeType.Diamond
			' The vertices are the left, bottom, right and top midpoints; the fifth point repeats
			' the first to close the outline.
			Dim pt(4) As PointF
			pt(0).X = rect.X
			pt(0).Y = rect.Y + rect.Height / 2
			pt(1).X = rect.X + rect.Width / 2
			pt(1).Y = rect.Y + rect.Height
			pt(2).X = rect.X + rect.Width
			pt(2).Y = rect.Y + rect.Height / 2
			pt(3).X = rect.X + rect.Width / 2
			pt(3).Y = rect.Y
			pt(4) = pt(0)
			g.FillPolygon(brush, pt)
			g.DrawPolygon(pen, pt)

		Case ShapeData.ShapeType.Ellipse
			g.FillEllipse(brush, rect.X, rect.Y, rect.Width, rect.Height)
			g.DrawEllipse(pen, rect.X, rect.Y, rect.Width, rect.Height)

		Case ShapeData.ShapeType.UTriangle, ShapeData.ShapeType.DTriangle, _
			ShapeData.ShapeType.LTriangle, ShapeData.ShapeType.RTriangle
			' Each triangle is its bounding rectangle with the apex at the midpoint of the side it
			' points to and the base on the opposite side.
			Dim pt(3) As PointF
			Select Case _ShapeType
			Case ShapeData.ShapeType.UTriangle
				pt(0).X = rect.X + rect.Width / 2
				pt(0).Y = rect.Y
				pt(1).X = rect.X
				pt(1).Y = rect.Y + rect.Height
				pt(2).X = rect.X + rect.Width
				pt(2).Y = rect.Y + rect.Height
				pt(3) = pt(0)
			Case ShapeData.ShapeType.DTriangle
				pt(0).X = rect.X
				pt(0).Y = rect.Y
				pt(1).X = rect.X + rect.Width / 2
				pt(1).Y = rect.Y + rect.Height
				pt(2).X = rect.X + rect.Width
				pt(2).Y = rect.Y
				pt(3) = pt(0)
			Case ShapeData.ShapeType.LTriangle
				pt(0).X = rect.X
				pt(0).Y = rect.Y + rect.Height / 2
				pt(1).X = rect.X + rect.Width
				pt(1).Y = rect.Y + rect.Height
				pt(2).X = rect.X + rect.Width
				pt(2).Y = rect.Y
				pt(3) = pt(0)
			Case ShapeData.ShapeType.RTriangle
				pt(0).X = rect.X
				pt(0).Y = rect.Y
				pt(1).X = rect.X
				pt(1).Y = rect.Y + rect.Height
				pt(2).X = rect.X + rect.Width
				pt(2).Y = rect.Y + rect.Height / 2
				pt(3) = pt(0)
			End Select
			g.FillPolygon(brush, pt)
			g.DrawPolygon(pen, pt)

		Case ShapeData.ShapeType.Polygon
			' The array holds Vertices + 1 points because the last point repeats the first.
			Dim pt(Vertices) As PointF
			Dim r As Double
			If (rect.Width > rect.Height) Then
				r = rect.Height / 2
			Else
				r = rect.Width / 2
			End If
			For i As Integer = 0 To Vertices - 1
				' Vertices are spaced evenly from 90°, which with the y axis pointing down puts
				' the first one below the centre; the transform above turns them by Angle. Six
				' vertices step 60°.
				Dim a As Double = 90 + 360 / Vertices * i
				' For a 20 by 20 shape with LineWidth 1, r is 9.5 and the centre term (rect.X + r)
				' is 0, so the first vertex lands at (0, 9.5).
				pt(i).X = CSng(r * Math.Cos(a * Math.PI / 180) + (rect.X + r))
				pt(i).Y = CSng(r * Math.Sin(a * Math.PI / 180) + (rect.Y + r))
			Next
			pt(Vertices) = pt(0)
			g.FillPolygon(brush, pt)
			g.DrawPolygon(pen, pt)

		' The points cross the diagonals, making two triangles with bases on the top and bottom
		' edges whose tips meet at the centre.
		Case ShapeData.ShapeType.VValve
			Dim pt(4) As PointF
			pt(0).X = rect.X
			pt(0).Y = rect.Y
			pt(1).X = rect.X + rect.Width
			pt(1).Y = rect.Y + rect.Height
			pt(2).X = rect.X
			pt(2).Y = rect.Y + rect.Height
			pt(3).X = rect.X + rect.Width
			pt(3).Y = rect.Y
			pt(4) = pt(0)
			g.FillPolygon(brush, pt)
			g.DrawPolygon(pen, pt)

		' Same idea turned sideways: the bases lie on the left and right edges and the tips meet
		' at the centre.
		Case ShapeData.ShapeType.HValve
			Dim pt(4) As PointF
			pt(0).X = rect.X
			pt(0).Y = rect.Y
			pt(1).X = pt(0).X
			pt(1).Y = rect.Y + rect.Height
			pt(2).X = rect.X + rect.Width
			pt(2).Y = rect.Y
			pt(3).X = rect.X + rect.Width
			pt(3).Y = rect.Y + rect.Height
			pt(4) = pt(0)
			g.FillPolygon(brush, pt)
			g.DrawPolygon(pen, pt)

		Case ShapeData.ShapeType.UArrow, ShapeData.ShapeType.DArrow, _
			ShapeData.ShapeType.LArrow, ShapeData.ShapeType.RArrow
			' Seven outline points plus a closing copy; the shaft spans the middle 35 to 65
			' percent of the cross direction.
			Dim pt(7) As PointF
			Select Case _ShapeType
			Case ShapeData.ShapeType.UArrow
				pt(0).X = rect.X + rect.Width / 2
				pt(0).Y = rect.Y
				pt(1).X = rect.X
				pt(1).Y = rect.Y + rect.Height * ShapeData.__ArrowH
				pt(2).X = rect.X + rect.Width * 0.35F
				pt(2).Y = rect.Y + rect.Height * ShapeData.__ArrowH
				pt(3).X = rect.X + rect.Width * 0.35F
				pt(3).Y = rect.Y + rect.Height
				pt(4).X = rect.X + rect.Width * 0.65F
				pt(4).Y = rect.Y + rect.Height
				pt(5).X = rect.X + rect.Width * 0.65F
				pt(5).Y = rect.Y + rect.Height * ShapeData.__ArrowH
				pt(6).X = rect.X + rect.Width
				pt(6).Y = rect.Y + rect.Height * ShapeData.__ArrowH
				pt(7) = pt(0)
			Case ShapeData.ShapeType.DArrow
				pt(0).X = rect.X + rect.Width / 2
				pt(0).Y = rect.Y + rect.Height
				pt(1).X = rect.X + rect.Width
				pt(1).Y = rect.Y + rect.Height * 0.6F
				pt(2).X = rect.X + rect.Width * 0.65F
				pt(2).Y = rect.Y + rect.Height * 0.6F
				pt(3).X = rect.X + rect.Width * 0.65F
				pt(3).Y = rect.Y
				pt(4).X = rect.X + rect.Width * 0.35F
				pt(4).Y = rect.Y
				pt(5).X = rect.X + rect.Width * 0.35F
				pt(5).Y = rect.Y + rect.Height * 0.6F
				pt(6).X = rect.X
				pt(6).Y = rect.Y + rect.Height * 0.6F
				pt(7) = pt(0)
			Case ShapeData.ShapeType.LArrow
				pt(0).X = rect.X
				pt(0).Y = rect.Y + rect.Height / 2
				pt(1).X = rect.X + rect.Width * ShapeData.__ArrowH
				pt(1).Y = rect.Y + rect.Height
				pt(2).X = rect.X + rect.Width * ShapeData.__ArrowH
				pt(2).Y = rect.Y + rect.Height * 0.65F
				pt(3).X = rect.X + rect.Width
				pt(3).Y = rect.Y + rect.Height * 0.65F
				pt(4).X = rect.X + rect.Width
				pt(4).Y = rect.Y + rect.Height * 0.35F
				pt(5).X = rect.X + rect.Width * ShapeData.__ArrowH
				pt(5).Y = rect.Y + rect.Height * 0.35F
				pt(6).X = rect.X + rect.Width * ShapeData.__ArrowH
				pt(6).Y = rect.Y
				pt(7) = pt(0)
			Case ShapeData.ShapeType.RArrow
				pt(0).X = rect.X + rect.Width
				pt(0).Y = rect.Y + rect.Height / 2
				pt(1).X = rect.X + rect.Width * 0.6F
				pt(1).Y = rect.Y
				pt(2).X = rect.X + rect.Width * 0.6F
				pt(2).Y = rect.Y + rect.Height * 0.35F
				pt(3).X = rect.X
				pt(3).Y = rect.Y + rect.Height * 0.35F
				pt(4).X = rect.X
				pt(4).Y = rect.Y + rect.Height * 0.65F
				pt(5).X = rect.X + rect.Width * 0.6F
				pt(5).Y = rect.Y + rect.Height * 0.65F
				pt(6).X = rect.X + rect.Width * 0.6F
				pt(6).Y = rect.Y + rect.Height
				pt(7) = pt(0)
			End Select
			g.FillPolygon(brush, pt)
			g.DrawPolygon(pen, pt)

		Case ShapeData.ShapeType.HLine, ShapeData.ShapeType.VLine, _
			ShapeData.ShapeType.LLine, ShapeData.ShapeType.TLine, _
			ShapeData.ShapeType.XLine
			' Plain lines are drawn in the cached fill colour, not LineColor, so conditions can
			' recolour them; the outline pen is replaced and the old one disposed.
			pen.Dispose()
			pen = New Pen(_MemFill, LineWidth)

			' This cancels the inset made above so the lines span the full Width and Height. For
			' example, Width 20 and LineWidth 4 move rect.X from -8 to -10, and HLine then runs
			' from -10 to 10.
			rect.X = rect.X - LineWidth / 2
			rect.Y = rect.Y - LineWidth / 2
			Select Case _ShapeType
			Case ShapeData.ShapeType.HLine
				g.DrawLine(pen, rect.X, rect.Y + Height / 2.0F, rect.X + Width, rect.Y + Height / 2.0F)
			Case ShapeData.ShapeType.VLine
				g.DrawLine(pen, rect.X + Width / 2.0F, rect.Y, rect.X + Width / 2.0F, rect.Y + Height)
			Case ShapeData.ShapeType.LLine
				Dim pt(2) As PointF
				pt(0).X = rect.X
				pt(0).Y = rect.Y
				pt(1).X = rect.X
				pt(1).Y = rect.Y + Height
				pt(2).X = rect.X + Width
				pt(2).Y = rect.Y + Height
				' The L runs from the top-left corner down the left side and then along the
				' bottom.
				g.DrawLines(pen, pt)

			Case ShapeData.ShapeType.TLine
				g.DrawLine(pen, rect.X, rect.Y, rect.X + Width, rect.Y)
				g.DrawLine(pen, rect.X + Width / 2.0F, rect.Y, rect.X + Width / 2.0F, rect.Y + Height)
			Case ShapeData.ShapeType.XLine
				g.DrawLine(pen, rect.X, rect.Y + Height / 2.0F, rect.X + Width, rect.Y + Height / 2.0F)
				g.DrawLine(pen, rect.X + Width / 2.0F, rect.Y, rect.X + Width / 2.0F, rect.Y + Height)
			End Select
			' Restores the inset rectangle, because the text placement below measures from it.
			rect.X = rect.X + LineWidth / 2
			rect.Y = rect.Y + LineWidth / 2

		Case ShapeData.ShapeType.HPipe, ShapeData.ShapeType.VPipe, _
			ShapeData.ShapeType.LPipe, ShapeData.ShapeType.TPipe, _
			ShapeData.ShapeType.TPipe2, ShapeData.ShapeType.XPipe, _
			ShapeData.ShapeType.XPipe2

			' Each pipe is drawn twice: a LineColor stroke at full width, then a fill-coloured
			' stroke at half width on top. This leaves a LineColor border around a core in the
			' condition colour.
			Dim pen2 As New Pen(_MemFill, LineWidth / 2)
			pen.LineJoin = LineJoin.Round
			pen2.LineJoin = LineJoin.Round

			' Half-lengths of the end caps for the outer and inner strokes; LineWidth 8 gives caps
			' 12 and 8 long.
			Dim w As Single = LineWidth * 0.75F
			Dim h As Single = LineWidth * 0.5F

			rect.X = rect.X - LineWidth / 2
			rect.Y = rect.Y - LineWidth / 2

			Select Case _ShapeType
			Case ShapeData.ShapeType.HPipe
				Dim pt(1) As PointF
				pt(0).X = rect.X
				pt(0).Y = rect.Y + Height / 2
				pt(1).X = rect.X + Width
				pt(1).Y = rect.Y + Height / 2
				' A Normal end is pulled in by half a line width so its cap fits inside the
				' bounds; a None end runs to the edge with no cap.
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					pt(0).X = pt(0).X + LineWidth / 2
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					pt(1).X = pt(1).X - LineWidth / 2
				End If
				g.DrawLine(pen, pt(0), pt(1))
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen, pt(0).X, pt(0).Y - w, pt(0).X, pt(0).Y + w)
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen, pt(1).X, pt(1).Y - w, pt(1).X, pt(1).Y + w)
				End If
				' The inner strokes must come after all the outer strokes, or the wide border
				' would paint over the core.
				g.DrawLine(pen2, pt(0), pt(1))
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen2, pt(0).X, pt(0).Y - h, pt(0).X, pt(0).Y + h)
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen2, pt(1).X, pt(1).Y - h, pt(1).X, pt(1).Y + h)
				End If

			Case ShapeData.ShapeType.VPipe
				Dim pt(1) As PointF
				pt(0) = New PointF(rect.X + Width / 2, rect.Y)
				pt(1).X = rect.X + Width / 2
				pt(1).Y = rect.Y + Height
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					pt(0).Y = pt(0).Y + LineWidth / 2
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					pt(1).Y = pt(1).Y - LineWidth / 2
				End If
				g.DrawLine(pen, pt(0), pt(1))
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen, pt(0).X - w, pt(0).Y, pt(0).X + w, pt(0).Y)
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen, pt(1).X - w, pt(1).Y, pt(1).X + w, pt(1).Y)
				End If
				g.DrawLine(pen2, pt(0), pt(1))
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen2, pt(0).X - h, pt(0).Y, pt(0).X + h, pt(0).Y)
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen2, pt(1).X - h, pt(1).Y, pt(1).X + h, pt(1).Y)
				End If

			Case ShapeData.ShapeType.LPipe
				Dim pt(2) As PointF
				pt(0).X = rect.X
				pt(0).Y = rect.Y
				pt(1).X = rect.X
				pt(1).Y = rect.Y + Height
				pt(2).X = rect.X + Width
				pt(2).Y = rect.Y + Height
				' The corner is at the bottom left, and all three points are moved inside by half
				' a line width so the bend stays within the bounds.
				pt(0).X = pt(0).X + LineWidth / 2
				pt(1).X = pt(1).X + LineWidth / 2
				pt(1).Y = pt(1).Y - LineWidth / 2
				pt(2).Y = pt(2).Y - LineWidth / 2
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					' h is LineWidth times 0.5, so this is the same half-width pull-in the
					' straight pipes use.
					pt(0).Y = pt(0).Y + h / 1
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					pt(2).X = pt(2).X - h / 1
				End If
				g.DrawLines(pen, pt)
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen, pt(0).X - w, pt(0).Y, pt(0).X + w, pt(0).Y)
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen, pt(2).X, pt(2).Y - w, pt(2).X, pt(2).Y + w)
				End If
				g.DrawLines(pen2, pt)
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen2, pt(0).X - h, pt(0).Y, pt(0).X + h, pt(0).Y)
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen2, pt(2).X, pt(2).Y - h, pt(2).X, pt(2).Y + h)
				End If

			Case ShapeData.ShapeType.TPipe, ShapeData.ShapeType.TPipe2
				Dim pt(3) As PointF
				pt(0).X = rect.X
				' The crossbar lies along the top edge, inset by half a line width, and the stem
				' drops from its centre to the bottom.
				pt(0).Y = rect.Y + LineWidth / 2
				pt(1).X = rect.X + Width
				pt(1).Y = rect.Y + LineWidth / 2
				pt(2).X = rect.X + Width / 2
				pt(2).Y = rect.Y + LineWidth / 2
				pt(3).X = rect.X + Width / 2
				pt(3).Y = rect.Y + Height
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					pt(0).X = pt(0).X + LineWidth / 2
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					pt(1).X = pt(1).X - LineWidth / 2
				End If
				' TPipe shortens and caps the stem end; TPipe2 runs the stem to the bottom edge
				' with no cap. StartEdge and EndEdge govern only the crossbar ends.
				If (_ShapeType = ShapeData.ShapeType.TPipe) Then
					pt(3).Y = pt(3).Y - LineWidth / 2
				End If
				g.DrawLine(pen, pt(0), pt(1))
				g.DrawLine(pen, pt(2), pt(3))
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen, pt(0).X, pt(0).Y - w, pt(0).X, pt(0).Y + w)
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen, pt(1).X, pt(1).Y - w, pt(1).X, pt(1).Y + w)
				End If
				If (_ShapeType = ShapeData.ShapeType.TPipe) Then
					g.DrawLine(pen, pt(3).X - w, pt(3).Y, pt(3).X + w, pt(3).Y)
				End If
				g.DrawLine(pen2, pt(0), pt(1))
				g.DrawLine(pen2, pt(2), pt(3))
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen2, pt(0).X, pt(0).Y - h, pt(0).X, pt(0).Y + h)
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen2, pt(1).X, pt(1).Y - h, pt(1).X, pt(1).Y + h)
				End If
				If (_ShapeType = ShapeData.ShapeType.TPipe) Then
					g.DrawLine(pen2, pt(3).X - h, pt(3).Y, pt(3).X + h, pt(3).Y)
				End If

			' Both outer strokes are drawn before both inner ones, so the core colour runs through
			' the crossing and the two pipes look joined.
			Case ShapeData.ShapeType.XPipe
				Dim pt(3) As PointF
				pt(0).X = rect.X
				pt(0).Y = rect.Y + Height / 2
				pt(1).X = rect.X + Width
				pt(1).Y = rect.Y + Height / 2
				pt(2).X = rect.X + Width / 2
				pt(2).Y = rect.Y
				pt(3).X = rect.X + Width / 2
				pt(3).Y = rect.Y + Height
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					pt(0).X = pt(0).X + LineWidth / 2
					pt(2).Y = pt(2).Y + LineWidth / 2
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					pt(1).X = pt(1).X - LineWidth / 2
					pt(3).Y = pt(3).Y - LineWidth / 2
				End If
				g.DrawLine(pen, pt(0), pt(1))
				g.DrawLine(pen, pt(2), pt(3))
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen, pt(0).X, pt(0).Y - w, pt(0).X, pt(0).Y + w)
					g.DrawLine(pen, pt(2).X - w, pt(2).Y, pt(2).X + w, pt(2).Y)
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen, pt(1).X, pt(1).Y - w, pt(1).X, pt(1).Y + w)
					g.DrawLine(pen, pt(3).X - w, pt(3).Y, pt(3).X + w, pt(3).Y)
				End If
				g.DrawLine(pen2, pt(0), pt(1))
				g.DrawLine(pen2, pt(2), pt(3))
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen2, pt(0).X, pt(0).Y - h, pt(0).X, pt(0).Y + h)
					g.DrawLine(pen2, pt(2).X - h, pt(2).Y, pt(2).X + h, pt(2).Y)
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen2, pt(1).X, pt(1).Y - h, pt(1).X, pt(1).Y + h)
					g.DrawLine(pen2, pt(3).X - h, pt(3).Y, pt(3).X + h, pt(3).Y)
				End If

			Case ShapeData.ShapeType.XPipe2
				Dim pt(3) As PointF
				pt(0).X = rect.X
				pt(0).Y = rect.Y + Height / 2
				pt(1).X = rect.X + Width
				pt(1).Y = rect.Y + Height / 2
				pt(2).X = rect.X + Width / 2
				pt(2).Y = rect.Y
				pt(3).X = rect.X + Width / 2
				pt(3).Y = rect.Y + Height
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					pt(0).X = pt(0).X + LineWidth / 2
					pt(2).Y = pt(2).Y + LineWidth / 2
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					pt(1).X = pt(1).X - LineWidth / 2
					pt(3).Y = pt(3).Y - LineWidth / 2
				End If
				g.DrawLine(pen, pt(0), pt(1))
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen, pt(0).X, pt(0).Y - w, pt(0).X, pt(0).Y + w)
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen, pt(1).X, pt(1).Y - w, pt(1).X, pt(1).Y + w)
				End If
				g.DrawLine(pen2, pt(0), pt(1))
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen2, pt(0).X, pt(0).Y - h, pt(0).X, pt(0).Y + h)
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen2, pt(1).X, pt(1).Y - h, pt(1).X, pt(1).Y + h)
				End If

				' The vertical pipe is drawn completely after the horizontal one, so its border
				' cuts across the horizontal core and it appears to pass over it.
				g.DrawLine(pen, pt(2), pt(3))
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen, pt(2).X - w, pt(2).Y, pt(2).X + w, pt(2).Y)
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen, pt(3).X - w, pt(3).Y, pt(3).X + w, pt(3).Y)
				End If
				g.DrawLine(pen2, pt(2), pt(3))
				If (StartEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen2, pt(2).X - h, pt(2).Y, pt(2).X + h, pt(2).Y)
				End If
				If (EndEdge = ShapeData.EdgeType.Normal) Then
					g.DrawLine(pen2, pt(3).X - h, pt(3).Y, pt(3).X + h, pt(3).Y)
				End If

			End Select
			' Restores the inset rectangle for the text placement, as in the line branch.
			rect.X = rect.X + LineWidth / 2
			rect.Y = rect.Y + LineWidth / 2

			pen2.Dispose()
			pen2 = Nothing

		End Select

		' Text is drawn only when CheckStatus has cached a non-empty string.
		If (_MemText Is Nothing = False AndAlso _MemText <> "") Then

			' グラフィックスコンテキストの初期化
			g.ResetTransform()
			' Translation only, so the text stays upright whatever Angle is.
			g.TranslateTransform(X, Y)

			Dim brush2 As New SolidBrush(_MemFore)
			' A new font is created and disposed on each call.
			Dim fnt As New Font(ShapeData.__FontName, ShapeData.__FontSize)
			Dim size As SizeF = g.MeasureString(_MemText, fnt)

			Dim pt As New PointF()
			' Left, Right, Top and Bottom placements are inset one line width from the inset
			' rectangle; Center placements split the spare space evenly.
			Select Case TextAlign
			Case ContentAlignment.TopLeft
				pt.X = rect.X + LineWidth
				pt.Y = rect.Y + LineWidth

			Case ContentAlignment.TopCenter
				pt.X = rect.X + (rect.Width - size.Width) / 2
				pt.Y = rect.Y + LineWidth

			Case ContentAlignment.TopRight
				pt.X = rect.X + rect.Width - LineWidth - size.Width
				pt.Y = rect.Y + LineWidth

			Case ContentAlignment.MiddleLeft
				pt.X = rect.X + LineWidth
				pt.Y = rect.Y + (rect.Height - size.Height) / 2

			Case ContentAlignment.MiddleCenter
				' For example, a 19 by 19 rectangle at -9.5 and text measuring 30 by 12 give (-9.5
				' + (19 - 30) / 2, -9.5 + (19 - 12) / 2) = (-15, -6).
				pt.X = rect.X + (rect.Width - size.Width) / 2
				pt.Y = rect.Y + (rect.Height - size.Height) / 2

			Case ContentAlignment.MiddleRight
				pt.X = rect.X + rect.Width - LineWidth - size.Width
				pt.Y = rect.Y + (rect.Height - size.Height) / 2

			Case ContentAlignment.BottomLeft
				pt.X = rect.X + LineWidth
				pt.Y = rect.Y + rect.Height - size.Height - LineWidth

			Case ContentAlignment.BottomCenter
				pt.X = rect.X + (rect.Width - size.Width) / 2
				pt.Y = rect.Y + rect.Height - size.Height - LineWidth

			Case ContentAlignment.BottomRight
				pt.X = rect.X + rect.Width - LineWidth - size.Width
				pt.Y = rect.Y + rect.Height - size.Height - LineWidth

			Case Else
				pt.X = rect.X + (rect.Width - size.Width) / 2
				pt.Y = rect.Y + (rect.Height - size.Height) / 2

			End Select
			' The adjustments are applied after alignment, so they shift the text from its aligned
			' position.
			pt.X = pt.X + XAdjust
			pt.Y = pt.Y + YAdjust

			g.DrawString(_MemText, fnt, brush2, pt.X, pt.Y)

			fnt.Dispose()
			fnt = Nothing
			brush2.Dispose()
			brush2 = Nothing

		End If

		brush.Dispose()
		brush = Nothing
		pen.Dispose()
		pen = Nothing

	End Sub

	''' <summary>
	''' Returns the space the shape needs with its text, using the same alignment rules as Draw but
	''' measured from the box's top-left corner. When text spills over, the size grows by the
	''' overflow plus margins of 10. Because it reads the cached text, CheckStatus must have run.
	''' </summary>
	Public Function GetSizeWithText(ByVal g As Graphics) As Size

		Dim size As New Size()
		size.Width = Width
		size.Height = Height

		If (Not _MemText Is Nothing AndAlso _MemText <> "") Then

			Dim f As New Font(ShapeData.__FontName, ShapeData.__FontSize)
			Dim ss As SizeF = g.MeasureString(_MemText, f)
			Dim str As New Size()
			' CInt rounds the measured size to whole pixels, so the result can differ from Draw's
			' fractional placement by up to half a pixel.
			str.Width = CInt(ss.Width)
			str.Height = CInt(ss.Height)
			f.Dispose()
			f = Nothing

			' Same alignment as Draw, but based on the full Width and Height with (0, 0) at the
			' top-left rather than the inset rectangle centred on the origin.
			Dim pt As New PointF()
			Select Case TextAlign
			Case ContentAlignment.TopLeft
				pt.X = LineWidth
				pt.Y = LineWidth

			Case ContentAlignment.TopCenter
				pt.X = (Width - str.Width) / 2
				pt.Y = LineWidth

			Case ContentAlignment.TopRight
				pt.X = Width - LineWidth - str.Width
				pt.Y = LineWidth

			Case ContentAlignment.MiddleLeft
				pt.X = LineWidth
				pt.Y = (Height - str.Height) / 2

			Case ContentAlignment.MiddleCenter
				pt.X = (Width - str.Width) / 2
				pt.Y = (Height - str.Height) / 2

			Case ContentAlignment.MiddleRight
				pt.X = Width - LineWidth - str.Width
				pt.Y = (Height - str.Height) / 2

			Case ContentAlignment.BottomLeft
				pt.X = LineWidth
				pt.Y = Height - str.Height - LineWidth

			Case ContentAlignment.BottomCenter
				pt.X = (Width - str.Width) / 2
				pt.Y = Height - str.Height - LineWidth

			Case ContentAlignment.BottomRight
				pt.X = Width - LineWidth - str.Width
				pt.Y = Height - str.Height - LineWidth

			Case Else
				pt.X = (Width - str.Width) / 2
				pt.Y = (Height - str.Height) / 2

			End Select
			pt.X = pt.X + XAdjust
			pt.Y = pt.Y + YAdjust

			Dim pt2 As New Point()
			pt2.X = CInt(pt.X)
			pt2.Y = CInt(pt.Y)

			Dim ww As Integer = 10

			' With Width 20, a 30-wide text centred starts at x = -5; since 30 - 5 is not below
			' 20, the width becomes 30.
			If (pt2.X < 0) Then
				If (str.Width + pt2.X < Width) Then
					size.Width = size.Width + Math.Abs(pt2.X) + ww + ww
				Else
					size.Width = str.Width
				End If
			ElseIf (pt2.X >= Width) Then
				' Text that starts at or past the right edge adds its width, the gap and three
				' margins; x = 25 with 10-wide text gives 20 + 10 + 5 + 30 = 65.
				size.Width = Width + str.Width + (pt2.X - Width) + ww + ww + ww
			Else
				If (pt2.X + str.Width > Width) Then
					size.Width = pt2.X + str.Width + ww
				End If
			End If

			' The vertical cases mirror the horizontal ones, except that overflow at the bottom
			' adds two margins where overflow on the right adds one.
			If (pt2.Y < 0) Then
				If (str.Height + pt2.Y < Height) Then
					size.Height = size.Height + Math.Abs(pt2.Y) + ww + ww
				Else
					size.Height = str.Height
				End If
			ElseIf (pt2.Y >= Height) Then
				size.Height = Height + str.Height + (pt2.Y - Height) + ww + ww + ww
			Else
				If (pt2.Y + str.Height > Height) Then
					size.Height = pt2.Y + str.Height + ww + ww
				End If
			End If

		End If

		Return size

	End Function

#End Region

#Region " デザイナによるシリアル化判定処理 "

	''' <summary>
	''' Found by name by the designer, which uses it to decide whether to write the property; an
	''' empty list is skipped, while a missing list reports True.
	''' </summary>
	Private Function ShouldSerializeJudgeInfo() As Boolean
		If (_Info Is Nothing = False AndAlso _Info.Count = 0) Then
			Return False
		End If
		Return True
	End Function

	''' <summary>
	''' Paired with ShouldSerializeJudgeInfo for the designer's Reset command; it replaces the list
	''' without raising SettingChanged.
	''' </summary>
	Private Sub ResetJudgeInfo()
		_Info = New List(Of CompareDrawInfo)
	End Sub

	Public Function ShouldSerializeViewCondition() As Boolean Implements IDrawItem.ShouldSerializeViewCondition
		With _View
			' Only when all six fields hold exactly these values is the condition left out of
			' serialization.
			If (.Use = False AndAlso .Device = "" AndAlso .JudgeValue = 0 AndAlso .JudgeType = ValueCompare.Matching.Equal AndAlso .ValueType = ValueCompare.DataType.INT16 AndAlso .Value = 0) Then
				Return False
			End If
		End With
		Return True
	End Function

	Public Sub ResetViewCondition() Implements IDrawItem.ResetViewCondition
		' Resetting swaps in a fresh object; the WithEvents field moves the handler to it, but no
		' SettingChanged is raised.
		_View = New ValueCompare()
	End Sub

	Public Function ShouldSerializeText() As Boolean
		With _Text
			' The normal text is skipped only when all six of these fields hold exactly these
			' values.
			If (.TextType = DrawTextData.TxtType.Fixed AndAlso .Text = "" AndAlso .Device = "" AndAlso .DataType = DrawTextData.DatType.INT16 AndAlso .DataOption = DrawTextData.DatOption.None AndAlso .Value = 0) Then
				Return False
			End If
		End With
		Return True
	End Function

	Public Sub ResetText()
		' Unlike the Text setter, this replaces the reference instead of copying into the existing
		' object, and it raises no event.
		_Text = New DrawTextData()
	End Sub

#End Region

	''' <summary>
	''' Forwards a change in the view condition directly as SettingChanged without calling
	''' CheckStatus; the cached visibility updates on the next CheckStatus.
	''' </summary>
	Private Sub View_ConditionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _View.ConditionChanged
		Me.OnSettingChanged(EventArgs.Empty)
	End Sub

End Class
