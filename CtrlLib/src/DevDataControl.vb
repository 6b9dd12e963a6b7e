' Provides an editing panel for one DevData record (device names, data type, display format, write
' limits and an optional calculation) that switches between editable controls and read-only
' labels. Each property reads the combo box or text box when btnDevice._IsSelectable is True and
' the matching label otherwise, while setters write both views so they stay in step; AllData
' bundles every property into one DevData and back. Changing the data type or calculation type,
' through either view, runs SetupControlByDataTypeChanged, which sets value limits and enables the
' groups and controls that the validation methods later consult. In input style, IsInputOK should
' run before the typed values are relied on, because NoNumericCheckNG is what copies the text
' boxes into the label data that IsInputOK then range-checks.
Imports System.ComponentModel
Imports System.Drawing.Design

Public Class DevDataControl

#Region "定数エリア"
    ''' <summary>
    ''' Shared across every instance, so the last state of chkExp is restored into each new control
    ''' by the constructor and rewritten by chkExp_CheckedChanged.
    ''' </summary>
    Private Shared __chkExp As Boolean = False

    ''' <summary>
    ''' Each type string is both a dictionary key and the text shown in cmbType and lblType, so the
    ''' sixteen strings must stay distinct; a duplicate would make Dictionary.Add throw in the
    ''' constructor.
    ''' </summary>
    Private Const TYPE_INT16 As String = "符号付2Byte整数"                'データタイプ：INT16符号付き2Byte整数
    Private Const TYPE_INT16CAL As String = "符号付2Byte整数+演算処理"     'データタイプ：INT16符号付き2Byte整数(演算処理付き)
    Private Const TYPE_UINT16 As String = "符号無2Byte整数"               'データタイプ：UINT16符号無し2Byte整数
    Private Const TYPE_UINT16LB As String = "符号無2Byte整数 下位Byte"    'データタイプ：UINT16L下位バイト符号無し2Byte整数
    Private Const TYPE_UINT16HB As String = "符号無2Byte整数 上位Byte"    'データタイプ：UINT16H上位バイト符号無し2Byte整数
    Private Const TYPE_UINT16CAL As String = "符号無2Byte整数+演算処理"   'データタイプ：UINT16符号無し2Byte整数(演算処理付き)
    Private Const TYPE_BCD16 As String = "BCD(符号無2Byte整数)"           'データタイプ：BCD16符号無し2BYTE整数BCDコード
    Private Const TYPE_HEX16 As String = "HEX(符号無2Byte整数)"           'データタイプ：HEX16符号無し2Byte整数HEXコード
    Private Const TYPE_INT32 As String = "符号付4Byte整数"                'データタイプ：INT32符号付き4Byte整数
    Private Const TYPE_INT32CAL As String = "符号付4Byte整数+演算処理"     'データタイプ：INT32符号付き4Byte整数(演算処理付き)
    Private Const TYPE_UINT32 As String = "符号無4Byte整数"               'データタイプ：UINT32符号無し4Byte整数
    Private Const TYPE_UINT32CAL As String = "符号無4Byte整数+演算処理"   'データタイプ：UINT32符号無し4Byte整数(演算処理付き)
    Private Const TYPE_BCD32 As String = "BCD(符号無4Byte整数)"           'データタイプ：BCD32符号無し4BYTE整数BCDコード
    Private Const TYPE_HEX32 As String = "HEX(符号無4Byte整数)"           'データタイプ：HEX32符号無し4Byte整数HEXコード
    Private Const TYPE_FLT As String = "単精度浮動小数"                   'データタイプ：FLT(FLOAT)単精度浮動小数
    Private Const TYPE_LFLT As String = "倍精度浮動小数"                  'データタイプ：LFLT(LONG FLOAT)倍精度浮動小数
    ''' <summary>
    ''' DEFAULT_TYPE_VALUE is 0 because TYPE_INT16 sits at index 0 of __TypeTable, so the getter
    ''' fallback and the setter fallback name the same entry.
    ''' </summary>
    Private Const DEFAULT_TYPE As String = TYPE_INT16                      'データタイプ初期値 符号付2Byte整数
    Private Const DEFAULT_TYPE_VALUE As Integer = 0

    ''' <summary>
    ''' A string's position here is the integer stored in _TypeDic and cast straight to
    ''' DevData.DatType, so the order must follow the enum's numeric values; moving an entry changes
    ''' which data type a saved setting maps to.
    ''' </summary>
    Private __TypeTable As String() = _
        {TYPE_INT16, TYPE_INT16CAL, TYPE_UINT16, TYPE_UINT16LB, TYPE_UINT16HB, _
        TYPE_UINT16CAL, TYPE_BCD16, TYPE_HEX16, TYPE_INT32, TYPE_INT32CAL, _
        TYPE_UINT32, TYPE_UINT32CAL, TYPE_BCD32, TYPE_HEX32, TYPE_FLT, _
        TYPE_LFLT}

    Private Const CALC_NONE As String = "演算なし"                          '演算無し
    Private Const CALC_A As String = "デバイス値・A"                        'データ値×A
    Private Const CALC_A_B As String = "(デバイス値・A)・B" 'データ値×AのB

    Private Const DEFAULT_CALC As String = CALC_NONE    '演算 "演算なし"
    Private Const DEFAULT_CALC_VALUE As Integer = 0

    ''' <summary>
    ''' As with the type table, each entry's index becomes the DevData.CalcType value, with
    ''' CALC_NONE at index 0 matching DEFAULT_CALC_VALUE.
    ''' </summary>
    Private __CalcTable As String() = {CALC_NONE, CALC_A, CALC_A_B}

    Private Const SIGN_ADD As String = "+"      '演算方法 足し算
    Private Const SIGN_SUB As String = "-"      ' 引き算
    Private Const SIGN_MUL As String = "*"      ' 掛け算
    Private Const SIGN_DIV As String = "/"      ' 割り算

    Private Const DEFAULT_SIGN As String = SIGN_ADD 'デフォルト値 "+"
    Private Const DEFAULT_SIGN_VALUE As Integer = 0

    ''' <summary>
    ''' Indices 0 to 3 become DevData.CalcSign values, and IsInputOK tests for Multiplication and
    ''' Division, so the enum's numbering has to follow this order of +, -, *, /; SIGN_ADD at index
    ''' 0 matches DEFAULT_SIGN_VALUE.
    ''' </summary>
    Private __SignTable As String() = {SIGN_ADD, SIGN_SUB, SIGN_MUL, SIGN_DIV}
#End Region

#Region "イベントエリア"
    ''' <summary>[Enter]キーが押されたとき発生</summary>
    <Description("フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。")> _
    Public Event KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>[Esc]キーが押されたとき発生</summary>
    <Description("フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。")> _
    Public Event KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>書込許可チェックボックス変更時のイベント</summary>
    <Description("書込許可チェックボックスを変更したときに発生します。")> _
    Public Event SettableChanged(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region "コンストラクタエリア"
    ''' <summary>
    ''' 初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' あらゆる状態ビューのコントロールの初期化
        InitializeComponent()
        'データ型コンボボックス、リスト設定
        lblType._Item = __TypeTable
        ' Clearing first means the list holds only the table entries, so a combo index equals the
        ' table index and the dictionary value for the same text.
        cmbType.Items.Clear()
        cmbType.Items.AddRange(__TypeTable)
        '演算種別コンボボックス、リスト設定
        lblCalcType._Item = __CalcTable
        cmbCalcType.Items.Clear()
        cmbCalcType.Items.AddRange(__CalcTable)
        '演算記号コンボボックス、リスト設定
        lblSign1._Item = __SignTable
        ' Both sign pickers share one table, so either sign is read back through the same
        ' _SignDic.
        lblSign2._Item = __SignTable
        cmbSign1.Items.Clear()
        cmbSign1.Items.AddRange(__SignTable)
        cmbSign2.Items.Clear()
        cmbSign2.Items.AddRange(__SignTable)
        '辞書作成
        'データタイプ辞書作成
        _TypeDic = New Dictionary(Of String, Integer)
        ' The dictionaries are built only after the item lists are filled; until then the change
        ' handlers see _TypeDic or _CalcDic as Nothing and return, so populating the lists cannot
        ' run setup against half-built state.
        For i As Integer = 0 To __TypeTable.Length - 1
            _TypeDic.Add(__TypeTable(i), i)
        Next
        '演算種別辞書作成
        _CalcDic = New Dictionary(Of String, Integer)
        For i As Integer = 0 To __CalcTable.Length - 1
            _CalcDic.Add(__CalcTable(i), i)
        Next
        '演算記号辞書作成
        _SignDic = New Dictionary(Of String, Integer)
        For i As Integer = 0 To __SignTable.Length - 1
            _SignDic.Add(__SignTable(i), i)
        Next

        '演算項目の範囲を拡張
        With lblCalcValA._Data
            ' Calculation coefficients get the full Double range whatever the data type, unlike
            ' Min and Max, whose limits SetupControlByDataTypeChanged narrows per type; the shared
            ' exponential flag is then restored, which runs chkExp_CheckedChanged if it changes
            ' the box.
            .Minimum = Double.MinValue
            .Maximum = Double.MaxValue
        End With
        With lblCalcValB._Data
            .Minimum = Double.MinValue
            .Maximum = Double.MaxValue
        End With

        '指数形式チェックボックスの値を復帰
        chkExp.Checked = __chkExp

    End Sub

    ''' <summary>
    ''' Map display text to table index; getters use them to turn the current text back into an enum
    ''' value, and setters scan them by value to find the text to show.
    ''' </summary>
    Private _TypeDic As Dictionary(Of String, Integer)
    Private _CalcDic As Dictionary(Of String, Integer)
    Private _SignDic As Dictionary(Of String, Integer)

#End Region

#Region "プロパティエリア"
    ''' <summary>
    ''' Gathers every property into a new DevData on read and applies one on write. Because each
    ''' getter reads whichever view is active, reading AllData in input style also parses the digit,
    ''' limit and coefficient text boxes into their label data.
    ''' </summary>
    <Browsable(False)> _
    <Description("DevDataクラスを指定します。")> _
    <Category("データ設定")> _
    Public Property AllData() As DevData
        Get
            Dim result As New DevData
            With result
                .DataType = DataType
                .Device = Device
                .DeviceSub = DeviceSub
                .Value = _Value
                .ValueSub = _Value2
                .IsHexPrefix = IsHexPrefix
                .DigitNumber = DigitNumber
                .IsExponential = IsExponential
                .IsSettable = IsSettable
                .Minimum = Minimum
                .Maximum = Maximum
                .Title = Title
                .CalculationType = CalculationType
                .CalculationSign1 = CalculationSign1
                .CalculationSign2 = CalculationSign2
                .CalculationValueA = CalculationValueA
                .CalculationValueB = CalculationValueB
            End With
            Return result
        End Get
        Set(ByVal value As DevData)
            ' Properties are applied with DataType first; writing its texts can trigger the change
            ' handlers that reset the Min and Max limits for the new type before Minimum and
            ' Maximum are written.
            With value
                DataType = .DataType
                Device = .Device
                DeviceSub = .DeviceSub
                _Value = .Value
                _Value2 = .ValueSub
                IsHexPrefix = .IsHexPrefix
                DigitNumber = .DigitNumber
                IsExponential = .IsExponential
                IsSettable = .IsSettable
                Minimum = .Minimum
                Maximum = .Maximum
                Title = .Title
                CalculationType = .CalculationType
                CalculationSign1 = .CalculationSign1
                CalculationSign2 = .CalculationSign2
                CalculationValueA = .CalculationValueA
                CalculationValueB = .CalculationValueB
            End With
            ' Each label is refreshed from its data and its text copied into the paired text box,
            ' so the input view shows the same formatted values as the label view; _Value and
            ' _Value2 have no control and need no refresh.
            lblDigit._UpdateData()
            txtDigit.Text = lblDigit.Text
            lblMin._UpdateData()
            txtMin.Text = lblMin.Text
            lblMax._UpdateData()
            txtMax.Text = lblMax.Text
            lblCalcValA._UpdateData()
            txtCalcValA.Text = lblCalcValA.Text
            lblCalcValB._UpdateData()
            txtCalcValB.Text = lblCalcValB.Text
        End Set
    End Property

    <Description("デバイスのデータ形式を示します。")> _
    <Category("データ設定")> _
    <DefaultValue(GetType(DevData.DatType), "INT16")> _
    Public Property DataType() As DevData.DatType
        Get
            '現在の設定より対応するデバイスデータ型を辞書より返す
            Dim value As Integer
            ' Reads the type text from cmbType in input style or lblType in label style; text not
            ' found in _TypeDic, such as an empty string, reads as index 0, the INT16 entry.
            If btnDevice._IsSelectable Then
                If Not _TypeDic.TryGetValue(cmbType.Text, value) Then
                    value = DEFAULT_TYPE_VALUE
                End If
            Else
                If Not _TypeDic.TryGetValue(lblType.Text, value) Then
                    value = DEFAULT_TYPE_VALUE
                End If
            End If
            ' The cast relies on table order matching DatType numbering; for example, TYPE_UINT16
            ' text gives index 2, returned as whatever DatType member has value 2.
            Return CType(value, DevData.DatType)
        End Get
        Set(ByVal value As DevData.DatType)
            '入力されたデバイスデータ型に対応するコントロールを辞書より取得、設定
            For Each k As KeyValuePair(Of String, Integer) In _TypeDic
                ' Linear search by value over the table entries; the first match writes both
                ' views, so a later switch of input style shows the same type.
                If k.Value = value Then
                    cmbType.Text = k.Key
                    lblType.Text = k.Key
                    Exit Property
                End If
            Next
            '該当するインデックスが見つかれなかったので初期値で設定
            cmbType.Text = DEFAULT_TYPE
            ' An enum value that matches no table index falls back to the INT16 text in both views
            ' rather than leaving the previous text.
            lblType.Text = DEFAULT_TYPE
        End Set
    End Property

    <Description("データデバイス名です。")> _
    <Category("データ設定")> _
    <DefaultValue("")> _
    <Editor(GetType(DeviceEditor), GetType(UITypeEditor))> _
    Public Property Device() As String
        Get
            ' Device and DeviceSub are plain text with no check on write; IsInputOK later
            ' validates the first one and writes normalized forms of both back through
            ' PLCDev.RebuildDevice.
            Return txtDevice.Text
        End Get
        Set(ByVal value As String)
            txtDevice.Text = value
        End Set
    End Property
    ''' <summary>
    ''' _Value and _Value2 are kept only so AllData can carry DevData.Value and ValueSub through
    ''' unchanged; no control in this class shows or edits them.
    ''' </summary>
    Private _Value As Integer

    <Description("データデバイス名です。*未使用(予約)")> _
    <Category("データ設定")> _
    <DefaultValue("")> _
    <Editor(GetType(DeviceEditor), GetType(UITypeEditor))> _
    Public Property DeviceSub() As String
        Get
            Return txtDevice2.Text
        End Get
        Set(ByVal value As String)
            txtDevice2.Text = value
        End Set
    End Property
    Private _Value2 As Integer

    <Description("プリフィックス(0x)の表示有無を示します。*HEXデータのみ有効")> _
    <Category("データ表示設定")> _
    <DefaultValue(True)> _
    Public Property IsHexPrefix() As Boolean
        Get
            Return chkHEX.Checked
        End Get
        Set(ByVal value As Boolean)
            chkHEX.Checked = value
        End Set
    End Property

    <Description("小数点以下の桁数を示します。*演算あり又は浮動小数データで有効")> _
    <Category("データ表示設定")> _
    <DefaultValue(0)> _
    Public Property DigitNumber() As Integer
        Get
            ' In input style the text box is parsed into the label's data first, so the getter
            ' returns what is typed; in label style it returns the last stored value.
            If btnDevice._IsSelectable Then
                lblDigit._Data.SetValue(txtDigit.Text)
            End If
            Return lblDigit._Data.Value
        End Get
        Set(ByVal value As Integer)
            lblDigit._Data.Value = value
            txtDigit.Text = value.ToString()
        End Set
    End Property

    <Description("指数表記を示します。*演算あり又は浮動小数データで有効")> _
    <Category("データ表示設定")> _
    <DefaultValue(False)> _
    Public Property IsExponential() As Boolean
        Get
            Return rdoExp.Checked
        End Get
        Set(ByVal value As Boolean)
            ' rdoDec and rdoExp are treated as a pair, so clearing the flag is done by checking
            ' rdoDec rather than unchecking rdoExp.
            If value Then
                rdoExp.Checked = True
            Else
                rdoDec.Checked = True
            End If
        End Set
    End Property

    <Category("データ書込設定")> _
    <Description("データの書込可否を示します。")> _
    <DefaultValue(False)> _
    Public Property IsSettable() As Boolean
        Get
            Return chkSettable.Checked
        End Get
        Set(ByVal value As Boolean)
            chkSettable.Checked = value
        End Set
    End Property

    <Description("データの書込最小値を示します。")> _
    <Category("データ書込設定")> _
    <DefaultValue(0.0R)> _
    Public Property Minimum() As Double
        Get
            ' Minimum, Maximum and both calculation values share one scheme: the double is kept
            ' split across the label data's Value and ValueSub by DataConvert, and in input style
            ' the typed text is parsed into that data before the two words are joined back into a
            ' double.
            Dim mydata As DevData = lblMin._Data
            If btnDevice._IsSelectable Then
                mydata.SetValue(txtMin.Text)
            End If
            Return DataConvert.DoubleWord2Double(mydata.Value, mydata.ValueSub)
        End Get
        Set(ByVal value As Double)
            With lblMin._Data
                ' Double2DoubleWord writes into .Value and .ValueSub of the label data, then
                ' _UpdateData reformats the label and its text is copied to txtMin so both views
                ' agree.
                DataConvert.Double2DoubleWord(value, .Value, .ValueSub)
            End With
            lblMin._UpdateData()
            txtMin.Text = lblMin.Text
        End Set
    End Property

    <Description("データの書込最大値を示します。")> _
    <Category("データ書込設定")> _
    <DefaultValue(32767.0R)> _
    Public Property Maximum() As Double
        Get
            Dim mydata As DevData = lblMax._Data
            If btnDevice._IsSelectable Then
                mydata.SetValue(txtMax.Text)
            End If
            Return DataConvert.DoubleWord2Double(mydata.Value, mydata.ValueSub)
        End Get
        Set(ByVal value As Double)
            With lblMax._Data
                DataConvert.Double2DoubleWord(value, .Value, .ValueSub)
            End With
            lblMax._UpdateData()
            txtMax.Text = lblMax.Text
        End Set
    End Property

    <Description("書込可に設定した場合のダイアログタイトル文字列を示します。")> _
    <Category("データ書込設定")> _
    <DefaultValue("")> _
    Public Property Title() As String
        Get
            Return txtTitle.Text
        End Get
        Set(ByVal value As String)
            txtTitle.Text = value
        End Set
    End Property

    <Description("演算形式を示します。*整数データで有効")> _
    <Category("演算設定")> _
    <DefaultValue(GetType(DevData.CalcType), "None")> _
    Public Property CalculationType() As DevData.CalcType
        Get
            ' Same lookup as DataType but against _CalcDic; unknown or empty text reads as index
            ' 0, CalcType.None.
            Dim value As Integer
            If btnDevice._IsSelectable Then
                If Not _CalcDic.TryGetValue(cmbCalcType.Text, value) Then
                    value = DEFAULT_CALC_VALUE
                End If
            Else
                If Not _CalcDic.TryGetValue(lblCalcType.Text, value) Then
                    value = DEFAULT_CALC_VALUE
                End If
            End If

            Return CType(value, DevData.CalcType)
        End Get
        Set(ByVal value As DevData.CalcType)
            ' Setter mirrors DataType's: both views get the matched text, and an unmatched value
            ' falls back to CALC_NONE.
            For Each k As KeyValuePair(Of String, Integer) In _CalcDic
                If k.Value = value Then
                    cmbCalcType.Text = k.Key
                    lblCalcType.Text = k.Key
                    Exit Property
                End If
            Next
            cmbCalcType.Text = DEFAULT_CALC
            lblCalcType.Text = DEFAULT_CALC
        End Set
    End Property

    <Description("演算方法を示します。")> _
    <Category("演算設定")> _
    <DefaultValue(GetType(DevData.CalcSign), "Addition")> _
    Public Property CalculationSign1() As DevData.CalcSign
        Get
            Dim value As Integer
            ' CalculationSign1 and CalculationSign2 differ only in which controls they read and
            ' write; either reads as Addition when the text is not one of the four signs.
            If btnDevice._IsSelectable Then
                If Not _SignDic.TryGetValue(cmbSign1.Text, value) Then
                    value = DEFAULT_SIGN_VALUE
                End If
            Else
                If Not _SignDic.TryGetValue(lblSign1.Text, value) Then
                    value = DEFAULT_SIGN_VALUE
                End If
            End If

            Return CType(value, DevData.CalcSign)
        End Get
        Set(ByVal value As DevData.CalcSign)
            For Each k As KeyValuePair(Of String, Integer) In _SignDic
                If k.Value = value Then
                    cmbSign1.Text = k.Key
                    lblSign1.Text = k.Key
                    Exit Property
                End If
            Next
            cmbSign1.Text = DEFAULT_SIGN
            lblSign1.Text = DEFAULT_SIGN
        End Set
    End Property

    <Description("演算方法を示します。")> _
    <Category("演算設定")> _
    <DefaultValue(GetType(DevData.CalcSign), "Addition")> _
    Public Property CalculationSign2() As DevData.CalcSign
        Get
            Dim value As Integer
            If btnDevice._IsSelectable Then
                If Not _SignDic.TryGetValue(cmbSign2.Text, value) Then
                    value = DEFAULT_SIGN_VALUE
                End If
            Else
                If Not _SignDic.TryGetValue(lblSign2.Text, value) Then
                    value = DEFAULT_SIGN_VALUE
                End If
            End If

            Return CType(value, DevData.CalcSign)
        End Get
        Set(ByVal value As DevData.CalcSign)
            For Each k As KeyValuePair(Of String, Integer) In _SignDic
                If k.Value = value Then
                    cmbSign2.Text = k.Key
                    lblSign2.Text = k.Key
                    Exit Property
                End If
            Next
            cmbSign2.Text = DEFAULT_SIGN
            lblSign2.Text = DEFAULT_SIGN
        End Set
    End Property

    <Description("演算データを示します。")> _
    <Category("演算設定")> _
    <DefaultValue(0.0R)> _
    Public Property CalculationValueA() As Double
        Get
            Dim mydata As DevData = lblCalcValA._Data
            If btnDevice._IsSelectable Then
                mydata.SetValue(txtCalcValA.Text)
            End If
            Return DataConvert.DoubleWord2Double(mydata.Value, mydata.ValueSub)
        End Get
        Set(ByVal value As Double)
            With lblCalcValA._Data
                DataConvert.Double2DoubleWord(value, .Value, .ValueSub)
            End With
            lblCalcValA._UpdateData()
            txtCalcValA.Text = lblCalcValA.Text
        End Set
    End Property

    <Description("演算データを示します。")> _
    <Category("演算設定")> _
    <DefaultValue(0.0R)> _
    Public Property CalculationValueB() As Double
        Get
            Dim mydata As DevData = lblCalcValB._Data
            If btnDevice._IsSelectable Then
                mydata.SetValue(txtCalcValB.Text)
            End If
            Return DataConvert.DoubleWord2Double(mydata.Value, mydata.ValueSub)
        End Get
        Set(ByVal value As Double)
            With lblCalcValB._Data
                DataConvert.Double2DoubleWord(value, .Value, .ValueSub)
            End With
            lblCalcValB._UpdateData()
            txtCalcValB.Text = lblCalcValB.Text
        End Set
    End Property

#End Region

#Region "入力制御エリア"
    'データ型によるコントロールセットアップ処理
    Private Sub SetupControlByDataTypeChanged()
        'データ型変更によるコントロールセットアップ処理

        ' 入力項目 
        '           DEVICE      TXT,LBL,   no          
        '           DataType    CMB,LBL,   事前         
        '           DigitNum    TXT,LBL,   Visible     
        '           Exp         CHK,      Enabled
        '           HexPrefix   CHK,LBL,   Visible
        '           Settable    CHK,      any
        '           Minimum     TXT,LBL,   事前        
        '           Maximum     TXT,LBL,   事前
        '           Title       TXT,LBL,   any
        '           CalcType    CMB,LBL,   Visible
        '           CalcSign1   CMD,LBL,   Visible
        '           CalcSign2   CMD,LBL,   Visible
        '           CalcValueA  TXT,LBL,   Visible
        '           CalcValueB  TXT,LBL,   Visible

        '選択データ型で初期化
        Dim fExp As Boolean = False
        ' Works in passes: this Select sets the allowed range of Min and Max and decides whether
        ' the decimal group applies, then later Selects set the HEX prefix box and the calculation
        ' group. Types not listed leave the previous limits in place. Example: INT16 gives -32768
        ' to 32767, so IsInputOK rejects a minimum of 40000 as out of range.
        Select Case DataType
            Case DevData.DatType.Custom16, DevData.DatType.INT16
                '符号付 2Byte
                lblMin._Data.Minimum = -32768
                lblMax._Data.Minimum = -32768
                lblMin._Data.Maximum = 32767
                lblMax._Data.Maximum = 32767
            ' For the four calculated types the limits open to the full Double range and digits go
            ' up to 17, so a minimum such as -0.5 passes the range check even though the device
            ' type is an integer.
            Case DevData.DatType.INT16CAL, DevData.DatType.UINT16CAL, DevData.DatType.INT32CAL, DevData.DatType.UINT32CAL
                '演算ありの場合は数値範囲を拡張する
                lblMin._Data.Minimum = Double.MinValue
                lblMax._Data.Minimum = Double.MinValue
                lblMin._Data.Maximum = Double.MaxValue
                lblMax._Data.Maximum = Double.MaxValue
                '小数桁は拡張する
                fExp = True
                lblDigit._Data.Maximum = 17    'LFLT小数第17位まで有効 FLTは第7位まで
            Case DevData.DatType.UINT16, DevData.DatType.HEX16
                '符号無し2Byte
                lblMin._Data.Minimum = 0
                lblMax._Data.Minimum = 0
                lblMin._Data.Maximum = 65535
                lblMax._Data.Maximum = 65535
            ' Low-byte and high-byte types are limited to one byte, 0 to 255, for both Min and
            ' Max.
            Case DevData.DatType.UINT16LB, DevData.DatType.UINT16HB
                '符号無し2Byte L,H
                lblMin._Data.Minimum = 0
                lblMax._Data.Minimum = 0
                lblMin._Data.Maximum = 255
                lblMax._Data.Maximum = 255
            Case DevData.DatType.BCD16
                '符号無し2Byte BCD
                lblMin._Data.Minimum = 0
                lblMax._Data.Minimum = 0
                lblMin._Data.Maximum = 9999
                lblMax._Data.Maximum = 9999
            Case DevData.DatType.Custom32, DevData.DatType.INT32
                '符号付 4Byte
                lblMin._Data.Minimum = -2147483648
                lblMax._Data.Minimum = -2147483648
                lblMin._Data.Maximum = 2147483647
                lblMax._Data.Maximum = 2147483647
            Case DevData.DatType.UINT32, DevData.DatType.HEX32
                '符号無し
                lblMin._Data.Minimum = 0
                lblMax._Data.Minimum = 0
                lblMin._Data.Maximum = 4294967295
                lblMax._Data.Maximum = 4294967295
            Case DevData.DatType.BCD32
                '符号無しBCD
                lblMin._Data.Minimum = 0
                lblMax._Data.Minimum = 0
                lblMin._Data.Maximum = 99999999
                lblMax._Data.Maximum = 99999999
            ' FLT limits are plus and minus Single.MaxValue written out as a double, and the digit
            ' count is capped at 7.
            Case DevData.DatType.FLT
                'FLT
                lblMin._Data.Minimum = -3.4028234663852886E+38
                lblMax._Data.Minimum = -3.4028234663852886E+38
                lblMin._Data.Maximum = 3.4028234663852886E+38
                lblMax._Data.Maximum = 3.4028234663852886E+38
                '小数桁を有効にする
                fExp = True
                lblDigit._Data.Maximum = 7    '7位まで有効
            Case DevData.DatType.Custom64, DevData.DatType.LFLT
                'LFLT
                lblMin._Data.Minimum = Double.MinValue
                lblMax._Data.Minimum = Double.MinValue
                lblMin._Data.Maximum = Double.MaxValue
                lblMax._Data.Maximum = Double.MaxValue
                lblDigit._Data.Maximum = 17    'LFLT小数第17位まで有効 FLTは第7位まで
                fExp = True
        End Select

        ' The prefix box is enabled only for HEX16 and HEX32; the stored IsHexPrefix value is left
        ' as it is for other types.
        Select Case DataType
            Case DevData.DatType.HEX16, DevData.DatType.HEX32
                'HEX16、HEX32はONのみ
                chkHEX.Enabled = True
            Case Else
                '以外はOFF固定
                chkHEX.Enabled = False
        End Select

        '小数桁有効処理
        grpDecimal.Enabled = fExp


        ' The calculation group is enabled only for calculated types, and only then are the sign
        ' and coefficient controls set up; for other types those controls keep their last Enabled
        ' state, but with grpCalculation disabled the validators skip them.
        Select Case DataType
            Case DevData.DatType.INT16CAL, DevData.DatType.UINT16CAL, DevData.DatType.INT32CAL, DevData.DatType.UINT32CAL
                '演算利用可能データ型の時演算グループボックス有効
                grpCalculation.Enabled = True
                '演算ありグループ有効によるコントロールセットアップへ
                SetupControlByCalcTypeChanged()
            Case Else
                grpCalculation.Enabled = False
        End Select

    End Sub

    '演算形式によるコントロールセットアップ処理
    Private Sub SetupControlByCalcTypeChanged()
        '演算グループが有効になっているコントロールのセットアップ
        Select Case Me.CalculationType
            ' Enabled here is also the signal the validators use: NoInputControlExists checks the
            ' sign controls' Enabled state and NoNumericCheckNG checks txtCalcValA and txtCalcValB
            ' to decide what is required and parsed. Val_A turns on only the first sign and
            ' coefficient A; Val_A_B turns on both rows.
            Case DevData.CalcType.Val_A
                '演算 Val_A
                cmbSign1.Enabled = True
                lblSign1.Enabled = True
                txtCalcValA.Enabled = True
                lblCalcValA.Enabled = True
                btnCalcValA.Enabled = True

                cmbSign2.Enabled = False
                lblSign2.Enabled = False
                txtCalcValB.Enabled = False
                lblCalcValB.Enabled = False
                btnCalcValB.Enabled = False
            Case DevData.CalcType.Val_A_B
                '演算 Val_A_B
                cmbSign1.Enabled = True
                lblSign1.Enabled = True
                txtCalcValA.Enabled = True
                lblCalcValA.Enabled = True
                btnCalcValA.Enabled = True

                cmbSign2.Enabled = True
                lblSign2.Enabled = True
                txtCalcValB.Enabled = True
                lblCalcValB.Enabled = True
                btnCalcValB.Enabled = True
            ' None disables both rows; a CalcType value outside these three cases changes nothing.
            Case DevData.CalcType.None
                cmbSign1.Enabled = False
                lblSign1.Enabled = False
                txtCalcValA.Enabled = False
                lblCalcValA.Enabled = False
                btnCalcValA.Enabled = False

                cmbSign2.Enabled = False
                lblSign2.Enabled = False
                txtCalcValB.Enabled = False
                lblCalcValB.Enabled = False
                btnCalcValB.Enabled = False
        End Select
    End Sub

#End Region

#Region "他フォームからのインターフェースエリア"
    ''' <summary>入力されたデバイスの妥当性チェックを行います。</summary>
    ''' <param name="fNoDeviceOK">デバイス無し設定許可 省略可</param>
    ''' <returns>True:入力OK 　 False:入力NG</returns>
    ''' <remarks></remarks>
    Public Function IsInputOK(Optional ByVal fNoDeviceOK As Boolean = False) As Boolean
        '  Return ’  True:入力OK False:入力必要項目抜け、不適切設定
        '   入力必要項目向け中止ダイアログ表示

        ' 入力項目 
        '           DEVICE      TXT,LBL,   no          文字列チェック 9.0, 
        '           DataType    CMB,LBL,   事前         NoInputControlExists()
        '           DigitNum    TXT,LBL,   Visible      にて
        '           Exp         CHK,      
        '           HexPrefix   CHK,LBL,   Visible
        '           Settable    CHK,      any
        '           Minimum     TXT,LBL,   事前          数値範囲チェック 9.0,
        '           Maximum     TXT,LBL,   事前          最大 > 最小チェック 9.0,
        '           Title       TXT,LBL,   any
        '           CalcType    CMB,LBL,   Visible
        '           CalcSign1   CMD,LBL,   Visible
        '           CalcSign2   CMD,LBL,   Visible
        '           CalcValueA  TXT,LBL,   Visible      数値範囲チェック 9.0,
        '           CalcValueB  TXT,LBL,   Visible      数値範囲チェック 9.0,

        Dim devName As String = PLCDev.RebuildDevice(txtDevice.Text, 0)
        ' Both device strings are normalized up front but written back only after every check
        ' passes, so a failed validation leaves the text as typed. Only the first device is tested
        ' for availability.
        Dim devName2 As String = PLCDev.RebuildDevice(txtDevice2.Text, 0)
        If Not PLCDev.IsWordAvailable(devName) Then
            ' An unrecognized device is accepted only when its text is empty and fNoDeviceOK is
            ' True; any non-empty unrecognized text fails whatever the flag.
            If txtDevice.Text = Nothing OrElse txtDevice.Text = "" Then
                '未入力はOKにする
                If Not fNoDeviceOK Then
                    MessageBox.Show(Me, "認識できないデバイスです。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            Else
                '入力された文字列が認識できないデバイスなのでNG
                MessageBox.Show(Me, "認識できないデバイスです。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        End If

        ' Checks run in a fixed order and stop at the first failure, each with its own warning:
        ' device, missing fields, unparseable numbers, digit range, Min and Max ranges, Min above
        ' Max, then zero coefficients.
        If NoInputControlExists() Then
            '未入力項目があるのでNG
            MessageBox.Show(Me, "未入力項目があります。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        ' NoNumericCheckNG shows its own message, so none is shown here; on success in input style
        ' it has also copied the texts into the label data that the range checks below read.
        If NoNumericCheckNG() Then
            '数値変換不能コントロールありNG     
            Return False
        End If

        '小数の桁数をチェック
        If grpDecimal.Enabled Then
            ' Digits are compared with the limit set by SetupControlByDataTypeChanged; for
            ' example, 8 fails for FLT, capped at 7, but passes for LFLT, capped at 17.
            With lblDigit._Data
                If .Value < .Minimum OrElse .Value > .Maximum Then
                    MessageBox.Show(Me, "小数桁が範囲外です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            End With
        End If


        'データ範囲チェック
        If grpSetting.Enabled Then

            '再設定チェック
            Dim min As Double
            ' Min and Max are checked only when writing is allowed, since grpSetting follows
            ' chkSettable. Each is rebuilt from its two words and compared with the per-type
            ' range; for UINT16 a minimum of -1 fails here, while minimum 10 with maximum 5 passes
            ' both range checks and then fails the order test.
            With lblMin._Data
                min = DataConvert.DoubleWord2Double(.Value, .ValueSub)
                If min < .Minimum OrElse min > .Maximum Then
                    MessageBox.Show(Me, "最小値が範囲外です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            End With
            Dim max As Double
            With lblMax._Data
                max = DataConvert.DoubleWord2Double(.Value, .ValueSub)
                If max < .Minimum OrElse max > .Maximum Then
                    MessageBox.Show(Me, "最大値が範囲外です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            End With
            ' Equal values pass; only a maximum strictly below the minimum is rejected.
            If max < min Then
                MessageBox.Show(Me, "最小値 > 最大値です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        End If
        If grpCalculation.Enabled Then
            Select Case CalculationType
                Case Is <> DevData.CalcType.None
                    '演算処理が"なし"以外の場合
                    Dim cal As Double = DataConvert.DoubleWord2Double(lblCalcValA._Data.Value, lblCalcValA._Data.ValueSub)
                    Select Case CalculationSign1
                        ' A zero coefficient is rejected only for multiplication and division; for
                        ' example, Val_A with sign + and A = 0 passes, but sign * or / with A = 0
                        ' fails. B is tested the same way, and only for Val_A_B.
                        Case DevData.CalcSign.Multiplication, DevData.CalcSign.Division
                            '掛け算、割り算がある場合Aに0がある場合はNG
                            If cal = 0 Then
                                MessageBox.Show(Me, "演算(A)が0の乗算・除算です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Return False
                            End If
                    End Select
                    If CalculationType = DevData.CalcType.Val_A_B Then
                        '演算(B)がある場合も同じようにチェック
                        cal = DataConvert.DoubleWord2Double(lblCalcValB._Data.Value, lblCalcValB._Data.ValueSub)
                        Select Case CalculationSign2
                            Case DevData.CalcSign.Multiplication, DevData.CalcSign.Division
                                '掛け算、割り算がある場合Bに0がある場合はNG
                                If cal = 0 Then
                                    MessageBox.Show(Me, "演算(B)が0の乗算・除算です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Return False
                                End If
                        End Select

                    End If
            End Select
        End If
        '入力OKなので遅延再計算修正したデバイス名を設定
        txtDevice.Text = devName
        ' The normalized device names replace the typed text only here, after all checks
        ' succeeded.
        txtDevice2.Text = devName2
        '正常
        Return True
    End Function

    ''' <summary>必須入力項目が入力されているかチェックする</summary>
    ''' <returns>未入力項目あり:True なし:False</returns>
    ''' <remarks></remarks>
    Private Function NoInputControlExists() As Boolean

        '在席入力状態チェック
        If btnDevice._IsSelectable Then
            'フォーカス入力状態
            '必須：DataType
            If cmbType.SelectedIndex < 0 Then Return True
            '現在状態による必須項目
            If grpDecimal.Enabled Then
                '必須：Digitコントロールへ入力必須
                If txtDigit.Text = Nothing OrElse txtDigit.Text = "" Then Return True
            End If
            ' Returns True at the first missing required entry. Input style checks combo
            ' selections and text boxes; label style checks only the label texts for type,
            ' calculation type and signs, and does not text-check digits, limits or coefficients.
            ' Which fields are required follows the Enabled states set during setup.
            If grpSetting.Enabled Then
                '必須：Min、Maxコントロールへ入力必須
                If txtMin.Text = Nothing OrElse txtMin.Text = "" Then
                    Return True
                End If
                If txtMax.Text = Nothing OrElse txtMax.Text = "" Then
                    Return True
                End If
            End If
            If grpCalculation.Enabled Then
                '必須：演算種別
                If cmbCalcType.SelectedIndex < 0 Then Return True
                If cmbSign1.Enabled Then
                    '必須：Sign1
                    If cmbSign1.SelectedIndex < 0 Then Return True
                    If txtCalcValA.Text = Nothing OrElse txtCalcValA.Text = "" Then Return True
                End If
                If cmbSign2.Enabled Then
                    '必須：Sign2
                    If cmbSign2.SelectedIndex < 0 Then Return True
                    If txtCalcValB.Text = Nothing OrElse txtCalcValB.Text = "" Then Return True
                End If
            End If
        Else
            'フォーカスなし状態
            '必須：DataType
            If lblType.Text = Nothing Then Return True
            If lblType.Text = "" Then Return True
            '現在状態による必須項目
            If grpCalculation.Enabled Then
                '必須：演算種別
                If lblCalcType.Text = Nothing Then Return True
                If lblCalcType.Text = "" Then Return True
                If lblSign1.Enabled Then
                    '必須：Sign1
                    If lblSign1.Text = Nothing Then Return True
                    If lblSign1.Text = "" Then Return True
                End If
                If lblSign2.Enabled Then
                    '必須：Sign2
                    If lblSign2.Text = Nothing Then Return True
                    If lblSign2.Text = "" Then Return True
                End If
            End If
        End If

        '全てのチェックにパスしたので未入力項目無し
        Return False
    End Function
    ''' <summary>数値に変換できないコントロールがないことをチェックする</summary>
    ''' <returns>変換できないコントロールあり:True なし:False</returns>
    ''' <remarks></remarks>
    Private Function NoNumericCheckNG() As Boolean
        ' Parses only in input style; in label style it returns False at once. Each field is
        ' test-parsed first, as Integer for digits and Double for the rest, and only on success
        ' copied into its label data with SetValue. The first failure shows a message and returns
        ' True.
        If btnDevice._IsSelectable Then
            Dim value As Double
            If grpDecimal.Enabled Then
                Dim myvalue As Integer
                If Not Integer.TryParse(txtDigit.Text, myvalue) Then
                    MessageBox.Show(Me, "小数桁が数値ではありません。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return True
                Else
                    lblDigit._Data.SetValue(txtDigit.Text)
                End If
            End If
            If grpSetting.Enabled Then
                If Not Double.TryParse(txtMin.Text, value) Then
                    MessageBox.Show(Me, "最小値が数値ではありません。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return True
                Else
                    lblMin._Data.SetValue(txtMin.Text)
                End If
                If Not Double.TryParse(txtMax.Text, value) Then
                    MessageBox.Show(Me, "最大値が数値ではありません。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return True
                Else
                    lblMax._Data.SetValue(txtMax.Text)
                End If
            End If
            If grpCalculation.Enabled Then
                If txtCalcValA.Enabled Then
                    If Not Double.TryParse(txtCalcValA.Text, value) Then
                        MessageBox.Show(Me, "演算データ(A)が数値ではありません。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return True
                    Else
                        lblCalcValA._Data.SetValue(txtCalcValA.Text)
                    End If
                End If
                If txtCalcValB.Enabled Then
                    If Not Double.TryParse(txtCalcValB.Text, value) Then
                        MessageBox.Show(Me, "演算データ(B)が数値ではありません。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return True
                    Else
                        lblCalcValB._Data.SetValue(txtCalcValB.Text)
                    End If
                End If
            End If
        End If
        Return False
    End Function
    ''' <summary>ダイアログにてデータ入力を行う場合やコンパクトビュー用の入力スタイルの設定</summary>
    ''' <param name="fFocus">フォーカス状態指定 True:入力スタイル False:ラベル表示スタイル 必須</param>
    ''' <remarks></remarks>
    Public Sub SetInputStyle(ByVal fFocus As Boolean)
        '入力コントロールを表示するとき True ラベル表示スタイルの時 False

        'データ有効性は 在席：ラベル、テキストボックスにてチェック
        '利用可能 Enabled (不可能 非 EnableあるいはNone)
        '表示   Visible (非表示 非 Visible)

        ' 入力項目 
        '           DEVICE      TXT,LBL,   no          
        '           DataType    CMB,LBL,   事前        
        '           DigitNum    TXT,LBL,   Visible    
        '           Exp         CHK,      Enabled
        '           HexPrefix   CHK,LBL,   Visible
        '           Settable    CHK,      any
        '           Minimum     TXT,LBL,   事前         
        '           Maximum     TXT,LBL,   事前          
        '           Title       TXT,LBL,   any
        '           CalcType    CMB,LBL,   Visible
        '           CalcSign1   CMD,LBL,   Visible
        '           CalcSign2   CMD,LBL,   Visible
        '           CalcValueA  TXT,LBL,   Visible
        '           CalcValueB  TXT,LBL,   Visible

        btnDevice._IsSelectable = fFocus
        ' fFocus True shows the editable combos, text boxes and value buttons and marks them
        ' selectable; False shows the labels instead. btnDevice._IsSelectable set here is the flag
        ' every getter and change handler tests to decide which view to read.
        btnDevice2._IsSelectable = fFocus
        cmbType.Visible = fFocus
        lblType.Visible = Not fFocus
        chkSettable._IsSelectable = fFocus
        chkHEX._IsSelectable = fFocus

        rdoDec._IsSelectable = fFocus
        rdoExp._IsSelectable = fFocus
        txtDigit.Visible = fFocus
        lblDigit.Visible = Not fFocus
        btnDigit.Visible = fFocus
        btnDigit._IsSelectable = fFocus

        txtMin.Visible = fFocus
        lblMin.Visible = Not fFocus
        btnMin.Visible = fFocus
        btnMin._IsSelectable = fFocus
        txtMax.Visible = fFocus
        lblMax.Visible = Not fFocus
        btnMax.Visible = fFocus
        btnMax._IsSelectable = fFocus
        '注意タイトルボタンは表示状態の時に制御
        btnTitle._IsSelectable = fFocus
        ' The title button is shown only in label style and only while writing is allowed;
        ' chkSettable_CheckedChanged applies the same rule using btnTitle._IsSelectable, which is
        ' set just above.
        If Not fFocus AndAlso chkSettable.Checked Then
            btnTitle.Visible = True
        Else
            btnTitle.Visible = False
        End If

        cmbCalcType.Visible = fFocus
        lblCalcType.Visible = Not fFocus
        chkExp._IsSelectable = fFocus

        cmbSign1.Visible = fFocus
        lblSign1.Visible = Not fFocus
        txtCalcValA.Visible = fFocus
        lblCalcValA.Visible = Not fFocus
        btnCalcValA.Visible = fFocus
        btnCalcValA._IsSelectable = fFocus


        cmbSign2.Visible = fFocus
        lblSign2.Visible = Not fFocus
        txtCalcValB.Visible = fFocus
        lblCalcValB.Visible = Not fFocus
        btnCalcValB.Visible = fFocus
        btnCalcValB._IsSelectable = fFocus

    End Sub
#End Region

#Region "イベントハンドラ"
    ''' <summary>
    ''' Overridable so a derived control can react to Enter or Escape before, or instead of, raising
    ''' the event.
    ''' </summary>
    Protected Overridable Sub OnKeyDownOK(ByVal e As EventArgs)
        RaiseEvent KeyDownOK(Me, e)
    End Sub

    Protected Overridable Sub OnKeyDownCancel(ByVal e As EventArgs)
        RaiseEvent KeyDownCancel(Me, e)
    End Sub

    'デバイスボタン(初期状態および書込許可が設定されている場合に表示)
    Private Sub btnDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDevice.Click, btnDevice2.Click
        ' One handler serves both device buttons and tells them apart by control name, so the name
        ' string must match the button's Name or the result lands in txtDevice2.
        Dim devTxt As TextBox
        If CType(sender, Button).Name = "btnDevice" Then
            devTxt = txtDevice
        Else
            devTxt = txtDevice2
        End If
        ' The dialog starts from the current text and is limited to word devices; the text is
        ' replaced only on OK, and the form is disposed either way.
        Dim frm As New frmDeviceDialog(devTxt.Text, btnDevice._IsSelectable, DeviceControl.LimitType.OnlyWord)
        If frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            devTxt.Text = frm._Ctrl.Device
        End If
        frm.Dispose()
        frm = Nothing
    End Sub
    'Me.cmbTypeFocusControlSelectedIndexChanged(Changed) 入力用コントロールコンボボックス選択変更
    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        '在席状態でない場合処理を抜ける
        If Not btnDevice._IsSelectable Then Exit Sub
        ' Runs only in input style, while lblType_TextChanged covers label style, so setup is
        ' driven only by the view that is active. A negative index, as while the list is being
        ' cleared, is ignored.
        If _TypeDic Is Nothing Then Exit Sub
        If cmbType.SelectedIndex < 0 Then Exit Sub

        'データ型選択変更制御処理
        SetupControlByDataTypeChanged()
    End Sub
    'Me.lblTypeTextChanged(Changed) フォーカスなし状態選択表示ラベルテキスト変更
    Private Sub lblType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblType.TextChanged
        '在席状態の場合処理を抜ける
        If btnDevice._IsSelectable Then Exit Sub
        If _TypeDic Is Nothing Then Exit Sub
        ' Empty label text, which NoInputControlExists treats as missing, does not trigger setup.
        If lblType.Text = Nothing OrElse lblType.Text = "" Then Exit Sub

        'データ型選択変更制御処理
        SetupControlByDataTypeChanged()
    End Sub

    '書込許可チェックボックス変更
    Private Sub chkSettable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSettable.CheckedChanged
        ' grpSetting follows the checkbox, which decides whether IsInputOK and the validators
        ' examine Min and Max at all.
        grpSetting.Enabled = chkSettable.Checked

        btnTitle.Enabled = chkSettable.Checked
        If Not btnTitle._IsSelectable AndAlso chkSettable.Checked Then
            btnTitle.Visible = True
        Else
            btnTitle.Visible = False
        End If

        ' SettableChanged is raised on every change, including ones made through the IsSettable
        ' setter or AllData.
        RaiseEvent SettableChanged(Me, EventArgs.Empty)

    End Sub

    '演算形式選択コンボボックス割り当て
    '演算グループ有効(制御)
    'メソッドSetupControlByDataTypeChanged(LOCAL)にて選択インデックス初期化
    '戻し対策
    Private Sub cmbCalcType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCalcType.SelectedIndexChanged
        '在席状態でない場合処理を抜ける
        If Not btnDevice._IsSelectable Then Exit Sub
        ' A new calculation type reruns the whole data-type setup, which for calculated types ends
        ' in SetupControlByCalcTypeChanged; the guards mirror those of the type handlers.
        If _CalcDic Is Nothing Then Exit Sub
        If cmbCalcType.SelectedIndex < 0 Then Exit Sub

        'データ型選択変更制御処理
        SetupControlByDataTypeChanged()
    End Sub

    Private Sub lblCalcType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCalcType.TextChanged
        '在席状態の場合処理を抜ける
        If btnDevice._IsSelectable Then Exit Sub
        If _CalcDic Is Nothing Then Exit Sub
        If lblCalcType.Text = Nothing OrElse lblCalcType.Text = "" Then Exit Sub

        'データ型選択変更制御処理
        SetupControlByDataTypeChanged()
    End Sub

    ''' <summary>
    ''' The flag is stored on the four data labels and the coefficient texts are reformatted with
    ''' six decimals. Example: 1234.5 becomes 1.234500E+003 when checked and 1234.500000 when
    ''' cleared, using the current culture's separator; text that does not parse is left as is, and
    ''' the Min and Max boxes are not reformatted here.
    ''' </summary>
    Private Sub chkExp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkExp.CheckedChanged

        lblMin._Data.IsExponential = chkExp.Checked
        lblMax._Data.IsExponential = chkExp.Checked
        lblCalcValA._Data.IsExponential = chkExp.Checked
        lblCalcValB._Data.IsExponential = chkExp.Checked

        Dim valD As Double

        If Double.TryParse(txtCalcValA.Text, valD) Then
            If chkExp.Checked Then
                txtCalcValA.Text = valD.ToString("E6")
            Else
                txtCalcValA.Text = valD.ToString("F6")
            End If
        End If

        If Double.TryParse(txtCalcValB.Text, valD) Then
            If chkExp.Checked Then
                txtCalcValB.Text = valD.ToString("E6")
            Else
                txtCalcValB.Text = valD.ToString("F6")
            End If
        End If
        'チェックボックスの状態をstatic変数に保持
        __chkExp = chkExp.Checked

    End Sub

    'ボタンやテキストボックスにてデータ型OK時
    Private Sub ValueInputButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnMin.Click, btnMax.Click, btnCalcValA.Click, btnCalcValB.Click, btnDigit.Click
        ' Maps the clicked button to its text box and data label by control name; an unknown name
        ' exits without action.
        Dim ctlName As String = CType(sender, Button).Name
        Dim txt As TextBox
        Dim data As DataLabel

        Select Case ctlName
            Case "btnDigit"
                txt = txtDigit
                data = lblDigit
            Case "btnMin"
                txt = txtMin
                data = lblMin
            Case "btnMax"
                txt = txtMax
                data = lblMax
            Case "btnCalcValA"
                txt = txtCalcValA
                data = lblCalcValA
            Case "btnCalcValB"
                txt = txtCalcValB
                data = lblCalcValB
            Case Else
                Exit Sub
        End Select
        With data
            ' The typed text is pushed into the label data before InputValueAndWriteToPLC runs, so
            ' it starts from what was typed; only when that call returns True is the label's
            ' resulting text copied back to the text box.
            ._Data.SetValue(txt.Text)
            If ._Data.InputValueAndWriteToPLC(Me) Then
                txt.Text = .Text
            End If
        End With
    End Sub

    'タイトル編集ボタンクリック時処理
    Private Sub btnTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTitle.Click

        ' Edits the title in a separate dialog limited to txtTitle.MaxLength; the title changes
        ' only on OK, and the form is closed and disposed in both outcomes.
        Dim frm As New frmInputText2("書込許可時のタイトル入力", txtTitle.Text, txtTitle.MaxLength)

        If frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

            txtTitle.Text = frm.ResultText

        End If
        frm.Close()
        frm.Dispose()
        frm = Nothing
    End Sub
    ''' <summary>[Enter]、[Esc]キーが押されたときイベント発生</summary>
    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles btnDevice.KeyDown, txtTitle.KeyDown, _
                cmbType.KeyDown, chkSettable.KeyDown, chkHEX.KeyDown, _
                rdoDec.KeyDown, rdoExp.KeyDown, txtDigit.KeyDown, btnDigit.KeyDown, _
                txtMin.KeyDown, txtMax.KeyDown, btnMin.KeyDown, btnMax.KeyDown, _
                btnDevice2.KeyDown, _
                cmbCalcType.KeyDown, cmbSign1.KeyDown, btnCalcValA.KeyDown, txtCalcValA.KeyDown, _
                cmbSign2.KeyDown, btnCalcValB.KeyDown, txtCalcValB.KeyDown, chkExp.KeyDown, _
                btnTitle.KeyDown

        ' At most one of btn and cmb is set, depending on the sender's type; both stay Nothing for
        ' text boxes, check boxes and radio buttons.
        Dim btn As Button = TryCast(sender, Button)
        Dim cmb As ComboBox = TryCast(sender, ComboBox)

        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter with an open drop-down is left to the combo box so it can take the choice,
                ' and Enter on a button is left to the button; every other listed control raises
                ' KeyDownOK and marks the key handled.
                If Not cmb Is Nothing AndAlso cmb.DroppedDown Then
                    '該当のコンボボックスがドロップダウンしている場合処理を抜ける
                    Exit Sub
                End If

                If Not btn Is Nothing Then
                    'ボタンの場合は処理を抜ける
                    Exit Sub
                End If

                OnKeyDownOK(New EventArgs)
                e.Handled = True

            ' Escape raises KeyDownCancel from any listed control, even with a drop-down open.
            Case Keys.Escape
                OnKeyDownCancel(New EventArgs)
                e.Handled = True

        End Select

    End Sub
    'テキストボックスにてKeyPress
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtDevice.KeyPress, txtDevice2.KeyPress, txtCalcValA.KeyPress, txtCalcValB.KeyPress, txtDigit.KeyPress, txtMin.KeyPress, txtMax.KeyPress
        ' Filtering goes by control name: any name containing Device covers both device boxes, and
        ' setting Handled drops the typed character. The numeric boxes let keys through while Ctrl
        ' is held; the device boxes have no such exception.
        Dim ctlName As String = CType(sender, TextBox).Name

        '事前の入力制限 @ = = = = = = = = = = = = = = = = = = 

        If ctlName.Contains("Device") Then
            '英数制限
            If Not KeyLimit.IsAscii(e.KeyChar) Then
                e.Handled = True
            End If
        ElseIf ctlName = "txtDigit" Then
            '小数桁制限
            If Not KeyLimit.IsNumber(e.KeyChar) AndAlso Not KeyState.IsCtrl() Then
                e.Handled = True
            End If
        ElseIf ctlName = "txtMin" OrElse ctlName = "txtMax" Then
            '設定値制限
            Select Case Me.DataType
                ' Min and Max filtering follows the current DataType: HEX types use
                ' KeyLimit.IsHexNumeric, calculated and floating types use KeyLimit.IsExponential,
                ' and all others use KeyLimit.IsNumber.
                Case DevData.DatType.HEX16, DevData.DatType.HEX32
                    'HEXは16進数
                    If Not KeyLimit.IsHexNumeric(e.KeyChar) AndAlso Not KeyState.IsCtrl() Then
                        e.Handled = True
                    End If
                Case DevData.DatType.INT16CAL, DevData.DatType.UINT16CAL, DevData.DatType.INT32CAL, DevData.DatType.UINT32CAL, DevData.DatType.FLT, DevData.DatType.LFLT
                    'すべて小数を許可
                    If Not KeyLimit.IsExponential(e.KeyChar) AndAlso Not KeyState.IsCtrl() Then
                        e.Handled = True
                    End If
                Case Else
                    '上記以外は整数
                    If Not KeyLimit.IsNumber(e.KeyChar) AndAlso Not KeyState.IsCtrl() Then
                        e.Handled = True
                    End If
            End Select
        Else
            ' The boxes left here are the two coefficient text boxes, which use the IsExponential
            ' filter whatever the data type.
            If Not KeyLimit.IsExponential(e.KeyChar) AndAlso Not KeyState.IsCtrl() Then
                'OTHER
                e.Handled = True
            End If
        End If

    End Sub
#End Region

#Region "コード生成用"
    '''<summary>内容がデフォルトではない場合は無条件にtrueにしないと初期化モジュールが生成されない</summary>
    Private Function ShouldSerializeAllData() As Boolean

        ' Designer hook by the ShouldSerialize naming convention: AllData goes into generated code
        ' only when some field differs from these defaults, which match the individual properties'
        ' DefaultValue attributes. Reading AllData runs every getter, so in input style this also
        ' parses the text boxes.
        Dim data As DevData = AllData
        With data
            If .DataType = DevData.DatType.INT16 AndAlso _
                .Device = "" AndAlso .DeviceSub = "" AndAlso .Value = 0 AndAlso .ValueSub = 0 AndAlso _
                .IsHexPrefix AndAlso .DigitNumber = 0 AndAlso Not .IsExponential AndAlso Not .IsSettable AndAlso _
                .Minimum = 0.0R AndAlso .Maximum = 32767.0R AndAlso .Title = "" AndAlso _
                .CalculationType = DevData.CalcType.None AndAlso .CalculationSign1 = DevData.CalcSign.Addition AndAlso .CalculationSign2 = DevData.CalcSign.Addition AndAlso _
                .CalculationValueA = 0.0R AndAlso .CalculationValueB = 0.0R Then

                Return False
            End If
        End With
        data = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Designer reset hook paired with ShouldSerializeAllData; it applies a fresh DevData through
    ''' the AllData setter, so the control takes whatever values a new DevData starts with.
    ''' </summary>
    Private Sub ResetAllData()
        AllData = New DevData
    End Sub

#End Region


End Class
