' Holds one PLC data point: its device name, its raw value, and the rules for decoding,
' displaying, scaling and writing that value. Raw words come in through SetToValue or the string
' SetValue and are packed into one or two 32-bit fields. Every change then rebuilds a display
' string in a single shared ValueEventArgs and raises ValueChanged. DataType drives every branch:
' how many words are used, how the text is formatted, which type the event reports and which input
' dialog is shown. Optional one- or two-step arithmetic maps raw integers to real values for
' display, and the inverse turns entered real values back into raw words. InputValueAndWriteToPLC
' runs three steps in order: input dialog, PLC write, then local value update.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design

''' <summary>
''' Because the class is marked Serializable, its private fields are serialized with it.
''' DefaultEvent and DefaultProperty make the designer open on ValueChanged and Device.
''' </summary>
<Serializable()> _
<DefaultEvent("ValueChanged")> _
<DefaultProperty("Device")> _
Public Class DevData
    Implements System.ICloneable

#Region "イベント引数定義"

    ''' <summary>
    ''' Only one instance exists per DevData. It is held in _ArgInfo and passed to every
    ''' ValueChanged raise, so each handler receives the same object, and later changes overwrite
    ''' its fields. A handler must copy any value it needs to keep.
    ''' </summary>
    <Serializable()> Public Class ValueEventArgs : Inherits EventArgs
        ''' <summary>
        ''' Set by the SetValue overloads to the decoded value: a Short, UShort, Integer, UInt32,
        ''' Single or Double, depending on the data type.
        ''' </summary>
        Public Value As Object      '値
        ''' <summary>
        ''' Kept in step with DataType by its setter. The Custom types are not mapped there, so
        ''' choosing one leaves the previous type in place.
        ''' </summary>
        Public ValueType As Type    '値の型
        ''' <summary>
        ''' Rebuilt by MakeDataString from the raw fields before each event. It is empty for the
        ''' Custom types.
        ''' </summary>
        Public DataText As String   '値の文字列(表示用)
    End Class

    Public Delegate Sub ChangedEventHandler(ByVal sender As Object, ByVal e As ValueEventArgs)

#End Region

#Region "列挙型定義"

    ''' <summary>
    ''' CalculateValue applies these operators. CalculateReal2Word undoes each one with its
    ''' opposite: Addition with Subtraction, Multiplication with Division, and the reverse.
    ''' </summary>
    Public Enum CalcSign As Integer
        <Description("加算(+)")> Addition = 0
        <Description("減算(-)")> Subtraction = 1
        <Description("乗算(*)")> Multiplication = 2
        <Description("除算(/)")> Division = 3
    End Enum

    ''' <summary>
    ''' Val_A applies one step, raw value with sign 1 and operand A. Val_A_B then applies sign 2 and
    ''' operand B to that result. None shows the raw value unchanged.
    ''' </summary>
    Public Enum CalcType As Integer
        <Description("演算なし")> None = 0
        <Description("デバイス値□A")> Val_A = 1
        <Description("(デバイス値□A)□B")> Val_A_B = 2
    End Enum

    ''' <summary>
    ''' Negative members are the Custom types, whose DataText stays empty. The numeric order
    ''' matters, because GetDeviceName treats every member from INT32 upward as needing a second
    ''' word.
    ''' </summary>
    Public Enum DatType As Integer
        <Description("8Byteデータ カスタム形式(ユーザ側がイベントで処理)")> Custom64 = -3
        <Description("4Byteデータ カスタム形式(ユーザ側がイベントで処理)")> Custom32 = -2
        <Description("2Byteデータ カスタム形式(ユーザ側がイベントで処理)")> Custom16 = -1
        <Description("符号付2Byte整数(Short)")> INT16 = 0
        <Description("符号付2Byte整数(Short)＋演算処理")> INT16CAL = 1
        <Description("符号無2Byte整数(UShort)")> UINT16 = 2
        <Description("符号無2Byte整数(UShort)の下位Byte")> UINT16LB = 3
        <Description("符号無2Byte整数(UShort)の上位Byte")> UINT16HB = 4
        <Description("符号無2Byte整数(UShort)＋演算処理")> UINT16CAL = 5
        <Description("BCD(符号無2Byte UShort)")> BCD16 = 6
        <Description("16進数(符号無2Byte UShort)")> HEX16 = 7
        <Description("符号付4Byte整数(Integer)")> INT32 = 8
        <Description("符号付4Byte整数(Integer)＋演算処理")> INT32CAL = 9
        <Description("符号無4Byte整数(UInteger)")> UINT32 = 10
        <Description("符号無4Byte整数(UInteger)＋演算処理")> UINT32CAL = 11
        <Description("BCD(符号無4Byte UInteger)")> BCD32 = 12
        <Description("16進数(符号無4Byte UInteger)")> HEX32 = 13
        <Description("単精度浮動小数(4Byte Single/Float)")> FLT = 14
        <Description("倍精度浮動小数(8Byte Double/LongFloat)")> LFLT = 15
    End Enum

#End Region

#Region "共通定数定義"

    '16ビット整数の定義
    Public Const MIN_BCD16 As UShort = 0
    ''' <summary>
    ''' Four decimal digits are the most a 16-bit BCD word holds. CheckRange uses these limits for
    ''' BCD16.
    ''' </summary>
    Public Const MAX_BCD16 As UShort = 9999
    '32ビット整数の定義
    Public Const MIN_BCD32 As UInt32 = 0
    ''' <summary>
    ''' Eight decimal digits are the most a 32-bit BCD double word holds. CheckRange uses these
    ''' limits for BCD32.
    ''' </summary>
    Public Const MAX_BCD32 As UInt32 = 99999999

#End Region

#Region "変数定義"

    ''' <summary>
    ''' The default INT16 matches the constructor's ValueType of Short and the default _Max of
    ''' Short.MaxValue.
    ''' </summary>
    Private _DatTyp As DatType = DatType.INT16
    ''' <summary>
    ''' The PLC device name. It is used for writing, for the dialog title, for GetDeviceName and for
    ''' ToString.
    ''' </summary>
    Private _Dev As String = ""
    Private _Dev2 As String = ""
    ''' <summary>
    ''' Raw data, kept in one place for every type. A 16-bit word is stored widened to Integer:
    ''' sign-extended for INT16 types, non-negative for unsigned types. For 32-bit and FLT types it
    ''' holds the combined double word, and for LFLT it holds the first double word. Change
    ''' detection compares against this field.
    ''' </summary>
    Private _Value As Integer = 0
    ''' <summary>
    ''' Holds the second double word, used only by LFLT and Custom64. The 16- and 32-bit SetValue
    ''' paths reset it to 0.
    ''' </summary>
    Private _Value2 As Integer = 0
    Private _IsHexPrefix As Boolean = True
    ''' <summary>
    ''' The digit count placed after F or E in _FloatFmt.
    ''' </summary>
    Private _Digit As Integer = 0
    Private _IsExp As Boolean = False
    ''' <summary>
    ''' A .NET standard numeric format string used for FLT, LFLT and scaled values. MakeFloatFormat
    ''' rebuilds it whenever DataType, DigitNumber or IsExponential changes.
    ''' </summary>
    Private _FloatFmt As String = "F"

    ''' <summary>
    ''' When False, InputValueAndWriteToPLC returns at once without showing a dialog.
    ''' </summary>
    Private _fSettable As Boolean = False
    ''' <summary>
    ''' Minimum and Maximum are limits on the value as the user sees it, after scaling for the CAL
    ''' types. They go to the input dialog, and CheckRange tests them.
    ''' </summary>
    Private _Min As Double = 0
    Private _Max As Double = Short.MaxValue
    ''' <summary>
    ''' When this is empty, InputValueByDialog builds a title from the data type and the device
    ''' name.
    ''' </summary>
    Private _DialogTitle As String = ""

    Private _CalcType As CalcType = CalcType.None
    Private _CalcSign1 As CalcSign = CalcSign.Addition
    Private _CalcSign2 As CalcSign = CalcSign.Addition
    ''' <summary>
    ''' Operand for the first scaling step. _CalcValB is the operand for the second step, used only
    ''' with Val_A_B.
    ''' </summary>
    Private _CalcValA As Double = 0
    Private _CalcValB As Double = 0

    ''' <summary>
    ''' Created once in the constructor and never replaced. Clone and CoptyTo copy its fields, not
    ''' the reference.
    ''' </summary>
    Private _ArgInfo As ValueEventArgs

#End Region


