' Holds one status-judgment rule: a device name, a judge value, a comparison type and a data type,
' plus the back color, fore color and text that go with a match. A reading passed to
' Compare(value) is stored in Value, and then both Value and JudgeValue are interpreted according
' to ValueType before ValueCompare.CompareValue decides the result. Clone, CoptyTo and EqualsValue
' each handle all nine backing fields directly, so any new field must be added to all three.
' ToString builds a one-line summary of the rule and its display settings.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Text

<DefaultProperty("Device")> _
Public Class CompareInformation
	Implements ICloneable
	Public Sub New()
		_Text = ""
	End Sub

	Private _fUse As Boolean = True
	<DefaultValue(True)> _
	 <Category("ステータス判定")> _
	 <Description("デバイス値による比較判断の使用、未使用を示します。")> _
			Public Property Use() As Boolean
		Get
			Return _fUse
		End Get
		Set(ByVal Value As Boolean)
			If _fUse <> Value Then
				_fUse = Value
			End If
		End Set
	End Property

	Private _Device As String = ""
	<Category("ステータス判定")> _
	 <DefaultValue("")> _
	 <Description("比較判断のデバイス名です。")> _
	<Editor(GetType(DeviceEditor), GetType(UITypeEditor))> _
			Public Property Device() As String
		Get
			Return _Device
		End Get
		Set(ByVal Value As String)
			_Device = Value
		End Set
	End Property

	Private _JudgeValue As Integer = 0
	<DefaultValue(0)> _
	 <Category("ステータス判定")> _
	 <Description("比較の判定値です。")> _
			Public Property JudgeValue() As Integer
		Get
			Return _JudgeValue
		End Get
		Set(ByVal Value As Integer)
			If _JudgeValue <> Value Then
				_JudgeValue = Value
			End If
		End Set
	End Property

	Private _JudgeType As ValueCompare.Matching = ValueCompare.Matching.Equal
	<DefaultValue(GetType(ValueCompare.Matching), "Equal")> _
	 <Category("ステータス判定")> _
	 <Description("比較の条件(以上、未満等)です。")> _
			Public Property JudgeType() As ValueCompare.Matching
		Get
			Return _JudgeType
		End Get
		Set(ByVal Value As ValueCompare.Matching)
			If _JudgeType <> Value Then
				_JudgeType = Value
			End If
		End Set
	End Property

	Private _ValueType As ValueCompare.DataType = ValueCompare.DataType.INT16
	<DefaultValue(GetType(ValueCompare.DataType), "INT16")> _
	 <Category("ステータス判定")> _
	 <Description("比較するデータ型です。")> _
			Public Property ValueType() As ValueCompare.DataType
		Get
			Return _ValueType
		End Get
		Set(ByVal Value As ValueCompare.DataType)
			If _ValueType <> Value Then
				_ValueType = Value
			End If
		End Set
	End Property

	Private _Value As Integer = 0
	<DefaultValue(0)> _
	 <Category("ステータス判定")> _
	 <Description("比較対象のデバイス値です。")> _
			Public Property Value() As Integer
		Get
			Return _Value
		End Get
		Set(ByVal Value As Integer)
			If _Value <> Value Then
				_Value = Value
			End If
		End Set
	End Property

	Private _Back As System.Drawing.Color = System.Drawing.Color.Lime
	<DefaultValue(GetType(System.Drawing.Color), "Lime")> _
	 <Category("ステータス判定")> _
	 <Description("一致判断時の背景色を示します。")> _
			Public Property BackColor() As System.Drawing.Color
		Get
			Return _Back
		End Get
		Set(ByVal Value As System.Drawing.Color)
			_Back = Value
		End Set
	End Property

	Private _Fore As System.Drawing.Color = System.Drawing.SystemColors.ControlText
	<DefaultValue(GetType(System.Drawing.Color), "ControlText")> _
	 <Category("ステータス判定")> _
	 <Description("一致判断時の文字色を示します。")> _
			Public Property ForeColor() As System.Drawing.Color
		Get
			Return _Fore
		End Get
		Set(ByVal Value As System.Drawing.Color)
			_Fore = Value
		End Set
	End Property

	Private _Text As String = ""
	<Category("ステータス判定")> _
	 <Description("一致判断時の表示文字列を示します。")> _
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
	''' Uses the last stored Value. When Use is off it returns False whatever the values are, so a
	''' disabled rule never counts as a match.
	''' </summary>
	Public Function Compare() As Boolean
		If _fUse = False Then
			Return False
		End If

		Return CompareByInternalValue()
	End Function

	Public Function Compare(ByVal value As Integer) As Boolean
		' The reading is stored before Use is checked, so even a disabled rule keeps the latest
		' value, and Clone, CoptyTo and EqualsValue see it.
		Me._Value = value

		If _fUse = False Then
			Return False
		End If

		Return CompareByInternalValue()
	End Function

	''' <summary>
	''' Always passes the device value first and the judge value second to CompareValue, so LessThan
	''' and the other ordered matchings read as "device value versus judge value".
	''' </summary>
	Private Function CompareByInternalValue() As Boolean
		Select Case _ValueType
			Case ValueCompare.DataType.BIT
				' For BIT only Equal tests equality, and every other JudgeType becomes a not-equal
				' test. The raw Integers are compared, so Value 2 with JudgeValue 1 fails Equal
				' even though both are nonzero.
				If _JudgeType = ValueCompare.Matching.Equal Then
					If JudgeValue = Value Then
						Return True
					End If
				Else
					If JudgeValue <> Value Then
						Return True
					End If
				End If
				Return False
			Case ValueCompare.DataType.INT16
				Return ValueCompare.CompareValue(Value, JudgeValue, JudgeType)
			Case ValueCompare.DataType.UINT16
				Dim L As Short
				Dim LU As Short
				Dim VU As Short
				' Only the word returned in the first output of DoubleWord2Word is kept from each
				' operand. LU receives the second word both times and is then ignored. Both kept
				' words go through S2U before being compared.
				DataConvert.DoubleWord2Word(JudgeValue, L, LU)
				DataConvert.DoubleWord2Word(Value, VU, LU)
				Return ValueCompare.CompareValue(DataConvert.S2U(VU), DataConvert.S2U(L), JudgeType)
			Case ValueCompare.DataType.INT32
				' INT16 and INT32 both compare the full Integers unchanged, so INT16 does not cut
				' the values down to 16 bits.
				Return ValueCompare.CompareValue(Value, JudgeValue, JudgeType)
			Case ValueCompare.DataType.UINT32
				Return ValueCompare.CompareValue( _
						 DataConvert.S2U(Value), DataConvert.S2U(JudgeValue), JudgeType)
			Case ValueCompare.DataType.FLT
				' Both Integers are converted by DoubleWord2Single, so JudgeValue must be held in
				' the same double-word encoding as device readings.
				Return ValueCompare.CompareValue( _
						 DataConvert.DoubleWord2Single(Value), DataConvert.DoubleWord2Single(JudgeValue), JudgeType)
			' A DataType with no case here never matches.
			Case Else
				Return False
		End Select
	End Function

	Public Function Clone() As Object Implements System.ICloneable.Clone
		Dim Item As New CompareInformation
		With Item
			._fUse = Me._fUse
			._Device = Me._Device
			._JudgeValue = Me._JudgeValue
			._JudgeType = Me._JudgeType
			._ValueType = Me._ValueType
			._Value = Me._Value
			._Back = Me._Back
			._Fore = Me._Fore
			._Text = Me._Text
		End With
		Return Item
	End Function

	''' <summary>
	''' Overwrites every field of dest, including Value, without raising any change logic. A Nothing
	''' dest throws on the first field access.
	''' </summary>
	Public Sub CoptyTo(ByVal dest As CompareInformation)
		With dest
			._fUse = Me._fUse
			._Device = Me._Device
			._JudgeValue = Me._JudgeValue
			._JudgeType = Me._JudgeType
			._ValueType = Me._ValueType
			._Value = Me._Value
			._Back = Me._Back
			._Fore = Me._Fore
			._Text = Me._Text
		End With
	End Sub

	''' <summary>
	''' Value is part of the comparison, so two otherwise identical rules that last saw different
	''' readings are unequal. Strings use VB's = operator, which treats Nothing and "" as equal.
	''' </summary>
	Public Function EqualsValue(ByVal value As CompareInformation) As Boolean
		With value
			If ._fUse = Me._fUse AndAlso ._Device = Me._Device AndAlso _
			   ._JudgeValue = Me._JudgeValue AndAlso ._JudgeType = Me._JudgeType AndAlso _
			   ._ValueType = Me._ValueType AndAlso ._Value = Me._Value AndAlso _
			   ._Back.Equals(Me._Back) AndAlso ._Fore.Equals(Me._Fore) AndAlso _
			   ._Text = Me._Text Then
				Return True
			End If
		End With
		Return False
	End Function

	Public Overrides Function ToString() As String
		Dim Str As New System.Text.StringBuilder(512)
		If _fUse = True Then
			Str.Append("Use, ")
			Str.Append(_Device)
			' A JudgeType without a case here appends no operator. There is no separator between
			' the device name and the operator, giving output such as "Use, X>=5, Back=Lime,
			' Fore=ControlText, Text=OK".
			Select Case _JudgeType
				Case ValueCompare.Matching.Equal
					Str.Append("=")
				Case ValueCompare.Matching.NotEqual
					Str.Append("<>")
				Case ValueCompare.Matching.LessThan
					Str.Append("<")
				Case ValueCompare.Matching.Below
					Str.Append("<=")
				Case ValueCompare.Matching.MoreThan
					Str.Append(">")
				Case ValueCompare.Matching.Above
					Str.Append(">=")
			End Select
			' BIT prints Off only for 0 and On for any other judge value. UINT16 prints the raw
			' Integer, not the converted word that Compare uses.
			Select Case _ValueType
				Case ValueCompare.DataType.BIT
					If _JudgeValue = 0 Then
						Str.Append("Off, ")
					Else
						Str.Append("On, ")
					End If
				Case ValueCompare.DataType.FLT
					Str.Append(DataConvert.DoubleWord2Single(_JudgeValue).ToString() & ", ")
				Case ValueCompare.DataType.INT16, ValueCompare.DataType.INT32, ValueCompare.DataType.UINT16
					Str.Append(_JudgeValue.ToString() & ", ")
				Case ValueCompare.DataType.UINT32
					Str.Append(DataConvert.S2U(_JudgeValue).ToString() & ", ")
			End Select
		Else
			Str.Append("Not use, ")
		End If
		' Known colors print by name, and any other color prints as eight hex digits of ARGB, so
		' an opaque color with red 0x12, green 0x34 and blue 0x56 prints FF123456.
		If _Back.IsKnownColor = True Then
			Str.Append("Back=" & _Back.Name & ", ")
		Else
			Str.Append("Back=" & _Back.ToArgb.ToString("X8") & ", ")
		End If
		If _Fore.IsKnownColor = True Then
			Str.Append("Fore=" & _Fore.Name & ", ")
		Else
			Str.Append("Fore=" & _Fore.ToArgb.ToString("X8") & ", ")
		End If
		Str.Append("Text=" & _Text)
		Return Str.ToString()
	End Function

End Class
