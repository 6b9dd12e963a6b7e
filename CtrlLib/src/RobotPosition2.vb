' RobotPosition2 holds one robot-position judgement rule: a device name, a judge value, a
' comparison condition and a data type, plus the arm extension ratios R1/R2, the turning angle T
' and the X/Y offsets that go with a match. Compare takes the current device value, either already
' stored or passed in, and returns False whenever Use is off. Otherwise CompareByInternalValue
' reads the raw Integer bits as the chosen ValueType and hands both sides to
' ValueCompare.CompareValue. Clone, CoptyTo and EqualsValue copy or compare all eleven fields
' directly, and Convert and Convert2 map the same fields to and from RobotPosition.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

<Serializable(), _
DefaultProperty("Device")> _
Public Class RobotPosition2
	Implements ICloneable
	''' <summary>
	''' The defaults set here match each property's DefaultValue attribute, so a new instance shows
	''' as unchanged in the designer.
	''' </summary>
	Public Sub New()
		MyBase.New()
		_fUse = True
		_Device = ""
		_JudgeValue = 0
		_JudgeType = ValueCompare.Matching.Equal
		_ValueType = ValueCompare.DataType.INT16
		_Value = 0
		_R1 = 0.0!
		_R2 = 0.0!
		_T = 0.0!
		_XOffset = 0.0!
		_YOffset = 0.0!
	End Sub

	'-------------------------------------------------------------------------
	' 外部定義プロパティー
	'-------------------------------------------------------------------------
	' 動作の使用、未使用
	Private _fUse As Boolean
	<DefaultValue(True)> _
	<Description("デバイス値による比較判断の使用、未使用を示します。")> _
	<Category("ロボット位置判定")> _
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

	' 比較判断デバイス
	Private _Device As String
	<DefaultValue("")> _
	<Category("ロボット位置判定")> _
	<Description("比較判断のデバイス名です。")> _
	<Editor(GetType(DeviceEditor), GetType(System.Drawing.Design.UITypeEditor))> _
	Public Property Device() As String
		Get
			Return _Device
		End Get
		Set(ByVal Value As String)
			_Device = Value
		End Set
	End Property

	' 比較の値
	Private _JudgeValue As Integer
	<DefaultValue(0)> _
	<Category("ロボット位置判定")> _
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

	' 比較の条件
	Private _JudgeType As ValueCompare.Matching
	<DefaultValue(GetType(ValueCompare.Matching), "Equal")> _
	<Description("比較の条件(以上、未満等)です。")> _
	<Category("ロボット位置判定")> _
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

	' データ型
	Private _ValueType As ValueCompare.DataType
	<Category("ロボット位置判定")> _
	<DefaultValue(GetType(ValueCompare.DataType), "INT16")> _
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

	' 比較対象の現在値
	Private _Value As Integer
	<Category("ロボット位置判定")> _
	<DefaultValue(0)> _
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

	' ロボットアーム1の伸縮比率
	Private _R1	As Single
	<Category("ロボット位置判定")> _
	<DefaultValue(0.0!)> _
	<Description("一致判断時のロボットアーム1の伸縮比率(-1.000～+1.000)を示します。")> _
	Public Property R1() As Single
		Get
			Return _R1
		End Get
		Set(ByVal Value As Single)
			_R1 = Value
		End Set
	End Property

	' ロボットアーム2の伸縮比率
	Private _R2	As Single
	<DefaultValue(0.0!)> _
	<Category("ロボット位置判定")> _
	<Description("一致判断時のロボットアーム2の伸縮比率(-1.000～+1.000)を示します。")> _
	Public Property R2() As Single
		Get
			Return _R2
		End Get
		Set(ByVal Value As Single)
			_R2 = Value
		End Set
	End Property

	' ロボットの旋回角度
	Private _T As Single
	<DefaultValue(0.0!)> _
	<Category("ロボット位置判定")> _
	<Description("一致判断時のロボット旋回角度(-360.0～+360.0)を示します。")> _
	Public Property T() As Single
		Get
			Return _T
		End Get
		Set(ByVal Value As Single)
			_T = Value
		End Set
	End Property

	' ロボットのX座標Offset
	Private _XOffset As Single
	<Category("ロボット位置判定")> _
	<DefaultValue(0.0!)> _
	<Description("一致判断時のロボット中心のX座標Offsetを示します。")> _
	Public Property XOffset() As Single
		Get
			Return _XOffset
		End Get
		Set(ByVal Value As Single)
			_XOffset = Value
		End Set
	End Property

	' ロボットのY座標Offset
	Private _YOffset As Single
	<DefaultValue(0.0!)> _
	<Description("一致判断時のロボット中心のY座標Offsetを示します。")> _
	<Category("ロボット位置判定")> _
	Public Property YOffset() As Single
		Get
			Return _YOffset
		End Get
		Set(ByVal Value As Single)
			_YOffset = Value
		End Set
	End Property

	'-------------------------------------------------------------------------
	' 外部定義関数
	'-------------------------------------------------------------------------
	' 比較判断実行(現在値を使用)
	Public Function Compare() As Boolean
		' 使用しない場合常に不一致(=False)
		If _fUse = False Then
			Return False
		End If
		Return CompareByInternalValue()
	End Function
	' 比較判断実行(引数で現在値を指示)
	Public Function Compare(ByVal value As Integer) As Boolean
		' The value is stored before the Use check, so even a disabled rule keeps it, and a later
		' parameterless Compare() sees it.
		_Value = value

		' 使用しない場合常に不一致(=False)
		If _fUse = False Then
			Return False
		End If
		Return CompareByInternalValue()
	End Function
	' 比較
	Private Function CompareByInternalValue() As Boolean
		' judge and curValue receive one 16-bit word each from DoubleWord2Word; wtmp only takes
		' the other output word and is never read.
		Dim judge As Int16
		Dim curValue As Int16
		Dim wtmp As Int16

		Select Case _ValueType
			' BIT
			Case ValueCompare.DataType.BIT
				' BIT treats only Equal as equality; every other JudgeType, including LessThan or
				' Above, acts as NotEqual. For example, JudgeValue 1, Value 0 and JudgeType
				' MoreThan gives True.
				If _JudgeType = ValueCompare.Matching.Equal Then
					If JudgeValue = _Value Then
						Return True
					End If
				Else
					If JudgeValue <> _Value Then
						Return True
					End If
				End If
				Return False

			' INT16
			Case ValueCompare.DataType.INT16
				' INT16 compares the full stored Integers without narrowing them, exactly like
				' INT32, so 70000 against 5 is compared as 70000.
				Return ValueCompare.CompareValue(_Value, JudgeValue, _JudgeType)

			' UINT16
			Case ValueCompare.DataType.UINT16
				' Both the judge value and the current value are split the same way, so the two
				' sides are compared on matching words.
				DataConvert.DoubleWord2Word(JudgeValue, judge, wtmp)
				DataConvert.DoubleWord2Word(_Value, curValue, wtmp)
				' The comparison runs on the results of DataConvert.S2U, not on the raw signed
				' words.
				Return ValueCompare.CompareValue(DataConvert.S2U(curValue), DataConvert.S2U(judge), _JudgeType)

			' INT32
			Case ValueCompare.DataType.INT32
				Return ValueCompare.CompareValue(_Value, JudgeValue, _JudgeType)

			' UINT32
			Case ValueCompare.DataType.UINT32
				' UINT32 passes the whole Integer of each side through S2U, with no word split.
				Return ValueCompare.CompareValue(DataConvert.S2U(_Value), DataConvert.S2U(JudgeValue), _JudgeType)
			
			' Single
			Case ValueCompare.DataType.FLT
				' For FLT the Integer holds the bit pattern of a Single. DoubleWord2Single turns
				' both sides into Single values before comparing.
				Return ValueCompare.CompareValue(DataConvert.DoubleWord2Single(_Value), DataConvert.DoubleWord2Single(JudgeValue), _JudgeType)

			' 以外
			Case Else
				' Any ValueType not listed above never matches.
				Return False
		End Select
	End Function

	'-------------------------------------------------------------------------
	' ICloneable実装
	'-------------------------------------------------------------------------
	' クローン
	Public Function Clone() As Object Implements ICloneable.Clone
		' The fields are written directly, bypassing the setters. The clone shares the same Device
		' string reference.
		Dim clonedata As New RobotPosition2
		With clonedata
			._fUse = _fUse
			._Device = _Device
			._JudgeValue = _JudgeValue
			._JudgeType = _JudgeType
			._ValueType = _ValueType
			._Value = _Value
			._R1 = _R1
			._R2 = _R2
			._T = _T
			._XOffset = _XOffset
			._YOffset = _YOffset
		End With
		Return clonedata
	End Function
	' コピー
	Public Overloads Sub CoptyTo(ByVal dest As RobotPosition2)
		' Every field of dest is overwritten, including the stored current Value. A dest of
		' Nothing throws a NullReferenceException at the first field access.
		With dest
			._fUse = _fUse
			._Device = _Device
			._JudgeValue = _JudgeValue
			._JudgeType = _JudgeType
			._ValueType = _ValueType
			._Value = _Value
			._R1 = _R1
			._R2 = _R2
			._T = _T
			._XOffset = _XOffset
			._YOffset = _YOffset
		End With
	End Sub
	' メンバ同士の一致の判断
	Public Overloads Function EqualsValue(ByVal value As RobotPosition2) As Boolean
		With value
			' AndAlso stops at the first differing field. The Single fields use =, so a NaN in R1,
			' R2, T or an offset never equals itself. Passing Nothing throws.
			If ._fUse = _fUse AndAlso _
					._Device = _Device AndAlso _
					._JudgeValue = _JudgeValue AndAlso _
					._JudgeType = _JudgeType AndAlso _
					._ValueType = _ValueType AndAlso _
					._Value = _Value AndAlso _
					._R1 = _R1 AndAlso _
					._R2 = _R2 AndAlso _
					._T = _T AndAlso _
					._XOffset = _XOffset AndAlso _
					._YOffset = _YOffset Then
				Return True
			End If
		End With
		Return False
	End Function
	
	'-------------------------------------------------------------------------
	' Object関連
	'-------------------------------------------------------------------------
	Public Overrides Function ToString() As String
		' For example, Use on, Device "D100", Equal, INT16, JudgeValue 5, R1 0.5, R2 -0.25 and T
		' 90 give "Use, D100=5, 0.500/-0.250/90.0".
		Dim buf As New System.Text.StringBuilder(512)
		If _fUse Then
			buf.Append("Use, ")
			buf.Append(_Device)
			' A JudgeType outside these six appends no operator, so the device name runs straight
			' into the value.
			Select Case _JudgeType
				Case ValueCompare.Matching.Equal
					buf.Append("=")
				Case ValueCompare.Matching.NotEqual
					buf.Append("<>")
				Case ValueCompare.Matching.LessThan
					buf.Append("<")
				Case ValueCompare.Matching.Below
					buf.Append("<=")
				Case ValueCompare.Matching.MoreThan
					buf.Append(">")
				Case ValueCompare.Matching.Above
					buf.Append(">=")
				End Select
			Select Case _ValueType
				' BIT shows JudgeValue as On/Off, and the other types show it as a number.
				Case ValueCompare.DataType.BIT
					If _JudgeValue = 0 Then
						buf.Append("Off, ")
					Else
						buf.Append("On, ")
					End If
				' These three types print the Integer as stored. UINT32 and FLT reinterpret it
				' first.
				Case ValueCompare.DataType.INT16, ValueCompare.DataType.UINT16, ValueCompare.DataType.INT32
					buf.Append(_JudgeValue.ToString + ", ")
				Case ValueCompare.DataType.UINT32
					buf.Append(DataConvert.S2U(_JudgeValue).ToString + ", ")
				Case ValueCompare.DataType.FLT
					buf.Append(DataConvert.DoubleWord2Single(_JudgeValue).ToString + ", ")
			End Select
		Else
			' A disabled rule leaves out the device and the condition, but still prints the arm
			' ratios and angle.
			buf.Append("Not use, ")
		End If
		' The X/Y offsets are never included. The ratios get three decimals and the angle one.
		buf.Append(_R1.ToString("F3") + "/" + _R2.ToString("F3") + "/" + _T.ToString("F1"))
		Return buf.ToString
	End Function

	' RobotPositionへの変換
	Public Function Convert() As RobotPosition
		' Convert goes through RobotPosition's public property setters, so any logic in those
		' setters runs. Convert2 instead writes this class's private fields directly.
		Dim clonedata As New RobotPosition
		With clonedata
			.Use = _fUse
			.Device = _Device
			.JudgeValue = _JudgeValue
			.JudgeType = _JudgeType
			.ValueType = _ValueType
			.Value = _Value
			.R1 = _R1
			.R2 = _R2
			.T = _T
			.XOffset = _XOffset
			.YOffset = _YOffset
		End With
		Return clonedata
	End Function
	' RobotPositionからの変換
	Public Shared Function Convert2(ByVal src As RobotPosition) As RobotPosition2
		Dim clonedata As New RobotPosition2
		' src is read only through its public getters. A src of Nothing throws at the first member
		' access.
		With src
			clonedata._fUse = .Use
			clonedata._Device = .Device
			clonedata._JudgeValue = .JudgeValue
			clonedata._JudgeType = .JudgeType
			clonedata._ValueType = .ValueType
			clonedata._Value = .Value
			clonedata._R1 = .R1
			clonedata._R2 = .R2
			clonedata._T = .T
			clonedata._XOffset = .XOffset
			clonedata._YOffset = .YOffset
		End With
		Return clonedata
	End Function
End Class
