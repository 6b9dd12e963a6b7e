' Decides whether a device value meets a condition. Compare checks Value against JudgeValue with
' the chosen Matching operator, after reading both integers according to DataType. When Use is off
' the condition always counts as met, so an unused comparison passes. Every setter except Device
' raises ConditionChanged on a real change, whether or not Use is on, and the listener then calls
' Compare again. The shared CompareValue overloads apply the operator for each numeric type, and
' the string tables follow the enum order so an enum value can index them.
Imports System
Imports System.ComponentModel

''' <summary>デバイス値による比較を制御するクラスです。</summary>
<Serializable> _
Public Class ValueCompare
    Implements ICloneable

    '"="
    <NonSerialized> _
    Public Const MATCH_EQUAL As String = "="
    '"<>"
    <NonSerialized> _
    Public Const MATCH_NOT_EQ As String = "<>"
    '"<"
    <NonSerialized> _
    Public Const MATCH_LESS As String = "<"
    '"≦"
    <NonSerialized> _
    Public Const MATCH_BELOW As String = "≦"
    '">"
    <NonSerialized> _
    Public Const MATCH_MORE As String = ">"
    '"≧"
    <NonSerialized> _
    Public Const MATCH_ABOVE As String = "≧"
    '"ビットデータ"
    <NonSerialized> _
    Public Const TYPE_BIT As String = "ビットデータ"
    '"符号付2Byte整数"
    <NonSerialized> _
    Public Const TYPE_INT16 As String = "符号付2Byte整数"
    '"符号無2Byte整数"
    <NonSerialized> _
    Public Const TYPE_UINT16 As String = "符号無2Byte整数"
    '"符号付4Byte整数"
    <NonSerialized> _
    Public Const TYPE_INT32 As String = "符号付4Byte整数"
    '"符号無4Byte整数"
    <NonSerialized> _
    Public Const TYPE_UINT32 As String = "符号無4Byte整数"
    '"単精度浮動小数"
    <NonSerialized> _
    Public Const TYPE_FLT As String = "単精度浮動小数"

    ''' <summary>
    ''' Index order follows Matching, so element CInt(Matching.Below), which is 3, is the ≦ string.
    ''' A new array is built on each call, so callers may change it.
    ''' </summary>
    Public Shared Function GetMatchStringTable() As String()
        Dim Mstr(5) As String

        Mstr(0) = ValueCompare.MATCH_EQUAL
        Mstr(1) = ValueCompare.MATCH_NOT_EQ
        Mstr(2) = ValueCompare.MATCH_LESS
        Mstr(3) = ValueCompare.MATCH_BELOW
        Mstr(4) = ValueCompare.MATCH_MORE
        Mstr(5) = ValueCompare.MATCH_ABOVE

        Return Mstr
    End Function
    ''' <summary>
    ''' Follows DataType order in the same way: element 3 is the TYPE_INT32 text because INT32 = 3.
    ''' </summary>
    Public Shared Function GetDataTypeStringTable() As String()
        Dim ts(5) As String

        ts(0) = ValueCompare.TYPE_BIT
        ts(1) = ValueCompare.TYPE_INT16
        ts(2) = ValueCompare.TYPE_UINT16
        ts(3) = ValueCompare.TYPE_INT32
        ts(4) = ValueCompare.TYPE_UINT32
        ts(5) = ValueCompare.TYPE_FLT

        Return ts
    End Function

    ''' <summary>データの種類を示します。</summary>
    Public Enum DataType As Integer
        ''' <summary>ビットデータ。</summary>
        <Description("ビットデータ")> _
        BIT = 0
        ''' <summary>符号付2Byte整数。</summary>
        <Description("符号付2Byte整数(Short)")> _
        INT16 = 1
        ''' <summary>符号無2Byte整数。</summary>
        <Description("符号無2Byte整数(UnsignedShort)")> _
        UINT16 = 2
        ''' <summary>符号付4Byte整数。</summary>
        <Description("符号付4Byte整数(Integer)")> _
        INT32 = 3
        ''' <summary>符号無4Byte整数。</summary>
        <Description("符号無4Byte整数(UnsignedInteger)")> _
        UINT32 = 4
        ''' <summary>単精度浮動小数点数。</summary>
        <Description("単精度浮動小数(Single/Float)")> _
        FLT = 5
    End Enum
    ''' <summary>比較の方法を示します。</summary>
    Public Enum Matching As Integer
        ''' <summary>比較が等しい場合に一致とみなします。</summary>
        <Description("一致・等しい(=)")> _
        Equal = 0
        ''' <summary>比較が等しくない場合に一致とみなします。</summary>
        <Description("不一致・等しくない(!=, <>)")> _
        NotEqual = 1
        ''' <summary>比較元が比較先より小さい場合に一致とみなします。</summary>
        <Description("未満(<)")> _
        LessThan = 2
        ''' <summary>比較元が比較先より小さいか等しい場合に一致とみなします。</summary>
        <Description("以下(≦)")> _
        Below = 3
        ''' <summary>比較元が比較先より大きい場合に一致とみなします。</summary>
        <Description("超過・より大きい(>)")> _
        MoreThan = 4
        ''' <summary>比較元が比較先より大きいか等しい場合に一致とみなします。</summary>
        <Description("以上(≧)")> _
        Above = 5
    End Enum

    ''' <summary>
    ''' Excluded from serialization, so an instance created by deserialization starts with no
    ''' handlers attached.
    ''' </summary>
    <NonSerialized> _
    Private _Event As EventHandler
    ''' <summary>比較判定の状態・条件が変更された場合に発生します。</summary>
    <Description("比較判定の状態・条件が変更された場合に発生します。")> _
    Public Custom Event ConditionChanged As EventHandler
        AddHandler(ByVal value As EventHandler)
            _Event = CType([Delegate].Combine(_Event, value), EventHandler)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            _Event = CType([Delegate].Remove(_Event, value), EventHandler)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            If _Event IsNot Nothing Then
                ' Handlers run in attach order with the same sender and arguments; an exception
                ' from one stops the handlers after it.
                For Each handler As EventHandler In _Event.GetInvocationList()
                    handler.Invoke(sender, e)
                Next
            End If
        End RaiseEvent
    End Event

    ''' <summary>プロパティを初期化し、インスタンスを生成します。</summary>
    Public Sub New()
        ' These defaults equal the DefaultValue attributes on the properties, so the designer
        ' writes nothing for a fresh instance.
        _fUse = False
        _Device = ""
        _JudgeValue = 0
        _JudgeType = Matching.Equal
        _ValueType = DataType.INT16

        _Value = 0
    End Sub

    Private _fUse As Boolean
    ''' <summary>デバイス値による比較判断の使用、未使用を示します。</summary>
    <DefaultValue(False), Description("デバイス値による比較判断の使用、未使用を示します。"), Category("比較")> _
    Public Property Use() As Boolean
        Get
            Return _fUse
        End Get
        Set(ByVal value As Boolean)
            ' Raised in both directions, because turning Use off changes the outcome of Compare to
            ' the always-true result.
            If _fUse <> value Then
                '状態が変化します
                _fUse = value
                'イベントを発生する
                OnConditionChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Private _Device As String
    ''' <summary>比較判断のデバイス名です。</summary>
    <DefaultValue(""), Description("比較判断のデバイス名です。"), Editor(GetType(DeviceEditor), GetType(Drawing.Design.UITypeEditor)), Category("比較")> _
    Public Property Device() As String
        Get
            Return _Device
        End Get
        Set(ByVal value As String)
            _Device = value
            ' 表示には関係ないので、更新イベントは発生しない。
        End Set
    End Property
    Private _JudgeValue As Integer
    ''' <summary>比較の判定値です。</summary>
    <DefaultValue(0), Description("比較の判定値です。"), Category("比較")> _
    Public Property JudgeValue() As Integer
        Get
            Return _JudgeValue
        End Get
        Set(ByVal value As Integer)
            If _JudgeValue <> value Then
                _JudgeValue = value
                ' Raised whether or not Use is on; a listener that cares only about active
                ' comparisons must test Use itself.
                OnConditionChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Private _JudgeType As Matching
    ''' <summary>比較の条件(以上、未満等)です。</summary>
    <DefaultValue(GetType(ValueCompare.Matching), "Equal"), Description("比較の条件(以上、未満等)です。")> _
    <Category("比較")> _
    Public Property JudgeType() As Matching
        Get
            Return _JudgeType
        End Get
        Set(ByVal value As Matching)
            If _JudgeType <> value Then
                _JudgeType = value
                OnConditionChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Private _ValueType As DataType
    ''' <summary>比較するデータ型です。</summary>
    <DefaultValue(GetType(ValueCompare.DataType), "INT16"), Description("比較するデータ型です。")> _
    <Category("比較")> _
    Public Property ValueType() As DataType
        Get
            Return _ValueType
        End Get
        Set(ByVal value As DataType)
            If _ValueType <> value Then
                _ValueType = value
                ' The same two integers can compare differently after a type change, because each
                ' type sends them through different conversions in CompareByInternalValue.
                OnConditionChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    '実体
    Private _Value As Integer
    ''' <summary>比較対象のデバイス値です。</summary>
    <DefaultValue(0), Description("比較対象のデバイス値です。"), Category("比較")> _
    Public Property Value() As Integer
        Get
            Return _Value
        End Get
        Set(ByVal value As Integer)
            If _Value <> value Then
                _Value = value
                ' With Use on or off, each new value triggers the event, so the owner can call
                ' Compare again.
                OnConditionChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>現在の情報で比較します。</summary>
    ''' <return>一致する場合に true を返します。</return>
    Public Function Compare() As Boolean
        Dim fret As Boolean

        ' Returns True without comparing when Use is off, or when the current process name in
        ' upper case is DEVENV, so the condition counts as met at design time. Example: with Use
        ' on, INT16, Equal, JudgeValue 5 and Value 4, the result is False in any other process.
        If _fUse = False OrElse System.Diagnostics.Process.GetCurrentProcess.ProcessName.ToUpper.Equals("DEVENV") Then
            fret = True
        Else
            fret = CompareByInternalValue()
        End If

        Return fret
    End Function
    ''' <summary>現在の内部設定されている情報とフィールドから取得した値、および引数に与えた値を比較します。</summary>
    ''' <param name="value">比較したい値。</param>
    ''' <returns>一致する場合に true を返します。</returns>
    Public Function Compare(ByVal value As Integer) As Boolean
        Dim fret As Boolean

        ' The argument is stored in the field without going through the setter, so no
        ' ConditionChanged fires and it stays as Value afterwards. This overload has no
        ' process-name check, so it compares even under DEVENV.
        _Value = value
        If _fUse = False Then
            fret = True
        Else
            fret = CompareByInternalValue()
        End If

        Return fret
    End Function
    ''' <summary>現在の内部設定されている情報、およびフィールドから取得した値を比較します。</summary>
    Private Function CompareByInternalValue() As Boolean
        ' Judge and Now receive the Short results of the UINT16 split. Fill takes the other output
        ' of each split and is not read.
        Dim fret As Boolean, Judge As Short, Now As Short, Fill As Short

        Select Case _ValueType
            Case DataType.BIT
                ' For BIT only Equal is special; every other Matching, including LessThan or
                ' Above, acts as not-equal. Example: JudgeType Above, JudgeValue 1 and Value 0
                ' give True.
                If _JudgeType = Matching.Equal Then
                    If JudgeValue = _Value Then fret = True
                Else
                    If JudgeValue <> _Value Then fret = True
                End If
            Case DataType.INT16
                ' Both arguments are Integer, so the Integer overload is chosen and INT16 compares
                ' the full 32-bit values without narrowing them.
                fret = ValueCompare.CompareValue(_Value, _JudgeValue, _JudgeType)
            Case DataType.UINT16
                ' Each value goes through DoubleWord2Word, only its first Short output is kept,
                ' and DataConvert.S2U converts that before the comparison.
                Call DataConvert.DoubleWord2Word(_JudgeValue, Judge, Fill)
                Call DataConvert.DoubleWord2Word(_Value, Now, Fill)
                fret = ValueCompare.CompareValue(DataConvert.S2U(Now), _
                                                 DataConvert.S2U(Judge), _JudgeType)
            Case DataType.INT32
                fret = ValueCompare.CompareValue(_Value, _JudgeValue, _JudgeType)
            Case DataType.UINT32
                ' Both values pass through DataConvert.S2U first, unlike INT32, which compares the
                ' raw Integers.
                fret = ValueCompare.CompareValue(DataConvert.S2U(_Value), _
                                                 DataConvert.S2U(_JudgeValue), _JudgeType)
            Case DataType.FLT
                ' Both integers are turned into floating values by DataConvert.DoubleWord2Single
                ' before the operator is applied.
                fret = ValueCompare.CompareValue( _
                       DataConvert.DoubleWord2Single(_Value), _
                       DataConvert.DoubleWord2Single(_JudgeValue), _JudgeType)
            Case Else
                ' A DataType value outside the enum counts as a match.
                fret = True
        End Select

        Return fret
    End Function
    ''' <summary>一致判定の状況が変化したときに発生するイベントを発生します。</summary>
    Protected Overridable Sub OnConditionChanged(ByVal e As EventArgs)
        RaiseEvent ConditionChanged(Me, e)
    End Sub

    ''' <summary>フィールドから取得したデバイス名称・番号を表す文字列を取り出します。</summary>
    ''' <param name="fOnlyUse">未使用のデバイス情報を含めない場合は true を指定します。</param>
    ''' <return>デバイス番号を表す文字列を返します。</return>
    Public Function GetDeviceName(ByVal fOnlyUse As Boolean) As String
        Dim sb As New System.Text.StringBuilder(512)

        ' A ValueCompare whose Use is off is skipped only when fOnlyUse is True.
        If _fUse OrElse fOnlyUse = False Then
            sb.Append(Device)
            If _ValueType >= DataType.INT32 Then
                ' INT32, UINT32 and FLT (values 3 and above) span two devices, so a second name
                ' from PLCDev.RebuildDevice with argument 1 is added after a line feed.
                ' GetDeviceSize counts 2 for the same types.
                sb.Append(ControlChars.Lf + PLCDev.RebuildDevice(_Device, 1))
            End If
        End If

        Return sb.ToString
    End Function
    ''' <summary>フィールドから取得したデバイス数を取り出します。</summary>
    ''' <param name="fOnlyUse">未使用のデバイス情報を含めない場合は true を指定します。</param>
    ''' <return>デバイス数を返します。</return>
    Public Function GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer
        Dim size As Integer = 0

        If _fUse OrElse fOnlyUse = False Then
            ' Example: UINT16 with Use on gives 1, FLT gives 2, and any type with Use off and
            ' fOnlyUse True gives 0.
            If _ValueType < DataType.INT32 Then
                size += 1
            Else
                size += 2
            End If
        End If

        Return size
    End Function

    ''' <summary>この ValueCompare の複製を作成します。</summary>
    ''' <return>この ValueCompare の複製。</return>
    Public Overridable Function Clone() As Object Implements System.ICloneable.Clone
        ' Copies the settings only. The new instance starts with no handlers, and no event is
        ' raised.
        Dim tmp As New ValueCompare

        'メンバーフィールドをコピーする
        With tmp
            ._fUse = _fUse
            ._Device = _Device
            ._JudgeValue = _JudgeValue
            ._JudgeType = _JudgeType
            ._ValueType = _ValueType

            ._Value = _Value
        End With

        Return tmp
    End Function

    ''' <summary>この ValueCompare のフィールドを指定した先にコピーします。</summary>
    ''' <param name="dest">複製先の ValueCompare。</param>
    Public Overridable Sub CoptyTo(ByVal dest As ValueCompare)
        ' Overwrites the destination's settings directly, so no ConditionChanged fires and the
        ' destination keeps its handlers.
        With dest
            ._fUse = _fUse
            ._Device = _Device
            ._JudgeValue = _JudgeValue
            ._JudgeType = _JudgeType
            ._ValueType = _ValueType

            ._Value = _Value
        End With
    End Sub

    ''' <summary>内部設定を文字列で表現します。</summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder(512)

        If _fUse Then
            sb.Append("Use, ")
            ' Device, operator and value are joined with no spaces. Use on, device D100, Above,
            ' INT16 and JudgeValue 50 give "Use, D100>=50". ASCII <= and >= are used here instead
            ' of the table strings.
            sb.Append(_Device)
            'Judge
            Select Case _JudgeType
                Case Matching.Equal
                    sb.Append("=")
                Case Matching.NotEqual
                    sb.Append("<>")
                Case Matching.LessThan
                    sb.Append("<")
                Case Matching.Below
                    sb.Append("<=")
                Case Matching.MoreThan
                    sb.Append(">")
                Case Matching.Above
                    sb.Append(">=")
            End Select
            'JudgeValue
            Select Case _ValueType
                Case DataType.BIT
                    ' BIT shows Off for 0 and On for any other value, including negative ones.
                    If _JudgeValue = 0 Then sb.Append("Off") Else sb.Append("On")
                Case DataType.INT16, DataType.UINT16, DataType.INT32
                    sb.Append(_JudgeValue.ToString)
                Case DataType.UINT32
                    ' UINT32 and FLT show JudgeValue after the same conversion that
                    ' CompareByInternalValue applies. UINT16 shows the raw Integer.
                    sb.Append(DataConvert.S2U(_JudgeValue).ToString())
                Case DataType.FLT
                    sb.Append(DataConvert.DoubleWord2Single(_JudgeValue).ToString)
            End Select
        Else
            sb.Append("Not use")
        End If

        Return sb.ToString
    End Function

    ''' <summary>指定された情報で、一致すれば True を返します。</summary>
    ''' <param name="CheckVal">第1オペランド。</param>
    ''' <param name="JudgeVal">第2オペランド。</param>
    ''' <param name="Condition">一致の基準。</param>
    Public Shared Overloads Function CompareValue(ByVal CheckVal As Short, ByVal JudgeVal As Short, ByVal Condition As Matching) As Boolean
        ' A Condition outside the enum matches no case and falls through to False. Signed order:
        ' CheckVal -1, JudgeVal 1 and LessThan give True.
        Select Case Condition
            Case Matching.Equal
                If CheckVal = JudgeVal Then Return True
            Case Matching.NotEqual
                If CheckVal <> JudgeVal Then Return True
            Case Matching.LessThan
                If CheckVal < JudgeVal Then Return True
            Case Matching.Below
                If CheckVal <= JudgeVal Then Return True
            Case Matching.MoreThan
                If CheckVal > JudgeVal Then Return True
            Case Matching.Above
                If CheckVal >= JudgeVal Then Return True
        End Select

        Return False
    End Function
    ''' <summary>指定された情報で、一致すれば True を返します。</summary>
    ''' <param name="CheckVal">第1オペランド。</param>
    ''' <param name="JudgeVal">第2オペランド。</param>
    ''' <param name="Condition">一致の基準。</param>
    Public Shared Overloads Function CompareValue(ByVal CheckVal As UShort, ByVal JudgeVal As UShort, ByVal Condition As Matching) As Boolean
        ' Same operators in unsigned order: 65535 LessThan 1 gives False, while the Short overload
        ' with -1 and 1 gives True.
        Select Case Condition
            Case Matching.Equal
                If CheckVal = JudgeVal Then Return True
            Case Matching.NotEqual
                If CheckVal <> JudgeVal Then Return True
            Case Matching.LessThan
                If CheckVal < JudgeVal Then Return True
            Case Matching.Below
                If CheckVal <= JudgeVal Then Return True
            Case Matching.MoreThan
                If CheckVal > JudgeVal Then Return True
            Case Matching.Above
                If CheckVal >= JudgeVal Then Return True
        End Select

        Return False
    End Function
    ''' <summary>指定された情報で、一致すれば True を返します。</summary>
    ''' <param name="CheckVal">第1オペランド。</param>
    ''' <param name="JudgeVal">第2オペランド。</param>
    ''' <param name="Condition">一致の基準。</param>
    Public Shared Overloads Function CompareValue(ByVal CheckVal As Integer, ByVal JudgeVal As Integer, ByVal Condition As Matching) As Boolean
        ' Chosen directly for INT16 and INT32 because both arguments there are Integer; an unknown
        ' Condition gives False.
        Select Case Condition
            Case Matching.Equal
                If CheckVal = JudgeVal Then Return True
            Case Matching.NotEqual
                If CheckVal <> JudgeVal Then Return True
            Case Matching.LessThan
                If CheckVal < JudgeVal Then Return True
            Case Matching.Below
                If CheckVal <= JudgeVal Then Return True
            Case Matching.MoreThan
                If CheckVal > JudgeVal Then Return True
            Case Matching.Above
                If CheckVal >= JudgeVal Then Return True
        End Select

        Return False
    End Function
    ''' <summary>指定された情報で、一致すれば True を返します。</summary>
    ''' <param name="CheckVal">第1オペランド。</param>
    ''' <param name="JudgeVal">第2オペランド。</param>
    ''' <param name="Condition">一致の基準。</param>
    Public Shared Overloads Function CompareValue(ByVal CheckVal As UInteger, ByVal JudgeVal As UInteger, ByVal Condition As Matching) As Boolean
        ' In unsigned 32-bit order 4294967295 is the largest value, so Above against any JudgeVal
        ' gives True for it.
        Select Case Condition
            Case Matching.Equal
                If CheckVal = JudgeVal Then Return True
            Case Matching.NotEqual
                If CheckVal <> JudgeVal Then Return True
            Case Matching.LessThan
                If CheckVal < JudgeVal Then Return True
            Case Matching.Below
                If CheckVal <= JudgeVal Then Return True
            Case Matching.MoreThan
                If CheckVal > JudgeVal Then Return True
            Case Matching.Above
                If CheckVal >= JudgeVal Then Return True
        End Select

        Return False
    End Function
    ''' <summary>指定された情報で、一致すれば True を返します。</summary>
    ''' <param name="CheckVal">第1オペランド。</param>
    ''' <param name="JudgeVal">第2オペランド。</param>
    ''' <param name="Condition">一致の基準。</param>
    Public Shared Overloads Function CompareValue(ByVal CheckVal As Single, ByVal JudgeVal As Single, ByVal Condition As Matching) As Boolean
        ' IEEE rules apply: if either side is NaN, every operator except NotEqual gives False, and
        ' 0.0 Equal -0.0 gives True.
        Select Case Condition
            Case Matching.Equal
                If CheckVal = JudgeVal Then Return True
            Case Matching.NotEqual
                If CheckVal <> JudgeVal Then Return True
            Case Matching.LessThan
                If CheckVal < JudgeVal Then Return True
            Case Matching.Below
                If CheckVal <= JudgeVal Then Return True
            Case Matching.MoreThan
                If CheckVal > JudgeVal Then Return True
            Case Matching.Above
                If CheckVal >= JudgeVal Then Return True
        End Select

        Return False
    End Function
    ''' <summary>指定された情報で、一致すれば True を返します。</summary>
    ''' <param name="CheckVal">第1オペランド。</param>
    ''' <param name="JudgeVal">第2オペランド。</param>
    ''' <param name="Condition">一致の基準。</param>
    Public Shared Overloads Function CompareValue(ByVal CheckVal As Double, ByVal JudgeVal As Double, ByVal Condition As Matching) As Boolean
        ' Double version of the same logic, with the same NaN and signed-zero behaviour as the
        ' Single overload.
        Select Case Condition
            Case Matching.Equal
                If CheckVal = JudgeVal Then Return True
            Case Matching.NotEqual
                If CheckVal <> JudgeVal Then Return True
            Case Matching.LessThan
                If CheckVal < JudgeVal Then Return True
            Case Matching.Below
                If CheckVal <= JudgeVal Then Return True
            Case Matching.MoreThan
                If CheckVal > JudgeVal Then Return True
            Case Matching.Above
                If CheckVal >= JudgeVal Then Return True
        End Select

        Return False
    End Function
End Class