#Region "データ値・表示設定が変更された場合のイベント定義"

    ''' <summary>
    ''' Backing delegate for ValueChanged. It is Nothing while no handler is attached.
    ''' </summary>
    Private _Event As ChangedEventHandler

    <Description("データ値・表示設定が変更された場合に発生します。")> _
    Public Custom Event ValueChanged As ChangedEventHandler
        AddHandler(ByVal value As ChangedEventHandler)
            ' Combine returns a new multicast delegate; combining with Nothing yields just the new
            ' handler.
            _Event = CType([Delegate].Combine(_Event, value), ChangedEventHandler)
        End AddHandler

        RemoveHandler(ByVal value As ChangedEventHandler)
            ' Removing the last handler leaves Nothing, which the raise path checks for.
            _Event = CType([Delegate].Remove(_Event, value), ChangedEventHandler)
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As ValueEventArgs)
            ' Handlers run one by one from the invocation list. An exception thrown by one of them
            ' skips the rest and reaches the code that changed the property.
            If _Event IsNot Nothing Then
                Dim handlers() As [Delegate] = _Event.GetInvocationList()
                For i As Integer = 0 To handlers.Length - 1
                    Dim handler As ChangedEventHandler = CType(handlers(i), ChangedEventHandler)
                    handler.Invoke(sender, e)
                Next
            End If
        End RaiseEvent
    End Event

#End Region

#Region "書込可否設定が変更された場合のイベント定義"

    ''' <summary>
    ''' Backing delegate for SettableChanged, managed the same way as _Event.
    ''' </summary>
    Private _EvtSettable As EventHandler

    <Description("書込可否設定が変更された場合に発生します。")> _
    Public Custom Event SettableChanged As EventHandler
        AddHandler(ByVal value As EventHandler)
            _EvtSettable = CType([Delegate].Combine(_EvtSettable, value), EventHandler)
        End AddHandler

        RemoveHandler(ByVal value As EventHandler)
            _EvtSettable = CType([Delegate].Remove(_EvtSettable, value), EventHandler)
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            ' Same raise pattern as ValueChanged: a throwing handler stops the remaining ones.
            If _EvtSettable IsNot Nothing Then
                Dim handlers() As [Delegate] = _EvtSettable.GetInvocationList()
                For i As Integer = 0 To handlers.Length - 1
                    Dim handler As EventHandler = CType(handlers(i), EventHandler)
                    handler.Invoke(sender, e)
                Next
            End If
        End RaiseEvent
    End Event

#End Region

#Region "新規作成時の処理"

    ''' <summary>
    ''' _ArgInfo must exist before any property setter runs, because every setter path that raises
    ''' ValueChanged writes to it.
    ''' </summary>
    Public Sub New()
        _ArgInfo = New ValueEventArgs()
        _ArgInfo.Value = 0
        _ArgInfo.ValueType = GetType(Short)
        _ArgInfo.DataText = ""
    End Sub

#End Region

#Region "デバイスデータ設定"

#Region "データ形式プロパティ設定"

    ''' <summary>
    ''' Changing the type reinterprets the existing raw bits in _Value and _Value2. The stored value
    ''' is never converted.
    ''' </summary>
    <Category("データ設定"), Description("デバイスのデータ形式を示します。"), DefaultValue(GetType(DatType), "INT16")> _
    Public Property DataType() As DatType
        Get
            Return Me._DatTyp
        End Get
        Set(ByVal value As DatType)
            ' Setting the same type again does nothing, so no event is raised.
            If Me._DatTyp <> value Then
                Me._DatTyp = value

                Select Case Me._DatTyp
                    Case DatType.INT16, DatType.INT16CAL
                        Me._ArgInfo.ValueType = GetType(Short)

                    Case DatType.UINT16, DatType.UINT16LB, DatType.UINT16HB, DatType.UINT16CAL, DatType.BCD16, DatType.HEX16
                        Me._ArgInfo.ValueType = GetType(UShort)

                    Case DatType.INT32, DatType.INT32CAL
                        Me._ArgInfo.ValueType = GetType(Integer)

                    Case DatType.UINT32, DatType.UINT32CAL, DatType.BCD32, DatType.HEX32
                        Me._ArgInfo.ValueType = GetType(UInteger)

                    Case DatType.FLT
                        Me._ArgInfo.ValueType = GetType(Single)

                    Case DatType.LFLT
                        Me._ArgInfo.ValueType = GetType(Double)
                End Select

                ' The format string does not depend on the type. It is rebuilt here so the text
                ' built for the event uses the current settings.
                MakeFloatFormat()

                ' OnValueChanged rebuilds DataText under the new type before raising the event, so
                ' handlers see the new interpretation of the same raw value.
                OnValueChanged(Me._ArgInfo)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting the device raises no event. DeviceEditor supplies the design-time editor.
    ''' </summary>
    <Category("データ設定"), Description("データデバイス名です。"), DefaultValue("")> _
    <Editor(GetType(DeviceEditor), GetType(UITypeEditor))> _
    Public Property Device() As String
        Get
            Return Me._Dev
        End Get
        Set(ByVal value As String)
            Me._Dev = value
        End Set
    End Property

    ''' <summary>
    ''' Only stored and copied by Clone and CoptyTo; nothing else here reads it.
    ''' </summary>
    <Category("データ設定"), Description("データデバイス名です。*未使用(予約)"), DefaultValue("")> _
    Public Property DeviceSub() As String
        Get
            Return Me._Dev2
        End Get
        Set(ByVal value As String)
            Me._Dev2 = value
        End Set
    End Property

#End Region

#Region "データ値設定"

    '値の設定はイベント呼出しを行うためSetValue()を使用する
    <Category("データ設定"), Description("データの値です。*設定はSetValue()メソッドを推奨"), DefaultValue(0)> _
    Public Property Value() As Integer
        Get
            ' Returns the raw field, not the decoded or scaled value. Use CalculateRealValue for
            ' the real value.
            Return Me._Value
        End Get
        Set(ByVal value As Integer)
            ' Writes the raw field directly. _ArgInfo.Value is not updated here, so after this
            ' setter only DataText reflects the new raw value.
            If Me._Value <> value Then
                Me._Value = value

                OnValueChanged(Me._ArgInfo)
            End If
        End Set
    End Property

    '値の設定はイベント呼出しを行うためSetValue()を使用する
    <Category("データ設定"), Description("データの値です。*設定はSetValue()メソッドを推奨"), DefaultValue(0)> _
    Public Property ValueSub() As Integer
        Get
            Return Me._Value2
        End Get
        Set(ByVal value As Integer)
            ' Raises no event, so the LFLT display changes only on the next rebuild, for example
            ' through GetDataString.
            Me._Value2 = value
        End Set
    End Property

#End Region

#Region "データ表示設定"

    <Category("データ表示設定"), Description("プリフィックス(0x)の表示有無を示します。*HEXデータのみ有効"), DefaultValue(True)> _
    Public Property IsHexPrefix() As Boolean
        Get
            Return Me._IsHexPrefix
        End Get
        Set(ByVal value As Boolean)
            ' The prefix only shows for HEX16 and HEX32 text, so the event is raised only for
            ' those types.
            If Me._IsHexPrefix <> value Then
                Me._IsHexPrefix = value

                If Me._DatTyp = DatType.HEX16 OrElse Me._DatTyp = DatType.HEX32 Then
                    OnValueChanged(Me._ArgInfo)
                End If
            End If
        End Set
    End Property

    <Category("データ表示設定"), Description("小数点以下の桁数を示します。*演算あり又は浮動小数データで有効"), DefaultValue(0)> _
    Public Property DigitNumber() As Integer
        Get
            Return Me._Digit
        End Get
        Set(ByVal value As Integer)
            ' The value goes straight into the format string: 2 gives "F2", or "E2" when
            ' exponential.
            If Me._Digit <> value Then
                Me._Digit = value

                MakeFloatFormat()

                ' Only scaled output and floating-point output use _FloatFmt, so only those cases
                ' raise the event.
                If Me._CalcType <> CalcType.None OrElse Me._DatTyp = DatType.FLT OrElse Me._DatTyp = DatType.LFLT Then
                    OnValueChanged(Me._ArgInfo)
                End If
            End If
        End Set
    End Property

    <Category("データ表示設定"), Description("指数表記を示します。*演算あり又は浮動小数データで有効"), DefaultValue(False)> _
    Public Property IsExponential() As Boolean
        Get
            Return Me._IsExp
        End Get
        Set(ByVal value As Boolean)
            ' Switches _FloatFmt between fixed-point ("F") and exponential ("E") form.
            If Me._IsExp <> value Then
                Me._IsExp = value

                MakeFloatFormat()

                If Me._CalcType <> CalcType.None OrElse Me._DatTyp = DatType.FLT OrElse Me._DatTyp = DatType.LFLT Then
                    OnValueChanged(Me._ArgInfo)
                End If
            End If
        End Set
    End Property

#End Region

