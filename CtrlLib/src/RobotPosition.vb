' Pairs a device-value condition with a robot pose: two arm extension ratios, a turn angle and X/Y
' offsets of the robot center. Compare tests the stored or supplied device value against
' JudgeValue using JudgeType, interpreting both integers according to ValueType, and returns False
' whenever Use is off. Clone, CoptyTo and EqualsValue work field by field over all eleven fields,
' while ToString shows the condition and the pose but not the current value or the offsets. The
' R1, R2 and T setters accept any Single; the ranges in their descriptions are not checked here.
Imports System.ComponentModel

<DefaultProperty("Device")> _
   Public Class RobotPosition
    Implements ICloneable

    Private _fUse As Boolean = True
    Private _Device As String = ""
    Private _JudgeValue As Integer = 0
    Private _JudgeType As ValueCompare.Matching = ValueCompare.Matching.Equal
    Private _ValueType As ValueCompare.DataType = ValueCompare.DataType.INT16
    ''' <summary>
    ''' Holds the latest device reading given to Compare(Integer) or Value; it takes part in
    ''' EqualsValue and in copies.
    ''' </summary>
    Private _Value As Integer = 0
    Private _R1 As Single = 0.0F
    Private _R2 As Single = 0.0F
    Private _T As Single = 0.0F
    Private _XOffset As Single = 0.0F
    Private _YOffset As Single = 0.0F


    <Category("ロボット位置判定"), _
    Description("デバイス値による比較判断の使用、未使用を示します。"), DefaultValue(True)> _
    Public Property Use() As Boolean
        Get
            Return _fUse
        End Get
        Set(ByVal value As Boolean)
            ' The inequality test only skips an identical assignment; there is no change
            ' notification in this class.
            If _fUse <> value Then
                _fUse = value
            End If
        End Set
    End Property

    <Category("ロボット位置判定"), _
     Description("比較判断のデバイス名です。"), _
     Editor(GetType(DeviceEditor), _
             GetType(System.Drawing.Design.UITypeEditor)), _
     DefaultValue("")> _
    Public Property Device() As String
        Get
            Return _Device
        End Get
        Set(ByVal value As String)
            _Device = value
        End Set
    End Property

    <Category("ロボット位置判定"), _
     Description("比較の判定値です。"), _
     DefaultValue(0)> _
    Public Property JudgeValue() As Integer
        Get
            Return _JudgeValue
        End Get
        Set(ByVal value As Integer)
            If _JudgeValue <> value Then
                _JudgeValue = value
            End If
        End Set
    End Property

    <Category("ロボット位置判定"), _
     Description("比較の条件(以上、未満等)です。"), _
     DefaultValue(GetType(ValueCompare.Matching), "Equal")> _
    Public Property JudgeType() As ValueCompare.Matching
        Get
            Return _JudgeType
        End Get
        Set(ByVal value As ValueCompare.Matching)
            If _JudgeType <> value Then
                _JudgeType = value
            End If
        End Set
    End Property

    <Category("ロボット位置判定"), _
     Description("比較するデータ型です。"), _
     DefaultValue(GetType(ValueCompare.DataType), "INT16")> _
    Public Property ValueType() As ValueCompare.DataType
        Get
            Return _ValueType
        End Get
        Set(ByVal value As ValueCompare.DataType)
            If _ValueType <> value Then
                _ValueType = value
            End If
        End Set
    End Property

    <Category("ロボット位置判定"), _
     Description("比較対象のデバイス値です。"), _
     DefaultValue(0)> _
    Public Property Value() As Integer
        Get
            Return _Value
        End Get
        Set(ByVal value As Integer)
            If _Value <> value Then
                _Value = value
            End If
        End Set
    End Property

    <Category("ロボット位置判定"), _
     Description("一致判断時のロボットアーム1の伸縮比率(-1.000～+1.000)を示します。"), _
     DefaultValue(0.0F)> _
    Public Property R1() As Single
        Get
            Return _R1
        End Get
        Set(ByVal value As Single)
            _R1 = value
        End Set
    End Property

    <Category("ロボット位置判定"), _
     Description("一致判断時のロボットアーム2の伸縮比率(-1.000～+1.000)を示します。"), _
     DefaultValue(0.0F)> _
    Public Property R2() As Single
        Get
            Return _R2
        End Get
        Set(ByVal value As Single)
            _R2 = value
        End Set
    End Property

    <Category("ロボット位置判定"), _
     Description("一致判断時のロボット旋回角度(-360.0～+360.0)を示します。"), _
     DefaultValue(0.0F)> _
    Public Property T() As Single
        Get
            Return _T
        End Get
        Set(ByVal value As Single)
            _T = value
        End Set
    End Property

    <Category("ロボット位置判定"), _
     Description("一致判断時のロボット中心のX座標Offsetを示します。"), _
     DefaultValue(0.0F)> _
    Public Property XOffset() As Single
        Get
            Return _XOffset
        End Get
        Set(ByVal value As Single)
            _XOffset = value
        End Set
    End Property

    <Category("ロボット位置判定"), _
     Description("一致判断時のロボット中心のY座標Offsetを示します。"), _
     DefaultValue(0.0F)> _
    Public Property YOffset() As Single
        Get
            Return _YOffset
        End Get
        Set(ByVal value As Single)
            _YOffset = value
        End Set
    End Property

    ''' <summary>
    ''' Compares the value already stored in _Value, for callers that have set it through Value.
    ''' </summary>
    Public Function Compare() As Boolean
        If _fUse = False Then
            Return False
        End If

        Return CompareByInternalValue()
    End Function

    Public Function Compare(ByVal value As Integer) As Boolean
        ' The value is stored before the Use check, so even a disabled condition records the
        ' reading, and a later Compare() or EqualsValue sees it.
        _Value = value

        If _fUse = False Then
            Return False
        End If

        Return CompareByInternalValue()
    End Function

    Private Function CompareByInternalValue() As Boolean
        ' In every non-BIT case the operand derived from Value is passed first and the one from
        ' JudgeValue second to ValueCompare.CompareValue; an unlisted ValueType falls through to
        ' False.
        Select Case _ValueType
            Case ValueCompare.DataType.BIT
                ' BIT only distinguishes Equal from everything else: any other JudgeType,
                ' including LessThan, means not equal. The integers are compared exactly, so with
                ' JudgeValue 1 a Value of 2 is not a match under Equal.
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
            ' INT16 and INT32 take the same path with the full 32-bit Integer; no 16-bit narrowing
            ' happens here.
            Case ValueCompare.DataType.INT16
                Return ValueCompare.CompareValue(Value, JudgeValue, JudgeType)
            Case ValueCompare.DataType.UINT16
                Dim l As Short
                Dim lh As Short
                Dim rh As Short
                ' Each Integer is split by DataConvert.DoubleWord2Word; only the word written to
                ' the second argument (lh from JudgeValue, rh from Value) is compared after
                ' DataConvert.S2U, and the word in the third argument is dropped into the shared
                ' l.
                DataConvert.DoubleWord2Word(JudgeValue, lh, l)
                DataConvert.DoubleWord2Word(Value, rh, l)
                Return ValueCompare.CompareValue(DataConvert.S2U(rh), DataConvert.S2U(lh), JudgeType)
            Case ValueCompare.DataType.INT32
                Return ValueCompare.CompareValue(Value, JudgeValue, JudgeType)
            Case ValueCompare.DataType.UINT32
                ' Both stored Integers pass through DataConvert.S2U before comparing, the same
                ' conversion ToString uses to print a UINT32 judge value.
                Return ValueCompare.CompareValue(DataConvert.S2U(Value), DataConvert.S2U(JudgeValue), JudgeType)
            Case ValueCompare.DataType.FLT
                ' Both Integers are converted with DataConvert.DoubleWord2Single, the same
                ' conversion ToString uses to print an FLT JudgeValue.
                Return ValueCompare.CompareValue(DataConvert.DoubleWord2Single(Value), DataConvert.DoubleWord2Single(JudgeValue), JudgeType)
        End Select

        Return False
    End Function

    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' Every field is a value type or string, so field copies give an independent object.
        Dim obj As New RobotPosition()

        With obj
            ._fUse = Me._fUse
            ._Device = Me._Device
            ._JudgeValue = Me._JudgeValue
            ._JudgeType = Me._JudgeType
            ._ValueType = Me._ValueType
            ._Value = Me._Value
            ._R1 = Me._R1
            ._R2 = Me._R2
            ._T = Me._T
            ._XOffset = Me._XOffset
            ._YOffset = Me._YOffset
        End With

        Return obj
    End Function

    ''' <summary>
    ''' Copies all eleven fields, including _Value; dest must not be Nothing.
    ''' </summary>
    Public Sub CoptyTo(ByVal dest As RobotPosition)
        With dest
            ._fUse = Me._fUse
            ._Device = Me._Device
            ._JudgeValue = Me._JudgeValue
            ._JudgeType = Me._JudgeType
            ._ValueType = Me._ValueType
            ._Value = Me._Value
            ._R1 = Me._R1
            ._R2 = Me._R2
            ._T = Me._T
            ._XOffset = Me._XOffset
            ._YOffset = Me._YOffset
        End With
    End Sub

    ''' <summary>
    ''' Returns False at the first differing field. Singles are compared exactly, so a NaN in R1,
    ''' R2, T or an offset makes the object unequal even to itself; for Device, Nothing equals an
    ''' empty string.
    ''' </summary>
    Public Function EqualsValue(ByVal value As RobotPosition) As Boolean
        With value
            If ._fUse <> Me._fUse Then
                Return False
            End If
            If ._Device <> Me._Device Then
                Return False
            End If
            If ._JudgeValue <> Me._JudgeValue Then
                Return False
            End If
            If ._JudgeType <> Me._JudgeType Then
                Return False
            End If
            If ._ValueType <> Me._ValueType Then
                Return False
            End If
            If ._Value <> Me._Value Then
                Return False
            End If
            If ._R1 <> Me._R1 Then
                Return False
            End If
            If ._R2 <> Me._R2 Then
                Return False
            End If
            If ._T <> Me._T Then
                Return False
            End If
            If ._XOffset <> Me._XOffset Then
                Return False
            End If
            If ._YOffset <> Me._YOffset Then
                Return False
            End If
        End With

        Return True
    End Function

    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder(512)

        ' Example: Use on, Device "D100", Equal, INT16, JudgeValue 5, R1 0.5, R2 -0.25, T 90 gives
        ' "Use, D100=5, 0.500/-0.250/90.0"; when off it is "Not use, " followed by the pose.
        If _fUse Then
            sb.Append("Use, ")
            sb.Append(_Device)
            Select Case _JudgeType
                Case ValueCompare.Matching.Equal
                    sb.Append("=")
                Case ValueCompare.Matching.NotEqual
                    sb.Append("<>")
                Case ValueCompare.Matching.LessThan
                    sb.Append("<")
                Case ValueCompare.Matching.Below
                    sb.Append("<=")
                Case ValueCompare.Matching.MoreThan
                    sb.Append(">")
                Case ValueCompare.Matching.Above
                    sb.Append(">=")
            End Select
            Select Case _ValueType
                Case ValueCompare.DataType.BIT
                    ' BIT prints the judge value as Off for 0 and On for any other number, e.g.
                    ' "D100<>On, ".
                    If _JudgeValue = 0 Then
                        sb.Append("Off, ")
                    Else
                        sb.Append("On, ")
                    End If
                Case ValueCompare.DataType.INT16
                    sb.Append(_JudgeValue.ToString() & ", ")
                ' UINT16 prints the full stored Integer, not the word that CompareByInternalValue
                ' compares.
                Case ValueCompare.DataType.UINT16
                    sb.Append(_JudgeValue.ToString() & ", ")
                Case ValueCompare.DataType.INT32
                    sb.Append(_JudgeValue.ToString() & ", ")
                Case ValueCompare.DataType.UINT32
                    Dim v As UInteger = DataConvert.S2U(_JudgeValue)
                    sb.Append(v.ToString() & ", ")
                Case ValueCompare.DataType.FLT
                    Dim v As Single = DataConvert.DoubleWord2Single(_JudgeValue)
                    sb.Append(v.ToString() & ", ")
            End Select
        Else
            sb.Append("Not use, ")
        End If

        ' Fixed formats give three decimals for the ratios and one for the angle, using the
        ' current culture's decimal separator; the offsets are not printed.
        sb.Append(_R1.ToString("F3") & "/" & _
                  _R2.ToString("F3") & "/" & _
                  _T.ToString("F1"))

        Return sb.ToString()
    End Function

End Class
