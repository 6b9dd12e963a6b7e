' Implements a modal dialog for entering one number of a chosen kind (signed or unsigned 16, 32 or
' 64 bit integer, Single or Double) and accepting it only when it parses and lies between a
' minimum and a maximum. Each constructor overload records the kind, the caller's current value
' and the ordered bounds in _DlgData, then calls InitializeControlsArray and InitializeControls,
' which fill the labels, enable the right keys and seed the text box. On-screen buttons, the
' keyboard and clicks on the Min/Max labels all edit txtNewData, and every text change is reparsed
' by txtNewData_TextChanged, which sets _fInputOK and Result. OK or Enter close the dialog with
' DialogResult.OK only while _fInputOK is set; callers then read Result or one of the typed
' ResultTo properties.
Imports System.ComponentModel


Public Class frmInputValue
    ''' <summary>
    ''' Per-dialog state. Current, Min, Max and Result are boxed in Object as the numeric type that
    ''' matches InType, and every read converts them back with CType to that type.
    ''' </summary>
    Private Structure DialogData
        Dim InType As ValueType
        Dim Current As Object
        Dim Min As Object
        Dim Max As Object
        ''' <summary>
        ''' Digits after the point used to build the "F"/"E" display format; 0 selects the format's
        ''' default precision. The constructors clamp it to 0..7 for Single and 0..17 for Double.
        ''' </summary>
        Dim DecPoint As Integer     'for Float/Double
        ''' <summary>
        ''' Holds the last parsed in-range value; whenever the text is invalid or out of range it
        ''' falls back to Current, so it never holds a rejected value.
        ''' </summary>
        Dim Result As Object
    End Structure

    ''' <summary>
    ''' Controls only the integer kinds: which of the DEC/HEX radio buttons are enabled and which
    ''' one starts checked. The floating overloads always pass None.
    ''' </summary>
    Public Enum LimitType As Integer
        <System.ComponentModel.Description("制限なし(初期はDEC表示)")> _
            None = &H0
        <System.ComponentModel.Description("制限なし(初期はHEX表示)")> _
            HEX1st = &H1
        <System.ComponentModel.Description("10進数入力のみ")> _
            OnlyDEC = &H2
        <System.ComponentModel.Description("16進数入力のみ")> _
            OnlyHEX = &H3
    End Enum

    ''' <summary>
    ''' Selects the parse, range check and display format used throughout; each constructor overload
    ''' sets exactly one of these values.
    ''' </summary>
    Public Enum ValueType As Integer
        <System.ComponentModel.Description("符号付2Byte整数(Short)")> _
            INT16 = &H0
        <System.ComponentModel.Description("符号無2Byte整数(UnsignedShort)")> _
            UINT16 = &H1
        <System.ComponentModel.Description("符号付4Byte整数(Integer)")> _
            INT32 = &H2
        <System.ComponentModel.Description("符号無4Byte整数(UnsignedInteger)")> _
            UINT32 = &H3
        <System.ComponentModel.Description("符号付8Byte整数(Long)")> _
            INT64 = &H4
        <System.ComponentModel.Description("符号無8Byte整数(UnsignedLong)")> _
            UINT64 = &H5
        <System.ComponentModel.Description("単精度浮動小数(Single/Float)")> _
            FLT = &H6
        <System.ComponentModel.Description("倍精度浮動小数(Double/LongFloat)")> _
            LFLT = &H7
    End Enum


    ''' <summary>
    ''' Indexed by hex digit value, so slot n holds the button for digit n; btnNum0_Click relies on
    ''' this to find the clicked button's caption.
    ''' </summary>
    Private _btnNum(15) As UnselectButton  'ボタンコントロールアレイ
    Private _DlgData As DialogData

    ''' <summary>
    ''' Raised only at the end of InitializeControls. Until then TextChanged marks input invalid and
    ''' rdoDEC_CheckedChanged does nothing, so the radio buttons checked during setup do not trigger
    ''' radix conversions on a half-built dialog.
    ''' </summary>
    Private _fInitComplete As Boolean
    ''' <summary>
    ''' Gate for FinishDialog; recomputed by txtNewData_TextChanged after every text change.
    ''' </summary>
    Private _fInputOK As Boolean