#Region "データ書込設定(未使用)"

    <Category("データ書込設定"), Description("データの書込可否を示します。"), DefaultValue(False)> _
    Public Property IsSettable() As Boolean
        Get
            Return Me._fSettable
        End Get
        Set(ByVal value As Boolean)
            ' Raises SettableChanged only on an actual change.
            If Me._fSettable <> value Then
                Me._fSettable = value
                OnSettableChanged(New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Overridable hook. An override that skips the base call stops SettableChanged from being
    ''' raised.
    ''' </summary>
    Protected Overridable Sub OnSettableChanged(ByVal e As System.EventArgs)
        RaiseEvent SettableChanged(Me, e)
    End Sub

    <Category("データ書込設定"), Description("データの書込最小値を示します。"), DefaultValue(0.0)> _
    Public Property Minimum() As Double
        Get
            Return Me._Min
        End Get
        Set(ByVal value As Double)
            ' Minimum and Maximum are not checked when set. Callers must run CheckRange to
            ' validate them against the data type.
            Me._Min = value
        End Set
    End Property

    <Category("データ書込設定"), Description("データの書込最大値を示します。"), DefaultValue(32767.0)> _
    Public Property Maximum() As Double
        Get
            Return Me._Max
        End Get
        Set(ByVal value As Double)
            Me._Max = value
        End Set
    End Property

    <Category("データ書込設定"), Description("書込可に設定した場合のダイアログタイトル文字列を示します。"), DefaultValue("")> _
    Public Property Title() As String
        Get
            Return Me._DialogTitle
        End Get
        Set(ByVal value As String)
            Me._DialogTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True when Minimum ≤ Maximum and both limits fit the current data type. For the CAL
    ''' types each limit is first turned back into a raw word with CalculateReal2Word, and the raw
    ''' word is tested. Example: INT16CAL, Val_A, Multiplication, A = 0.1, Maximum = 5000 gives raw
    ''' 50000, above 32767, so the result is False. The Custom types and LFLT only get the ordering
    ''' check.
    ''' </summary>
    Public Function CheckRange() As Boolean

        ' The order check comes first, so an inverted pair fails whatever the type.
        If Me._Min > Me._Max Then
            Return False
        End If

        Select Case Me._DatTyp
            Case DatType.Custom64, DatType.Custom32, DatType.Custom16
                'Nothing

            Case DatType.INT16
                If Me._Min < System.Int16.MinValue Then
                    Return False
                End If
                If Me._Min > System.Int16.MaxValue Then
                    Return False
                End If
                If Me._Max < System.Int16.MinValue Then
                    Return False
                End If
                If Me._Max > System.Int16.MaxValue Then
                    Return False
                End If

            Case DatType.INT16CAL
                'rdaは生データ
                Dim rda As Integer

                ' A failed inversion (zero divisor, or a result that does not fit in Integer)
                ' counts as out of range.
                If Not Me.CalculateReal2Word(rda, Me._Min) Then
                    Return False
                End If
                If rda < System.Int16.MinValue Then
                    Return False
                End If
                If rda > System.Int16.MaxValue Then
                    Return False
                End If

                If Not Me.CalculateReal2Word(rda, Me._Max) Then
                    Return False
                End If
                If rda < System.Int16.MinValue Then
                    Return False
                End If
                If rda > System.Int16.MaxValue Then
                    Return False
                End If

            Case DatType.UINT16, DatType.HEX16
                If Me._Min < System.UInt16.MinValue Then
                    Return False
                End If
                If Me._Min > System.UInt16.MaxValue Then
                    Return False
                End If
                If Me._Max < System.UInt16.MinValue Then
                    Return False
                End If
                If Me._Max > System.UInt16.MaxValue Then
                    Return False
                End If

            Case DatType.UINT16LB, DatType.UINT16HB
                ' Only one byte of the word is entered for the LB and HB types, so both limits
                ' must lie in 0..255.
                If Me._Min < 0 Then
                    Return False
                End If
                If Me._Min > Byte.MaxValue Then
                    Return False
                End If
                If Me._Max < 0 Then
                    Return False
                End If
                If Me._Max > Byte.MaxValue Then
                    Return False
                End If

            Case DatType.UINT16CAL
                'rdaは生データ
                Dim rda As Integer

                ' UINT16CAL limits must map to raw words in 0..65535, so a scaled limit that maps
                ' to a negative raw value is rejected.
                If Not Me.CalculateReal2Word(rda, Me._Min) Then
                    Return False
                End If
                If rda < 0 Then
                    Return False
                End If
                If rda > System.UInt16.MaxValue Then
                    Return False
                End If

                If Not Me.CalculateReal2Word(rda, Me._Max) Then
                    Return False
                End If
                If rda < 0 Then
                    Return False
                End If
                If rda > System.UInt16.MaxValue Then
                    Return False
                End If

            Case DatType.BCD16
                ' BCD limits are decimal values, 0..9999 here, not the encoded word.
                If Me._Min < MIN_BCD16 Then
                    Return False
                End If
                If Me._Min > MAX_BCD16 Then
                    Return False
                End If
                If Me._Max < MIN_BCD16 Then
                    Return False
                End If
                If Me._Max > MAX_BCD16 Then
                    Return False
                End If

            Case DatType.INT32
                If Me._Min < System.Int32.MinValue Then
                    Return False
                End If
                If Me._Min > System.Int32.MaxValue Then
                    Return False
                End If
                If Me._Max < System.Int32.MinValue Then
                    Return False
                End If
                If Me._Max > System.Int32.MaxValue Then
                    Return False
                End If

            Case DatType.INT32CAL, DatType.UINT32CAL
                'rdaは生データ
                Dim rda As Integer

                ' rda is already an Integer, so out-of-range limits are caught by the conversion
                ' inside CalculateReal2Word failing. That conversion goes through UInt32 for
                ' UINT32CAL and Integer for INT32CAL.
                If Not Me.CalculateReal2Word(rda, Me._Min) Then
                    Return False
                End If
                If rda < System.Int32.MinValue Then
                    Return False
                End If
                If rda > System.Int32.MaxValue Then
                    Return False
                End If

                If Not Me.CalculateReal2Word(rda, Me._Max) Then
                    Return False
                End If
                If rda < System.Int32.MinValue Then
                    Return False
                End If
                If rda > System.Int32.MaxValue Then
                    Return False
                End If

            Case DatType.UINT32, DatType.HEX32
                ' Unsigned 32-bit limits are checked against 0..4294967295 as Doubles.
                If Me._Min < System.UInt32.MinValue Then
                    Return False
                End If
                If Me._Min > System.UInt32.MaxValue Then
                    Return False
                End If
                If Me._Max < System.UInt32.MinValue Then
                    Return False
                End If
                If Me._Max > System.UInt32.MaxValue Then
                    Return False
                End If

            Case DatType.BCD32
                If Me._Min < MIN_BCD32 Then
                    Return False
                End If
                If Me._Min > MAX_BCD32 Then
                    Return False
                End If
                If Me._Max < MIN_BCD32 Then
                    Return False
                End If
                If Me._Max > MAX_BCD32 Then
                    Return False
                End If

            Case DatType.FLT
                ' Limits outside the Single range would overflow the CSng conversions made for the
                ' FLT dialog.
                If Me._Min < System.Single.MinValue Then
                    Return False
                End If
                If Me._Min > System.Single.MaxValue Then
                    Return False
                End If
                If Me._Max < System.Single.MinValue Then
                    Return False
                End If
                If Me._Max > System.Single.MaxValue Then
                    Return False
                End If

            Case DatType.LFLT
                'DeviceはDouble型で指定できるから、Exceptionは起きる心配なし

        End Select

        ' Reached by every type that passed its checks, including the Custom types and LFLT, which
        ' have none.
        Return True
    End Function

#End Region

#Region "演算設定(整数形式のみ)"

    ''' <summary>
    ''' Raises on every change, whatever the data type. Only the CAL types, in MakeDataString, read
    ''' the setting when building text.
    ''' </summary>
    <Category("演算設定"), Description("演算形式を示します。*整数データで有効"), DefaultValue(GetType(CalcType), "None")> _
    Public Property CalculationType() As CalcType
        Get
            Return Me._CalcType
        End Get
        Set(ByVal value As CalcType)
            If Me._CalcType <> value Then
                Me._CalcType = value
                OnValueChanged(Me._ArgInfo)
            End If
        End Set
    End Property

    <Category("演算設定"), Description("演算方法を示します。"), DefaultValue(GetType(CalcSign), "Addition")> _
    Public Property CalculationSign1() As CalcSign
        Get
            Return Me._CalcSign1
        End Get
        Set(ByVal value As CalcSign)
            ' This setter does not compare with the old value, so assigning the same sign still
            ' raises the event whenever scaling is active.
            Me._CalcSign1 = value
            If Me._CalcType <> CalcType.None Then
                OnValueChanged(Me._ArgInfo)
            End If
        End Set
    End Property

    <Category("演算設定"), Description("演算方法を示します。"), DefaultValue(GetType(CalcSign), "Addition")> _
    Public Property CalculationSign2() As CalcSign
        Get
            Return Me._CalcSign2
        End Get
        Set(ByVal value As CalcSign)
            ' Sign 2 is used only in the second step, so the event is raised only for Val_A_B.
            Me._CalcSign2 = value
            If Me._CalcType = CalcType.Val_A_B Then
                OnValueChanged(Me._ArgInfo)
            End If
        End Set
    End Property

    <Category("演算設定"), Description("演算データを示します。"), DefaultValue(0.0)> _
    Public Property CalculationValueA() As Double
        Get
            Return Me._CalcValA
        End Get
        Set(ByVal value As Double)
            ' Raises on every assignment while scaling is active, even if the value is unchanged.
            Me._CalcValA = value
            If Me._CalcType <> CalcType.None Then
                OnValueChanged(Me._ArgInfo)
            End If
        End Set
    End Property

    <Category("演算設定"), Description("演算データを示します。"), DefaultValue(0.0)> _
    Public Property CalculationValueB() As Double
        Get
            Return Me._CalcValB
        End Get
        Set(ByVal value As Double)
            ' Operand B is used only with Val_A_B.
            Me._CalcValB = value
            If Me._CalcType = CalcType.Val_A_B Then
                OnValueChanged(Me._ArgInfo)
            End If
        End Set
    End Property

#End Region

#End Region

#Region "フォーマット文字列の作成"

    ''' <summary>
    ''' Example: _Digit = 3 gives "F3", so 3.14159 shows as "3.142". With _IsExp set it gives "E3",
    ''' which shows "3.142E+000".
    ''' </summary>
    Private Sub MakeFloatFormat()
        If Me._IsExp Then
            Me._FloatFmt = "E" + Me._Digit.ToString()
        Else
            Me._FloatFmt = "F" + Me._Digit.ToString()
        End If
    End Sub

#End Region

#Region "値の設定"

    ''' <summary>
    ''' Handles only the 16-bit types, Custom16 included. For any other data type the call is
    ''' ignored.
    ''' </summary>
    Private Sub SetValue(ByVal value As Short)

        Select Case Me._DatTyp
            Case DevData.DatType.Custom16, DevData.DatType.INT16, DevData.DatType.INT16CAL
                ' Widening a Short to Integer keeps its sign, so -2 is stored as -2.
                Dim rda As Integer = value

                ' Raises only when the raw value actually changes. Re-reading the same word does
                ' nothing, and _Value2 is cleared to keep 16-bit state consistent.
                If rda <> Me._Value Then
                    Me._ArgInfo.Value = value
                    Me._Value = rda
                    Me._Value2 = 0
                    OnValueChanged(Me._ArgInfo)
                End If

            Case DevData.DatType.UINT16, DevData.DatType.UINT16LB, DevData.DatType.UINT16HB, DevData.DatType.UINT16CAL, DevData.DatType.BCD16, DevData.DatType.HEX16
                ' The word is turned into a UShort before widening, so for unsigned types _Value
                ' is never negative and the event reports a UShort.
                Dim real As UShort = DataConvert.S2U(value)
                Dim rda As Integer = real

                If rda <> Me._Value Then
                    Me._ArgInfo.Value = real
                    Me._Value = rda
                    Me._Value2 = 0
                    OnValueChanged(Me._ArgInfo)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Handles the two-word types: Custom32, the signed and unsigned 32-bit types, BCD32, HEX32 and
    ''' FLT. LFLT words go through the four-argument overload instead.
    ''' </summary>
    Private Sub SetValue(ByVal val0 As Short, ByVal val1 As Short)

        Select Case Me._DatTyp
            Case DevData.DatType.Custom32, DevData.DatType.INT32, DevData.DatType.INT32CAL
                '整数型
                Dim rda As Integer = DataConvert.Word2DoubleWord(val0, val1)

                ' The event reports the signed Integer itself for the signed types.
                If rda <> Me._Value Then
                    Me._ArgInfo.Value = rda
                    Me._Value = rda
                    Me._Value2 = 0
                    OnValueChanged(Me._ArgInfo)
                End If

            Case DevData.DatType.UINT32, DevData.DatType.UINT32CAL, DevData.DatType.BCD32, DevData.DatType.HEX32
                '符号なし整数型
                Dim rdaS As Integer = DataConvert.Word2DoubleWord(val0, val1)

                ' Change detection uses the signed bit pattern, while the event reports the UInt32
                ' form of the same bits.
                If rdaS <> Me._Value Then
                    Dim rdaU As UInt32 = DataConvert.S2U(rdaS)
                    Me._ArgInfo.Value = rdaU
                    Me._Value = rdaS
                    Me._Value2 = 0
                    OnValueChanged(Me._ArgInfo)
                End If

            ' For FLT, _Value stores the raw IEEE bits as an Integer. Only _ArgInfo.Value gets the
            ' decoded Single.
            Case DevData.DatType.FLT
                Dim rdaS As Integer = DataConvert.Word2DoubleWord(val0, val1)

                If rdaS <> Me._Value Then
                    Dim rdaF As Single = DataConvert.DoubleWord2Single(rdaS)
                    Me._ArgInfo.Value = rdaF
                    Me._Value = rdaS
                    Me._Value2 = 0
                    OnValueChanged(Me._ArgInfo)
                End If

        End Select

    End Sub

#Region "実数型の設定"

    ''' <summary>
    ''' Only LFLT and Custom64 accept four words; any other type returns without changing anything.
    ''' </summary>
    Private Sub SetValue(ByVal val0 As Short, ByVal val1 As Short, ByVal val2 As Short, ByVal val3 As Short)

        If Me._DatTyp <> DevData.DatType.LFLT AndAlso Me._DatTyp <> DevData.DatType.Custom64 Then
            Return
        End If

        ' The first two words form _Value and the last two form _Value2, matching how
        ' MakeDataString and CalculateRealValue rebuild the Double.
        Dim rdaS0 As Integer = DataConvert.Word2DoubleWord(val0, val1)
        Dim rdaS1 As Integer = DataConvert.Word2DoubleWord(val2, val3)
        ' A change in either double word is enough to update the value and raise the event.
        If rdaS0 <> Me._Value OrElse rdaS1 <> Me._Value2 Then
            Dim rdaD As Double = DataConvert.DoubleWord2Double(rdaS0, rdaS1)
            Me._ArgInfo.Value = rdaD
            Me._Value = rdaS0
            Me._Value2 = rdaS1
            MakeDataString()
            OnValueChanged(Me._ArgInfo)
        End If

    End Sub

    ''' <summary>
    ''' [ユーザ用]文字列から表示値を設定
    ''' </summary>
    Public Function SetValue(ByVal value As String) As Boolean

        ' Parses the text according to the data type, packs it into words with DataConvert, then
        ' passes them to the word overloads. This gives the same change detection and event as a
        ' PLC read. TryParse leaves the number at 0 on failure, and that 0 is still applied, so
        ' the method returns False but the value becomes 0.
        Dim rtn As Boolean = False

        Select Case Me._DatTyp
            Case DevData.DatType.Custom16, DevData.DatType.INT16, DevData.DatType.INT16CAL
                Dim val As Short = 0

                rtn = Short.TryParse(value, val)
                Me.SetValue(val)

            Case DevData.DatType.UINT16, DevData.DatType.UINT16LB, DevData.DatType.UINT16HB, DevData.DatType.UINT16CAL, DevData.DatType.BCD16
                Dim val As UShort = 0

                ' BCD text is parsed as hex, so each typed digit becomes one nibble: "1234"
                ' becomes &H1234, which MakeDataString shows as 1234.
                If Me._DatTyp = DevData.DatType.BCD16 Then
                    rtn = UShort.TryParse(value, Globalization.NumberStyles.HexNumber, Nothing, val)
                Else
                    rtn = UShort.TryParse(value, val)
                End If
                Me.SetValue(DataConvert.U2S(val))

            Case DevData.DatType.HEX16
                Dim val As UShort = 0

                ' NumberStyles.HexNumber does not accept a "0x" prefix, so the text must be bare
                ' hex digits such as "1A2B".
                rtn = UShort.TryParse(value, Globalization.NumberStyles.HexNumber, Nothing, val)
                Me.SetValue(DataConvert.U2S(val))

            Case DevData.DatType.Custom32, DevData.DatType.INT32, DevData.DatType.INT32CAL
                Dim val As Integer = 0
                Dim val0 As Short
                Dim val1 As Short

                rtn = Integer.TryParse(value, val)
                ' The Integer is split into the two words the two-word SetValue expects.
                DataConvert.DoubleWord2Word(val, val0, val1)
                Me.SetValue(val0, val1)

            Case DevData.DatType.UINT32, DevData.DatType.UINT32CAL, DevData.DatType.BCD32
                Dim val As UInteger = 0
                Dim val0 As Short
                Dim val1 As Short

                If Me._DatTyp = DevData.DatType.BCD32 Then
                    ' BCD32 uses the same hex-digit trick as BCD16, up to eight digits.
                    rtn = UInt32.TryParse(value, Globalization.NumberStyles.HexNumber, Nothing, val)
                Else
                    rtn = UInt32.TryParse(value, val)
                End If
                DataConvert.DoubleWord2Word(val, val0, val1)
                Me.SetValue(val0, val1)

            Case DevData.DatType.HEX32
                Dim val As UInteger = 0
                Dim val0 As Short
                Dim val1 As Short

                rtn = UInt32.TryParse(value, Globalization.NumberStyles.HexNumber, Nothing, val)
                DataConvert.DoubleWord2Word(val, val0, val1)
                Me.SetValue(val0, val1)

            Case DevData.DatType.FLT
                Dim val As Single = 0
                Dim val0 As Short
                Dim val1 As Short

                ' Single.TryParse uses the current culture, so the decimal separator follows the
                ' system settings.
                rtn = Single.TryParse(value, val)
                DataConvert.Single2Word(val, val0, val1)
                Me.SetValue(val0, val1)

            Case DevData.DatType.Custom64, DevData.DatType.LFLT
                Dim val As Double = 0
                Dim val0 As Short
                Dim val1 As Short
                Dim val2 As Short
                Dim val3 As Short

                rtn = Double.TryParse(value, val)
                ' The Double is split into four words, then rejoined into _Value and _Value2 by
                ' the four-word overload.
                DataConvert.Double2Word(val, val0, val1, val2, val3)
                Me.SetValue(val0, val1, val2, val3)
        End Select

        ' Reports only whether parsing succeeded, not whether the value changed.
        Return rtn
    End Function

#End Region

#End Region

#Region "データ表示用文字列の作成"

    ''' <summary>
    ''' Builds _ArgInfo.DataText only from _Value, _Value2 and the display settings. _ArgInfo.Value
    ''' is never read here, so the text follows the raw fields even after the Value setter.
    ''' </summary>
    Private Sub MakeDataString()
        Select Case Me._DatTyp
            Case DevData.DatType.Custom64, DevData.DatType.Custom32, DevData.DatType.Custom16
                Me._ArgInfo.DataText = ""

            ' The 16-bit signed value is stored sign-extended and the unsigned one non-negative,
            ' so ToString gives the right text for both.
            Case DevData.DatType.INT16, DevData.DatType.UINT16, DevData.DatType.INT32
                Me._ArgInfo.DataText = Me._Value.ToString()

            Case DevData.DatType.UINT32
                ' Going through S2U makes raw values above Int32.MaxValue print as positive
                ' numbers.
                Me._ArgInfo.DataText = DataConvert.S2U(Me._Value).ToString()

            Case DevData.DatType.FLT
                ' The stored Integer holds the float's bits and is turned back into a Single
                ' before formatting.
                Me._ArgInfo.DataText = DataConvert.DoubleWord2Single(Me._Value).ToString(Me._FloatFmt)

            Case DevData.DatType.LFLT
                Me._ArgInfo.DataText = DataConvert.DoubleWord2Double(Me._Value, Me._Value2).ToString(Me._FloatFmt)

            Case DevData.DatType.UINT16LB
                ' Example: _Value = &H1234 gives &H34, shown as "52".
                Me._ArgInfo.DataText = (Me._Value And &HFF).ToString()

            Case DevData.DatType.UINT16HB
                ' Example: _Value = &H1234 gives &H12 after the shift, shown as "18".
                Me._ArgInfo.DataText = ((Me._Value And &HFF00) >> 8).ToString()

            Case DevData.DatType.BCD16
                Dim bin As Integer

                ' When BCD2BIN reports failure, the raw word is shown in hex inside "Err(0x....)"
                ' instead.
                If DataConvert.BCD2BIN(Me._Value, bin) Then
                    Me._ArgInfo.DataText = bin.ToString()
                Else
                    Me._ArgInfo.DataText = "Err(0x" + Me._Value.ToString("X4") + ")"
                End If

            Case DevData.DatType.BCD32
                Dim bin As UInt32
                Dim raw As UInt32 = DataConvert.S2U(Me._Value)

                If DataConvert.BCD2BIN(raw, bin) Then
                    Me._ArgInfo.DataText = bin.ToString()
                Else
                    ' The error text shows all eight hex digits of the raw double word.
                    Me._ArgInfo.DataText = "Err(0x" + raw.ToString("X8") + ")"
                End If

            Case DevData.DatType.HEX16
                If Me._IsHexPrefix Then
                    ' X4 pads to four digits: 255 gives "0x00FF".
                    Me._ArgInfo.DataText = "0x" + Me._Value.ToString("X4")
                Else
                    Me._ArgInfo.DataText = Me._Value.ToString("X4")
                End If

            Case DevData.DatType.HEX32
                If Me._IsHexPrefix Then
                    ' For a negative Integer, X8 gives the two's-complement digits: -1 gives
                    ' "FFFFFFFF".
                    Me._ArgInfo.DataText = "0x" + Me._Value.ToString("X8")
                Else
                    Me._ArgInfo.DataText = Me._Value.ToString("X8")
                End If

            Case DevData.DatType.INT16CAL, DevData.DatType.UINT16CAL, DevData.DatType.INT32CAL
                '実数 = (デバイス値□a □b)
                If Me._CalcType = CalcType.None Then
                    ' With scaling off, the CAL types show the raw integer just like their plain
                    ' types.
                    Me._ArgInfo.DataText = Me._Value.ToString()
                Else
                    Dim real As Double

                    ' Example: Val_A_B, Multiplication by 0.1 then Addition of 5, raw 200 gives
                    ' 25, shown as "25.00" with "F2".
                    If Me.CalculateWord2Real(real, Me._Value) Then
                        Me._ArgInfo.DataText = real.ToString(Me._FloatFmt)
                    Else
                        ' Scaling fails only on a zero divisor, and then the raw value is shown
                        ' inside "Err(...)".
                        Me._ArgInfo.DataText = "Err(" + Me._Value.ToString() + ")"
                    End If
                End If

            Case DevData.DatType.UINT32CAL
                ' The raw value is taken as unsigned, so the UInt32 overload of CalculateWord2Real
                ' is used and large raw values scale as positive numbers.
                Dim raw As UInt32 = DataConvert.S2U(Me._Value)

                '実数 = (デバイス値□a □b)
                If Me._CalcType = CalcType.None Then
                    Me._ArgInfo.DataText = raw.ToString()
                Else
                    Dim dbl As Double

                    If Me.CalculateWord2Real(dbl, raw) Then
                        Me._ArgInfo.DataText = dbl.ToString(Me._FloatFmt)
                    Else
                        Me._ArgInfo.DataText = "Err(" + raw.ToString() + ")"
                    End If
                End If

        End Select
    End Sub

#End Region

#Region "イベント呼出"

    ''' <summary>
    ''' DataText is rebuilt before raising, so handlers always read text that matches the current
    ''' settings. An override must call the base method to keep both steps.
    ''' </summary>
    Protected Overridable Sub OnValueChanged(ByVal e As ValueEventArgs)
        '文字列を再作成
        MakeDataString()

        'イベント呼出
        RaiseEvent ValueChanged(Me, e)
    End Sub

#End Region

#Region "ユーザー用"

    ''' <summary>
    ''' 表示用に作成した内容を文字列として返す
    ''' </summary>
    Public Function GetDataString() As String
        '文字列を再作成
        MakeDataString()

        ' The text is rebuilt first, so it also reflects changes made through setters that raise
        ' no event, such as ValueSub or Minimum.
        Return Me._ArgInfo.DataText
    End Function

#Region "実数値と演算設定値の計算を行う"

    ''' <summary>
    ''' Applies the first step (sign 1 with A), then the second (sign 2 with B) only for Val_A_B.
    ''' Example: raw 200, Multiplication by 0.1, then Subtraction of 5, gives 20 and then 15. On
    ''' failure CalData is left untouched.
    ''' </summary>
    Private Function CalculateWord2Real(ByRef CalData As Double, ByVal WordData As Integer) As Boolean

        'デバイス値(整数)を実数に変換(デバイス値は符号ありも考える)
        Dim Rdat As Double = WordData     '変換用バッファに読み込む

        Dim Rstr As Double   '表示用バッファ

        ' CalculateValue fails only on a zero divisor or an unknown sign, and the conversion stops
        ' there.
        If Me.CalculateValue(Rstr, Rdat, Me._CalcValA, Me._CalcSign1) = False Then
            Return False
        End If

        If Me._CalcType = CalcType.Val_A_B Then
            ' The first result becomes the input to the second step.
            Rdat = Rstr
            If Me.CalculateValue(Rstr, Rdat, Me._CalcValB, Me._CalcSign2) = False Then
                Return False
            End If
        End If

        CalData = Rstr

        Return True
    End Function

    ''' <summary>
    ''' Same two steps as the Integer overload. Taking a UInt32 means raw values above 2147483647
    ''' become large positive Doubles rather than negative ones.
    ''' </summary>
    Private Function CalculateWord2Real(ByRef CalData As Double, ByVal WordData As UInt32) As Boolean

        'デバイス値(整数)を実数に変換(デバイス値は符号ありも考える)
        Dim Rdat As Double = WordData     '変換用バッファに読み込む
        Dim Rstr As Double   '表示用バッファ

        If Me.CalculateValue(Rstr, Rdat, Me._CalcValA, Me._CalcSign1) = False Then
            Return False
        End If

        If Me._CalcType = CalcType.Val_A_B Then
            Rdat = Rstr
            If Me.CalculateValue(Rstr, Rdat, Me._CalcValB, Me._CalcSign2) = False Then
                Return False
            End If
        End If

        CalData = Rstr

        Return True
    End Function

    ''' <summary>
    ''' Shared helper used for both the forward and inverse conversions. Division by zero returns
    ''' False and leaves CalcData unchanged. Double arithmetic otherwise gives infinities or NaN
    ''' rather than failing.
    ''' </summary>
    Public Shared Function CalculateValue(ByRef CalcData As Double, ByVal Val1 As Double, ByVal Val2 As Double, ByVal Sign As CalcSign) As Boolean
        Try
            Select Case Sign
                Case DevData.CalcSign.Addition
                    CalcData = Val1 + Val2
                    Return True

                Case DevData.CalcSign.Subtraction
                    CalcData = Val1 - Val2
                    Return True

                Case DevData.CalcSign.Multiplication
                    CalcData = Val1 * Val2
                    Return True

                Case DevData.CalcSign.Division
                    If Val2 = 0 Then
                        Return False

                    Else
                        CalcData = Val1 / Val2
                        Return True
                    End If
            End Select

        Catch ex As Exception
            Return False
        End Try

        ' Reached only when Sign is not one of the four defined operators.
        Return False
    End Function

    '実数値をデバイスの演算式を用いて、デバイス値(整数)に変換する
    Public Function CalculateReal2Word(ByRef WordData As Integer, ByVal CalData As Double) As Boolean
        ' Undoes CalculateWord2Real: the second step is reversed first, then the first, each with
        ' the opposite operator. Example: Multiplication by 0.1 then Addition of 5; entering 25
        ' gives 25 - 5 = 20, then 20 / 0.1 = 200 as the raw word. A Multiplication operand of 0
        ' fails here, because it inverts to division by zero.
        Dim rdat As Double = CalData
        Dim rcal As Double
        '演算設定を逆さまにする
        If Me._CalcType = CalcType.Val_A_B Then
            ' Only the four defined signs can be inverted; any other value fails the conversion.
            Select Case Me._CalcSign2
                Case DevData.CalcSign.Addition
                    If Not Me.CalculateValue(rcal, rdat, Me._CalcValB, DevData.CalcSign.Subtraction) Then
                        Return False
                    End If
                Case DevData.CalcSign.Subtraction
                    If Not Me.CalculateValue(rcal, rdat, Me._CalcValB, DevData.CalcSign.Addition) Then
                        Return False
                    End If
                Case DevData.CalcSign.Multiplication
                    If Not Me.CalculateValue(rcal, rdat, Me._CalcValB, DevData.CalcSign.Division) Then
                        Return False
                    End If
                Case DevData.CalcSign.Division
                    If Not Me.CalculateValue(rcal, rdat, Me._CalcValB, DevData.CalcSign.Multiplication) Then
                        Return False
                    End If
                Case Else
                    Return False
            End Select
            rdat = rcal
        End If
        ' With CalcType None both inversion blocks are skipped, and only the conversion to a raw
        ' integer below applies.
        If Me._CalcType <> CalcType.None Then
            Select Case Me._CalcSign1
                Case DevData.CalcSign.Addition
                    If Not Me.CalculateValue(rcal, rdat, Me._CalcValA, DevData.CalcSign.Subtraction) Then
                        Return False
                    End If
                Case DevData.CalcSign.Subtraction
                    If Not Me.CalculateValue(rcal, rdat, Me._CalcValA, DevData.CalcSign.Addition) Then
                        Return False
                    End If
                Case DevData.CalcSign.Multiplication
                    If Not Me.CalculateValue(rcal, rdat, Me._CalcValA, DevData.CalcSign.Division) Then
                        Return False
                    End If
                Case DevData.CalcSign.Division
                    If Not Me.CalculateValue(rcal, rdat, Me._CalcValA, DevData.CalcSign.Multiplication) Then
                        Return False
                    End If
                Case Else
                    Return False
            End Select
            rdat = rcal
        End If

        ' The implicit Double-to-Integer conversion rounds to nearest with ties to even (199.5 and
        ' 200.5 both give 200) and throws OverflowException when out of range. The Catch turns
        ' that exception into False.
        Try
            ' Unsigned types convert through UInt32, so 0..4294967295 is accepted and then stored
            ' as an Integer bit pattern with U2S. Negative inputs fail.
            If (Me._DatTyp = DatType.UINT32CAL) OrElse (Me._DatTyp = DatType.UINT32) Then
                Dim udat As UInt32 = rdat
                WordData = DataConvert.U2S(udat)
            Else
                WordData = rdat
            End If
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the value as the user sees it: scaled when a CalcType is set, decoded for FLT and
    ''' LFLT, raw otherwise. InputValueByDialog uses it as the starting value for the CAL dialogs.
    ''' </summary>
    Public Function CalculateRealValue() As Double
        Dim Rdat As Double

        Select Case Me._DatTyp
            ' For all four unsigned 32-bit types the raw value is read as unsigned, and scaling is
            ' applied whenever CalcType is set.
            Case DatType.UINT32, DatType.UINT32CAL, DatType.BCD32, DatType.HEX32
                If Me._CalcType = CalcType.None Then
                    Rdat = DataConvert.S2U(Me._Value)
                Else
                    ' The success flag is not checked. If scaling fails, Rdat keeps its default of
                    ' 0.
                    CalculateWord2Real(Rdat, DataConvert.S2U(Me._Value))
                End If

            Case DevData.DatType.FLT
                ' Rebuilds the Single from the raw bits in _Value.
                Rdat = DataConvert.DoubleWord2Single(Me._Value)

            Case DevData.DatType.Custom64, DevData.DatType.LFLT
                ' Joins the two stored double words back into the Double.
                Rdat = DataConvert.DoubleWord2Double(Me._Value, Me._Value2)

            Case Else
                ' Covers the 16-bit types and INT32 types. Their _Value already holds the
                ' correctly signed raw number.
                If Me._CalcType = CalcType.None Then
                    Rdat = Me._Value
                Else
                    CalculateWord2Real(Rdat, Me._Value)
                End If
        End Select

        Return Rdat
    End Function


#End Region


#End Region

#Region "書込"

    '****************************************************************************
    '* [機能]デバイス名と書込範囲を基に、PLCに値を設定する
    '* [戻値]
    '* [備考]
    '****************************************************************************
    Public Function InputValueAndWriteToPLC(ByVal owner As System.Windows.Forms.IWin32Window) As Boolean
        ' Four words (indices 0 to 3) are enough for the largest type, LFLT. Smaller types fill
        ' only the first one or two.
        Dim WriteData(3) As Short
        Dim rtn As Boolean = False

        '書込不可の場合は、そのまま処理を抜ける
        If Me._fSettable = False Then
            ' A read-only point returns False without showing a dialog.
            Return rtn
        End If

        '入力ダイアログにて入力
        If Me.InputValueByDialog(WriteData, owner) Then

            '書込データが有れば実行
            If PLCDev.IsWordDev(Me._Dev) Then
                ' The write is made only when PLCDev.IsWordDev accepts the device name. Otherwise
                ' the step counts as success and only the local value is updated.
                rtn = Me.WriteToPLC(WriteData)
            Else
                rtn = True
            End If

            If rtn Then
                ' The local value is updated from the same words only after a successful write,
                ' raising ValueChanged if they differ from the current value.
                Me.SetToValue(WriteData, 0)
            End If
        End If

        Return rtn
    End Function

    '****************************************************************************
    '* [機能]ダイアログから設定値を入力する
    '* [戻値]
    '* [備考]
    '****************************************************************************
    Public Function InputValueByDialog(ByRef WriteData() As Short, ByVal owner As System.Windows.Forms.IWin32Window) As Boolean
        ' The dialog is created inside the Try, and it is disposed after the Try whether or not an
        ' exception occurred.
        Dim dlgIVal As frmInputValue = Nothing
        Dim dlgTtl As String = Me._DialogTitle
        Dim fExec As Boolean = False

        ' Builds a default title such as a word-data label plus the device name in brackets.
        ' Custom types get no type label.
        If dlgTtl = "" Then
            Select Case Me._DatTyp
                Case DevData.DatType.INT16, DevData.DatType.INT16CAL, DevData.DatType.UINT16, DevData.DatType.UINT16LB, DevData.DatType.UINT16HB, DevData.DatType.UINT16CAL, DevData.DatType.BCD16, DevData.DatType.HEX16
                    dlgTtl = "ワードデータ"
                Case DevData.DatType.INT32, DevData.DatType.INT32CAL, DevData.DatType.UINT32, DevData.DatType.UINT32CAL, DevData.DatType.BCD32, DevData.DatType.HEX32
                    dlgTtl = "ダブルワードデータ"
                Case DevData.DatType.FLT
                    dlgTtl = "実数(単)データ"
                Case DevData.DatType.LFLT
                    dlgTtl = "実数(倍)データ"
            End Select
            If Me._Dev <> "" Then
                dlgTtl += "入力[" + Me._Dev + "] *OKで書込"
            Else
                dlgTtl += "入力"
            End If
        End If

        Try

            ' Each case shows the current value in user terms, bounded by Minimum and Maximum. On
            ' OK it fills WriteData with raw words. fExec becomes True only when OK was pressed
            ' and the conversion back succeeded.
            Select Case Me._DatTyp
                Case DevData.DatType.INT16
                    ' CShort on Minimum or Maximum throws OverflowException if they lie outside
                    ' the Short range. The Catch below logs it, and no value is returned as
                    ' entered.
                    dlgIVal = New frmInputValue(dlgTtl, CShort(Me._Value), _
                            CShort(Me._Min), CShort(Me._Max), frmInputValue.LimitType.None)
                    If dlgIVal.ShowDialog(owner) = DialogResult.OK Then
                        WriteData(0) = dlgIVal.ResultToINT16
                        fExec = True
                    End If

                Case DevData.DatType.INT16CAL
                    ' CAL types show the scaled real value with the display digits and take a real
                    ' value back, which CalculateReal2Word turns into raw data.
                    dlgIVal = New frmInputValue(dlgTtl, Me.CalculateRealValue(), _
                                      Me._Min, Me._Max, Me._Digit, Me._IsExp)
                    If dlgIVal.ShowDialog(owner) = DialogResult.OK Then
                        Dim rda As Integer
                        Dim lb As Short
                        Dim hb As Short
                        If Me.CalculateReal2Word(rda, dlgIVal.ResultToLFLT) Then
                            DataConvert.DoubleWord2Word(rda, lb, hb)
                            ' Only results whose upper word, as split by DoubleWord2Word, is 0 or
                            ' -1 are written. Values needing more than 16 bits are logged and
                            ' rejected.
                            If (hb = 0) OrElse (hb = -1) Then
                                fExec = True
                                WriteData(0) = lb
                            Else
                                DebugLog.WriteMessage("DatType.INT16CAL Error >>> " + rda.ToString("X8"))
                            End If
                        Else
                            DebugLog.WriteMessage("DatType.INT16CAL Error2 >>> " + dlgIVal.ResultToLFLT.ToString())
                        End If
                    End If

                Case DevData.DatType.UINT16
                    dlgIVal = New frmInputValue(dlgTtl, CUShort(Me._Value), _
                            CUShort(Me._Min), CUShort(Me._Max), frmInputValue.LimitType.None)
                    If dlgIVal.ShowDialog(owner) = DialogResult.OK Then
                        ' The UShort result is passed through U2S to get the Short word that is
                        ' written.
                        WriteData(0) = DataConvert.U2S(dlgIVal.ResultToUINT16)
                        fExec = True
                    End If

                Case DevData.DatType.UINT16LB
                    Dim dmy1 As Short
                    Dim dmy2 As Short
                    Dim val0 As Short
                    Dim val1 As Short
                    ' The current raw value is split into bytes. val0 and val1 feed the dialog and
                    ' keep the byte that is not being edited.
                    DataConvert.DoubleWord2Byte(Me._Value, val0, val1, dmy1, dmy2)
                    dlgIVal = New frmInputValue(dlgTtl, val0, _
                            CShort(Me._Min), CShort(Me._Max), frmInputValue.LimitType.None)
                    If dlgIVal.ShowDialog(owner) = DialogResult.OK Then
                        ' The low 8 bits of the input replace the low byte, while val1 is kept as
                        ' the high byte.
                        WriteData(0) = ((val1 << 8) Or (dlgIVal.ResultToINT16 And 255))
                        fExec = True
                    End If

                Case DevData.DatType.UINT16HB
                    Dim dmy1 As Short
                    Dim dmy2 As Short
                    Dim val0 As Short
                    Dim val1 As Short
                    DataConvert.DoubleWord2Byte(Me._Value, val0, val1, dmy1, dmy2)
                    dlgIVal = New frmInputValue(dlgTtl, val1, _
                            CShort(Me._Min), CShort(Me._Max), frmInputValue.LimitType.None)
                    If dlgIVal.ShowDialog(owner) = DialogResult.OK Then
                        ' The input's low 8 bits move to the high byte, and val0 keeps the low
                        ' byte.
                        WriteData(0) = (CShort(dlgIVal.ResultToINT16 And 255) << 8) Or val0
                        fExec = True
                    End If

                Case DevData.DatType.UINT16CAL
                    Dim val As Double = Me.CalculateRealValue()
                    dlgIVal = New frmInputValue(dlgTtl, val, _
                                      Me._Min, Me._Max, Me._Digit, Me._IsExp)
                    If dlgIVal.ShowDialog(owner) = DialogResult.OK Then
                        Dim rda As Integer
                        Dim lb As Short
                        Dim hb As Short
                        If Me.CalculateReal2Word(rda, dlgIVal.ResultToLFLT) Then
                            DataConvert.DoubleWord2Word(rda, lb, hb)
                            ' Unlike INT16CAL, only an upper word of 0 is accepted, so results
                            ' that map to negative raw values are rejected.
                            If hb = 0 Then
                                fExec = True
                                WriteData(0) = lb
                            Else
                                DebugLog.WriteMessage("DatType.UINT16CAL Error >>> " + rda.ToString("X8"))
                            End If
                        Else
                            DebugLog.WriteMessage("DatType.UINT16CAL Error2 >>> " + dlgIVal.ResultToLFLT.ToString())
                        End If
                    End If

                Case DevData.DatType.BCD16
                    Dim raw As Short
                    Dim bin As Short
                    Dim dmy1 As Short
                    DataConvert.DoubleWord2Word(_Value, raw, dmy1)
                    ' When the current raw word cannot be decoded as BCD, no dialog is shown and
                    ' the method returns False.
                    If DataConvert.BCD2BIN(raw, bin) Then
                        dlgIVal = New frmInputValue(dlgTtl, DataConvert.S2U(bin), _
                                    CUShort(Me._Min), CUShort(Me._Max), frmInputValue.LimitType.None)
                        If dlgIVal.ShowDialog(owner) = DialogResult.OK Then
                            ' The decimal input is re-encoded as BCD before writing. A value
                            ' BIN2BCD cannot encode is logged and not written.
                            If DataConvert.BIN2BCD(DataConvert.U2S(dlgIVal.ResultToUINT16), raw) Then
                                WriteData(0) = raw
                                fExec = True
                            Else
                                DebugLog.WriteMessage("DatType.BCD16 Error >>> " + dlgIVal.ResultToUINT16.ToString())
                            End If
                        End If
                    End If

                Case DevData.DatType.HEX16
                    Dim raw As Short
                    Dim dmy1 As Short
                    DataConvert.DoubleWord2Word(_Value, raw, dmy1)
                    ' The HEX1st limit type is passed for hex entry. The dialog starts from the
                    ' unsigned form of the raw word.
                    dlgIVal = New frmInputValue(dlgTtl, DataConvert.S2U(raw), _
                            CUShort(Me._Min), CUShort(Me._Max), frmInputValue.LimitType.HEX1st)
                    If dlgIVal.ShowDialog(owner) = DialogResult.OK Then
                        WriteData(0) = DataConvert.U2S(dlgIVal.ResultToUINT16)
                        fExec = True
                    End If

                Case DevData.DatType.INT32
                    dlgIVal = New frmInputValue(dlgTtl, Me._Value, _
                            CInt(Me._Min), CInt(Me._Max), frmInputValue.LimitType.None)
                    If dlgIVal.ShowDialog(owner) = DialogResult.OK Then
                        ' The 32-bit result is split into the first two WriteData elements for a
                        ' two-word write.
                        DataConvert.DoubleWord2Word(dlgIVal.ResultToINT32, WriteData(0), WriteData(1))
                        fExec = True
                    End If

                Case DevData.DatType.INT32CAL
                    dlgIVal = New frmInputValue(dlgTtl, Me.CalculateRealValue(), _
                                      Me._Min, Me._Max, Me._Digit, Me._IsExp)
                    If dlgIVal.ShowDialog(owner) = DialogResult.OK Then
                        Dim rda As Integer
                        If Me.CalculateReal2Word(rda, dlgIVal.ResultToLFLT) Then
                            ' For INT32CAL the whole Integer is written, so no upper-word check is
                            ' needed.
                            DataConvert.DoubleWord2Word(rda, WriteData(0), WriteData(1))
                            fExec = True
                        Else
                            DebugLog.WriteMessage("DatType.INT32CAL Error >>> " + dlgIVal.ResultToLFLT.ToString())
                        End If
                    End If

                Case DevData.DatType.UINT32
                    dlgIVal = New frmInputValue(dlgTtl, DataConvert.S2U(Me._Value), _
                            CUInt(Me._Min), CUInt(Me._Max), frmInputValue.LimitType.None)
                    If dlgIVal.ShowDialog(owner) = DialogResult.OK Then
                        DataConvert.DoubleWord2Word(dlgIVal.ResultToUINT32, WriteData(0), WriteData(1))
                        fExec = True
                    End If

                Case DevData.DatType.UINT32CAL
                    dlgIVal = New frmInputValue(dlgTtl, Me.CalculateRealValue(), _
                                      Me._Min, Me._Max, Me._Digit, Me._IsExp)
                    If dlgIVal.ShowDialog(owner) = DialogResult.OK Then
                        Dim rda As Integer
                        If Me.CalculateReal2Word(rda, dlgIVal.ResultToLFLT) Then
                            ' The UInt32 bit pattern from CalculateReal2Word is split into two
                            ' words.
                            DataConvert.DoubleWord2Word(rda, WriteData(0), WriteData(1))
                            fExec = True
                        Else
                            DebugLog.WriteMessage("DatType.UINT32CAL Error >>> " + dlgIVal.ResultToLFLT.ToString())
                        End If
                    End If

                Case DevData.DatType.BCD32
                    Dim bin As UInt32
                    ' The current value is decoded from BCD first. An undecodable raw value skips
                    ' the dialog and returns False.
                    If DataConvert.BCD2BIN(DataConvert.S2U(Me._Value), bin) Then
                        dlgIVal = New frmInputValue(dlgTtl, bin, _
                                    CUInt(Me._Min), CUInt(Me._Max), frmInputValue.LimitType.None)
                        If dlgIVal.ShowDialog(owner) = DialogResult.OK Then
                            Dim raw As UInt32
                            If DataConvert.BIN2BCD(dlgIVal.ResultToUINT32, raw) Then
                                ' The BCD result goes through U2S so DoubleWord2Word receives an
                                ' Integer.
                                DataConvert.DoubleWord2Word(DataConvert.U2S(raw), WriteData(0), WriteData(1))
                                fExec = True
                            Else
                                DebugLog.WriteMessage("DatType.BCD32 Error >>> " + dlgIVal.ResultToUINT32.ToString())
                            End If
                        End If
                    End If

                Case DevData.DatType.HEX32
                    dlgIVal = New frmInputValue(dlgTtl, DataConvert.S2U(Me._Value), _
                            CUInt(Me._Min), CUInt(Me._Max), frmInputValue.LimitType.HEX1st)
                    If dlgIVal.ShowDialog(owner) = DialogResult.OK Then
                        DataConvert.DoubleWord2Word(dlgIVal.ResultToUINT32, WriteData(0), WriteData(1))
                        fExec = True
                    End If

                Case DevData.DatType.FLT
                    dlgIVal = New frmInputValue(dlgTtl, DataConvert.DoubleWord2Single(Me._Value), _
                                      CSng(Me._Min), CSng(Me._Max), Me._Digit, Me._IsExp)
                    If dlgIVal.ShowDialog(owner) = DialogResult.OK Then
                        Dim dat As Single = dlgIVal.ResultToFLT
                        DataConvert.Single2Word(dat, WriteData(0), WriteData(1))
                        fExec = True
                    End If

                Case DevData.DatType.LFLT
                    dlgIVal = New frmInputValue(dlgTtl, DataConvert.DoubleWord2Double(Me._Value, Me._Value2), _
                                      Me._Min, Me._Max, Me._Digit, Me._IsExp)
                    If dlgIVal.ShowDialog(owner) = DialogResult.OK Then
                        Dim dat As Double = dlgIVal.ResultToLFLT
                        ' The Double is split into the four words that WriteToPLC sends as one
                        ' block.
                        DataConvert.Double2Word(dat, WriteData(0), WriteData(1), WriteData(2), WriteData(3))
                        fExec = True
                    End If
            End Select

        Catch ex As Exception
            ' Any exception from a conversion or the dialog is logged. fExec then normally remains
            ' False.
            DebugLog.WriteMessage(ex)
        End Try

        'オブジェクト開放
        If dlgIVal IsNot Nothing Then
            ' Releases the form's resources whether OK, Cancel or an exception ended the input.
            dlgIVal.Dispose()
            dlgIVal = Nothing
        End If

        Return fExec
    End Function

    '****************************************************************************
    '* [機能]PLCに書き込む
    '* [戻値]書込結果
    '* [備考]
    '****************************************************************************
    Public Function WriteToPLC(ByVal WriteData() As Short) As Boolean
        ' Writes 1, 2 or 4 words according to the type, matching GetDeviceSize. WriteData must
        ' hold at least that many elements.
        Dim PcErr As Integer

        Select Case Me._DatTyp
            Case DevData.DatType.Custom32, DevData.DatType.INT32, DevData.DatType.INT32CAL, DevData.DatType.UINT32, DevData.DatType.UINT32CAL, DevData.DatType.BCD32, DevData.DatType.HEX32, DevData.DatType.FLT
                PcErr = PLC.WriteDeviceBlock(Me._Dev, 2, WriteData)

            Case DevData.DatType.Custom64, DevData.DatType.LFLT
                PcErr = PLC.WriteDeviceBlock(Me._Dev, 4, WriteData)

            Case Else
                '16ビットデータ
                PcErr = PLC.WriteDeviceBlock(Me._Dev, 1, WriteData)
        End Select

        ' A return code of 0 from PLC.WriteDeviceBlock counts as success. Any other code is logged
        ' in hex and the method returns False.
        If PcErr = 0 Then
            'Send OK
            Return True
        Else
            DebugLog.WriteMessage("Write Failured >>> 0x" + PcErr.ToString("X8"))
        End If

        Return False
    End Function

    ''' <summary>
    ''' Dispatches raw words to the SetValue overload that matches the type. StartIndex lets a
    ''' caller pass one position in a larger block read; the array must hold 1, 2 or 4 words from
    ''' that index.
    ''' </summary>
    Public Sub SetToValue(ByVal WriteData() As Short, Optional ByVal StartIndex As Integer = 0)
        Select Case Me._DatTyp
            Case DevData.DatType.Custom32, DevData.DatType.INT32, DevData.DatType.INT32CAL, DevData.DatType.UINT32, DevData.DatType.UINT32CAL, DevData.DatType.BCD32, DevData.DatType.HEX32, DevData.DatType.FLT
                'ダブルワード設定
                SetValue(WriteData(StartIndex + 0), WriteData(StartIndex + 1))

            Case DevData.DatType.Custom64, DevData.DatType.LFLT
                SetValue(WriteData(StartIndex + 0), WriteData(StartIndex + 1), WriteData(StartIndex + 2), WriteData(StartIndex + 3))

            Case Else
                ' The 16-bit path, also taken by Custom16. Only one element is read.
                SetValue(WriteData(StartIndex))
        End Select
    End Sub

#End Region

#Region "その他処理"

    ''' <summary>
    ''' Returns the base device name plus one line for each extra word the type uses. For example,
    ''' INT32 adds PLCDev.RebuildDevice(dev, 1), and LFLT adds lines for offsets 1, 2 and 3,
    ''' separated by vbLf.
    ''' </summary>
    Public Function GetDeviceName() As String
        Dim rtn As New System.Text.StringBuilder(512)

        rtn.Append(Me._Dev)
        If (Me._DatTyp >= DatType.INT32) OrElse (Me._DatTyp = DatType.Custom32) Then
            rtn.Append(vbLf + PLCDev.RebuildDevice(Me._Dev, 1))
        End If
        If (Me._DatTyp = DatType.LFLT) OrElse (Me._DatTyp = DatType.Custom64) Then
            rtn.Append(vbLf + PLCDev.RebuildDevice(Me._Dev, 2))
            rtn.Append(vbLf + PLCDev.RebuildDevice(Me._Dev, 3))
        End If

        Return rtn.ToString()
    End Function

    ''' <summary>
    ''' The word count per type: 16-bit types give 1; 32-bit types and FLT give 2; LFLT and Custom64
    ''' fall to the last case and give 4.
    ''' </summary>
    Public Function GetDeviceSize() As Integer

        Select Case Me._DatTyp
            Case DatType.Custom16, DatType.INT16, DatType.INT16CAL, DatType.UINT16, DatType.UINT16LB, DatType.UINT16HB, DatType.UINT16CAL, DatType.BCD16, DatType.HEX16
                Return 1

            Case DatType.Custom32, DatType.INT32, DatType.INT32CAL, DatType.UINT32, DatType.UINT32CAL, DatType.BCD32, DatType.HEX32, DatType.FLT
                Return 2

            Case Else
                Return 4
        End Select
    End Function

#End Region

#Region "ICloneable メンバ"

    ''' <summary>
    ''' Creates a new instance and copies every setting directly into its fields, so no setter runs
    ''' and no event is raised. Handlers attached to the source are not carried over.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim rtn As New DevData

        With rtn
            ._DatTyp = Me._DatTyp
            ._Dev = Me._Dev
            ._Dev2 = Me._Dev2
            ._Value = Me._Value
            ._Value2 = Me._Value2
            ._IsHexPrefix = Me._IsHexPrefix
            ._Digit = Me._Digit
            ._IsExp = Me._IsExp
            ._FloatFmt = Me._FloatFmt

            ._fSettable = Me._fSettable
            ._Min = Me._Min
            ._Max = Me._Max
            ._DialogTitle = Me._DialogTitle

            ._CalcType = Me._CalcType
            ._CalcSign1 = Me._CalcSign1
            ._CalcSign2 = Me._CalcSign2
            ._CalcValA = Me._CalcValA
            ._CalcValB = Me._CalcValB

            ' The copy gets its own ValueEventArgs with the same field values, so the two objects
            ' never share event arguments.
            ._ArgInfo.Value = Me._ArgInfo.Value
            ._ArgInfo.ValueType = Me._ArgInfo.ValueType
            ._ArgInfo.DataText = Me._ArgInfo.DataText
        End With

        Return rtn
    End Function

    ''' <summary>
    ''' Overwrites dest's fields directly, without raising dest's events. dest keeps its own
    ''' handlers and its own _ArgInfo object, whose fields are replaced.
    ''' </summary>
    Public Sub CoptyTo(ByVal dest As DevData)
        With dest
            ._DatTyp = Me._DatTyp
            ._Dev = Me._Dev
            ._Dev2 = Me._Dev2
            ._Value = Me._Value
            ._Value2 = Me._Value2
            ._IsHexPrefix = Me._IsHexPrefix
            ._Digit = Me._Digit
            ._IsExp = Me._IsExp
            ._FloatFmt = Me._FloatFmt

            ._fSettable = Me._fSettable
            ._Min = Me._Min
            ._Max = Me._Max
            ._DialogTitle = Me._DialogTitle

            ._CalcType = Me._CalcType
            ._CalcSign1 = Me._CalcSign1
            ._CalcSign2 = Me._CalcSign2
            ._CalcValA = Me._CalcValA
            ._CalcValB = Me._CalcValB

            ._ArgInfo.Value = Me._ArgInfo.Value
            ._ArgInfo.ValueType = Me._ArgInfo.ValueType
            ._ArgInfo.DataText = Me._ArgInfo.DataText
        End With
    End Sub

#End Region

    ''' <summary>
    ''' Gives a short summary for lists and logs, for example "&lt;device&gt;, INT16, RD, No-Calc".
    ''' WR marks a settable point; Calculation means a CalcType is set.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim rtn As New Text.StringBuilder(512)

        rtn.Append(Me._Dev + ", ")
        rtn.Append(Me._DatTyp.ToString() + ", ")
        If Me._fSettable Then
            rtn.Append("WR, ")
        Else
            rtn.Append("RD, ")
        End If
        If Me._CalcType = CalcType.None Then
            rtn.Append("No-Calc")
        Else
            rtn.Append("Calculation")
        End If

        Return rtn.ToString()
    End Function

End Class
