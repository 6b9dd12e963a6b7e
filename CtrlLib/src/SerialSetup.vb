' Presents serial-port settings (baud rate, data length, stop bits and parity) on a designer-built
' control. The baud rate is held as label text, and each of the other three settings is held as
' the checked button in its own group of radio buttons. At construction the baud lookup table is
' filled from the label's item list, and the radio buttons are gathered into index-ordered arrays,
' so a setting's value is the position of its checked button. The single-value properties and the
' comma-separated _SettingString all read and write these same controls. The setters map
' out-of-range input to a table value or a default instead of raising an error.
Imports System.ComponentModel

Public Class SerialSetup

    ''' <summary>
    ''' Used as the fallback when a baud rate cannot be parsed or lies outside the lookup table's
    ''' range.
    ''' </summary>
    Private Const DEFAULT_BAUD_RATE As Integer = 9600
    Private Const DEFAULT_DATA_LEN As Integer = 8
    ''' <summary>
    ''' The stop-bit and parity defaults are button indexes, not bit counts: index 0 means 1 stop
    ''' bit, and for parity it means none.
    ''' </summary>
    Private Const DEFAULT_STOP_BIT As Integer = 0
    Private Const DEFAULT_PARITY As Integer = 0

    ''' <summary>
    ''' Ascending list of allowed baud rates; GetBaudRate rounds other values up to the next entry.
    ''' </summary>
    Private __BaudTbl As Integer()
    ''' <summary>
    ''' Text for each stop-bit index. It is written into _SettingString and matches the strings
    ''' GetStopBit accepts, so a setting string round-trips.
    ''' </summary>
    Private __StopTbl As String()
    Private __ParityTbl As String()

    ''' <summary>
    ''' Four buttons, where index i stands for a data length of i + 5 bits.
    ''' </summary>
    Private _Data As UnselectRadioButton() = New UnselectRadioButton(3) {}
    Private _Stop As UnselectRadioButton() = New UnselectRadioButton(2) {}
    Private _Parity As UnselectRadioButton() = New UnselectRadioButton(4) {}

    '=========================================================================
    '  機能     :コンストラクタ
    '  機能説明 :
    '  備考     :
    '=========================================================================
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.InitializeControlArray()

    End Sub

    '=========================================================================
    '  機能     :コントロール配列を初期化する
    '  機能説明 :コントロール配列を初期化する
    '  備考     :
    '=========================================================================
    Private Sub InitializeControlArray()

        ' Any exception while reading or parsing the label's item list discards the partial table
        ' and uses the built-in one instead. An empty item list yields an empty table, after which
        ' every baud lookup returns the default.
        Try
            With Me.lblBaud
                ' The table gets one entry per label item, in the same order.
                ReDim __BaudTbl(._Item.Length - 1)
                For i As Integer = 0 To ._Item.Length - 1
                    __BaudTbl(i) = Int32.Parse(._Item(i))
                Next
            End With
        Catch e As Exception
            '値の設定が不正の場合は初期値をそのまま使用
            ReDim __BaudTbl(9)
            __BaudTbl(0) = 1200
            __BaudTbl(1) = 2400
            __BaudTbl(2) = 4800
            __BaudTbl(3) = 9600
            __BaudTbl(4) = 14400
            __BaudTbl(5) = 19200
            __BaudTbl(6) = 38400
            __BaudTbl(7) = 57600
            __BaudTbl(8) = 115200
            __BaudTbl(9) = 128000
        End Try

        ReDim __StopTbl(2)
        __StopTbl(0) = "1"
        __StopTbl(1) = "1.5"
        __StopTbl(2) = "2"

        ' Parity letters for None, Odd, Even, Mark and Space, in button order.
        ReDim __ParityTbl(4)
        __ParityTbl(0) = "N"
        __ParityTbl(1) = "O"
        __ParityTbl(2) = "E"
        __ParityTbl(3) = "M"
        __ParityTbl(4) = "S"

        ' These arrays must be filled before any property is used, since every getter and setter
        ' indexes them.
        _Data(0) = Me.rdoData0
        _Data(1) = Me.rdoData1
        _Data(2) = Me.rdoData2
        _Data(3) = Me.rdoData3

        _Stop(0) = Me.rdoStop0
        _Stop(1) = Me.rdoStop1
        _Stop(2) = Me.rdoStop2

        _Parity(0) = Me.rdoParity0
        _Parity(1) = Me.rdoParity1
        _Parity(2) = Me.rdoParity2
        _Parity(3) = Me.rdoParity3
        _Parity(4) = Me.rdoParity4

    End Sub

    '=========================================================================
    '  機能     :BaudRateを取得/設定する
    '  機能説明 :
    '  備考     :
    '=========================================================================
    <DefaultValue(DEFAULT_BAUD_RATE)> _
    <Description("BaudRateを示します。")> _
    Public Property _BaudRate() As Integer
        Get
            ' Reads back the label text, which the setters have already snapped to a table value.
            Return Int32.Parse(Me.lblBaud.Text)
        End Get
        Set(ByVal value As Integer)
            ' Snaps the value to the table, e.g. 10000 becomes 14400 and 200000 becomes 9600.
            Me.lblBaud.Text = GetBaudRate(value).ToString
        End Set
    End Property

    '=========================================================================
    '  機能     :Data長を取得/設定する
    '  機能説明 :
    '  備考     :
    '=========================================================================
    <Description("DataLength(5～8Bit)を示します。")> _
    <DefaultValue(DEFAULT_DATA_LEN)> _
    Public Property _DataLength() As Integer
        Get
            ' The first checked button wins; if none is checked, the default of 8 is reported.
            For i As Integer = 0 To _Data.Length - 1
                If _Data(i).Checked Then Return (i + 5)
            Next

            Return DEFAULT_DATA_LEN
        End Get
        Set(ByVal value As Integer)
            ' Out-of-range lengths select 8 bits, e.g. 7 checks index 2 but 9 checks index 3.
            If (5 <= value) AndAlso (value <= 8) Then
                _Data(value - 5).Checked = True
            Else
                _Data(3).Checked = True
            End If
        End Set
    End Property

    '=========================================================================
    '  機能     :StopBitを取得/設定する
    '  機能説明 :
    '  備考     :
    '=========================================================================
    <DefaultValue(DEFAULT_STOP_BIT)> _
    <Description("StopBit(0:1bit, 1:1.5bit, 2:2bit)を示します。")> _
    Public Property _StopBit() As Integer
        Get
            For i As Integer = 0 To _Stop.Length - 1
                If _Stop(i).Checked Then Return i
            Next

            Return DEFAULT_STOP_BIT
        End Get
        Set(ByVal value As Integer)
            ' Invalid indexes select 1 stop bit.
            If (0 <= value) AndAlso (value <= 2) Then
                _Stop(value).Checked = True
            Else
                _Stop(DEFAULT_STOP_BIT).Checked = True
            End If
        End Set
    End Property

    '=========================================================================
    '  機能     :ParityBitを取得/設定する
    '  機能説明 :
    '  備考     :
    '=========================================================================
    <Description("ParityBit(0:None, 1:Odd, 2:Even, 3:Mark, 4:Space)を示します。")> _
    <DefaultValue(DEFAULT_PARITY)> _
    Public Property _ParityBit() As Integer
        Get
            For i As Integer = 0 To _Parity.Length - 1
                If _Parity(i).Checked Then Return i
            Next

            Return DEFAULT_PARITY
        End Get
        Set(ByVal value As Integer)
            ' Invalid indexes select no parity.
            If (0 <= value) AndAlso (value <= 4) Then
                _Parity(value).Checked = True
            Else
                _Parity(DEFAULT_PARITY).Checked = True
            End If
        End Set
    End Property

    '=========================================================================
    '  機能     :通信設定を指定文字列で取得/設定する("9600,8,1,N"形式)
    '  機能説明 :
    '  備考     :
    '=========================================================================
    <Description("「9600,8,1,N」形式の文字列で通信設定を示します。")> _
    <DefaultValue("9600,8,1,N")> _
    Public Property _SettingString() As String
        Get
            ' Builds "baud,data,stop,parity", e.g. "9600,8,1,N". A group with no checked button
            ' contributes neither its field nor its comma.
            Dim sb As New System.Text.StringBuilder(128)

            sb.Append(Me.lblBaud.Text & ",")

            For i As Integer = 0 To _Data.Length - 1
                If _Data(i).Checked Then
                    sb.Append(((i + 5).ToString & ","))
                    Exit For
                End If
            Next

            For i As Integer = 0 To _Stop.Length - 1
                If _Stop(i).Checked Then
                    sb.Append((__StopTbl(i) & ","))
                    Exit For
                End If
            Next

            For i As Integer = 0 To _Parity.Length - 1
                If _Parity(i).Checked Then
                    sb.Append(__ParityTbl(i))
                    Exit For
                End If
            Next

            Return sb.ToString
        End Get
        Set(ByVal value As String)

            Dim valueList As String() = value.Split(",".ToCharArray)
            ' Anything other than exactly four comma-separated fields is ignored, leaving the
            ' controls unchanged.
            If valueList.Length <> 4 Then Return

            ' Each field is normalized on its own. For example, "10000,7BIT,1.5,even" gives 14400
            ' baud, data index 2, stop index 1 and parity index 2; unknown fields fall back to the
            ' defaults.
            Me.lblBaud.Text = GetBaudRate(valueList(0)).ToString
            _Data(GetDataBit(valueList(1)) - 5).Checked = True
            _Stop(GetStopBit(valueList(2))).Checked = True
            _Parity(GetParityBit(valueList(3))).Checked = True

        End Set
    End Property

    '=========================================================================
    '  機能     :BaudRate番号からコントロールのIndexを取得する
    '  機能説明 :
    '  備考     :
    '=========================================================================
    Private Function GetBaudRate(ByVal BaudRateString As String) As Integer
        Dim BaudRateInt32 As Integer = 0

        ' Non-numeric text yields the default 9600; numeric text is snapped by the integer
        ' overload.
        If Int32.TryParse(BaudRateString, BaudRateInt32) Then
            Return GetBaudRate(BaudRateInt32)
        End If

        Return DEFAULT_BAUD_RATE
    End Function

    '=========================================================================
    '  機能     :BaudRate番号からコントロールのIndexを取得する
    '  機能説明 :
    '  備考     :
    '=========================================================================
    Private Function GetBaudRate(ByVal baud As Integer) As Integer

        ' Returns an exact match, or the next entry above the value when it lies strictly between
        ' two neighbours, e.g. 10000 becomes 14400. Values below the first entry or above the last
        ' give the default, so 1000 becomes 9600. The rounding relies on the table being in
        ' ascending order.
        For i As Integer = 0 To __BaudTbl.Length - 1
            If baud = __BaudTbl(i) Then
                Return baud
            ElseIf i > 0 AndAlso baud < __BaudTbl(i) AndAlso baud > __BaudTbl(i - 1) Then
                Return __BaudTbl(i)
            End If
        Next

        Return DEFAULT_BAUD_RATE

    End Function

    '=========================================================================
    '  機能     :Data長文字列をデータの長さ長Integerに変換する
    '  機能説明 :
    '  備考     :
    '=========================================================================
    Private Function GetDataBit(ByVal DataString As String) As Integer
        ' Matching is case-insensitive, so "7bit" and "7BIT" both give 7. The result is a length,
        ' which callers turn into a button index by subtracting 5.
        Select Case DataString.ToUpper
            Case "5", "5BIT" : Return 5
            Case "6", "6BIT" : Return 6
            Case "7", "7BIT" : Return 7
            Case "8", "8BIT" : Return 8
        End Select

        Return DEFAULT_DATA_LEN
    End Function

    '=========================================================================
    '  機能     :DataBitからコントロールのIndexを取得する
    '  機能説明 :
    '  備考     :
    '=========================================================================
    Private Function GetDataBit(ByVal DataLen As Integer) As Integer
        ' Passes the valid lengths 5 to 8 through unchanged and replaces any other value with 8.
        Select Case DataLen
            Case 5 : Return 5
            Case 6 : Return 6
            Case 7 : Return 7
            Case 8 : Return 8
        End Select

        Return DEFAULT_DATA_LEN
    End Function

    '=========================================================================
    '  機能     :StopBit番号からコントロールのIndexを取得する
    '  機能説明 :
    '  備考     :
    '=========================================================================
    Private Function GetStopBit(ByVal StopString As String) As Integer
        ' Returns a button index rather than a bit count, so "1.5" maps to 1; unrecognized text
        ' gives index 0.
        Select Case StopString.ToUpper
            Case "1", "1BIT" : Return 0
            Case "1.5", "1.5BIT" : Return 1
            Case "2", "2BIT" : Return 2
        End Select

        Return DEFAULT_STOP_BIT
    End Function

    '=========================================================================
    '  機能     :StopBit番号からコントロールのIndexを取得する
    '  機能説明 :
    '  備考     :
    '=========================================================================
    Private Function GetStopBit(ByVal StopBit As Integer) As Integer
        ' Keeps indexes 0 to 2 and turns anything else into 0.
        Select Case StopBit
            Case 0 : Return 0
            Case 1 : Return 1
            Case 2 : Return 2
        End Select

        Return DEFAULT_STOP_BIT
    End Function

    '=========================================================================
    '  機能     :ParityBit文字列からコントロールのIndexを取得する
    '  機能説明 :
    '  備考     :
    '=========================================================================
    Private Function GetParityBit(ByVal ParityString As String) As Integer
        ' Accepts either the letter or the full word in any case, e.g. "even" gives index 2,
        ' matching the order of the parity table and buttons.
        Select Case ParityString.ToUpper()
            Case "N", "NONE" : Return 0
            Case "O", "ODD" : Return 1
            Case "E", "EVEN" : Return 2
            Case "M", "MARK" : Return 3
            Case "S", "SPACE" : Return 4
        End Select

        Return DEFAULT_PARITY
    End Function

    '=========================================================================
    '  機能     :ParityBit文字列からコントロールのIndexを取得する
    '  機能説明 :
    '  備考     :
    '=========================================================================
    Private Function GetParityBit(ByVal ParityBit As Integer) As Integer
        ' Keeps indexes 0 to 4; any other value becomes 0, meaning no parity.
        Select Case ParityBit
            Case 0 : Return 0
            Case 1 : Return 1
            Case 2 : Return 2
            Case 3 : Return 3
            Case 4 : Return 4
        End Select

        Return DEFAULT_PARITY
    End Function

End Class