#Region "Instance Validation"
    '符号付 2Byte整数ﾊﾞﾘｭｰ入力のためのインスタンス(Short)
    Sub New(ByVal sTitle As String, _
            ByVal Current As Short, ByVal Min As Short, ByVal Max As Short, _
            Optional ByVal Limit As LimitType = LimitType.None)
        ' The call order matters: InitializeComponent creates the designer controls,
        ' InitializeControlsArray needs those controls, and InitializeControls needs _DlgData
        ' already filled in.
        MyBase.New()
        InitializeComponent()

        'ボタン配列定義
        InitializeControlsArray()

        ' Every later Select Case branches on this kind, so it must be set before
        ' InitializeControls runs.
        _DlgData.InType = ValueType.INT16

        _DlgData.Current = CType(Current, Short)
        ' A reversed range is swapped instead of rejected, e.g. Min=10, Max=-5 is stored as
        ' Min=-5, Max=10. Current is not clamped into the range.
        If (Min <= Max) Then
            _DlgData.Min = CType(Min, Short)
            _DlgData.Max = CType(Max, Short)
        Else
            _DlgData.Min = CType(Max, Short)
            _DlgData.Max = CType(Min, Short)
        End If
        _DlgData.DecPoint = 0
        ' Result starts as the caller's value, so a dialog closed without a valid edit reports the
        ' original.
        _DlgData.Result = CType(Current, Short)

        ' An empty title keeps the caption set in the designer.
        If sTitle <> "" Then
            Me.Text = sTitle
        End If

        'ダイアログコントロール初期化
        InitializeControls(Limit, False)
    End Sub

    '符号無 2Byte整数入力のためのインスタンス(Unsigned Short)
    Sub New(ByVal sTitle As String, _
            ByVal Current As UInt16, ByVal Min As UInt16, ByVal Max As UInt16, _
            Optional ByVal Limit As LimitType = LimitType.None)
        ' Same sequence as the Short overload, boxing all values as UInt16. Because the range can
        ' never be negative, the sign button stays disabled for this kind.
        MyBase.New()
        InitializeComponent()

        'ボタン配列定義
        InitializeControlsArray()

        _DlgData.InType = ValueType.UINT16

        _DlgData.Current = CType(Current, UInt16)
        ' Reversed bounds are swapped so that Min <= Max holds for the range checks in
        ' TextChanged.
        If (Min <= Max) Then
            _DlgData.Min = CType(Min, UInt16)
            _DlgData.Max = CType(Max, UInt16)
        Else
            _DlgData.Min = CType(Max, UInt16)
            _DlgData.Max = CType(Min, UInt16)
        End If
        _DlgData.DecPoint = 0
        _DlgData.Result = CType(Current, UInt16)

        If sTitle <> "" Then
            Me.Text = sTitle
        End If

        'ダイアログコントロール初期化
        InitializeControls(Limit, False)
    End Sub

    '符号付 4Byte整数入力のためのインスタンス(Int)
    Sub New(ByVal sTitle As String, _
            ByVal Current As Integer, ByVal Min As Integer, ByVal Max As Integer, _
            Optional ByVal Limit As LimitType = LimitType.None)
        ' Same sequence for 32-bit signed values; the sign key is enabled later only if the stored
        ' Min is negative.
        MyBase.New()
        InitializeComponent()

        'ボタン配列定義
        InitializeControlsArray()

        _DlgData.InType = ValueType.INT32

        _DlgData.Current = CType(Current, Integer)
        ' Swap keeps Min <= Max, e.g. (100, -100) becomes Min=-100, Max=100.
        If (Min <= Max) Then
            _DlgData.Min = CType(Min, Integer)
            _DlgData.Max = CType(Max, Integer)
        Else
            _DlgData.Min = CType(Max, Integer)
            _DlgData.Max = CType(Min, Integer)
        End If
        _DlgData.DecPoint = 0
        _DlgData.Result = CType(Current, Integer)

        If sTitle <> "" Then
            Me.Text = sTitle
        End If

        'ダイアログコントロール初期化
        InitializeControls(Limit, False)
    End Sub

    '符号無 4Byte整数入力のためのインスタンス(Unsigned Int)
    Sub New(ByVal sTitle As String, _
            ByVal Current As UInt32, ByVal Min As UInt32, ByVal Max As UInt32, _
            Optional ByVal Limit As LimitType = LimitType.None)
        ' Same sequence for 32-bit unsigned values; hex display for this kind pads to eight
        ' digits.
        MyBase.New()
        InitializeComponent()

        'ボタン配列定義
        InitializeControlsArray()

        _DlgData.InType = ValueType.UINT32

        _DlgData.Current = CType(Current, UInt32)
        If (Min <= Max) Then
            _DlgData.Min = CType(Min, UInt32)
            _DlgData.Max = CType(Max, UInt32)
        Else
            _DlgData.Min = CType(Max, UInt32)
            _DlgData.Max = CType(Min, UInt32)
        End If
        _DlgData.DecPoint = 0
        _DlgData.Result = CType(Current, UInt32)

        If sTitle <> "" Then
            Me.Text = sTitle
        End If

        'ダイアログコントロール初期化
        InitializeControls(Limit, False)
    End Sub

    '符号付 8Byte整数入力のためのインスタンス(Long)
    Sub New(ByVal sTitle As String, _
            ByVal Current As Long, ByVal Min As Long, ByVal Max As Long, _
            Optional ByVal Limit As LimitType = LimitType.None)
        ' Same sequence for 64-bit signed values; hex display for this kind pads to sixteen
        ' digits.
        MyBase.New()
        InitializeComponent()

        'ボタン配列定義
        InitializeControlsArray()

        _DlgData.InType = ValueType.INT64

        _DlgData.Current = CType(Current, Long)
        If (Min <= Max) Then
            _DlgData.Min = CType(Min, Long)
            _DlgData.Max = CType(Max, Long)
        Else
            _DlgData.Min = CType(Max, Long)
            _DlgData.Max = CType(Min, Long)
        End If
        _DlgData.DecPoint = 0
        _DlgData.Result = CType(Current, Long)

        If sTitle <> "" Then
            Me.Text = sTitle
        End If

        'ダイアログコントロール初期化
        InitializeControls(Limit, False)
    End Sub

    '符号無 8Byte整数入力のためのインスタンス(Unsigned Long)
    Sub New(ByVal sTitle As String, _
            ByVal Current As UInt64, ByVal Min As UInt64, ByVal Max As UInt64, _
            Optional ByVal Limit As LimitType = LimitType.None)
        ' Same sequence for 64-bit unsigned values, which have no sign entry at all.
        MyBase.New()
        InitializeComponent()

        'ボタン配列定義
        InitializeControlsArray()

        _DlgData.InType = ValueType.UINT64

        _DlgData.Current = CType(Current, UInt64)
        If (Min <= Max) Then
            _DlgData.Min = CType(Min, UInt64)
            _DlgData.Max = CType(Max, UInt64)
        Else
            _DlgData.Min = CType(Max, UInt64)
            _DlgData.Max = CType(Min, UInt64)
        End If
        _DlgData.DecPoint = 0
        _DlgData.Result = CType(Current, UInt64)

        If sTitle <> "" Then
            Me.Text = sTitle
        End If

        'ダイアログコントロール初期化
        InitializeControls(Limit, False)
    End Sub

    '単精度浮動小数点数入力のための実体(Single/Float)
    Sub New(ByVal sTitle As String, _
            ByVal Current As Single, ByVal Min As Single, ByVal Max As Single, ByVal DecimalPoint As Integer, _
            ByVal fExpView As Boolean)
        ' Floating overloads take a digit count and an exponent-display flag instead of a
        ' LimitType; they always pass LimitType.None, so entry is decimal only.
        MyBase.New()
        InitializeComponent()

        'ボタン配列定義
        InitializeControlsArray()

        _DlgData.InType = ValueType.FLT

        _DlgData.Current = CType(Current, [Single])
        If (Min <= Max) Then
            _DlgData.Min = CType(Min, [Single])
            _DlgData.Max = CType(Max, [Single])
        Else
            _DlgData.Min = CType(Max, [Single])
            _DlgData.Max = CType(Min, [Single])
        End If
        ' Out-of-range digit counts fall back to 0 rather than failing, e.g. DecimalPoint=9 gives
        ' DecPoint=0 and the plain "F" format.
        If (DecimalPoint < 0) OrElse (DecimalPoint > 7) Then
            _DlgData.DecPoint = 0
        Else
            _DlgData.DecPoint = DecimalPoint
        End If
        _DlgData.Result = CType(Current, [Single])

        If sTitle <> "" Then
            Me.Text = sTitle
        End If

        'ダイアログコントロール初期化
        InitializeControls(LimitType.None, fExpView)
    End Sub

    '倍精度浮動小数点数入力のための実体(Double/Float)
    Sub New(ByVal sTitle As String, _
            ByVal Current As Double, ByVal Min As Double, ByVal Max As Double, ByVal DecimalPoint As Integer, _
            ByVal fExpView As Boolean)
        ' Double overload; it allows up to 17 display digits, compared with 7 for Single.
        MyBase.New()
        InitializeComponent()

        'ボタン配列定義
        InitializeControlsArray()

        _DlgData.InType = ValueType.LFLT

        _DlgData.Current = CType(Current, [Double])
        If (Min <= Max) Then
            _DlgData.Min = CType(Min, [Double])
            _DlgData.Max = CType(Max, [Double])
        Else
            _DlgData.Min = CType(Max, [Double])
            _DlgData.Max = CType(Min, [Double])
        End If
        ' Same fallback as for Single but with the wider limit, e.g. DecimalPoint=12 is kept,
        ' while 18 becomes 0.
        If (DecimalPoint < 0) OrElse (DecimalPoint > 17) Then
            _DlgData.DecPoint = 0
        Else
            _DlgData.DecPoint = DecimalPoint
        End If
        _DlgData.Result = CType(Current, [Double])

        If sTitle <> "" Then
            Me.Text = sTitle
        End If

        'ダイアログコントロール初期化
        InitializeControls(LimitType.None, fExpView)
    End Sub

#End Region

