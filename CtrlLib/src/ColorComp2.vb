' Three serializable, designer-editable records each hold one device comparison rule. A rule has a
' use flag, a device name, a judge value, a matching condition, a data type, the last device
' value, and a back and fore color; CompareDrawInfo2 adds a DrawTextData and CompareInformation2 a
' plain string. Each type can deep-copy itself (Clone, or CoptyTo into an existing instance), test
' field-by-field equality with EqualsValue, print a one-line summary with ToString, and convert to
' and from its counterpart without the 2 suffix through Convert and the shared Convert2. Only
' CompareDrawInfo2 evaluates its rule: Compare optionally stores a new device value, then
' CompareByInternalValue reads both integers according to ValueType and passes them to
' ValueCompare.CompareValue. The DefaultValue attributes mirror the field initializers, so keep
' both in step when changing either.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Xml.Serialization

''' <summary>
''' Comparison rule that yields only colors; DefaultProperty makes Device the property selected
''' first in a property grid.
''' </summary>
<Serializable(), DefaultProperty("Device")> _
Public Class CompareColorInfo2
	Implements ICloneable

	''' <summary>使用有無</summary>
	Dim _fUse As Boolean = True
	''' <summary>比較判定デバイス</summary>
	Dim _Device As String = ""
	''' <summary>条件値</summary>
	Dim _JudgeValue As Integer = 0
	''' <summary>比較条件</summary>
	Dim _JudgeType As ValueCompare.Matching = ValueCompare.Matching.Equal
	''' <summary>データタイプ</summary>
	Dim _ValueType As ValueCompare.DataType = ValueCompare.DataType.INT16
	''' <summary>デバイス値</summary>
	Dim _Value As Integer = 0
	''' <summary>色1</summary>
	Dim _Back As Color = Color.Lime

	''' <summary>色2</summary>
	Dim _Fore As Color = System.Drawing.SystemColors.ControlText

	''' <summary>
	''' XmlSerializer picks up public fields, while BackColor and ForeColor carry XmlIgnore. Clone,
	''' CoptyTo, EqualsValue and both conversions leave these two fields out, and nothing in this
	''' class reads or writes them.
	''' </summary>
	Public __Back2 As Color2
	Public __Fore2 As Color2

	''' <summary>
	''' When False, ToString writes "Not use, " in place of the device, condition and judge value.
	''' </summary>
	<Description("デバイス値による比較判断の使用、未使用を示します。")> _
	<Category("ステータス判定")> _
	<DefaultValue(True)> _
	Public Property Use() As Boolean
		Get
			Return _fUse
		End Get
		Set(ByVal Value As Boolean)
			If _fUse = Value Then Exit Property
			_fUse = Value
		End Set
	End Property

	''' <summary>
	''' The setter stores the string unchanged, Nothing included; DeviceEditor is the editor the
	''' property grid opens for it.
	''' </summary>
	<DefaultValue("")> _
	<Description("比較判断のデバイス名です。")> _
	<Editor(GetType(DeviceEditor), GetType(System.Drawing.Design.UITypeEditor))> _
	<Category("ステータス判定")> _
	Public Property Device() As String
		Get
			Return _Device
		End Get
		Set(ByVal Value As String)
			_Device = Value
		End Set
	End Property

	''' <summary>
	''' Raw 32-bit value whose meaning depends on ValueType: for UINT32 it passes through
	''' DataConvert.S2U and for FLT through DataConvert.DoubleWord2Single before display, and for
	''' BIT zero prints Off and anything else On.
	''' </summary>
	<Description("比較の判定値です。")> _
	<Category("ステータス判定")> _
	<DefaultValue(0)> _
	Public Property JudgeValue() As Integer
		Get
			Return _JudgeValue
		End Get
		Set(ByVal Value As Integer)
			If _JudgeValue = Value Then Exit Property
			_JudgeValue = Value
		End Set
	End Property

	''' <summary>
	''' ToString maps Equal, NotEqual, LessThan, Below, MoreThan and Above to =, &lt;&gt;, &lt;,
	''' &lt;=, &gt; and &gt;=; any other member adds no operator.
	''' </summary>
	<Description("比較の条件(以上、未満等)です。")> _
	<Category("ステータス判定")> _
	<DefaultValue(GetType(ValueCompare.Matching), "Equal")> _
	Public Property JudgeType() As ValueCompare.Matching
		Get
			Return _JudgeType
		End Get
		Set(ByVal Value As ValueCompare.Matching)
			If _JudgeType = Value Then Exit Property
			_JudgeType = Value
		End Set
	End Property

	<Description("比較するデータ型です。")> _
	<Category("ステータス判定")> _
	<DefaultValue(GetType(ValueCompare.DataType), "INT16")> _
	Public Property ValueType() As ValueCompare.DataType
		Get
			Return _ValueType
		End Get
		Set(ByVal Value As ValueCompare.DataType)
			If _ValueType = Value Then Exit Property
			_ValueType = Value
		End Set
	End Property

	''' <summary>
	''' Last device value held with the rule; it takes part in Clone, CoptyTo, EqualsValue and the
	''' conversions like any setting.
	''' </summary>
	<Description("比較対象のデバイス値です。")> _
	<Category("ステータス判定")> _
	<DefaultValue(0)> _
	Public Property Value() As Integer
		Get
			Return _Value
		End Get
		Set(ByVal Value As Integer)
			If _Value = Value Then Exit Property
			_Value = Value
		End Set
	End Property

	''' <summary>
	''' XmlIgnore keeps this Color out of XML output; the designer default Lime matches the field
	''' initializer, so values left at Lime are not written by the designer.
	''' </summary>
	<Description("一致判断時の背景色を示します。")> _
	<Category("ステータス判定")> _
	<DefaultValue(GetType(Color), "Lime")> _
	<XmlIgnore()> _
	Public Property BackColor() As Color
		Get
			Return _Back
		End Get
		Set(ByVal Value As Color)
			_Back = Value
		End Set
	End Property

	<Description("一致判断時の文字色を示します。")> _
	<Category("ステータス判定")> _
	<DefaultValue(GetType(Color), "ControlText")> _
	<XmlIgnore()> _
	Public Property ForeColor() As Color
		Get
			Return _Fore
		End Get
		Set(ByVal Value As Color)
			_Fore = Value
		End Set
	End Property

	''' <summary>
	''' Builds a new instance and copies the eight private fields; Color and the enums are value
	''' types and strings are immutable, so the copy shares nothing mutable with the source.
	''' </summary>
	Public Function Clone() As Object Implements System.ICloneable.Clone
		Dim ret As New CompareColorInfo2
		With ret
			._fUse = _fUse
			._Device = _Device
			._JudgeValue = _JudgeValue
			._JudgeType = _JudgeType
			._ValueType = _ValueType
			._Value = _Value
			._Back = _Back
			._Fore = _Fore
		End With
		Return ret
	End Function

	''' <summary>
	''' Overwrites an existing dest in place, so references others hold to dest see the new
	''' settings; dest must not be Nothing.
	''' </summary>
	Sub CoptyTo(ByVal dest As CompareColorInfo2)
		With dest
			._fUse = _fUse
			._Device = _Device
			._JudgeValue = _JudgeValue
			._JudgeType = _JudgeType
			._ValueType = _ValueType
			._Value = _Value
			._Back = _Back
			._Fore = _Fore
		End With
	End Sub

	''' <summary>
	''' OrElse stops at the first differing field. VB string &lt;&gt; treats Nothing and "" as equal
	''' for Device, and Color.Equals also compares name and known-color state, so Color.Red and
	''' Color.FromArgb(255, 0, 0) count as different here. A Nothing argument throws at the first
	''' field access.
	''' </summary>
	Function EqualsValue(ByVal value As CompareColorInfo2) As Boolean
		With value
			If ._fUse <> _fUse OrElse _
					 ._Device <> _Device OrElse _
					 ._JudgeValue <> _JudgeValue OrElse _
					 ._JudgeType <> _JudgeType OrElse _
					 ._ValueType <> _ValueType OrElse _
					 ._Value <> _Value OrElse _
					 Not ._Back.Equals(_Back) OrElse _
					 Not ._Fore.Equals(_Fore) Then Return False
			Return True
		End With
	End Function

	''' <summary>
	''' Example: Use True, Device "D100", MoreThan, INT16, JudgeValue 5 and default colors give
	''' "Use, D100&gt;5, Back=Lime, Fore=ControlText, ".
	''' </summary>
	Public Overloads Overrides Function ToString() As String
		Dim ret As New System.Text.StringBuilder(512)
		If _fUse = True Then
			ret.Append("Use, ")
			ret.Append(_Device)

			Select Case _JudgeType
				Case ValueCompare.Matching.Equal
					ret.Append("=")
				Case ValueCompare.Matching.NotEqual
					ret.Append("<>")
				Case ValueCompare.Matching.LessThan
					ret.Append("<")
				Case ValueCompare.Matching.Below
					ret.Append("<=")
				Case ValueCompare.Matching.MoreThan
					ret.Append(">")
				Case ValueCompare.Matching.Above
					ret.Append(">=")
			End Select

			' UINT16 prints the signed JudgeValue as is, unlike UINT32 which converts through S2U
			' first; an unlisted ValueType adds nothing.
			Select Case _ValueType
				Case ValueCompare.DataType.BIT
					If _JudgeValue = 0 Then ret.Append("Off, ") Else ret.Append("On, ")
				Case ValueCompare.DataType.INT16, _
				 ValueCompare.DataType.UINT16, _
				 ValueCompare.DataType.INT32
					ret.Append(_JudgeValue.ToString & ", ")
				Case ValueCompare.DataType.UINT32
					ret.Append(DataConvert.S2U(_JudgeValue).ToString & ", ")
				Case ValueCompare.DataType.FLT
					ret.Append(DataConvert.DoubleWord2Single(_JudgeValue).ToString & ", ")
			End Select

		Else
			ret.Append("Not use, ")
		End If

		' Named colors print by name; others print as eight hex digits of ToArgb, so ARGB
		' 255,18,52,86 becomes FF123456.
		If _Back.IsKnownColor Then
			ret.Append("Back=" & _Back.Name & ", ")
		Else
			ret.Append("Back=" & _Back.ToArgb.ToString("X8") & ", ")
		End If

		If _Fore.IsKnownColor Then
			ret.Append("Fore=" & _Fore.Name & ", ")
		Else
			ret.Append("Fore=" & _Fore.ToArgb.ToString("X8") & ", ")
		End If

		Return ret.ToString
	End Function

	''' <summary>
	''' Assigns through the target's public properties.
	''' </summary>
	Public Function Convert() As CompareColorInfo
		Dim ret As New CompareColorInfo
		With ret
			.Use = _fUse
			.Device = _Device
			.JudgeValue = _JudgeValue
			.JudgeType = _JudgeType
			.ValueType = _ValueType
			.Value = _Value
			.BackColor = _Back
			.ForeColor = _Fore
		End With
		Return ret
	End Function


	''' <summary>
	''' Reads src through its public properties and writes this class's private fields directly,
	''' bypassing the setters; src must not be Nothing.
	''' </summary>
	Public Shared Function Convert2(ByVal src As CompareColorInfo) As CompareColorInfo2
		Dim ret As New CompareColorInfo2
		With src
			ret._fUse = .Use
			ret._Device = .Device
			ret._JudgeValue = .JudgeValue
			ret._JudgeType = .JudgeType
			ret._ValueType = .ValueType
			ret._Value = .Value
			ret._Back = .BackColor
			ret._Fore = .ForeColor
		End With
		Return ret
	End Function

