''' <summary>
''' Asciiデータ設定クラス
''' </summary>
<System.Serializable(), _
 System.ComponentModel.DefaultEvent("ValueChanged"), _
 System.ComponentModel.DefaultProperty("Device")> Public Class AscData
    Implements ICloneable
    'Member----------------------------------------------------------------------------
    Private _Dev As String = ""     'デバイス
    '
    Public Const DEFAULT_MAX_LEN As Integer = 32    '既定MaxLength
    ''' <summary>
    ''' MIN_MAX_LENGTH and MAX_MAX_LENGTH bound the MaxLength setter. A value outside 1 to 256 is
    ''' ignored without an error, so the old length and the old data are kept.
    ''' </summary>
    Public Const MIN_MAX_LENGTH As Integer = 1
    Public Const MAX_MAX_LENGTH As Integer = 256
    '
    Private _MaxLen As Integer = DEFAULT_MAX_LEN '最大文字数/デバイスサイズ
    ''' <summary>
    ''' The same flag sets the byte order in two places: the display built in MakeAsciiString, and
    ''' the conversion of dialog input in Ascii2Word. Text that is read and text that is written
    ''' therefore use one order.
    ''' </summary>
    Private _fLoHi As Boolean = False           '変換バイトオーダー(Lo→HiОTrue, Hi→LoОFalse)
    Private _fHex As Boolean = False            '16進数表示
    ''' <summary>
    ''' While this is False, InputValueAndWriteToPLC returns at once, with no dialog and no write.
    ''' </summary>
    Private _fSettable As Boolean = False       '書込可
    Private _DialogTitle As String = ""         '可能の場合,ダイアログのタイトル
    ''' <summary>
    ''' Each Short word holds two characters, so the length is (MaxLen + 1) &gt;&gt; 1. MaxLength 32
    ''' gives 16 words; MaxLength 5 gives 6 &gt;&gt; 1 = 3 words, and the second byte of the last
    ''' word is spare. This length is the device size used for block writes, for SetAsciiData and
    ''' for GetDeviceName.
    ''' </summary>
    Private _Data() As Short = _
        New Short(((_MaxLen + 1) >> 1) - 1) {}    '変換データ(Word)
    '
    '状態表示名変換用テーブル
    Private Shared __CtrlCode() As String = {"[NUL]", "[SOH]", "[STX]", "[ETX]", "[EOT]", _
            "[ENQ]", "[ACK]", "[BEL]", "[BS]", "[HT]", "[LF]", "[VT]", "[FF]", "[CR]", "[SO]", _
            "[SI]", "[DLE]", "[DC1]", "[DC2]", "[DC3]", "[DC4]", "[NAK]", "[SYN]", "[ETB]", _
            "[CAN]", "[EM]", "[SUB]", "[ESC]", "[FS]", "[GS]", "[RS]", "[US]"}
    'Event----------------------------------------------------------------------------
    <System.Serializable()> _
    Public Class ValueEventArgs
        Inherits EventArgs
        '
        'Asciiデータを提供します。
        '
        'ValueChangedイベントのEventArgs2の場合は,
        '設定されているDevice(連続デバイス)の
        'DeviceNameのAsciiデータ文字列が常に設定されています。
        Public AscText As String
    End Class
    '
    Public Delegate Sub ChangedEventHandler(ByVal sender As Object, ByVal e As ValueEventArgs)
    '
    Private _Event As ChangedEventHandler
    '
    'データ値・表示設定が変更された場合に発生します。
    <System.ComponentModel.Description("データ値・表示設定が変更された場合に発生します。")> _
    Public Custom Event ValueChanged As ChangedEventHandler
        AddHandler(ByVal value As ChangedEventHandler)
            ' The accessors keep one multicast delegate in _Event. Delegate.Combine with a Nothing
            ' field returns the added handler, so the first subscription needs no special case.
            _Event = CType([Delegate].Combine(_Event, value), ChangedEventHandler)
        End AddHandler
        RemoveHandler(ByVal value As ChangedEventHandler)
            _Event = CType([Delegate].Remove(_Event, value), ChangedEventHandler)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As ValueEventArgs)
            ' Handlers run one by one in subscription order. An exception from one of them
            ' propagates to the raiser, and the handlers after it are not called.
            If _Event IsNot Nothing Then
                For Each handler As ChangedEventHandler In _Event.GetInvocationList()
                    handler.Invoke(sender, e)
                Next
            End If
        End RaiseEvent
    End Event
    '
    'ValueChangedイベントのArgument情報(Dirty)
    Private _ArgInfo As New ValueEventArgs
    'Constructor----------------------------------------------------------------------------
    '
    'Constructor
    '
    Public Sub New()
        MyBase.New()
    End Sub
    'Peropaties----------------------------------------------------------------------------
    '
    'デバイスを設定・取得します。MaxLengthより連続デバイスが設定されます。
    '
    <System.ComponentModel.Editor(GetType(DeviceEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     System.ComponentModel.Category("データ設定"), _
     System.ComponentModel.DefaultValue(""), _
     System.ComponentModel.Description("データのデバイスを指定します。")> _
    Public Property Device() As String
        Get
            Return _Dev
        End Get
        Set(ByVal Value As String)
            ' The device name is stored as given. ValueChanged is not raised and _Data is left as
            ' it is; the following devices are derived from this name only later, in
            ' GetDeviceName.
            _Dev = Value
        End Set
    End Property
    '
    '
    '最大文字数を示す値を設定・取得します。
    '設定可能値は 1~256までです。デバイスが設定されている場合,
    'デバイスサイズをこの情報より設定されます。
    '
    <System.ComponentModel.Category("データ設定"), _
     System.ComponentModel.DefaultValue(DEFAULT_MAX_LEN), _
     System.ComponentModel.Description("入力可能な文字数を指定します。(最大256文字)")> _
    Public Property MaxLength() As Integer
        Get
            Return _MaxLen
        End Get
        Set(ByVal Value As Integer)
            ' Setting the current value does nothing, and so does a value out of range;
            ' ValueChanged fires only on a real change.
            If Value >= MIN_MAX_LENGTH AndAlso Value <= MAX_MAX_LENGTH Then
                If _MaxLen <> Value Then
                    _MaxLen = Value
                    ' ReDim Preserve keeps the leading words. Shrinking drops trailing characters.
                    ' Growing appends zero words, which MakeAsciiString treats as the end of the
                    ' text, so the displayed string does not grow until new data arrives.
                    ReDim Preserve _Data(((_MaxLen + 1) >> 1) - 1)
                    '
                    OnValueChanged(_ArgInfo)
                End If
            End If
        End Set
    End Property
    '
    '
    'Asciiバイトオーダーを変更します。
    'Trueの場合,デバイス内で下位→上位となります。
    '
    <System.ComponentModel.Description("変換のバイトオーダーを指定します。下位→上位の場合はTrue, 上位→下位の場合はFalse"), _
     System.ComponentModel.Category("データ設定"), _
     System.ComponentModel.DefaultValue(False)> _
    Public Property LoToHi() As Boolean
        Get
            Return _fLoHi
        End Get
        Set(ByVal Value As Boolean)
            ' _Data is unchanged here, but MakeAsciiString depends on _fLoHi. Listeners therefore
            ' receive the same words rendered in the new byte order.
            If _fLoHi <> Value Then
                _fLoHi = Value
                '
                OnValueChanged(_ArgInfo)
            End If
        End Set
    End Property
    '
    '
    'データを16進表示に設定します。
    '
    <System.ComponentModel.Category("データ設定"), _
     System.ComponentModel.DefaultValue(False), _
     System.ComponentModel.Description("16進数表示を示します。")> _
    Public Property IsHexCode() As Boolean
        Get
            Return _fHex
        End Get
        Set(ByVal Value As Boolean)
            ' Switching hex mode changes only the rendering, and ValueChanged carries the text
            ' rebuilt in the new mode.
            If _fHex <> Value Then
                _fHex = Value
                '
                OnValueChanged(_ArgInfo)
            End If
        End Set
    End Property
    '
    '
    '書込可，不可を指定します。
    '
    <System.ComponentModel.Category("データ書込設定"), _
     System.ComponentModel.DefaultValue(False), _
     System.ComponentModel.Description("書込可否を示します。")> _
    Public Property IsSettable() As Boolean
        Get
            Return _fSettable
        End Get
        Set(ByVal Value As Boolean)
            If _fSettable <> Value Then
                _fSettable = Value
                ' The writable flag raises SettableChanged with fresh EventArgs, not ValueChanged,
                ' because it does not affect the displayed text.
                OnSettableChanged(New EventArgs)
            End If
        End Set
    End Property
    '
    '
    '書込可に設定した場合のダイアログタイトル
    ' 
    <System.ComponentModel.Category("データ書込設定"), _
     System.ComponentModel.DefaultValue(""), _
     System.ComponentModel.Description("書込可に設定した場合のダイアログタイトル文字列を示します。")> _
    Public Property Title() As String
        Get
            Return _DialogTitle
        End Get
        Set(ByVal Value As String)
            ' When Title is left empty, InputValueByDialog builds a default title from the device
            ' name instead.
            _DialogTitle = Value
        End Set
    End Property
    '
    '
    Private _EvtSettable As EventHandler
    '
    '書込可否を示す値が変更された場合に発生します。
    <System.ComponentModel.Description("書込可否設定が変更された場合に発生します。")> _
    Public Custom Event SettableChanged As EventHandler
        AddHandler(ByVal value As EventHandler)
            _EvtSettable = CType([Delegate].Combine(_EvtSettable, value), EventHandler)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            _EvtSettable = CType([Delegate].Remove(_EvtSettable, value), EventHandler)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            If _EvtSettable IsNot Nothing Then
                For Each handler As EventHandler In _EvtSettable.GetInvocationList()
                    handler.Invoke(sender, e)
                Next
            End If
        End RaiseEvent
    End Event
    '
    '
    '書込可否を示す値が変更された場合のイベントを発生させます。
    '
    Protected Overridable Sub OnSettableChanged(ByVal e As EventArgs)
        RaiseEvent SettableChanged(Me, e)
    End Sub
    'Method----------------------------------------------------------------------------
    '値の設定 (Dialog-->Write)
    '
    '設定可能の場合,キーボードダイアログを表示し,PLC-Writeします。
    'デバイスが設定されている場合,PLC-Writeが行われ正常処理された場合,
    'ValueChangedイベントが発生します。デバイスが設定されていない場合,
    'ValueChanegdイベントを発生します。
    '
    Public Sub InputValueAndWriteToPLC(ByVal owner As IWin32Window)
        ' The buffer is sized to the current word count, so it matches _Data for SetAsciiData and
        ' sets the length of the block write.
        Dim WriteData(_Data.Length - 1) As Short    '書込値格納場所
        '
        If _fSettable = False Then
            Exit Sub
        End If
        '
        If InputValueByDialog(WriteData, owner) Then
            Dim fWriteOK As Boolean '書込OK
            '
            'Write
            If PLCDev.IsWordDev(_Dev) Then
                fWriteOK = WriteToPLC(WriteData)
            Else
                'DeviceがNothingの場合もあり．
                fWriteOK = True
            End If
            '
            'ここでValue
            If fWriteOK Then
                ' _Data is updated only after a successful write, so a failed write leaves the
                ' displayed value unchanged. SetAsciiData raises ValueChanged only if some word
                ' actually differs.
                SetAsciiData(WriteData, 0)
            End If
        End If
    End Sub
    '
    '
    'ダイアログを表示し,設定値を取得します。
    '戻り値は,入力が確定され変換された場合にTrueを示し,WriteDataには
    'MaxLength分のデータが返されます。
    '
    Public Function InputValueByDialog( _
            ByRef WriteData() As Short, ByVal owner As IWin32Window) As Boolean
        Dim frmInput As frmInputText = Nothing
        Dim DialogTitle As String = _DialogTitle
        Dim fOK As Boolean = False
        '
        If DialogTitle = "" Then
            If _Dev <> "" Then
                DialogTitle += "Ascii文字入力[" + _Dev + "] *OKで書込"
            Else
                DialogTitle += "Ascii文字入力"
            End If
        End If
        '
        Try
            ' The dialog is pre-filled with the current rendering from MakeAsciiString and limits
            ' input to _MaxLen Ascii characters.
            frmInput = New frmInputText( _
                            DialogTitle, MakeAsciiString, _MaxLen, frmInputText.InputLimitType.Ascii)
            '
            If frmInput.ShowDialog(owner) = Windows.Forms.DialogResult.OK Then
                Dim ast As String = frmInput.ResultText
                '
                'Ascii値に変換
                If DataConvert.Ascii2Word(ast, _fLoHi, _MaxLen, WriteData) > 0 Then
                    fOK = True
                End If
            End If
        Catch ex As Exception
            ' Exceptions from the dialog or the conversion are logged and swallowed; the caller
            ' only sees False.
            DebugLog.WriteMessage(ex)
        End Try
        '
        If Not (frmInput Is Nothing) Then
            ' Disposal sits after the Try, so the form is released whether the dialog was
            ' confirmed, cancelled or threw.
            frmInput.Dispose()
            frmInput = Nothing
        End If
        '
        Return fOK
    End Function
    '
    'PLCに書込要求を行います。
    '戻り値には成否の結果が返されます。正常終了の場合,True.
    '
    Public Function WriteToPLC(ByVal WriteData() As Short) As Boolean
        Dim ret As Integer  'ret status
        '
        ret = PLC.WriteDeviceBlock(_Dev, WriteData.Length, WriteData)
        If ret = 0 Then
            Return True
        Else
            ' A non-zero status is logged as eight hex digits; for example, status 255 is logged
            ' as 0x000000FF.
            DebugLog.WriteMessage("Write Failured >>> 0x" + ret.ToString("X8"))
            Return False
        End If
    End Function
    '
    'PLC-Readイベントによって取得した値を設定します。
    '値が変更された場合,ValueChangedイベントが発生します。
    '
    Public Sub SetAsciiData(ByVal value() As Short, Optional ByVal StartIndex As Integer = 0)
        Dim fDataUpdate As Boolean = False  '更新フラグ(強制)
        '
        For i As Integer = 0 To _Data.Length - 1
            ' Every word is copied even after a difference is found. The flag only decides whether
            ' one ValueChanged is raised after the loop.
            If _Data(i) <> value(i + StartIndex) Then
                fDataUpdate = True
            End If
            '
            _Data(i) = value(i + StartIndex)
        Next
        '
        If fDataUpdate Then
            OnValueChanged(_ArgInfo)
        End If
    End Sub
    '
    'Ascii文字列を生成します。
    '
    Private Function MakeAsciiString() As String
        Dim i As Integer
        Dim index(1) As Integer     '上位→下位, 下位→上位
        Dim n As Integer
        Dim strb As New System.Text.StringBuilder(512)
        '
        If _fLoHi Then
            index(0) = 0
            index(1) = 1
        Else
            index(0) = 1
            index(1) = 0
        End If
        '
        '変換
        Dim lb() As Byte
        Dim bin() As Integer
        If _fHex Then
            ' In hex mode every byte is shown, zeros included, as "[XX]", so 3 words always give 6
            ' bracketed tokens.
            ReDim lb(1)
            '
            For i = 0 To _Data.Length - 1
                Call DataConvert.Word2Byte(_Data(i), lb(0), lb(1))
                '
                For n = 0 To 1
                    strb.Append("[" + lb(index(n)).ToString("X2") + "]")
                Next
            Next
        Else
            '英数字表示.
            ReDim bin(1)
            '
            For i = 0 To _Data.Length - 1
                ' The bytes go into an Integer array so that Select Case can compare the codes
                ' directly.
                Call DataConvert.Word2Byte(_Data(i), bin(0), bin(1))
                '
                n = 0
                Do
                    Select Case bin(index(n))
                        Case &H0 '無表示
                            ' Exit For leaves the outer word loop, so the first zero byte ends the
                            ' whole string. No byte after a zero is shown, in this word or in
                            ' later words.
                            Exit For
                        ' The code equals the table index, so 0x0D gives __CtrlCode(13), "[CR]".
                        ' Code 0 never reaches the table because it is handled above.
                        Case &H1 To &H1F    '制御コード
                            strb.Append(__CtrlCode(bin(index(n))))
                        Case &H7F
                            strb.Append("[DEL]")
                        Case Else
                            strb.Append(Chr(bin(index(n))))
                    End Select
                    ' The Do loop runs exactly twice per word, for positions 0 and 1.
                    n += 1
                Loop While n <= 1
            Next
        End If
        '
        Return strb.ToString
    End Function
    '
    '値(文字列)が変更された場合のイベントを発生させます。
    '
    Protected Overridable Sub OnValueChanged(ByVal e As ValueEventArgs)
        ' _ArgInfo is one instance reused for every ValueChanged, and every caller passes it as e.
        ' AscText is refreshed just before raising, so a handler reads the current text but should
        ' copy the string rather than keep the args object.
        _ArgInfo.AscText = MakeAsciiString()
        '
        RaiseEvent ValueChanged(Me, e)
    End Sub
    '
    'Asciiコードを文字列で取得します.
    '
    Public Function GetAsciiString() As String
        ' The text is rebuilt from _Data on each call rather than returned from the cached
        ' AscText.
        Return MakeAsciiString()
    End Function
    '
    '使用デバイスを取得します。
    '改行コードで区切られた各デバイス名を返します。
    '
    Public Function GetDeviceName() As String
        Dim strb As New System.Text.StringBuilder(512)
        '
        For i As Integer = 0 To _Data.Length - 1
            If i = 0 Then
                strb.Append(_Dev)
            Else
                strb.Append(vbLf + PLCDev.RebuildDevice(_Dev, i))
            End If
        Next
        '
        Return strb.ToString
    End Function
    '
    '必要デバイスサイズを取得します。
    '
    Public Function GetDeviceSize() As Integer
        ' This is the word count, not the character count; for example, MaxLength 5 gives 3.
        Return _Data.Length
    End Function
    'ICloneable-----------------------------------------------------------------------------------
    '
    '複製を作成します.
    '
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' Fields are assigned directly, bypassing the setters, so no event fires and the copy
        ' starts with no subscribers to either event. _Data is copied element by element, so the
        ' two objects never share an array.
        Dim cln As New AscData
        '
        With cln
            ._Dev = _Dev
            ._MaxLen = _MaxLen
            ._fLoHi = _fLoHi
            ._fHex = _fHex
            ._fSettable = _fSettable
            ._DialogTitle = _DialogTitle
            '
            ReDim ._Data(_Data.Length - 1)
            For i As Integer = 0 To _Data.Length - 1
                ._Data(i) = _Data(i)
            Next
            '
            ._ArgInfo.AscText = _ArgInfo.AscText
        End With
        '
        Return cln
    End Function
    '
    '複製を作成します.
    '
    Public Sub CoptyTo(ByVal dest As AscData)
        ' The existing dest is overwritten by the same direct assignment. dest keeps its own
        ' subscribers, but none of them is notified of the new values.
        With dest
            ._Dev = _Dev
            ._MaxLen = _MaxLen
            ._fLoHi = _fLoHi
            ._fHex = _fHex
            ._fSettable = _fSettable
            ._DialogTitle = _DialogTitle
            '
            ReDim ._Data(_Data.Length - 1)
            For i As Integer = 0 To _Data.Length - 1
                ._Data(i) = _Data(i)
            Next
            '
            ._ArgInfo.AscText = _ArgInfo.AscText
        End With
    End Sub
    '
    '設定情報を文字列にして返します.
    '
    Public Overrides Function ToString() As String
        Dim strb As New System.Text.StringBuilder(512)
        '
        strb.Append(_Dev + ", ")
        If _fLoHi Then
            strb.Append("Lo>Hi, ")
        Else
            strb.Append("Hi>Lo, ")
        End If
        If _fSettable Then
            strb.Append("WR, ")
        Else
            strb.Append("RD, ")
        End If
        Return strb.ToString
    End Function


End Class