#Region "Initialize Winddow"

    ''' <summary>
    ''' Fills _btnNum so that _btnNum(n) is the button whose hex digit value is n; it must run after
    ''' InitializeComponent has created the buttons.
    ''' </summary>
    Private Sub InitializeControlsArray()
        '0-9
        _btnNum(0) = btnNum0
        _btnNum(1) = btnNum1
        _btnNum(2) = btnNum2
        _btnNum(3) = btnNum3
        _btnNum(4) = btnNum4
        _btnNum(5) = btnNum5
        _btnNum(6) = btnNum6
        _btnNum(7) = btnNum7
        _btnNum(8) = btnNum8
        _btnNum(9) = btnNum9

        'A-F
        _btnNum(10) = btnNumA
        _btnNum(11) = btnNumB
        _btnNum(12) = btnNumC
        _btnNum(13) = btnNumD
        _btnNum(14) = btnNumE
        _btnNum(15) = btnNumF
    End Sub

    ''' <summary>
    ''' Builds the initial view from _DlgData: it formats the current value and bounds into the
    ''' labels, enables the dot, sign, radix and A-F keys for the kind, sets MaxLength, then raises
    ''' _fInitComplete and copies the current value into the text box. Because the flag is raised
    ''' before that copy, TextChanged validates the initial text and sets _fInputOK and the
    ''' background color; afterwards Result is reset to the exact Current.
    ''' </summary>
    Private Sub InitializeControls(ByVal Limit As LimitType, ByVal fExpView As Boolean)
        Dim sInit As String

        Select Case _DlgData.InType
            Case ValueType.INT16, ValueType.UINT16, ValueType.INT32, ValueType.UINT32, ValueType.INT64, ValueType.UINT64
                ' HEX1st and OnlyHEX both start in hex; None and OnlyDEC start in decimal.
                If (Limit = LimitType.OnlyHEX) OrElse (Limit = LimitType.HEX1st) Then
                    '整数値はHEXでダイアログ表示
                    ReViewIntegerData(True)
                Else
                    '整数値はDECでダイアログ表示
                    ReViewIntegerData(False)
                End If

            Case ValueType.FLT, ValueType.LFLT
                Dim sFMT As String

                '現在値とMin,Max設定表示
                If _DlgData.DecPoint = 0 Then
                    ' With DecPoint 0 the format carries no precision, so .NET's default precision
                    ' applies; otherwise it becomes, for example, "F3", which shows 1.5 as
                    ' "1.500", or "E3", which shows it as "1.500E+000".
                    If fExpView Then
                        sFMT = "E"
                    Else
                        sFMT = "F"
                    End If
                Else
                    If fExpView Then
                        sFMT = "E" & _DlgData.DecPoint.ToString
                    Else
                        sFMT = "F" & _DlgData.DecPoint.ToString
                    End If
                End If
                If _DlgData.InType = ValueType.FLT Then
                    lblCurrentData.Text = CType(_DlgData.Current, [Single]).ToString(sFMT)
                    lblMin.Text = CType(_DlgData.Min, [Single]).ToString(sFMT)
                    lblMax.Text = CType(_DlgData.Max, [Single]).ToString(sFMT)
                    ' Long bound texts are switched to scientific form, e.g. -1234567890 with "F2"
                    ' gives "-1234567890.00" (14 characters), which is then shown as
                    ' "-1.2345678900E+009".
                    If lblMin.Text.Length > 12 Then
                        lblMin.Text = CType(_DlgData.Min, [Single]).ToString("E10")
                    End If
                    If lblMax.Text.Length > 12 Then
                        lblMax.Text = CType(_DlgData.Max, [Single]).ToString("E10")
                    End If
                Else
                    lblCurrentData.Text = CType(_DlgData.Current, [Double]).ToString(sFMT)
                    lblMin.Text = CType(_DlgData.Min, [Double]).ToString(sFMT)
                    lblMax.Text = CType(_DlgData.Max, [Double]).ToString(sFMT)
                    If lblMin.Text.Length > 12 Then
                        ' Same length limit as for Single, but the Double bounds are reformatted
                        ' with 20 mantissa digits.
                        lblMin.Text = CType(_DlgData.Min, [Double]).ToString("E20")
                    End If
                    If lblMax.Text.Length > 12 Then
                        lblMax.Text = CType(_DlgData.Max, [Double]).ToString("E20")
                    End If
                End If

            ' An unknown kind returns before _fInitComplete is set, so the text box never
            ' validates and OK never closes the dialog.
            Case Else
                Console.WriteLine("frmInputValue.InitializeControls NG!!!")
                Exit Sub
        End Select

        '入力Text初期化
        sInit = lblCurrentData.Text

        '符号入力ｻﾎﾟｰﾄ
        If _DlgData.InType = ValueType.FLT OrElse _
            _DlgData.InType = ValueType.LFLT Then       '浮動小数点数は常に可能
            ' Floating kinds always allow a decimal point and a sign; EditSign still decides where
            ' the sign goes.
            btnDot.Enabled = True
            btnSign.Enabled = True
        Else
            ' Integer kinds never take a dot. Of these, only signed kinds whose stored Min is
            ' negative get a sign button, and the unsigned kinds never do.
            btnDot.Enabled = False                      '整数値はMinで判断
            btnSign.Enabled = False

            Select Case _DlgData.InType
                Case ValueType.INT16
                    If CType(_DlgData.Min, [Int16]) < 0 Then
                        'Minに負数があれば符号設定変更可能
                        btnSign.Enabled = True
                    End If

                Case ValueType.INT32
                    If CType(_DlgData.Min, [Int32]) < 0 Then
                        'Minに負数があれば符号設定変更可能
                        btnSign.Enabled = True
                    End If

                Case ValueType.INT64
                    If CType(_DlgData.Min, [Int64]) < 0 Then
                        'Minに負数があれば符号設定変更可能
                        btnSign.Enabled = True
                    End If

            End Select
        End If

        'HEX/DEC初期設定
        If (Limit = LimitType.OnlyDEC) OrElse (_DlgData.InType = ValueType.FLT) OrElse (_DlgData.InType = ValueType.LFLT) Then
            ' Floating kinds and OnlyDEC lock the dialog to decimal. Setting Checked here raises
            ' rdoDEC_CheckedChanged, but that handler returns early because _fInitComplete is
            ' still False.
            rdoDEC.Enabled = True
            rdoDEC.Checked = True

            rdoHEX.Enabled = False
        ElseIf (Limit = LimitType.OnlyHEX) Then
            rdoDEC.Enabled = False
            rdoHEX.Enabled = True
            rdoHEX.Checked = True
        Else
            rdoDEC.Enabled = True
            rdoHEX.Enabled = True
            If (Limit = LimitType.HEX1st) Then
                rdoHEX.Checked = True
            Else
                rdoDEC.Checked = True
            End If
        End If

        ' Letter keys follow the radix, so in decimal mode A-F are disabled.
        btnNumA.Enabled = rdoHEX.Checked
        btnNumB.Enabled = rdoHEX.Checked
        btnNumC.Enabled = rdoHEX.Checked
        btnNumD.Enabled = rdoHEX.Checked
        btnNumE.Enabled = rdoHEX.Checked
        btnNumF.Enabled = rdoHEX.Checked

        '指数表現可能には'E'利用可能
        If _DlgData.InType = ValueType.FLT OrElse _
            _DlgData.InType = ValueType.LFLT Then
            ' Re-enables E after the line above disabled it, because floating kinds are always
            ' decimal but still need E for exponent entry.
            btnNumE.Enabled = True
        End If

        '入力最大文字数設定
        If lblMin.Text.Length > lblMax.Text.Length Then
            ' The limit is the longer of the two bound texts, e.g. an INT16 range -32768..32767 in
            ' decimal gives 6 characters, and in hex ("8000"/"7FFF") gives 4.
            txtNewData.MaxLength = lblMin.Text.Length
        Else
            txtNewData.MaxLength = lblMax.Text.Length
        End If

        '初期ｾｯﾄ全て完了した時点から有効
        _fInitComplete = True

        'Max,Min更新後に入力Textに表示
        txtNewData.Text = sInit
        ' The shown text may be rounded, so Result keeps the exact value passed in until edited.
        _DlgData.Result = _DlgData.Current
        ' Selecting all of the seeded text makes the first typed key or button replace it instead
        ' of appending to it.
        txtNewData.SelectionStart = 0
        txtNewData.SelectionLength = txtNewData.Text.Length
    End Sub

    ''' <summary>
    ''' Rewrites only the current, min and max labels in the requested radix; the text box is left
    ''' unchanged. Hex output is zero-padded to the type's width, e.g. UINT16 255 gives "00FF", and
    ''' negative signed values appear in two's complement, e.g. INT16 -1 gives "FFFF".
    ''' </summary>
    Private Sub ReViewIntegerData(ByVal fHex As Boolean)
        Select Case _DlgData.InType
            Case ValueType.INT16
                If fHex Then
                    lblCurrentData.Text = CType(_DlgData.Current, [Int16]).ToString("X4")
                    lblMin.Text = CType(_DlgData.Min, [Int16]).ToString("X4")
                    lblMax.Text = CType(_DlgData.Max, [Int16]).ToString("X4")
                Else
                    lblCurrentData.Text = CType(_DlgData.Current, [Int16]).ToString
                    lblMin.Text = CType(_DlgData.Min, [Int16]).ToString
                    lblMax.Text = CType(_DlgData.Max, [Int16]).ToString
                End If

            Case ValueType.UINT16
                If fHex Then
                    lblCurrentData.Text = CType(_DlgData.Current, [UInt16]).ToString("X4")
                    lblMin.Text = CType(_DlgData.Min, [UInt16]).ToString("X4")
                    lblMax.Text = CType(_DlgData.Max, [UInt16]).ToString("X4")
                Else
                    lblCurrentData.Text = CType(_DlgData.Current, [UInt16]).ToString
                    lblMin.Text = CType(_DlgData.Min, [UInt16]).ToString
                    lblMax.Text = CType(_DlgData.Max, [UInt16]).ToString
                End If

            Case ValueType.INT32
                If fHex Then
                    lblCurrentData.Text = CType(_DlgData.Current, [Int32]).ToString("X8")
                    lblMin.Text = CType(_DlgData.Min, [Int32]).ToString("X8")
                    lblMax.Text = CType(_DlgData.Max, [Int32]).ToString("X8")
                Else
                    lblCurrentData.Text = CType(_DlgData.Current, [Int32]).ToString
                    lblMin.Text = CType(_DlgData.Min, [Int32]).ToString
                    lblMax.Text = CType(_DlgData.Max, [Int32]).ToString
                End If

            Case ValueType.UINT32
                If fHex Then
                    lblCurrentData.Text = CType(_DlgData.Current, [UInt32]).ToString("X8")
                    lblMin.Text = CType(_DlgData.Min, [UInt32]).ToString("X8")
                    lblMax.Text = CType(_DlgData.Max, [UInt32]).ToString("X8")
                Else
                    lblCurrentData.Text = CType(_DlgData.Current, [UInt32]).ToString
                    lblMin.Text = CType(_DlgData.Min, [UInt32]).ToString
                    lblMax.Text = CType(_DlgData.Max, [UInt32]).ToString
                End If

            Case ValueType.INT64
                If fHex Then
                    lblCurrentData.Text = CType(_DlgData.Current, [Int64]).ToString("X16")
                    lblMin.Text = CType(_DlgData.Min, [Int64]).ToString("X16")
                    lblMax.Text = CType(_DlgData.Max, [Int64]).ToString("X16")
                Else
                    lblCurrentData.Text = CType(_DlgData.Current, [Int64]).ToString
                    lblMin.Text = CType(_DlgData.Min, [Int64]).ToString
                    lblMax.Text = CType(_DlgData.Max, [Int64]).ToString
                End If

            Case ValueType.UINT64
                If fHex Then
                    lblCurrentData.Text = CType(_DlgData.Current, [UInt64]).ToString("X16")
                    lblMin.Text = CType(_DlgData.Min, [UInt64]).ToString("X16")
                    lblMax.Text = CType(_DlgData.Max, [UInt64]).ToString("X16")
                Else
                    lblCurrentData.Text = CType(_DlgData.Current, [UInt64]).ToString
                    lblMin.Text = CType(_DlgData.Min, [UInt64]).ToString
                    lblMax.Text = CType(_DlgData.Max, [UInt64]).ToString
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Boxed value of the dialog's own kind; it equals Current unless the last text change produced
    ''' a valid in-range number.
    ''' </summary>
    Public ReadOnly Property Result() As Object
        Get
            Return _DlgData.Result
        End Get
    End Property

    ''' <summary>
    ''' Converts Result with CType; if the conversion throws, the exception is logged to the console
    ''' and the caller's Current is returned in this type instead.
    ''' </summary>
    Public ReadOnly Property ResultToINT16() As [Int16]
        Get
            Try
                Return CType(_DlgData.Result, [Int16])
            Catch ex As Exception
                Console.WriteLine("frmInputValue.ResultToINT16() Failured...{0}{1}", vbCrLf, ex.ToString)
                Return CType(_DlgData.Current, [Int16])
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Same conversion-with-fallback pattern, targeting UInt16.
    ''' </summary>
    Public ReadOnly Property ResultToUINT16() As [UInt16]
        Get
            Try
                Return CType(_DlgData.Result, [UInt16])
            Catch ex As Exception
                Console.WriteLine("frmInputValue.ResultToUINT16() Failured...{0}{1}", vbCrLf, ex.ToString)
                Return CType(_DlgData.Current, [UInt16])
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Same pattern for Int32; the catch returns the caller's original value.
    ''' </summary>
    Public ReadOnly Property ResultToINT32() As [Int32]
        Get
            Try
                Return CType(_DlgData.Result, [Int32])
            Catch ex As Exception
                Console.WriteLine("frmInputValue.ResultToINT32() Failured...{0}{1}", vbCrLf, ex.ToString)
                Return CType(_DlgData.Current, [Int32])
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Same pattern for UInt32.
    ''' </summary>
    Public ReadOnly Property ResultToUINT32() As [UInt32]
        Get
            Try
                Return CType(_DlgData.Result, [UInt32])
            Catch ex As Exception
                Console.WriteLine("frmInputValue.ResultToUINT32() Failured...{0}{1}", vbCrLf, ex.ToString)
                Return CType(_DlgData.Current, [UInt32])
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Same pattern for Int64.
    ''' </summary>
    Public ReadOnly Property ResultToINT64() As [Int64]
        Get
            Try
                Return CType(_DlgData.Result, [Int64])
            Catch ex As Exception
                Console.WriteLine("frmInputValue.ResultToINT64() Failured...{0}{1}", vbCrLf, ex.ToString)
                Return CType(_DlgData.Current, [Int64])
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Same pattern for UInt64.
    ''' </summary>
    Public ReadOnly Property ResultToUINT64() As [UInt64]
        Get
            Try
                Return CType(_DlgData.Result, [UInt64])
            Catch ex As Exception
                Console.WriteLine("frmInputValue.ResultToUINT64() Failured...{0}{1}", vbCrLf, ex.ToString)
                Return CType(_DlgData.Current, [UInt64])
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Same pattern for Single.
    ''' </summary>
    Public ReadOnly Property ResultToFLT() As [Single]
        Get
            Try
                Return CType(_DlgData.Result, [Single])
            Catch ex As Exception
                Console.WriteLine("frmInputValue.ResultToFLT() Failured...{0}{1}", vbCrLf, ex.ToString)
                Return CType(_DlgData.Current, [Single])
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Same pattern for Double.
    ''' </summary>
    Public ReadOnly Property ResultToLFLT() As [Double]
        Get
            Try
                Return CType(_DlgData.Result, [Double])
            Catch ex As Exception
                Console.WriteLine("frmInputValue.ResultToLFLT() Failured...{0}{1}", vbCrLf, ex.ToString)
                Return CType(_DlgData.Current, [Double])
            End Try
        End Get
    End Property


    ''' <summary>
    ''' The button only asks FinishDialog to close; an invalid entry leaves the dialog open.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'OK(完了)判定処理
        FinishDialog()
    End Sub

    ''' <summary>
    ''' Assigning DialogResult on a modal form closes it, so this closes only when the current text
    ''' validated; otherwise the call has no effect.
    ''' </summary>
    Private Sub FinishDialog()
        If _fInputOK Then
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    '入力データClear
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' Clearing raises TextChanged; empty text fails every parse, so the entry becomes invalid
        ' and turns yellow.
        txtNewData.Clear()
    End Sub

    '入力文字の後退処理
    Private Sub btnBackSpace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        EditBackSpace()
    End Sub

    ''' <summary>
    ''' With no selection it deletes the character before the caret, e.g. "1234" with the caret at 2
    ''' becomes "134" with the caret at 1. With a selection it deletes the selected span and leaves
    ''' the caret at its start, e.g. "1234" with 2 characters selected from 1 becomes "14".
    ''' </summary>
    Private Sub EditBackSpace()
        Dim iPos As Integer, sWork As String

        With txtNewData
            iPos = .SelectionStart - 1

            ' With the caret already at position 0 there is nothing to delete, and the caret stays
            ' at 0.
            If iPos < 0 Then iPos = 0

            If .SelectionLength = 0 Then
                If .SelectionStart <> 0 Then
                    sWork = Strings.Left(.Text, .SelectionStart - 1)
                    .Text = sWork & Strings.Right(.Text, Len(.Text) - .SelectionStart)
                End If
            Else
                iPos = .SelectionStart
                sWork = Strings.Left(.Text, .SelectionStart)
                .Text = sWork & Strings.Right(.Text, Len(.Text) - .SelectionStart - .SelectionLength)
            End If

            ' Assigning Text resets the caret, so the computed position is put back.
            .SelectionStart = iPos
        End With
    End Sub

    '入力値ﾎﾞﾀﾝ入力
    Private Sub btnNum0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNum0.Click, _
            btnNum1.Click, btnNum2.Click, btnNum3.Click, _
            btnNum4.Click, btnNum5.Click, btnNum6.Click, _
            btnNum7.Click, btnNum8.Click, btnNum9.Click, _
            btnNumA.Click, btnNumB.Click, btnNumC.Click, _
            btnNumD.Click, btnNumE.Click, btnNumF.Click

        Dim num As Integer

        ' The digit comes from the control name after the six-character prefix, read as hex, e.g.
        ' "btnNumA" gives "A", which is 10. The inserted text is the caption of _btnNum(10), not
        ' the name.
        num = Int32.Parse(CType(sender, UnselectButton).Name.Substring(6), Globalization.NumberStyles.HexNumber)
        EditInputCharacter(_btnNum(num).Text)
    End Sub

    '入力値上への追加
    Private Sub EditInputCharacter(ByVal strChar As String)
        ' Inserts one character at the caret, or replaces the selection with it, and moves the
        ' caret just past it. For floating kinds, an "E" typed when an E already exists removes
        ' the existing E instead, so the key acts as a toggle.
        Dim iExp As Integer = -1, iPos As Integer, sTemp As String

        ' Only single characters are handled; longer or empty strings are ignored.
        If strChar.Length <> 1 Then Exit Sub      '本Subは１文字入力用

        With txtNewData
            iPos = .SelectionStart + 1

            If .SelectionLength = 0 Then
                If strChar = "E" Then
                    '指数表現を否定しない場合はE位置を考慮
                    If _DlgData.InType = ValueType.FLT OrElse _
                        _DlgData.InType = ValueType.LFLT Then
                        ' IndexOf returns -1 when there is no E yet, which sends the call down the
                        ' normal insert path.
                        iExp = .Text.IndexOf("E"c)
                    End If
                End If
                If iExp = -1 Then
                    '通常入力
                    sTemp = Strings.Left(.Text, .SelectionStart) & strChar & Strings.Right(.Text, Len(.Text) - .SelectionStart)

                    ' MaxLength 0 is treated as unlimited; an insertion that would exceed the
                    ' limit is dropped without any change.
                    If (.MaxLength = 0) Or Len(sTemp) <= .MaxLength Then
                        .Text = sTemp
                        .SelectionStart = iPos
                    End If

                Else
                    '指数表現の入力はSelectionStartに係らず一文字削除
                    iPos = .SelectionStart - 1
                    If iPos < iExp Then iPos = iExp
                    ' Mid is 1-based, so Mid(text, 1, iExp) is everything before the E, e.g.
                    ' "1.5E3" becomes "1.53" and the caret is held at or after the old E position.
                    .Text = Mid(.Text, 1, iExp) & .Text.Substring(iExp + 1)
                    .SelectionStart = iPos

                End If

            Else
                '選択状態はSelection解除＆文字追加
                sTemp = Strings.Left(.Text, .SelectionStart) & strChar
                ' The text outside the selection is kept on both sides and the new character takes
                ' the selection's place; the caret lands one past the selection start.
                .Text = sTemp & Strings.Right(.Text, Len(.Text) - .SelectionStart - .SelectionLength)
                .SelectionStart = iPos

            End If
        End With
    End Sub

    Private Sub btnDot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDot.Click
        'Decimal point入力
        EditDecimalPoint()
    End Sub

    ''' <summary>
    ''' Adds a decimal point with a leading zero where needed: empty text gives "0.", and "-" gives
    ''' "-0.". It refuses when the text already has a point or when a minus sign lies at or after
    ''' the caret.
    ''' </summary>
    Private Sub EditDecimalPoint()
        Dim iCount As Integer

        With txtNewData
            If .Text = "" Then
                .Text = "0."
                .SelectionStart = 2
                Exit Sub

            ElseIf .Text = "-" Then
                .Text = "-0."
                .SelectionStart = 3
                Exit Sub

            End If

            '既に小数点があれば入力しない
            For iCount = 1 To Len(.Text)
                ' Mid is 1-based here, so the loop scans every character of the text for an
                ' existing point.
                If Mid(.Text, iCount, 1) = "." Then
                    '既に存在
                    Exit Sub        'No Target
                End If
            Next

            '中間にﾏｲﾅｽは入力不可能
            For iCount = .SelectionStart To Len(.Text)
                ' Scans from the caret to the end, so the point cannot go before a sign, e.g.
                ' "-12" with the caret at 0, or "1E-5" with the caret before the "-".
                If Mid(.Text, iCount + 1, 1) = "-" Then
                    Exit Sub
                End If
            Next

            '空白時に先頭に"0."を表示
            If .SelectionStart = 0 Then EditInputCharacter("0")
            ' At the caret's start a "0" is inserted first, so "5" with the caret at 0 becomes
            ' "0.5".
            EditInputCharacter(".")
        End With
    End Sub

    '符号入力
    Private Sub btnSign_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSign.Click
        EditSign()
    End Sub

    ''' <summary>
    ''' Toggles a minus sign. For floating kinds with a negative Min and the caret in the mantissa,
    ''' it toggles the leading sign; otherwise, if an E exists, it cycles the exponent sign: "+"
    ''' becomes "-", no sign gets "-", and "-" is removed. For integer kinds it always toggles the
    ''' leading sign, so callers must check Min first.
    ''' </summary>
    Private Sub EditSign()
        Dim iPos As Integer, iSelCount As Integer
        Dim iExp As Integer, fMinus As Boolean

        With txtNewData
            If (_DlgData.InType = ValueType.FLT OrElse _
                _DlgData.InType = ValueType.LFLT) Then
                '浮動小数点数の判定する場合

                '指数表現を否定しない場合はE位置を考慮
                iExp = .Text.IndexOf("E"c)

                'Minに負数があれば先頭にMinus符号付与可能
                fMinus = False
                If _DlgData.InType = ValueType.FLT Then
                    ' A leading minus is offered only when the range reaches below zero; otherwise
                    ' the key works on the exponent alone, and does nothing when there is no E.
                    If CType(_DlgData.Min, [Single]) < 0 Then fMinus = True
                Else
                    If CType(_DlgData.Min, [Double]) < 0 Then fMinus = True
                End If

                If fMinus Then
                    '先頭にMinus符号が付与可能なとき

                    If (iExp = -1) OrElse (.SelectionStart <= iExp) Then
                        '仮数部の符号切り替え
                        If Mid(.Text, 1, 1) <> "-" Then
                            '先頭にMinus符号なければ先頭に符号を追加
                            iPos = .SelectionStart + 1
                            iSelCount = .SelectionLength
                            ' Moving the caret to 0 makes EditInputCharacter insert at the front;
                            ' the saved caret is then restored one place to the right to follow
                            ' the shifted text.
                            .SelectionStart = 0 : .SelectionLength = 0
                            EditInputCharacter("-")
                            .SelectionStart = iPos : .SelectionLength = iSelCount
                        Else
                            iPos = .SelectionStart - 1
                            If iPos < 0 Then iPos = 0
                            ' Drops the leading minus and moves the caret back one place, never
                            ' below 0.
                            .Text = Strings.Right(.Text, Len(.Text) - 1)
                            .SelectionStart = iPos
                        End If
                        ' The mantissa was handled, so the exponent is not touched in the same key
                        ' press.
                        Exit Sub    'terminate
                    End If
                End If

                If iExp <> -1 Then
                    'E以降の数値にMinus符号付与

                    If (.Text.Length > iExp + 1) AndAlso (.Text.Substring(iExp + 1, 1) = "+") Then
                        iPos = .SelectionStart : iSelCount = .SelectionLength
                        ' Replaces the "+" that the "E" display formats produce, e.g. "1.500E+003"
                        ' becomes "1.500E-003", keeping the caret and selection.
                        .Text = Mid(.Text, 1, iExp + 1) & "-" & .Text.Substring(iExp + 2)
                        .SelectionStart = iPos : .SelectionLength = iSelCount
                        Exit Sub
                    End If

                    ' Adds a sign right after the E when the E is last or is followed by a digit,
                    ' e.g. "1.5E3" becomes "1.5E-3".
                    If (.Text.Length = iExp + 1) OrElse _
                        (.Text.Substring(iExp + 1, 1) <> "-") Then
                        'E以降最後までに'-'が無ければ追加する
                        iPos = .SelectionStart + 1
                        iSelCount = .SelectionLength
                        .SelectionStart = iExp + 1 : .SelectionLength = 0
                        EditInputCharacter("-")
                        .SelectionStart = iPos : .SelectionLength = iSelCount

                    Else
                        'E以降に'-'が有ったらEを無視して位置移動後削除処理
                        iPos = .SelectionStart - 1
                        If iPos < iExp Then iPos = iExp
                        ' Removes the "-" that follows the E, e.g. "1.5E-3" becomes "1.5E3", with
                        ' the caret kept at or after the E.
                        .Text = Mid(.Text, 1, iExp + 1) & .Text.Substring(iExp + 2)
                        .SelectionStart = iPos

                    End If
                End If

            Else
                '先頭にMinus符号なければ追加、有れば削除
                If Mid(.Text, 1, 1) <> "-" Then
                    ' Integer path: same add-at-front or remove-from-front toggle as the mantissa
                    ' case above.
                    iPos = .SelectionStart + 1
                    iSelCount = .SelectionLength
                    .SelectionStart = 0 : .SelectionLength = 0
                    EditInputCharacter("-")
                    .SelectionStart = iPos : .SelectionLength = iSelCount
                Else
                    iPos = .SelectionStart - 1
                    If iPos < 0 Then iPos = 0
                    .Text = Strings.Right(.Text, Len(.Text) - 1)
                    .SelectionStart = iPos
                End If
            End If

        End With
    End Sub

    'Min/Max表示クリックで入力値に設定
    Private Sub lblMin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMin.Click
        With txtNewData
            ' Copies the label text as shown, so in hex mode the hex text is copied and it parses
            ' under the current radix; TextChanged then validates it.
            .Text = lblMin.Text
            .SelectionStart = .Text.Length
        End With
    End Sub

    Private Sub lblMax_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMax.Click
        With txtNewData
            ' Same as lblMin_Click, using the maximum bound text.
            .Text = lblMax.Text
            .SelectionStart = .Text.Length
        End With
    End Sub

    '数値基数の切り替え
    Private Sub rdoDEC_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoDEC.CheckedChanged
        ' Only rdoDEC's event is handled, but it fires in both directions, because switching to
        ' HEX unchecks DEC. It therefore converts the existing text either way, redraws the
        ' labels, and refreshes the letter keys and MaxLength.
        If Not _fInitComplete Then Exit Sub     '初期化完了後から有効

        If rdoDEC.Checked Then
            'HEX表記をDEC表記に変換
            Try
                Select Case _DlgData.InType
                    Case ValueType.INT16
                        ' The text is read as hex in the type's own width, so for signed kinds the
                        ' top bit gives a negative value, e.g. INT16 "FFFF" becomes "-1".
                        Dim [iN] As [Int16] = Int16.Parse(txtNewData.Text, Globalization.NumberStyles.HexNumber)
                        txtNewData.Text = [iN].ToString

                    Case ValueType.UINT16
                        Dim [iN] As [UInt16] = UInt16.Parse(txtNewData.Text, Globalization.NumberStyles.HexNumber)
                        txtNewData.Text = [iN].ToString

                    Case ValueType.INT32
                        Dim [iN] As [Int32] = Int32.Parse(txtNewData.Text, Globalization.NumberStyles.HexNumber)
                        txtNewData.Text = [iN].ToString

                    Case ValueType.UINT32
                        Dim [iN] As [UInt32] = UInt32.Parse(txtNewData.Text, Globalization.NumberStyles.HexNumber)
                        txtNewData.Text = [iN].ToString

                    Case ValueType.INT64
                        Dim [iN] As [Int64] = Int64.Parse(txtNewData.Text, Globalization.NumberStyles.HexNumber)
                        txtNewData.Text = [iN].ToString

                    Case ValueType.UINT64
                        Dim [iN] As [UInt64] = UInt64.Parse(txtNewData.Text, Globalization.NumberStyles.HexNumber)
                        txtNewData.Text = [iN].ToString

                End Select

            Catch ex As Exception
                ' Text that does not parse in the old radix is discarded rather than
                ' reinterpreted.
                txtNewData.Clear()

            Finally
                ' Finally redraws the labels in decimal even when the conversion failed, so they
                ' always match the checked radix.
                ReViewIntegerData(False)
            End Try

        Else
            '10進数のDEC表記をHEX表記に変換
            Try
                Select Case _DlgData.InType
                    Case ValueType.INT16
                        Dim [iN] As [Int16] = Int16.Parse(txtNewData.Text)
                        ' "X" has no padding, so 255 becomes "FF" while the labels show padded
                        ' widths such as "00FF".
                        txtNewData.Text = [iN].ToString("X")

                    Case ValueType.UINT16
                        Dim [iN] As [UInt16] = UInt16.Parse(txtNewData.Text)
                        txtNewData.Text = [iN].ToString("X")

                    Case ValueType.INT32
                        Dim [iN] As [Int32] = Int32.Parse(txtNewData.Text)
                        txtNewData.Text = [iN].ToString("X")

                    Case ValueType.UINT32
                        Dim [iN] As [UInt32] = UInt32.Parse(txtNewData.Text)
                        txtNewData.Text = [iN].ToString("X")

                    Case ValueType.INT64
                        Dim [iN] As [Int64] = Int64.Parse(txtNewData.Text)
                        txtNewData.Text = [iN].ToString("X")

                    Case ValueType.UINT64
                        Dim [iN] As [UInt64] = UInt64.Parse(txtNewData.Text)
                        txtNewData.Text = [iN].ToString("X")

                End Select

            Catch ex As Exception
                txtNewData.Clear()

            Finally
                ' Labels switch to padded hex whether or not the conversion of the text succeeded.
                ReViewIntegerData(True)
            End Try
        End If

        '数値基数に応じたコントロールイネーブル状態設定
        btnNumA.Enabled = rdoHEX.Checked
        ' Letter keys follow the new radix.
        btnNumB.Enabled = rdoHEX.Checked
        btnNumC.Enabled = rdoHEX.Checked
        btnNumD.Enabled = rdoHEX.Checked
        btnNumE.Enabled = rdoHEX.Checked
        btnNumF.Enabled = rdoHEX.Checked

        '入力最大文字数設定
        If lblMin.Text.Length > lblMax.Text.Length Then
            ' MaxLength follows the bound text in the new radix, e.g. INT32 1..2147483647 allows
            ' 10 characters in decimal but 8 in hex ("7FFFFFFF").
            txtNewData.MaxLength = lblMin.Text.Length
        Else
            txtNewData.MaxLength = lblMax.Text.Length
        End If
    End Sub

    '入力完了=OKボタンのトリガキーのイベント検知
    Private Sub txtNewData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles txtNewData.KeyDown
        ' Enter acts like OK and closes only on valid input; Escape cancels. Marking the key
        ' handled keeps the text box from processing it further.
        Select Case e.KeyCode
            Case Keys.Enter
                FinishDialog()
                e.Handled = True

            Case Keys.Escape
                Me.DialogResult = DialogResult.Cancel
                e.Handled = True
        End Select
    End Sub

    '入力データを取得(KeyPress)判定処理
    Private Sub txtNewData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                Handles txtNewData.KeyPress
        ' Filters typed characters. Dot, sign and exponent keys are applied through the same Edit
        ' routines as the buttons and then suppressed, so the text box never inserts them itself;
        ' only digits, hex letters valid for the radix and Backspace pass through to the text box.
        Dim iAsc As Integer = Asc(e.KeyChar), fEntered As Boolean = False

        Select Case iAsc
            ' A typed dot is ignored for integer kinds; for floating kinds EditDecimalPoint
            ' inserts it.
            Case Asc("."c)
                If (_DlgData.InType = ValueType.FLT OrElse _
                    _DlgData.InType = ValueType.LFLT) Then
                    'Decimal Pointは浮動小数点数にのみ許可
                    EditDecimalPoint()
                End If


            ' Both "+" and "-" toggle the sign. Integers accept them only in decimal mode and only
            ' when the stored Min is negative.
            Case Asc("+"c), Asc("-"c)
                If (_DlgData.InType = ValueType.FLT OrElse _
                    _DlgData.InType = ValueType.LFLT) Then
                    '浮動小数点数に符号付与
                    EditSign()

                ElseIf Not rdoHEX.Checked Then
                    '整数値の場合
                    '符号付整数でMinに負数があれば符号入力可能
                    If _DlgData.InType = ValueType.INT16 Then
                        If CType(_DlgData.Min, [Int16]) < 0 Then EditSign()

                    ElseIf _DlgData.InType = ValueType.INT32 Then
                        If CType(_DlgData.Min, [Int32]) < 0 Then EditSign()

                    ElseIf _DlgData.InType = ValueType.INT64 Then
                        If CType(_DlgData.Min, [Int64]) < 0 Then EditSign()

                    End If

                End If

            Case Else
                '指数表現入力可能判定
                If (_DlgData.InType = ValueType.FLT OrElse _
                    _DlgData.InType = ValueType.LFLT) Then
                    ' Either case of "e" goes through EditInputCharacter, which inserts an E or
                    ' removes an existing one, and fEntered stays False so the raw key is dropped.
                    If (iAsc = Asc("E"c)) OrElse (iAsc = Asc("e"c)) Then
                        '指数表現入力可能な判定を行う
                        EditInputCharacter("E")
                        Exit Select
                    End If
                End If

                ' Lowercase a-f is shifted to uppercase, e.g. "c" (99) becomes "C" (67), so hex
                ' text stays uppercase; in decimal mode it is rejected afterwards anyway.
                If (iAsc >= Asc("a"c)) AndAlso (iAsc <= Asc("f"c)) Then
                    '小文字→大文字
                    iAsc = iAsc - (Asc("a"c) - Asc("A"c))
                    e.KeyChar = Chr(iAsc)
                End If

                ' Accepted keys are inserted by the text box itself, which also applies MaxLength.
                fEntered = KeyCheckOnlyNumber(iAsc)
        End Select

        If Not fEntered Then
            '入力否定
            e.KeyChar = ChrW(0)
            e.Handled = True
        End If
    End Sub

    '入力されてよい文字をチェックする(KeyPress)
    Private Function KeyCheckOnlyNumber(ByVal KeyData As Integer) As Boolean
        '0-9
        Select Case KeyData
            ' Backspace is allowed so the text box can do its own deletion.
            Case Asc(ControlChars.Back)             'BackSpaceキー
                Return True                         'キーを押すことを許可する

            Case Asc("0"c) To Asc("9"c)             '0～9のみ
                Return True                         'キーを押すことを許可する

            ' Letters are accepted only when hex is checked; floating kinds never reach this with
            ' E, which is handled earlier.
            Case Asc("A"c) To Asc("F"c)             'A～Fのみ
                If rdoHEX.Checked Then
                    Return True
                End If
                Return False                        'キーを押すことを許可しない

            Case Else
                Return False                        'キーを押すことを許可しない
        End Select
    End Function

    'TextChange時のText→data変換変換時にdata自体に制限が無いため手入力も考慮して対応
    Private Sub txtNewData_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txtNewData.TextChanged

        ' Revalidates the whole text after every change. Before initialization finishes, every
        ' change counts as invalid. After that, the text is parsed in the checked radix and
        ' compared with Min..Max: a value in range sets _fInputOK and Result, and a parse failure
        ' or a value outside the range clears _fInputOK and resets Result to Current. For example,
        ' with INT16 0..100, "150" turns yellow, and hex "64" (100) is accepted.
        If Not _fInitComplete Then
            _fInputOK = False
        Else
            Select Case _DlgData.InType
                Case ValueType.INT16
                    Try
                        Dim [iN] As [Int16]
                        If rdoDEC.Checked Then
                            ' Decimal parsing uses the default integer style, which accepts a
                            ' leading sign and surrounding spaces.
                            [iN] = Int16.Parse(txtNewData.Text)
                        Else
                            ' HexNumber parsing accepts no sign; a hex text with its top bit set
                            ' gives a negative value for the signed kinds.
                            [iN] = Int16.Parse(txtNewData.Text, Globalization.NumberStyles.HexNumber)
                        End If

                        If ([iN] >= CType(_DlgData.Min, [Int16])) AndAlso _
                            ([iN] <= CType(_DlgData.Max, [Int16])) Then
                            _fInputOK = True
                            _DlgData.Result = [iN]
                        Else
                            _fInputOK = False
                            _DlgData.Result = _DlgData.Current
                        End If

                    Catch ex As Exception
                        _fInputOK = False
                        _DlgData.Result = _DlgData.Current
                    End Try

                Case ValueType.UINT16
                    Try
                        Dim [iN] As [UInt16]
                        If rdoDEC.Checked Then
                            [iN] = UInt16.Parse(txtNewData.Text)
                        Else
                            [iN] = UInt16.Parse(txtNewData.Text, Globalization.NumberStyles.HexNumber)
                        End If

                        If ([iN] >= CType(_DlgData.Min, [UInt16])) AndAlso _
                            ([iN] <= CType(_DlgData.Max, [UInt16])) Then
                            _fInputOK = True
                            _DlgData.Result = [iN]
                        Else
                            _fInputOK = False
                            _DlgData.Result = _DlgData.Current
                        End If

                    Catch ex As Exception
                        _fInputOK = False
                        _DlgData.Result = _DlgData.Current
                    End Try

                Case ValueType.INT32
                    Try
                        Dim [iN] As [Int32]
                        If rdoDEC.Checked Then
                            [iN] = Int32.Parse(txtNewData.Text)
                        Else
                            [iN] = Int32.Parse(txtNewData.Text, Globalization.NumberStyles.HexNumber)
                        End If

                        If ([iN] >= CType(_DlgData.Min, [Int32])) AndAlso _
                            ([iN] <= CType(_DlgData.Max, [Int32])) Then
                            _fInputOK = True
                            _DlgData.Result = [iN]
                        Else
                            _fInputOK = False
                            _DlgData.Result = _DlgData.Current
                        End If

                    Catch ex As Exception
                        _fInputOK = False
                        _DlgData.Result = _DlgData.Current
                    End Try

                Case ValueType.UINT32
                    Try
                        Dim [iN] As [UInt32]
                        If rdoDEC.Checked Then
                            [iN] = UInt32.Parse(txtNewData.Text)
                        Else
                            [iN] = UInt32.Parse(txtNewData.Text, Globalization.NumberStyles.HexNumber)
                        End If

                        If ([iN] >= CType(_DlgData.Min, [UInt32])) AndAlso _
                            ([iN] <= CType(_DlgData.Max, [UInt32])) Then
                            _fInputOK = True
                            _DlgData.Result = [iN]
                        Else
                            _fInputOK = False
                            _DlgData.Result = _DlgData.Current
                        End If

                    Catch ex As Exception
                        _fInputOK = False
                        _DlgData.Result = _DlgData.Current
                    End Try

                Case ValueType.INT64
                    Try
                        Dim [iN] As [Int64]
                        If rdoDEC.Checked Then
                            [iN] = Int64.Parse(txtNewData.Text)
                        Else
                            [iN] = Int64.Parse(txtNewData.Text, Globalization.NumberStyles.HexNumber)
                        End If

                        If ([iN] >= CType(_DlgData.Min, Long)) AndAlso _
                            ([iN] <= CType(_DlgData.Max, Long)) Then
                            _fInputOK = True
                            _DlgData.Result = [iN]
                        Else
                            _fInputOK = False
                            _DlgData.Result = _DlgData.Current
                        End If

                    Catch ex As Exception
                        _fInputOK = False
                        _DlgData.Result = _DlgData.Current
                    End Try

                Case ValueType.UINT64
                    Try
                        Dim [iN] As [UInt64]
                        If rdoDEC.Checked Then
                            [iN] = UInt64.Parse(txtNewData.Text)
                        Else
                            [iN] = UInt64.Parse(txtNewData.Text, Globalization.NumberStyles.HexNumber)
                        End If

                        If ([iN] >= CType(_DlgData.Min, [UInt64])) AndAlso _
                            ([iN] <= CType(_DlgData.Max, [UInt64])) Then
                            _fInputOK = True
                            _DlgData.Result = [iN]
                        Else
                            _fInputOK = False
                            _DlgData.Result = _DlgData.Current
                        End If

                    Catch ex As Exception
                        _fInputOK = False
                        _DlgData.Result = _DlgData.Current
                    End Try

                Case ValueType.FLT
                    Try
                        ' The current culture's default float parsing accepts a sign, a point and
                        ' an exponent, e.g. "1.5E-3".
                        Dim flt As [Single] = [Single].Parse(txtNewData.Text)
                        If (flt >= CType(_DlgData.Min, [Single])) AndAlso _
                            (flt <= CType(_DlgData.Max, [Single])) Then
                            _fInputOK = True
                            _DlgData.Result = flt
                        Else
                            _fInputOK = False
                            _DlgData.Result = _DlgData.Current
                        End If

                    Catch ex As Exception
                        _fInputOK = False
                        _DlgData.Result = _DlgData.Current
                    End Try

                Case ValueType.LFLT
                    Try
                        Dim flt As [Double] = [Double].Parse(txtNewData.Text)
                        If (flt >= CType(_DlgData.Min, [Double])) AndAlso _
                            (flt <= CType(_DlgData.Max, [Double])) Then
                            _fInputOK = True
                            _DlgData.Result = flt
                        Else
                            _fInputOK = False
                            _DlgData.Result = _DlgData.Current
                        End If

                    Catch ex As Exception
                        _fInputOK = False
                        _DlgData.Result = _DlgData.Current
                    End Try

                ' An unknown kind can never validate, so the dialog cannot close with OK.
                Case Else
                    _fInputOK = False
                    _DlgData.Result = _DlgData.Current
            End Select

            If _fInputOK Then
                ' The normal background marks text that OK will accept.
                txtNewData.BackColor = SystemColors.Window
            Else
                ' Yellow marks text that OK or Enter will not accept.
                txtNewData.BackColor = Color.Yellow
            End If
        End If
    End Sub

    '初期入力Active設定
    Private Sub frmInputValue_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load, rdoHEX.Enter, rdoDEC.Enter
        ' On load, and whenever a radix radio button gets focus, focus goes back to the text box,
        ' so typing keeps working after clicking DEC or HEX.
        Me.ActiveControl = txtNewData
    End Sub
#End Region

End Class