End Class


''' <summary>
''' Same rule as CompareColorInfo2 plus a DrawTextData, and the only one of the three that evaluates
''' the rule itself; its colors carry no XmlIgnore.
''' </summary>
<Serializable(), DefaultProperty("Device")> _
Public Class CompareDrawInfo2
	Implements ICloneable

	''' <summary>使用有無</summary>
	Dim _fUse As Boolean = True
	''' <summary>比較判定デバイス</summary>
	Dim _Device As String = ""
	''' <summary>条件値</summary>
	Dim _JudgeValue As Integer = 0
	''' <summary>比較条件</summary>
	Dim _JudgeType As ValueCompare.Matching = ValueCompare.Matching.Equal
	''' <summary>データタイプ</summary>
	Dim _ValueType As ValueCompare.DataType = ValueCompare.DataType.INT16
	''' <summary>デバイス値</summary>
	Dim _Value As Integer = 0
	''' <summary>色1</summary>
	Dim _Back As Color = Color.Lime

	''' <summary>色2</summary>
	Dim _Fore As Color = System.Drawing.SystemColors.ControlText
	''' <summary>
	''' The Text setter, Clone, Convert and Convert2 all store a clone, so no other object shares it
	''' through those paths; the getter still returns the live object, so edits made through it
	''' change this rule.
	''' </summary>
	Dim _Text As New DrawTextData

	<Description("デバイス値による比較判断の使用、未使用を示します。")> _
	<Category("ステータス判定")> _
	<DefaultValue(True)> _
	Public Property Use() As Boolean
		Get
			Return _fUse
		End Get
		Set(ByVal Value As Boolean)
			If _fUse = Value Then Exit Property
			_fUse = Value
		End Set
	End Property

	<Description("比較判断のデバイス名です。")> _
	<Category("ステータス判定")> _
	<Editor(GetType(DeviceEditor), GetType(System.Drawing.Design.UITypeEditor))> _
	<DefaultValue("")> _
	Public Property Device() As String
		Get
			Return _Device
		End Get
		Set(ByVal Value As String)
			_Device = Value
		End Set
	End Property

	<Description("比較の判定値です。")> _
	<Category("ステータス判定")> _
	<DefaultValue(0)> _
	Public Property JudgeValue() As Integer
		Get
			Return _JudgeValue
		End Get
		Set(ByVal Value As Integer)
			If _JudgeValue = Value Then Exit Property
			_JudgeValue = Value
		End Set
	End Property

	<Description("比較の条件(以上、未満等)です。")> _
	<Category("ステータス判定")> _
	<DefaultValue(GetType(ValueCompare.Matching), "Equal")> _
	Public Property JudgeType() As ValueCompare.Matching
		Get
			Return _JudgeType
		End Get
		Set(ByVal Value As ValueCompare.Matching)
			If _JudgeType = Value Then Exit Property
			_JudgeType = Value
		End Set
	End Property

	<Description("比較するデータ型です。")> _
	<Category("ステータス判定")> _
	<DefaultValue(GetType(ValueCompare.DataType), "INT16")> _
	Public Property ValueType() As ValueCompare.DataType
		Get
			Return _ValueType
		End Get
		Set(ByVal Value As ValueCompare.DataType)
			If _ValueType = Value Then Exit Property
			_ValueType = Value
		End Set
	End Property

	<Description("比較対象のデバイス値です。")> _
	<Category("ステータス判定")> _
	<DefaultValue(0)> _
	Public Property Value() As Integer
		Get
			Return _Value
		End Get
		Set(ByVal Value As Integer)
			If _Value = Value Then Exit Property
			_Value = Value
		End Set
	End Property

	<Description("一致判断時の塗りつぶし色を示します。")> _
	<Category("ステータス判定")> _
	<DefaultValue(GetType(Color), "Lime")> _
	Public Property BackColor() As Color
		Get
			Return _Back
		End Get
		Set(ByVal Value As Color)
			_Back = Value
		End Set
	End Property

	<Description("一致判断時の文字色を示します。")> _
	<Category("ステータス判定")> _
	<DefaultValue(GetType(Color), "ControlText")> _
	Public Property ForeColor() As Color
		Get
			Return _Fore
		End Get
		Set(ByVal Value As Color)
			_Fore = Value
		End Set
	End Property

	''' <summary>
	''' Content visibility makes the designer write the DrawTextData's properties rather than a new
	''' object, and ExpandableObjectConverter shows them nested in the grid. ShouldSerializeText and
	''' ResetText pair with this property by name. Assigning Nothing throws because the setter calls
	''' Value.Clone.
	''' </summary>
	<Description("一致判断時の表示文字データを示します。")> _
	<Category("ステータス判定")> _
	<Editor(GetType(DrawTextDataEditor), GetType(System.Drawing.Design.UITypeEditor))> _
	<DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
	<TypeConverterAttribute(GetType(ExpandableObjectConverter))> _
	Public Property Text() As DrawTextData
		Get
			Return _Text
		End Get
		Set(ByVal Value As DrawTextData)
			_Text = DirectCast(Value.Clone, DrawTextData)
		End Set
	End Property

	''' <summary>
	''' Evaluates against the stored Value; an unused rule is never a match.
	''' </summary>
	Function Compare() As Boolean
		If _fUse = False Then Return False
		Return CompareByInternalValue()
	End Function

	''' <summary>
	''' Stores value before the Use check, so Value is updated even when the rule is unused and
	''' False is returned.
	''' </summary>
	Function Compare(ByVal value As Integer) As Boolean
		_Value = value
		If _fUse = False Then Return False
		Return CompareByInternalValue()
	End Function

	''' <summary>
	''' Every case passes the device value first and the judge value second to
	''' ValueCompare.CompareValue, with JudgeType as the condition; keep that order when adding
	''' cases. An unlisted ValueType is never a match.
	''' </summary>
	Private Function CompareByInternalValue() As Boolean

		Dim usv1, usv2, upv As Short
		Dim pv1, pv2 As Single

		Select Case _ValueType
			' Only Equal is honoured; every other JudgeType tests inequality, so JudgeValue 1,
			' Value 0 and MoreThan returns True.
			Case ValueCompare.DataType.BIT
				If _JudgeType = ValueCompare.Matching.Equal Then
					If JudgeValue = Value Then Return True
				Else
					If JudgeValue <> Value Then Return True
				End If
				Return False
			' INT16 and INT32 compare the full Integers the same way; INT16 does no 16-bit
			' narrowing here.
			Case ValueCompare.DataType.INT16
				Return ValueCompare.CompareValue(Value, JudgeValue, JudgeType)
			' DataConvert.DoubleWord2Word fills usv1 from JudgeValue and usv2 from Value; upv is
			' overwritten by the second call and read nowhere, and both Shorts pass through S2U
			' before comparison.
			Case ValueCompare.DataType.UINT16
				DataConvert.DoubleWord2Word(JudgeValue, usv1, upv)
				DataConvert.DoubleWord2Word(Value, usv2, upv)
				Return ValueCompare.CompareValue(DataConvert.S2U(usv2), DataConvert.S2U(usv1), JudgeType)
			Case ValueCompare.DataType.INT32
				Return ValueCompare.CompareValue(Value, JudgeValue, JudgeType)
			' Both integers go through S2U, so the comparison follows the converted values rather
			' than the signed ones.
			Case ValueCompare.DataType.UINT32
				Return ValueCompare.CompareValue(DataConvert.S2U(Value), DataConvert.S2U(JudgeValue), JudgeType)
			' Both integers are turned into Singles by DoubleWord2Single and compared as Singles.
			Case ValueCompare.DataType.FLT
				pv1 = DataConvert.DoubleWord2Single(Value)
				pv2 = DataConvert.DoubleWord2Single(JudgeValue)
				Return ValueCompare.CompareValue(pv1, pv2, JudgeType)
			Case Else
				Return False
		End Select

	End Function


	''' <summary>
	''' _Text is cloned too, so the copy's DrawTextData changes independently.
	''' </summary>
	Public Function Clone() As Object Implements System.ICloneable.Clone
		Dim ret As New CompareDrawInfo2
		With ret
			._fUse = _fUse
			._Device = _Device
			._JudgeValue = _JudgeValue
			._JudgeType = _JudgeType
			._ValueType = _ValueType
			._Value = _Value
			._Back = _Back
			._Fore = _Fore
			._Text = DirectCast(_Text.Clone, DrawTextData)
		End With
		Return ret
	End Function

	''' <summary>
	''' Text data is copied into dest's existing DrawTextData through its CoptyTo instead of
	''' replacing it, so dest and dest._Text must not be Nothing.
	''' </summary>
	Sub CoptyTo(ByVal dest As CompareDrawInfo2)
		With dest
			._fUse = _fUse
			._Device = _Device
			._JudgeValue = _JudgeValue
			._JudgeType = _JudgeType
			._ValueType = _ValueType
			._Value = _Value
			._Back = _Back
			._Fore = _Fore
			_Text.CoptyTo(._Text)
		End With
	End Sub

	''' <summary>
	''' Adds DrawTextData.EqualsValue to the field checks; because of OrElse it runs only when all
	''' earlier fields match.
	''' </summary>
	Function EqualsValue(ByVal value As CompareDrawInfo2) As Boolean
		With value
			If ._fUse <> _fUse OrElse _
					 ._Device <> _Device OrElse _
					 ._JudgeValue <> _JudgeValue OrElse _
					 ._JudgeType <> _JudgeType OrElse _
					 ._ValueType <> _ValueType OrElse _
					 ._Value <> _Value OrElse _
					 Not ._Back.Equals(_Back) OrElse _
					 Not ._Fore.Equals(_Fore) OrElse _
					 Not ._Text.EqualsValue(_Text) Then Return False
			Return True
		End With
	End Function

	''' <summary>
	''' Same layout as CompareColorInfo2.ToString followed by "Text=" and the DrawTextData's own
	''' ToString, with no separator after it.
	''' </summary>
	Public Overloads Overrides Function ToString() As String
		Dim ret As New System.Text.StringBuilder(512)
		If _fUse = True Then
			ret.Append("Use, ")
			ret.Append(_Device)

			Select Case _JudgeType
				Case ValueCompare.Matching.Equal
					ret.Append("=")
				Case ValueCompare.Matching.NotEqual
					ret.Append("<>")
				Case ValueCompare.Matching.LessThan
					ret.Append("<")
				Case ValueCompare.Matching.Below
					ret.Append("<=")
				Case ValueCompare.Matching.MoreThan
					ret.Append(">")
				Case ValueCompare.Matching.Above
					ret.Append(">=")
			End Select

			Select Case _ValueType
				Case ValueCompare.DataType.BIT
					If _JudgeValue = 0 Then ret.Append("Off, ") Else ret.Append("On, ")
				Case ValueCompare.DataType.INT16, _
				 ValueCompare.DataType.UINT16, _
				 ValueCompare.DataType.INT32
					ret.Append(_JudgeValue.ToString & ", ")
				Case ValueCompare.DataType.UINT32
					ret.Append(DataConvert.S2U(_JudgeValue).ToString & ", ")
				Case ValueCompare.DataType.FLT
					ret.Append(DataConvert.DoubleWord2Single(_JudgeValue).ToString & ", ")
			End Select

		Else
			ret.Append("Not use, ")
		End If

		If _Back.IsKnownColor Then
			ret.Append("Back=" & _Back.Name & ", ")
		Else
			ret.Append("Back=" & _Back.ToArgb.ToString("X8") & ", ")
		End If

		If _Fore.IsKnownColor Then
			ret.Append("Fore=" & _Fore.Name & ", ")
		Else
			ret.Append("Fore=" & _Fore.ToArgb.ToString("X8") & ", ")
		End If

		ret.Append("Text=" & _Text.ToString)
		Return ret.ToString
	End Function

	''' <summary>
	''' Hands the target a clone of _Text, so the converted object and this one do not share it.
	''' </summary>
	Public Function Convert() As CompareDrawInfo

		Dim ret As New CompareDrawInfo
		With ret
			.Use = _fUse
			.Device = _Device
			.JudgeValue = _JudgeValue
			.JudgeType = _JudgeType
			.ValueType = _ValueType
			.Value = _Value
			.BackColor = _Back
			.ForeColor = _Fore
			.Text = DirectCast(_Text.Clone, DrawTextData)
		End With
		Return ret

	End Function

	''' <summary>
	''' JudgeType, ValueType and Value go through this class's properties rather than fields; those
	''' setters only assign, so the result matches a direct field copy. src and its Text must not be
	''' Nothing.
	''' </summary>
	Public Shared Function Convert2(ByVal src As CompareDrawInfo) As CompareDrawInfo2

		Dim ret As New CompareDrawInfo2
		With src
			ret._fUse = .Use
			ret._Device = .Device
			ret._JudgeValue = .JudgeValue
			ret.JudgeType = .JudgeType
			ret.ValueType = .ValueType
			ret.Value = .Value
			ret._Back = .BackColor
			ret._Fore = .ForeColor
			ret._Text = DirectCast(.Text.Clone, DrawTextData)
		End With
		Return ret

	End Function

	''' <summary>
	''' Designer serialization finds this by naming convention: Text is left out of generated code
	''' only when it is Fixed, with empty text and device, INT16, no option and a zero value.
	''' </summary>
	Private Function ShouldSerializeText() As Boolean
		With _Text
			If .TextType = DrawTextData.TxtType.Fixed AndAlso _
				 .Text = "" AndAlso _
				 .Device = "" AndAlso _
				 .DataType = DrawTextData.DatType.INT16 AndAlso _
				 .DataOption = DrawTextData.DatOption.None AndAlso _
				 .Value = 0 Then
				Return False
			End If
		End With
		Return True
	End Function

	''' <summary>
	''' Property grid Reset finds this by naming convention and replaces _Text with a fresh
	''' DrawTextData.
	''' </summary>
	Private Sub ResetText()
		_Text = New DrawTextData
	End Sub


