' Runs the form's background logging loop and the file reading and writing around it.
' LoggingThreadProc polls the device through delegates run on the UI thread and refreshes the save
' condition through StoreConditionValue. While recording, it appends one comma-separated line per
' successful read, built by MakeRecordData, which also fills the in-memory X/Y series held in
' _Logging. OpenLogDataFile reads such a file back into new LoggingInformation and LoggingStatus
' objects and puts them in place only after every line has parsed. The remaining helpers refresh
' the status display, the device grid and the window title's edit marker.
Imports System.Threading
Imports System.IO
Imports CtrlLib

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of records an unregistered copy may write before the loop stops; LogCount is compared
    ''' against it, and that counter is reset only when a new file is started, so the limit applies
    ''' per file.
    ''' </summary>
    Private Const LOG_STOP_COUNT_BY_NOREG As Integer = 100

    'アプリケーション情報

    '表示フラグ

    Private Function MakeRecordData(ByVal tm As Date) As String
        ' Builds one data line of the form "seconds,value1,value2,..." and appends the same values
        ' to the plotting lists, so that the file and the in-memory series stay in step.
        Dim sb As New System.Text.StringBuilder
        Dim ts As TimeSpan
        Dim i%
        Dim bitV As Short
        Dim s16 As Short, cs16 As Double
        Dim u16 As UInt16, cu16 As Double
        Dim s32 As Integer, cs32 As Double
        Dim h16s As Short, l16s As Short
        Dim u32 As UInt32, cu32 As Double
        Dim h16u As Short, l16u As Short
        Dim flt As Single, cflt As Double
        Dim hhs16 As Short, hls16 As Short
        Dim lhs16 As Short, lls16 As Short
        Dim dbl As Double, [cdbl] As Double

        ' Elapsed time is measured from _LogTh.StartTime, which the thread sets when a new file
        ' starts. For example, a sample taken 1.5 s after the start writes "1.500" as the first
        ' field.
        ts = tm.Subtract(_LogTh.StartTime)
        sb.Append(ts.TotalSeconds.ToString("F3", Globalization.CultureInfo.InvariantCulture))

        ' X keeps the same three-decimal value that was written to the file, so a graph of live
        ' data matches a graph of the reloaded file.
        _Logging.X.Add(Math.Round(ts.TotalSeconds, 3))

        ' Y(i) lines up with DevInfo(i), so Y needs at least as many lists as there are devices;
        ' OpenLogDataFile sets this up through Reset(devNum).
        For i = 0 To _LogInfo.DevInfo.Count - 1
            Select Case _LogInfo.DevInfo(i).ValueType
                Case DeviceInformation.DataType.BIT
                    ' The second argument of the GetData calls is the word count of the device: 1
                    ' for BIT and 16-bit types, 2 for 32-bit and FLT, 4 for LFLT. GetData0..3
                    ' return the successive words.
                    bitV = _RdmRead.GetData0(_LogInfo.DevInfo(i).Device, 1)
                    sb.Append("," & bitV.ToString)
                    _Logging.Y(i).Add(bitV)
                Case DeviceInformation.DataType.INT16
                    s16 = _RdmRead.GetData0(_LogInfo.DevInfo(i).Device, 1)
                    If _LogInfo.DevInfo(i).CalculationType = DeviceInformation.CalcType.None Then
                        sb.Append("," & s16.ToString)
                        _Logging.Y(i).Add(s16)
                    Else
                        ' When a calculation is configured, the scaled Double is written using the
                        ' device's own format string instead of the raw integer text.
                        cs16 = _LogInfo.DevInfo(i).CalculateValue(s16)
                        sb.Append("," & cs16.ToString(_LogInfo.DevInfo(i).GetSacalingFormatString, Globalization.CultureInfo.InvariantCulture))
                        _Logging.Y(i).Add(cs16)
                    End If
                Case DeviceInformation.DataType.UINT16
                    ' The word arrives as a signed Short, and S2U gives the unsigned value from
                    ' the same bits, so a raw -1 logs as 65535 here.
                    u16 = DataConvert.S2U(_RdmRead.GetData0(_LogInfo.DevInfo(i).Device, 1))
                    If _LogInfo.DevInfo(i).CalculationType = DeviceInformation.CalcType.None Then
                        sb.Append("," & u16.ToString)
                        _Logging.Y(i).Add(u16)
                    Else
                        cu16 = _LogInfo.DevInfo(i).CalculateValue(u16)
                        sb.Append("," & cu16.ToString(_LogInfo.DevInfo(i).GetSacalingFormatString, Globalization.CultureInfo.InvariantCulture))
                        _Logging.Y(i).Add(cu16)
                    End If
                Case DeviceInformation.DataType.INT32
                    h16s = _RdmRead.GetData0(_LogInfo.DevInfo(i).Device, 2)
                    l16s = _RdmRead.GetData1(_LogInfo.DevInfo(i).Device, 2)
                    ' The first and second words are combined into one signed 32-bit value before
                    ' any scaling.
                    s32 = DataConvert.Word2DoubleWord(h16s, l16s)
                    If _LogInfo.DevInfo(i).CalculationType = DeviceInformation.CalcType.None Then
                        sb.Append("," & s32.ToString)
                        _Logging.Y(i).Add(s32)
                    Else
                        cs32 = _LogInfo.DevInfo(i).CalculateValue(s32)
                        sb.Append("," & cs32.ToString(_LogInfo.DevInfo(i).GetSacalingFormatString, Globalization.CultureInfo.InvariantCulture))
                        _Logging.Y(i).Add(cs32)
                    End If
                Case DeviceInformation.DataType.UINT32
                    h16u = _RdmRead.GetData0(_LogInfo.DevInfo(i).Device, 2)
                    l16u = _RdmRead.GetData1(_LogInfo.DevInfo(i).Device, 2)
                    ' The same two-word combination as INT32, then reinterpreted as unsigned, so
                    ' negative signed results appear as large positive numbers.
                    u32 = DataConvert.S2U(DataConvert.Word2DoubleWord(h16u, l16u))
                    If _LogInfo.DevInfo(i).CalculationType = DeviceInformation.CalcType.None Then
                        sb.Append("," & u32.ToString)
                        _Logging.Y(i).Add(u32)
                    Else
                        cu32 = _LogInfo.DevInfo(i).CalculateValue(u32)
                        sb.Append("," & cu32.ToString(_LogInfo.DevInfo(i).GetSacalingFormatString, Globalization.CultureInfo.InvariantCulture))
                        _Logging.Y(i).Add(cu32)
                    End If
                Case DeviceInformation.DataType.FLT
                    hhs16 = _RdmRead.GetData0(_LogInfo.DevInfo(i).Device, 2)
                    hls16 = _RdmRead.GetData1(_LogInfo.DevInfo(i).Device, 2)
                    ' Two words are reinterpreted as an IEEE single-precision value rather than
                    ' combined as an integer.
                    flt = DataConvert.Word2Single(hhs16, hls16)
                    If _LogInfo.DevInfo(i).CalculationType = DeviceInformation.CalcType.None Then
                        ' Invariant culture keeps the decimal point a "." so the comma separator
                        ' stays unambiguous and OpenLogDataFile, which parses with
                        ' InvariantCulture, can read it back.
                        sb.Append("," & flt.ToString(Globalization.CultureInfo.InvariantCulture))
                        _Logging.Y(i).Add(flt)
                    Else
                        cflt = _LogInfo.DevInfo(i).CalculateValue(flt)
                        sb.Append("," & cflt.ToString(_LogInfo.DevInfo(i).GetSacalingFormatString, Globalization.CultureInfo.InvariantCulture))
                        _Logging.Y(i).Add(cflt)
                    End If
                Case DeviceInformation.DataType.LFLT
                    hhs16 = _RdmRead.GetData0(_LogInfo.DevInfo(i).Device, 4)
                    hls16 = _RdmRead.GetData1(_LogInfo.DevInfo(i).Device, 4)
                    lhs16 = _RdmRead.GetData2(_LogInfo.DevInfo(i).Device, 4)
                    lls16 = _RdmRead.GetData3(_LogInfo.DevInfo(i).Device, 4)
                    ' Four words form a double-precision value; the file stores it in invariant
                    ' text, and OpenLogDataFile reads it back as Double whether or not it was
                    ' scaled.
                    dbl = DataConvert.Word2Double(hhs16, hls16, lhs16, lls16)
                    If _LogInfo.DevInfo(i).CalculationType = DeviceInformation.CalcType.None Then
                        sb.Append("," & dbl.ToString(Globalization.CultureInfo.InvariantCulture))
                        _Logging.Y(i).Add(dbl)
                    Else
                        [cdbl] = _LogInfo.DevInfo(i).CalculateValue(dbl)
                        sb.Append("," & [cdbl].ToString(_LogInfo.DevInfo(i).GetSacalingFormatString, Globalization.CultureInfo.InvariantCulture))
                        _Logging.Y(i).Add([cdbl])
                    End If
            End Select
        Next

        ' Incremented once per call, after X and every Y list have each received one entry, so
        ' Count equals the length of each list.
        _Logging.Count += 1

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Reads the current raw value of the save-condition device into the condition so that its
    ''' Compare result reflects the latest poll. When the condition is unused, nothing is read.
    ''' </summary>
    Private Sub StoreConditionValue()
        Dim cond As ValueCompare
        Dim bitV As Short
        Dim u16 As UInt16
        Dim h16s As Short, l16s As Short
        Dim s32 As Integer

        cond = _LogInfo.SaveCondition
        If cond.Use = False Then
            Exit Sub
        End If

        Select Case cond.ValueType
            ' BIT and INT16 take one word as a signed value; UINT16 converts the same word to its
            ' unsigned reading.
            Case ValueCompare.DataType.BIT, ValueCompare.DataType.INT16
                bitV = _RdmRead.GetData0(cond.Device, 1)
                cond.Value = bitV
            Case ValueCompare.DataType.UINT16
                u16 = DataConvert.S2U(_RdmRead.GetData0(cond.Device, 1))
                cond.Value = u16
            ' INT32, UINT32 and FLT all store the two words combined as a signed Integer, with no
            ' unsigned or floating-point conversion at this point.
            Case ValueCompare.DataType.INT32, ValueCompare.DataType.UINT32, ValueCompare.DataType.FLT
                h16s = _RdmRead.GetData0(cond.Device, 2)
                l16s = _RdmRead.GetData1(cond.Device, 2)
                s32 = DataConvert.Word2DoubleWord(h16s, l16s)
                cond.Value = s32
        End Select
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through _LogTh.UpdateMethod after each successful read, and shows the
    ''' record count, the current file path and the run state.
    ''' </summary>
    Private Sub UpdateLoggingInfoView()
        lblRecNum._Data.Value = _Logging.Count
        ' The path box is rewritten only when the path is set and differs from what is shown. An
        ' empty path, which the thread sets when a run ends, leaves the last file name visible.
        If _Logging.Path <> "" AndAlso txtPath.Text <> _Logging.Path Then
            txtPath.Text = _Logging.Path
            ' Clearing the selection and putting the caret at position 0 leaves the path
            ' unselected and shown from its start.
            txtPath.SelectionLength = 0
            txtPath.SelectionStart = 0
        End If
        ' Pink means records are being written, and lime means the thread is running while it
        ' waits for the save condition. Nothing changes while the thread is not running.
        If _Logging.fRun Then
            If _Logging.fRunLog Then
                stsRun.BackColor = Color.Pink
            Else
                stsRun.BackColor = Color.Lime
            End If
        End If
    End Sub

    ''' <summary>
    ''' Worker loop: each pass reads the device, updates the start/stop state from the save
    ''' condition, optionally appends a record, refreshes the UI and sleeps until the next slot.
    ''' Every exit goes through Exit Do after an error, a limit or an exception.
    ''' </summary>
    Private Sub LoggingThreadProc()
        Dim cnt% = 0
        Dim bReadOK As Boolean
        Dim bQueSave As Boolean
        Dim LogCount% = 0
        Dim tsCurr As Date
        Dim tsLast As Date
        Dim wt% = 0
        Dim elapse As TimeSpan

        Thread.Sleep(1)

        Do
            Try
                tsCurr = DateTime.Now
                ' On the very first pass the schedule anchor tsLast is set to the current time, so
                ' the first wait is computed from a fresh origin.
                If _LogTh.f1st Then
                    _LogTh.f1st = False
                    tsLast = tsCurr
                End If

                ' Invoke runs the read delegate on the UI thread and blocks this thread until it
                ' returns, and its result is cast to Boolean. False takes the failed-read branch
                ' below.
                bReadOK = CType(Invoke(_LogTh.ReadMethod), Boolean)
                If bReadOK Then
                    bQueSave = False

                    '条件格納
                    StoreConditionValue()

                    ' Start/stop state machine. When not recording, a matching condition starts a
                    ' run; when recording, a failing condition ends it, and SaveLastFlag decides
                    ' whether that last sample is still written.
                    If Not _Logging.fRunLog Then
                        If _LogInfo.SaveCondition.Compare Then
                            'ログ未開始で保存条件一致（ログ開始）
                            If _Logging.Path = "" Then
                                '新規保存
                                _Logging.ClearData()
                                ' A new file resets both start times, so the elapsed-seconds
                                ' column in MakeRecordData begins near 0 for this file. It also
                                ' resets the graph count, the record counter and the schedule
                                ' anchor.
                                _Logging.StartTime = tsCurr
                                _LogTh.StartTime = tsCurr
                                _GrpInfo.Count = 0
                                LogCount = 0
                                tsLast = tsCurr
                                '新規ファイル作成(ファイルヘッダ含む)
                                If MakeLogFileWithHeader() = False Then
                                    ' A failed file creation shows the error, runs the stop
                                    ' delegate on the UI thread and leaves the loop before fRunLog
                                    ' is set.
                                    MessageBox.Show("ログファイルの作成に失敗しました。" & vbCrLf & _
                                         "*処理を停止します", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Invoke(_LogTh.StopMethod)
                                    Exit Do
                                End If
                            Else
                                '継続保存
                            End If
                            ' When Path was already set, the run carries on in that file without
                            ' clearing the data or the start times.
                            _Logging.fRunLog = True
                        End If
                    Else
                        ' Recording ends as soon as Compare is False. With SaveLastFlag set,
                        ' bQueSave lets this one sample still be written, and Path is cleared only
                        ' after that write. Otherwise Path is cleared now, so the next run creates
                        ' a new file.
                        If _LogInfo.SaveCondition.Compare = False Then
                            'ログ開始後で保存条件不一致（ログ終了）
                            _Logging.fRunLog = False
                            'Saveフラグ取得
                            bQueSave = _LogInfo.SaveLastFlag
                            If Not bQueSave Then
                                _Logging.Path = ""
                            End If
                        Else
                            '継続ログ
                        End If
                    End If

                    ' Records are written while recording, or once more for the queued final
                    ' sample after recording has just ended.
                    If _Logging.fRunLog OrElse bQueSave Then
                        ' Other write failures show a message and stop the process, the same way
                        ' as a failure to create the file.
                        Try
                            ' AppendAllText opens, appends and closes the file for each record,
                            ' using the system default encoding. MakeRecordData runs before the
                            ' write, so the in-memory series and Count have already grown when the
                            ' write is attempted.
                            File.AppendAllText(_Logging.Path, MakeRecordData(tsCurr) & vbCrLf, System.Text.Encoding.Default)
                        Catch ex As Threading.ThreadAbortException
                            Exit Do
                        Catch ex As Exception
                            MessageBox.Show("ログファイルへの書込みに失敗しました。" & vbCrLf & _
                                 "*処理を停止します", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Invoke(_LogTh.StopMethod)
                            Exit Do
                        End Try
                        If bQueSave Then
                            ' After the final queued sample, the path is dropped so that the next
                            ' matching condition starts a new file.
                            _Logging.Path = ""
                        End If
                        LogCount += 1

                        '登録なしの場合、規定件数に達したら停止
                        If Not _AppInfo.fRegOK AndAlso LogCount >= LOG_STOP_COUNT_BY_NOREG Then
                            MessageBox.Show("試用版のログ保存件数制限に達したため停止しました。", "試用版の制限", MessageBoxButtons.OK)
                            Invoke(_LogTh.StopMethod)
                            Exit Do
                        End If
                    End If

                    ' The UI is refreshed after every successful read, whether or not a record was
                    ' written.
                    Invoke(_LogTh.UpdateMethod)
                    cnt += 1
                    elapse = DateTime.Now.Subtract(tsLast)
                    ' Waits are scheduled against the anchor tsLast rather than from the end of
                    ' the previous pass, so time spent reading does not pile up. With Interval 100
                    ' ms, cnt 3 and 290 ms elapsed, wt is 300 - 290 = 10 ms; if 310 ms have
                    ' elapsed, the result is -10 and is raised to 1.
                    wt = CInt(Math.Floor(_LogInfo.Interval * cnt - elapse.TotalMilliseconds))
                    If wt < 1 Then
                        wt = 1
                    End If
                Else
                    ' A failed read stops the thread only once _ReadFailCount reaches LOG_STOP_BY_FAIL_COUNT.
                    ' Otherwise the schedule restarts from now, with cnt back at 0.
                    If _ReadFailCount >= LOG_STOP_BY_FAIL_COUNT Then
                        MessageBox.Show("通信エラーが発生したため停止しました。", "通信エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Invoke(_LogTh.StopMethod)
                        Exit Do
                    End If
                    wt = 1
                    cnt = 0
                    tsLast = DateTime.Now
                End If

                Threading.Thread.Sleep(wt)
            Catch ex As Exception
                Exit Do
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' ログファイル読込
    ''' </summary>
    Private Function OpenLogDataFile(ByVal path As String) As Boolean
        ' Parses a saved log: row 0 "[DEVICELOGGER]", row 1 start time, row 2 interval, row 3
        ' device count N, rows 4 to 3+N device definitions, row 4+N "[DATA]", row 5+N a
        ' column-title row, then data rows. It returns True only when everything has parsed and
        ' been displayed.
        Dim tmpStatus As LoggingStatus
        Dim tmpRow() As String
        Dim sep() As Char
        Dim idx%
        Dim s As Short
        Dim dbl As Double
        Dim devNum%
        Dim devinf As DeviceInformation
        Dim i%, j%
        Dim newInfo As LoggingInformation
        Dim argb%
        Dim rec() As String

        '全行を保持
        Try
            ' Reading with Encoding.Default matches the encoding the logging thread writes with. A
            ' read error shows the same failure message as a format error.
            rec = File.ReadAllLines(path, System.Text.Encoding.Default)
        Catch ex As Exception
            GoTo ERR_EXIT
        End Try

        'データ格納に必要な情報を勘定
        '日付・開始時刻を取得
        newInfo = New LoggingInformation
        ' The file's folder becomes the save path of the loaded settings.
        newInfo.SavePath = IO.Path.GetDirectoryName(path)
        tmpStatus = New LoggingStatus

        sep = ",".ToCharArray

        If rec.Length < 4 OrElse rec(0).ToUpper <> "[DEVICELOGGER]" Then
            GoTo ERR_EXIT
        End If

        '開始日時
        tmpRow = rec(1).Split(sep, StringSplitOptions.RemoveEmptyEntries)
        ' Header rows are "label,value"; only the second field is used, and RemoveEmptyEntries
        ' drops blank fields before the count check.
        If tmpRow.Length < 2 OrElse _
           Date.TryParse(tmpRow(1), tmpStatus.StartTime) = False Then
            GoTo ERR_EXIT
        End If

        '保存間隔
        tmpRow = rec(2).Split(sep, StringSplitOptions.RemoveEmptyEntries)
        If tmpRow.Length < 2 OrElse _
           Integer.TryParse(tmpRow(1), newInfo.Interval) = False Then
            GoTo ERR_EXIT
        End If

        'データ項目数
        devNum = 0
        tmpRow = rec(3).Split(sep, StringSplitOptions.RemoveEmptyEntries)
        If tmpRow.Length < 2 OrElse _
           Integer.TryParse(tmpRow(1), devNum) = False Then
            GoTo ERR_EXIT
        End If
        ' A device count below 1 returns False without the failure message.
        If devNum < 1 Then
            Return False
        End If
        ' 6 + N rows are needed to reach the column-title row. With N = 2, the file needs 8 rows:
        ' devices at 4-5, "[DATA]" at 6, titles at 7, and data rows from 8.
        If rec.Length < 6 + devNum Then
            GoTo ERR_EXIT
        End If

        tmpStatus.Reset(devNum)
        tmpStatus.Path = path

        'デバイス情報取得
        For i = 0 To devNum - 1
            ' Device rows are split with StringSplitOptions.None so empty fields, such as a blank
            ' comment, keep their positions. A comment that contains a comma shifts every later
            ' field, which the calculation-type check reports.
            tmpRow = rec(4 + i).Split(",".ToCharArray, StringSplitOptions.None)

            If tmpRow.Length < 5 Then
                GoTo ERR_EXIT
            End If

            '種別
            devinf = New DeviceInformation
            Select Case tmpRow(1).ToUpper
                Case "BIT"
                    devinf.ValueType = DeviceInformation.DataType.BIT
                Case "INT16"
                    devinf.ValueType = DeviceInformation.DataType.INT16
                Case "UINT16"
                    devinf.ValueType = DeviceInformation.DataType.UINT16
                Case "INT32"
                    devinf.ValueType = DeviceInformation.DataType.INT32
                Case "UINT32"
                    devinf.ValueType = DeviceInformation.DataType.UINT32
                Case "FLT"
                    devinf.ValueType = DeviceInformation.DataType.FLT
                Case "LFLT"
                    devinf.ValueType = DeviceInformation.DataType.LFLT
                ' An unknown type name returns False without the failure message.
                Case Else
                    Return False
            End Select

            '軸名
            If PLCDev.IsDevice(tmpRow(0)) = False Then
                GoTo ERR_EXIT
            End If
            ' The device name must be valid and then rebuilt, and BIT entries must name a bit
            ' device while all other types must name a word device.
            devinf.Device = PLCDev.RebuildDevice(tmpRow(0), 0)
            If devinf.ValueType = DeviceInformation.DataType.BIT Then
                If PLCDev.IsBitDev(devinf.Device) = False Then
                    GoTo ERR_EXIT
                End If
            Else
                If PLCDev.IsWordDev(devinf.Device) = False Then
                    GoTo ERR_EXIT
                End If
            End If

            ' 2007.12.30 追加START-----------------------------------------------------------------******
            '保存形式
            If tmpRow(2).ToUpper = "TRUE" OrElse tmpRow(2) = "1" Then
                devinf.IsDigital = True
            Else
                devinf.IsDigital = False
            End If

            '表示フラグ
            If tmpRow(3).ToUpper = "TRUE" OrElse tmpRow(3) = "1" Then
                devinf.IsView = True
            Else
                devinf.IsView = False
            End If
            ' 2007.12.30 追加 END-------------------------------------------------------------------******

            '色
            If Int32.TryParse(tmpRow(4), Globalization.NumberStyles.HexNumber, Nothing, argb) = False Then
                GoTo ERR_EXIT
            End If
            devinf.Color = GetColorByValue(argb)

            '2008.1.28 無処理に割当て START-----------------------------------------------------******
            If tmpRow.Length >= 6 Then

                'コメント
                If tmpRow(5) Is Nothing Then
                    tmpRow(5) = ""
                End If
                devinf.Text = tmpRow(5)

                If tmpRow.Length < 13 Then
                    GoTo ERR_EXIT
                End If

                '演算タイプ
                Select Case tmpRow(6).ToUpper
                    Case "NONE", "0"
                        devinf.CalculationType = DeviceInformation.CalcType.None
                    Case "VAL_A", "1"
                        devinf.CalculationType = DeviceInformation.CalcType.Val_A
                    Case "VAL_A_B", "2"
                        devinf.CalculationType = DeviceInformation.CalcType.Val_A_B
                    Case Else
                        MessageBox.Show(Me, "ログファイルの読出に失敗しました。" & vbCrLf & _
                            "Device Loggerで保存されたファイルではない 又は" & vbCrLf & _
                            "コメント自体にカンマ(,)が含まれている可能性があります。" & vbCrLf & _
                            "(*別途エディタでカンマを削除または置換してください)", "ファイル読込エラー", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                End Select

                '演算符号1
                Select Case tmpRow(7).ToUpper
                    Case "ADDITION", "ADD", "0"
                        devinf.CalculationSign1 = DeviceInformation.CalcSign.Addition
                    Case "SUBTRACTION", "SUB", "1"
                        devinf.CalculationSign1 = DeviceInformation.CalcSign.Subtraction
                    Case "MULTIPLICATION", "MUL", "2"
                        devinf.CalculationSign1 = DeviceInformation.CalcSign.Multiplication
                    Case "DIVISION", "DIV", "3"
                        devinf.CalculationSign1 = DeviceInformation.CalcSign.Division
                    ' An unknown sign returns False without the failure message.
                    Case Else
                        Return False
                End Select

                ' 2007.12.30 変更START-----------------------------------------------------------*****
                '演算値1
                If Double.TryParse(tmpRow(8), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dbl) = False Then
                    GoTo ERR_EXIT
                End If
                devinf.CalculationValueA = dbl
                ' 2007.12.30 変更 END------------------------------------------------------------*****

                '演算符号2
                Select Case tmpRow(9).ToUpper
                    Case "ADDITION", "ADD", "0"
                        devinf.CalculationSign2 = DeviceInformation.CalcSign.Addition
                    Case "SUBTRACTION", "SUB", "1"
                        devinf.CalculationSign2 = DeviceInformation.CalcSign.Subtraction
                    Case "MULTIPLICATION", "MUL", "2"
                        devinf.CalculationSign2 = DeviceInformation.CalcSign.Multiplication
                    Case "DIVISION", "DIV", "3"
                        devinf.CalculationSign2 = DeviceInformation.CalcSign.Division
                    Case Else
                        Return False
                End Select

                ' 2007.12.30 変更START-----------------------------------------------------------*****
                '演算値2
                If Double.TryParse(tmpRow(10), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dbl) = False Then
                    GoTo ERR_EXIT
                End If
                devinf.CalculationValueB = dbl
                ' 2007.12.30 変更[End]--------------------------------------------------------------*****

                '有効桁数
                If Integer.TryParse(tmpRow(11), idx) = False Then
                    GoTo ERR_EXIT
                End If
                ' Stored as the digit count; together with IsExponential below it completes the
                ' device's display settings.
                devinf.DigitNumber = idx

                If tmpRow(12).ToUpper = "TRUE" OrElse tmpRow(12) = "1" Then
                    devinf.IsExponential = True
                Else
                    devinf.IsExponential = False
                End If
            Else
                devinf.CalculationType = DeviceInformation.CalcType.None
            End If
            '2008.1.28 無処理 割当て [End]------------------------------------------------------******
            newInfo.DevInfo.Add(devinf)
        Next

        'dataの開始行を検出
        idx = 4 + devNum
        ' The "[DATA]" marker must sit right after the last device row.
        If rec(idx).ToUpper <> "[DATA]" Then
            GoTo ERR_EXIT
        End If

        '項目行
        idx += 1
        ' The column-title row is checked only for its field count (time plus N columns); its text
        ' is not otherwise used.
        tmpRow = rec(idx).Split(",".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
        If tmpRow.Length < devNum + 1 Then
            GoTo ERR_EXIT
        End If

        idx += 1
        tmpStatus.Count = 0
        For i = idx To rec.Length - 1
            ' Data rows use RemoveEmptyEntries, so an empty cell is dropped rather than parsed,
            ' and a row left with fewer than N+1 fields fails the whole load.
            tmpRow = rec(i).Split(",".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
            If tmpRow.Length < devNum + 1 Then
                GoTo ERR_EXIT
            End If

            'X軸
            If Double.TryParse(tmpRow(0), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dbl) = False Then
                GoTo ERR_EXIT
            End If
            tmpStatus.X.Add(dbl)

            'Y軸
            For j = 0 To devNum - 1
                Select Case newInfo.DevInfo(j).ValueType
                    Case DeviceInformation.DataType.BIT
                        ' For BIT columns, "0" loads as 0.0 and any other text as 1.0, with no
                        ' parse check.
                        If tmpRow(1 + j) = "0" Then
                            tmpStatus.Y(j).Add(0.0)
                        Else
                            tmpStatus.Y(j).Add(1.0)
                        End If
                    Case DeviceInformation.DataType.INT16
                        If newInfo.DevInfo(j).CalculationType = DeviceInformation.CalcType.None Then
                            ' Values without a calculation are parsed with their own integer type,
                            ' so an out-of-range value fails the load; for example "70000" does
                            ' not fit an INT16 column. Values with a calculation are read as plain
                            ' Doubles.
                            If Short.TryParse(tmpRow(1 + j), s) = False Then
                                GoTo ERR_EXIT
                            End If
                            tmpStatus.Y(j).Add(CDbl(s))
                        Else
                            If Double.TryParse(tmpRow(1 + j), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dbl) = False Then
                                GoTo ERR_EXIT
                            End If
                            tmpStatus.Y(j).Add(dbl)
                        End If
                    Case DeviceInformation.DataType.UINT16
                        If newInfo.DevInfo(j).CalculationType = DeviceInformation.CalcType.None Then
                            Dim us As UShort
                            If UShort.TryParse(tmpRow(1 + j), us) = False Then
                                GoTo ERR_EXIT
                            End If
                            tmpStatus.Y(j).Add(CDbl(us))
                        Else
                            If Double.TryParse(tmpRow(1 + j), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dbl) = False Then
                                GoTo ERR_EXIT
                            End If
                            tmpStatus.Y(j).Add(dbl)
                        End If
                    Case DeviceInformation.DataType.INT32
                        If newInfo.DevInfo(j).CalculationType = DeviceInformation.CalcType.None Then
                            Dim s32 As Integer
                            If Integer.TryParse(tmpRow(1 + j), s32) = False Then
                                GoTo ERR_EXIT
                            End If
                            tmpStatus.Y(j).Add(CDbl(s32))
                        Else
                            If Double.TryParse(tmpRow(1 + j), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dbl) = False Then
                                GoTo ERR_EXIT
                            End If
                            tmpStatus.Y(j).Add(dbl)
                        End If
                    Case DeviceInformation.DataType.UINT32
                        If newInfo.DevInfo(j).CalculationType = DeviceInformation.CalcType.None Then
                            Dim us As UInteger
                            If UInteger.TryParse(tmpRow(1 + j), us) = False Then
                                GoTo ERR_EXIT
                            End If
                            tmpStatus.Y(j).Add(CDbl(us))
                        Else
                            If Double.TryParse(tmpRow(1 + j), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dbl) = False Then
                                GoTo ERR_EXIT
                            End If
                            tmpStatus.Y(j).Add(dbl)
                        End If
                    Case DeviceInformation.DataType.FLT
                        If newInfo.DevInfo(j).CalculationType = DeviceInformation.CalcType.None Then
                            Dim flt As Single
                            If Single.TryParse(tmpRow(1 + j), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, flt) = False Then
                                GoTo ERR_EXIT
                            End If
                            tmpStatus.Y(j).Add(CDbl(flt))
                        Else
                            If Double.TryParse(tmpRow(1 + j), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dbl) = False Then
                                GoTo ERR_EXIT
                            End If
                            tmpStatus.Y(j).Add(dbl)
                        End If
                    Case DeviceInformation.DataType.LFLT
                        If Double.TryParse(tmpRow(1 + j), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dbl) = False Then
                            GoTo ERR_EXIT
                        End If
                        tmpStatus.Y(j).Add(dbl)
                End Select
            Next
            tmpStatus.Count += 1
        Next
        ' The current settings and data are replaced only here, after every row has parsed; any
        ' earlier GoTo ERR_EXIT or Return False leaves the previous state unchanged.
        _LogInfo = newInfo
        _Logging = tmpStatus
        lblRecNum._Data.Value = _Logging.Count
        txtPath.Text = _Logging.Path
        txtPath.SelectionLength = 0
        txtPath.SelectionStart = 0

        ' Refreshes the device grid and redraws the graph from the newly loaded series.
        ViewDeviceInfo()
        ViewGraph(True)

        Return True
ERR_EXIT:
        ' Common failure exit for the GoTo jumps above; it shows one message and returns False.
        MessageBox.Show(Me, "ログファイルの読出に失敗しました。" & vbCrLf & _
            "Device Loggerで保存されたファイルではない 又は" & vbCrLf & _
            "通信設定(PLCベンダー)が異なる可能性があります。", "ファイル読込エラー", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function

    ''' <summary>
    ''' 定色から色を出力
    ''' </summary>
    ''' <param name="argb">ARGB色データ</param>
    ''' <returns>定色と一致した場合、その色名 不一致の場合、argbをそのまま設定</returns>
    ''' <remarks>CtrlLibでも同名の関数を実装</remarks>
    Private Function GetColorByValue(ByVal argb As Integer) As Color
        ' Returns the first KnownColor, in enumeration order, whose ARGB equals the value, so that
        ' named colors come back as named colors. Otherwise it returns an unnamed color from the
        ' raw ARGB.
        Dim knd As KnownColor
        Dim tmpc As Color

        For Each knd In [Enum].GetValues(GetType(KnownColor))
            tmpc = Color.FromKnownColor(knd)
            If argb = tmpc.ToArgb Then
                Return tmpc
            End If
        Next
        Return Color.FromArgb(argb)
    End Function

    ''' <summary>
    ''' Returns True when there are no unsaved edits or the user chooses Yes to discard them, and
    ''' False when the user chooses No.
    ''' </summary>
    Private Function ConfirmEditInfo() As Boolean
        If _fEdited Then
            If MessageBox.Show(Me, "設定データが編集されています。" & vbCrLf & "設定データが失われますがよろしいですか?", "設定データの確認", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                Return True
            Else
                Return False
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Fixed prefix for the window title; unregistered copies get a trial marker at the front.
    ''' </summary>
    Private Function MakeFixedTitleText() As String
        If _AppInfo.fRegOK Then
            Return "Device Logger - "
        Else
            Return "[試用] Device Logger - "
        End If
    End Function

    ''' <summary>
    ''' The EndsWith check keeps the " (*)" edit marker from being appended twice when several edits
    ''' occur.
    ''' </summary>
    Private Sub SetEditFlag()
        If Not Me.Text.EndsWith(" (*)") Then
            Me.Text = Me.Text & " (*)"
        End If
        _fEdited = True
    End Sub

    ''' <summary>
    ''' Rebuilds the device grid from _LogInfo, one row per device, numbered from 1. _fViewing is
    ''' held True for the duration of the rebuild.
    ''' </summary>
    Private Sub ViewDeviceInfo()
        Dim i%
        Dim toolString As String

        _fViewing = True

        '保存間隔
        lblInterval.Text = _LogInfo.Interval.ToString

        With dgvItem
            ' The grid stays hidden while rows are cleared and re-added, so it is shown again only
            ' once it is complete.
            .Visible = False
            .Rows.Clear()
            For i = 0 To _LogInfo.DevInfo.Count - 1
                .Rows.Add()
                .Item(COL_IDX_NUMBER, i).Value = (i + 1).ToString
                .Item(COL_IDX_DEVICE, i).Value = _LogInfo.DevInfo(i).Device
                .Item(COL_IDX_VIEW, i).Value = _LogInfo.DevInfo(i).IsView
                .Item(COL_IDX_COLOR, i).Style.BackColor = _LogInfo.DevInfo(i).Color
                'ツールチップ
                If _LogInfo.DevInfo(i).Text <> "" Then
                    toolString = _LogInfo.DevInfo(i).Device & ", " & _LogInfo.DevInfo(i).Text
                    .Item(COL_IDX_NUMBER, i).ToolTipText = toolString
                    .Item(COL_IDX_DEVICE, i).ToolTipText = toolString
                    .Item(COL_IDX_VIEW, i).ToolTipText = toolString
                    .Item(COL_IDX_COLOR, i).ToolTipText = toolString
                End If
            Next
            .Visible = True
        End With

        _fViewing = False
    End Sub

End Class