End Class


''' <summary>
''' Same rule as CompareColorInfo2 with a plain display string; it evaluates nothing itself.
''' </summary>
<Serializable(), DefaultProperty("Device")> _
Public Class CompareInformation2
	Implements ICloneable

	''' <summary>使用有無</summary>
	Dim _fUse As Boolean = True
	''' <summary>比較判定デバイス</summary>
	Dim _Device As String = ""
	''' <summary>条件値</summary>
	Dim _JudgeValue As Integer = 0
	''' <summary>比較条件</summary>
	Dim _JudgeType As ValueCompare.Matching = ValueCompare.Matching.Equal
	''' <summary>データタイプ</summary>
	Dim _ValueType As ValueCompare.DataType = ValueCompare.DataType.INT16
	''' <summary>デバイス値</summary>
	Dim _Value As Integer = 0
	''' <summary>色1</summary>
	Dim _Back As Color = Color.Lime

	''' <summary>色2</summary>
	Dim _Fore As Color = System.Drawing.SystemColors.ControlText
	''' <summary>
	''' Strings are immutable, so Clone, CoptyTo and the conversions copy the reference directly.
	''' </summary>
	Dim _Text As String = ""

	''' <summary>
	''' As in CompareColorInfo2, XmlSerializer includes these public fields while the Color
	''' properties are ignored, and no method of this class reads or writes them.
	''' </summary>
	Public __Back2 As Color2
	Public __Fore2 As Color2

	<Description("デバイス値による比較判断の使用、未使用を示します。")> _
	<Category("ステータス判定")> _
	<DefaultValue(True)> _
	Public Property Use() As Boolean
		Get
			Return _fUse
		End Get
		Set(ByVal Value As Boolean)
			If _fUse = Value Then Exit Property
			_fUse = Value
		End Set
	End Property

	<DefaultValue("")> _
	<Description("比較判断のデバイス名です。")> _
	<Editor(GetType(DeviceEditor), GetType(System.Drawing.Design.UITypeEditor))> _
	<Category("ステータス判定")> _
	Public Property Device() As String
		Get
			Return _Device
		End Get
		Set(ByVal Value As String)
			_Device = Value
		End Set
	End Property

	<Description("比較の判定値です。")> _
	<Category("ステータス判定")> _
	<DefaultValue(0)> _
	Public Property JudgeValue() As Integer
		Get
			Return _JudgeValue
		End Get
		Set(ByVal Value As Integer)
			If _JudgeValue = Value Then Exit Property
			_JudgeValue = Value
		End Set
	End Property

	<Description("比較の条件(以上、未満等)です。")> _
	<Category("ステータス判定")> _
	<DefaultValue(GetType(ValueCompare.Matching), "Equal")> _
	Public Property JudgeType() As ValueCompare.Matching
		Get
			Return _JudgeType
		End Get
		Set(ByVal Value As ValueCompare.Matching)
			If _JudgeType = Value Then Exit Property
			_JudgeType = Value
		End Set
	End Property

	<Description("比較するデータ型です。")> _
	<Category("ステータス判定")> _
	<DefaultValue(GetType(ValueCompare.DataType), "INT16")> _
	Public Property ValueType() As ValueCompare.DataType
		Get
			Return _ValueType
		End Get
		Set(ByVal Value As ValueCompare.DataType)
			If _ValueType = Value Then Exit Property
			_ValueType = Value
		End Set
	End Property

	<Description("比較対象のデバイス値です。")> _
	<Category("ステータス判定")> _
	<DefaultValue(0)> _
	Public Property Value() As Integer
		Get
			Return _Value
		End Get
		Set(ByVal Value As Integer)
			If _Value = Value Then Exit Property
			_Value = Value
		End Set
	End Property

	<Description("一致判断時の背景色を示します。")> _
	<Category("ステータス判定")> _
	<DefaultValue(GetType(Color), "Lime")> _
	<XmlIgnore()> _
	Public Property BackColor() As Color
		Get
			Return _Back
		End Get
		Set(ByVal Value As Color)
			_Back = Value
		End Set
	End Property

	<Description("一致判断時の文字色を示します。")> _
	<Category("ステータス判定")> _
	<DefaultValue(GetType(Color), "ControlText")> _
	<XmlIgnore()> _
	Public Property ForeColor() As Color
		Get
			Return _Fore
		End Get
		Set(ByVal Value As Color)
			_Fore = Value
		End Set
	End Property

	''' <summary>
	''' Default "" mirrors the field initializer; under VB string comparison EqualsValue treats
	''' Nothing and "" as equal.
	''' </summary>
	<Description("一致判断時の表示文字列を示します。")> _
	<Category("ステータス判定")> _
	<DefaultValue("")> _
	Public Property Text() As String
		Get
			Return _Text
		End Get
		Set(ByVal Value As String)
			_Text = Value
		End Set
	End Property

	''' <summary>
	''' Copies all nine private fields; none of them holds a mutable reference, so the copy is
	''' independent.
	''' </summary>
	Public Function Clone() As Object Implements System.ICloneable.Clone
		Dim ret As New CompareInformation2
		With ret
			._fUse = _fUse
			._Device = _Device
			._JudgeValue = _JudgeValue
			._JudgeType = _JudgeType
			._ValueType = _ValueType
			._Value = _Value
			._Back = _Back
			._Fore = _Fore
			._Text = _Text
		End With
		Return ret
	End Function

	''' <summary>
	''' Overwrites dest in place; dest must not be Nothing.
	''' </summary>
	Sub CoptyTo(ByVal dest As CompareInformation2)
		With dest
			._fUse = _fUse
			._Device = _Device
			._JudgeValue = _JudgeValue
			._JudgeType = _JudgeType
			._ValueType = _ValueType
			._Value = _Value
			._Back = _Back
			._Fore = _Fore
			._Text = _Text
		End With
	End Sub

	''' <summary>
	''' Same checks as CompareColorInfo2.EqualsValue with Text compared last; a Nothing argument
	''' throws.
	''' </summary>
	Function EqualsValue(ByVal value As CompareInformation2) As Boolean
		With value
			If ._fUse <> _fUse OrElse _
					 ._Device <> _Device OrElse _
					 ._JudgeValue <> _JudgeValue OrElse _
					 ._JudgeType <> _JudgeType OrElse _
					 ._ValueType <> _ValueType OrElse _
					 ._Value <> _Value OrElse _
					 Not ._Back.Equals(_Back) OrElse _
					 Not ._Fore.Equals(_Fore) OrElse _
					 ._Text <> _Text Then Return False
			Return True
		End With
	End Function

	''' <summary>
	''' Ends with "Text=" and the raw string; a Nothing Text appends just "Text=" because VB &amp;
	''' treats it as empty.
	''' </summary>
	Public Overloads Overrides Function ToString() As String
		Dim ret As New System.Text.StringBuilder(512)
		If _fUse = True Then
			ret.Append("Use, ")
			ret.Append(_Device)
			Select Case _JudgeType
				Case ValueCompare.Matching.Equal
					ret.Append("=")
				Case ValueCompare.Matching.NotEqual
					ret.Append("<>")
				Case ValueCompare.Matching.LessThan
					ret.Append("<")
				Case ValueCompare.Matching.Below
					ret.Append("<=")
				Case ValueCompare.Matching.MoreThan
					ret.Append(">")
				Case ValueCompare.Matching.Above
					ret.Append(">=")
			End Select

			Select Case _ValueType
				Case ValueCompare.DataType.BIT
					If _JudgeValue = 0 Then ret.Append("Off, ") Else ret.Append("On, ")
				Case ValueCompare.DataType.INT16, _
				 ValueCompare.DataType.UINT16, _
				 ValueCompare.DataType.INT32
					ret.Append(_JudgeValue.ToString & ", ")
				Case ValueCompare.DataType.UINT32
					ret.Append(DataConvert.S2U(_JudgeValue).ToString & ", ")
				Case ValueCompare.DataType.FLT
					ret.Append(DataConvert.DoubleWord2Single(_JudgeValue).ToString & ", ")
			End Select

		Else
			ret.Append("Not use, ")
		End If

		If _Back.IsKnownColor Then
			ret.Append("Back=" & _Back.Name & ", ")
		Else
			ret.Append("Back=" & _Back.ToArgb.ToString("X8") & ", ")
		End If

		If _Fore.IsKnownColor Then
			ret.Append("Fore=" & _Fore.Name & ", ")
		Else
			ret.Append("Fore=" & _Fore.ToArgb.ToString("X8") & ", ")
		End If

		ret.Append("Text=" & _Text)
		Return ret.ToString
	End Function

	''' <summary>
	''' Assigns through the target's public properties, Text included.
	''' </summary>
	Public Function Convert() As CompareInformation
		Dim ret As New CompareInformation
		With ret
			.Use = _fUse
			.Device = _Device
			.JudgeValue = _JudgeValue
			.JudgeType = _JudgeType
			.ValueType = _ValueType
			.Value = _Value
			.BackColor = _Back
			.ForeColor = _Fore
			.Text = _Text
		End With
		Return ret
	End Function

	''' <summary>
	''' Writes this class's private fields directly from src's public properties; src must not be
	''' Nothing.
	''' </summary>
	Public Shared Function Convert2(ByVal src As CompareInformation) As CompareInformation2
		Dim ret As New CompareInformation2
		With src
			ret._fUse = .Use
			ret._Device = .Device
			ret._JudgeValue = .JudgeValue
			ret._JudgeType = .JudgeType
			ret._ValueType = .ValueType
			ret._Value = .Value
			ret._Back = .BackColor
			ret._Fore = .ForeColor
			ret._Text = .Text
		End With
		Return ret
	End Function


End Class
