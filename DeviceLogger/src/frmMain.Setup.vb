Imports System.IO
Imports System.IO.Compression
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text
Imports System.Threading
Imports CtrlLib
Imports DeviceLogger.frmMain

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Const "

    '// グラフ系
    Private Const MIN_OPACITY As Double = 0.15
    Private Const MIN_GRAPH_REFRESH_TM As Integer = 250
    Private GRP_BACKGROUND_COLOR As Brush = Brushes.Black
    Private GRP_AXIS_LINE_COLOR As Color = Color.White
    Private GRP_SCALE_LINE_COLOR As Color = Color.Gray
    Private GRP_SCALE_STRING_COLOR As Brush = Brushes.White
    Private GRP_LEGEND_STRING_COLOR As Brush = Brushes.White
    Private Const GRP_X_SCALE_NUM As Integer = 10

#End Region

#Region " Enumeration "

#End Region

#Region " Structure "

#End Region

#Region " Member Variable "

    Private _ReadFailCount As Integer = 0

#End Region

#Region " Initialize and Terminate "

    Public Sub New(ByVal fReg As Boolean, Optional ByVal path As String = "")

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _AppInfo.fRegOK = fReg
        ' Both paths must be set before the calls that follow: ReadParameterFile reads IniPath,
        ' and InitializeVal restores the window through ReadAndApplyHistory, which reads
        ' HistoryPath.
        _AppInfo.IniPath = System.IO.Path.Combine(SharedData.DefaultPath, "setting.ini")
        _AppInfo.HistoryPath = System.IO.Path.Combine(SharedData.DefaultPath, "history.ini")
        ' The connection settings are loaded before InitializeVal and ViewStatusInfo query
        ' PLC.DefaultConnection.
        Call frmSetupPLC.ReadDefaultConnection(_AppInfo.IniPath)
        Call frmSetupPLC.StoreSettingNames(SetupCommData.ReadAndApplyAllSettings(_AppInfo.IniPath))

        ' The order matters. The control arrays must exist before ViewStatusInfo and the history
        ' restore index into _StsBar. ReadParameterFile must also set fLastView before
        ' InitializeVal calls ReadAndApplyHistory, which checks that flag.
        Call InitializeControlArray()
        Call ReadParameterFile()
        Call InitializeVal()
        ' Runs again after InitializeVal, so that IP, port and COM label visibility follows the
        ' menu check states just restored from history.
        Call ViewStatusInfo()

        ' This thread is created but not started. StopLogging can therefore use a non-Nothing
        ' thread even before the first run, and its Unstarted check skips the Join. RunLogging
        ' replaces this thread with a fresh one on each start.
        _LogTh.Proc = New Thread(AddressOf LoggingThreadProc)
        ' These delegates are how the logging thread calls back into the form to read, stop and
        ' refresh the display.
        _LogTh.ReadMethod = AddressOf ReadLoggingData
        _LogTh.StopMethod = AddressOf StopLogging
        _LogTh.UpdateMethod = AddressOf UpdateLoggingInfoView

        AddHandler PLC.ErrorOccurred, AddressOf Communication_ErrorOccurred

        dlgOpen.InitialDirectory = SharedData.DefaultPath & "\"
        dlgSave.InitialDirectory = SharedData.DefaultPath & "\"

        ' A file is loaded only when the path is non-empty and exists. The title shows the file
        ' name only if the load succeeded; a failed load leaves the title as it was. Without a
        ' path, the title marks the document as new.
        If path <> "" AndAlso File.Exists(path) Then
            If OpenSettingFile(path) Then
                _AppInfo.LastFilePath = path
                Me.Text = MakeFixedTitleText() & IO.Path.GetFileName(path)
            End If
        Else
            Me.Text = MakeFixedTitleText() & "新規"
        End If

        Call frmToolOption.ReadInitialData(_AppInfo.IniPath)

        Call frmSelectPLC._SetupAvailableVender()

        ' Drag and drop is enabled while idle. RunLogging turns it off when logging starts, and
        ' StopLogging turns it back on.
        Me.AllowDrop = True
    End Sub

    ''' <summary>
    ''' Pairs each status-bar menu item with its label under the same STS_BAR_IDX index. A menu's
    ''' Checked state and its label's Visible state can then be handled in one loop, and stored by
    ''' index as StatusLabel&lt;i&gt; in the history file.
    ''' </summary>
    Private Sub InitializeControlArray()
        'コントロールを配列へ関連づけ
        Call _StsBar.Initialize()
        _StsBar.Menu(STS_BAR_IDX_MODE) = Me.mnuView60
        _StsBar.Menu(STS_BAR_IDX_TIME) = Me.mnuView61
        _StsBar.Menu(STS_BAR_IDX_ERR) = Me.mnuView62
        _StsBar.Menu(STS_BAR_IDX_IP) = Me.mnuView63
        _StsBar.Menu(STS_BAR_IDX_PORT) = Me.mnuView64
        _StsBar.Menu(STS_BAR_IDX_COM) = Me.mnuView65

        _StsBar.Lbl(STS_BAR_IDX_MODE) = Me.stsRun
        _StsBar.Lbl(STS_BAR_IDX_TIME) = Me.stsProcessing
        _StsBar.Lbl(STS_BAR_IDX_ERR) = Me.stsError
        _StsBar.Lbl(STS_BAR_IDX_IP) = Me.stsIP
        _StsBar.Lbl(STS_BAR_IDX_PORT) = Me.stsPort
        _StsBar.Lbl(STS_BAR_IDX_COM) = Me.stsComm
    End Sub

    ''' <summary>
    ''' Creates an empty LoggingInformation, resets the logging state, and then either restores the
    ''' saved window and view layout or applies defaults.
    ''' </summary>
    Private Sub InitializeVal()
        _LogInfo = New LoggingInformation

        Call _Logging.Initialize()

        _AppInfo.LastFilePath = ""

        ' ReadAndApplyHistory returns False when fLastView is off or the history file is missing.
        ' In that case the defaults apply: not topmost, the status bar shown, and every status
        ' item checked and visible.
        If ReadAndApplyHistory() Then
        Else
            '// デフォルト設定
            Me.TopMost = False
            Me.mnuView0.Checked = False

            Me.stsApp.Visible = True
            Me.mnuView1.Checked = True

            For i As Integer = 0 To _StsBar.Menu.Length - 1
                _StsBar.Menu(i).Checked = True
                _StsBar.Lbl(i).Visible = True
            Next i
        End If

        ' The mnuTool0 check mirrors whether the PLC layer reports logging on the default
        ' connection.
        Me.mnuTool0.Checked = PLC.IsLogging(PLC.DefaultConnection)

        ' ReDim(7) gives eight entries, indices 0 to 7, all False. RunLogging scans them for a
        ' connection in use.
        ReDim _fUseCn(7)
        _RdmRead = New PLCRandomRead
    End Sub

    ''' <summary>
    ''' Reads LastViewState from the DevLogOption section of setting.ini. A missing key counts as 1,
    ''' and any non-zero value enables restoring the last layout. If the ini file is absent,
    ''' fLastView is also True.
    ''' </summary>
    Private Sub ReadParameterFile()
        If File.Exists(_AppInfo.IniPath) Then
            Dim section As String = "DevLogOption"
            With New IniFileAccess(_AppInfo.IniPath)
                '   ステータスバー表示設定
                If .GetValueInt(section, "LastViewState", 1) <> 0 Then
                    _AppInfo.fLastView = True
                Else
                    _AppInfo.fLastView = False
                End If
            End With
        Else
            '   何の情報も無い場合、ステータスバーを表示するのみ
            _AppInfo.fLastView = True
        End If

        Call ViewStatusInfo()
    End Sub

    ''' <summary>
    ''' Builds the status-bar text for the default connection. An Ethernet connection shows IP and
    ''' port and hides the serial settings. A serial connection hides the IP, shows the COM number
    ''' in the port label, and shows the settings string. For example, BaudRate 9600, DataBit 8,
    ''' StopBit 0 and Parity 2 give "9600,8,1,E". Each label is visible only if its menu item is
    ''' checked.
    ''' </summary>
    Private Sub ViewStatusInfo()
        Dim no As Integer = PLC.DefaultConnection
        Me.stsIP.Text = "IP: " & PLC.IPAddress(no)

        If PLC.IsEther(no) Then
            Me.stsPort.Text = "Port: " & PLC.PortNumber(no).ToString()
        Else
            Me.stsPort.Text = "COM: " & PLC.COMPort(no).ToString()
        End If

        Dim str As String = PLC.BaudRate(no).ToString() & "," & PLC.DataBit(no).ToString() & ","
        ' Stop-bit codes 0, 1 and 2 map to 1, 1.5 and 2 bits. Any other code shows "?".
        Select Case PLC.StopBit(no)
            Case 0 : str &= "1,"
            Case 1 : str &= "1.5,"
            Case 2 : str &= "2,"
            Case Else : str &= "?,"
        End Select

        ' Parity codes 0 to 4 map to None, Odd, Even, Mark and Space. Anything else shows "?".
        Select Case PLC.Parity(no)
            Case 0 : str &= "N"
            Case 1 : str &= "O"
            Case 2 : str &= "E"
            Case 3 : str &= "M"
            Case 4 : str &= "S"
            Case Else : str &= "?"
        End Select

        Me.stsComm.Text = str

        If PLC.IsEther(no) Then
            Me.stsIP.Visible = _StsBar.Menu(STS_BAR_IDX_IP).Checked
            Me.stsPort.Visible = _StsBar.Menu(STS_BAR_IDX_PORT).Checked

            Me.stsComm.Visible = False
        Else
            Me.stsIP.Visible = False
            Me.stsPort.Visible = _StsBar.Menu(STS_BAR_IDX_PORT).Checked

            Me.stsComm.Visible = _StsBar.Menu(STS_BAR_IDX_COM).Checked
        End If
    End Sub

    ''' <summary>
    ''' Restores form bounds, topmost, opacity and window state from the DevLogForm section, then
    ''' view toggles from DevLogView. When restoring is disabled, it only records the current bounds
    ''' into _LastSize and returns False, so the caller applies defaults.
    ''' </summary>
    Private Function ReadAndApplyHistory() As Boolean
        If Not _AppInfo.fLastView Then
            _LastSize.X = Me.Left
            _LastSize.Y = Me.Top
            _LastSize.Width = Me.Width
            _LastSize.Height = Me.Height
            Return False
        End If

        If Not File.Exists(_AppInfo.HistoryPath) Then
            Return False
        End If

        Dim val As String
        ' X and Y are clamped against the summed working areas of all screens. For example, two
        ' 1920-wide monitors give a width sum of 3840, so a saved X of 5000 becomes 3810, while a
        ' saved X of -50 becomes 0.
        Dim scrnWidthSum As Integer = 0
        Dim scrnHeightSum As Integer = 0
        For Each scrn As Screen In Screen.AllScreens
            scrnWidthSum += scrn.WorkingArea.Width
            scrnHeightSum += scrn.WorkingArea.Height
        Next scrn

        Dim iniFile As New IniFileAccess(_AppInfo.HistoryPath)
        Dim lstVal As String()
        lstVal = iniFile.GetValueSection("DevLogForm")
        If Not IsNothing(lstVal) Then
            Dim key As String
            Dim intVal As Integer
            Dim digVal As Double
            For Each item As String In lstVal
                ' IndexOf("=") > 0 skips lines with no "=" and lines whose key would be empty. The
                ' value is everything after the first "=".
                If item.IndexOf("=") > 0 Then
                    key = item.Substring(0, item.IndexOf("="))
                    val = item.Substring(item.IndexOf("=") + 1)

                    Select Case key
                        Case "X"
                            If Not Integer.TryParse(val, intVal) Then intVal = 0
                            If intVal < 0 Then intVal = 0
                            If intVal >= scrnWidthSum Then intVal = scrnWidthSum - 30
                            Me.Left = intVal

                        Case "Y"
                            If Not Integer.TryParse(val, intVal) Then intVal = 0
                            If intVal < 0 Then intVal = 0
                            If intVal >= scrnHeightSum Then intVal = scrnHeightSum - 30
                            Me.Top = intVal

                        Case "W"
                            ' Width and height fall back to 600 and 400 only when unparseable.
                            ' They are not range-checked.
                            If Not Integer.TryParse(val, intVal) Then intVal = 600
                            Me.Width = intVal

                        Case "H"
                            If Not Integer.TryParse(val, intVal) Then intVal = 400
                            Me.Height = intVal

                        Case "TopMost"
                            If Not Integer.TryParse(val, intVal) Then intVal = 0
                            If intVal = 0 Then
                                Me.TopMost = False
                                Me.mnuView0.Checked = False
                            Else
                                Me.TopMost = True
                                Me.mnuView0.Checked = True
                            End If

                        Case "Opacity"
                            ' A failed TryParse sets digVal to 0, which is below MIN_OPACITY. An
                            ' unreadable value and an out-of-range value such as 0.10 both end up
                            ' as MAX_OPACITY.
                            Double.TryParse(val, digVal)
                            If digVal < MIN_OPACITY OrElse digVal > MAX_OPACITY Then digVal = MAX_OPACITY
                            Me.Opacity = digVal

                        ' If both Minimized and Maximized are non-zero, whichever comes later in
                        ' the section wins. WriteHistory never writes both as 1.
                        Case "Minimized"
                            If Not Integer.TryParse(val, intVal) Then intVal = 0
                            If intVal <> 0 Then
                                Me.WindowState = FormWindowState.Minimized
                            End If

                        Case "Maximized"
                            If Not Integer.TryParse(val, intVal) Then intVal = 0
                            If intVal <> 0 Then
                                Me.WindowState = FormWindowState.Maximized
                            End If

                        Case Else
                    End Select
                End If
            Next item
        End If

        '   復元した状態のサイズを記録する
        _LastSize.X = Me.Left
        ' WriteHistory writes these _LastSize values back as X, Y, W and H.
        _LastSize.Y = Me.Top
        _LastSize.Width = Me.Width
        _LastSize.Height = Me.Height

        Dim intIdx As Integer

        lstVal = iniFile.GetValueSection("DevLogView")
        If Not IsNothing(lstVal) Then
            Dim key As String
            Dim intVal As Integer
            For Each item As String In lstVal
                If item.IndexOf("=") > 0 Then
                    key = item.Substring(0, item.IndexOf("="))
                    val = item.Substring(item.IndexOf("=") + 1)
                    ' In this section an unreadable value counts as 1, so it turns the item on.
                    If Not Integer.TryParse(val, intVal) Then intVal = 1

                    Select Case key
                        Case "StatusBar"
                            If intVal <> 0 Then
                                Me.stsApp.Visible = True
                                Me.mnuView1.Checked = True
                            Else
                                Me.stsApp.Visible = False
                                Me.mnuView1.Checked = False
                            End If

                        Case "LegendView"
                            If intVal <> 0 Then
                                Me.mnuView7.Checked = True
                            Else
                                Me.mnuView7.Checked = False
                            End If

                        Case Else
                            ' Substring(11) skips the 11 characters of "StatusLabel". The index
                            ' must lie in 0 to MAX_STATUS_BAR_ITEM - 1. For example,
                            ' "StatusLabel3=0" hides label 3 and unchecks menu 3. Any other
                            ' unknown key is ignored.
                            If key.StartsWith("StatusLabel") AndAlso Integer.TryParse(key.Substring(11), intIdx) AndAlso intIdx >= 0 AndAlso intIdx < MAX_STATUS_BAR_ITEM Then
                                If intVal <> 0 Then
                                    _StsBar.Lbl(intIdx).Visible = True
                                    _StsBar.Menu(intIdx).Checked = True
                                Else
                                    _StsBar.Lbl(intIdx).Visible = False
                                    _StsBar.Menu(intIdx).Checked = False
                                End If
                            End If

                    End Select
                End If
            Next item
        End If

        ' True is returned even when either section is missing. Controls without a saved entry
        ' keep their designer state.
        Return True
    End Function

    ''' <summary>
    ''' Mirrors ReadAndApplyHistory, so every key written here is one it parses. Position and size
    ''' come from _LastSize rather than the current bounds, and the minimized or maximized state is
    ''' stored as separate flags.
    ''' </summary>
    Private Sub WriteHistory()
        Dim iniFile As New IniFileAccess(_AppInfo.HistoryPath)
        Dim lstVal As New List(Of String)

        '//  ウィンドウ状態の保存
        lstVal.Add("X=" & _LastSize.Left.ToString)
        lstVal.Add("Y=" & _LastSize.Top.ToString)
        lstVal.Add("W=" & _LastSize.Width.ToString)
        lstVal.Add("H=" & _LastSize.Height.ToString)

        '// 最大化or最小化
        Select Case Me.WindowState
            Case FormWindowState.Minimized
                lstVal.Add("Minimized=1")   '“最小化”なら最小化状態
                lstVal.Add("Maximized=0")
            Case FormWindowState.Maximized
                lstVal.Add("Minimized=0")
                lstVal.Add("Maximized=1")   '“最大化”なら最大化状態
            Case Else
                lstVal.Add("Minimized=0")
                lstVal.Add("Maximized=0")   '通常に戻して保存
        End Select

        If Me.TopMost Then
            lstVal.Add("TopMost=1")
        Else
            lstVal.Add("TopMost=0")
        End If

        ' "F2" keeps two decimals; for example, 0.85 is written as "0.85". ReadAndApplyHistory
        ' parses it with Double.TryParse.
        lstVal.Add("Opacity=" & Me.Opacity.ToString("F2"))

        Call iniFile.SetValueSection("DevLogForm", lstVal.ToArray())


        '// View情報
        lstVal.Clear()
        If Me.stsApp.Visible Then
            lstVal.Add("StatusBar=1")
        Else
            lstVal.Add("StatusBar=0")
        End If

        ' Saves each status item's menu Checked state, not its label's Visible state.
        ' ViewStatusInfo may hide the IP or COM label because of the connection type even while
        ' the menu item is checked.
        For i As Integer = 0 To _StsBar.Menu.Length - 1
            If _StsBar.Menu(i).Checked Then
                lstVal.Add("StatusLabel" & i.ToString & "=1")
            Else
                lstVal.Add("StatusLabel" & i.ToString & "=0")
            End If
        Next i

        If Me.mnuView7.Checked Then
            lstVal.Add("LegendView=1")
        Else
            lstVal.Add("LegendView=0")
        End If

        Call iniFile.SetValueSection("DevLogView", lstVal.ToArray())
        iniFile = Nothing
    End Sub

    ''' <summary>
    ''' Only the types that SaveSettingFile writes, and the enums declared in them, are read back.
    ''' A file naming any other type fails as a broken file does, before an object of it is made.
    ''' </summary>
    Private Class SettingFileBinder
        Inherits SerializationBinder
        Private Shared ReadOnly Known() As Type = {GetType(LoggingInformation), GetType(List(Of DeviceInformation)), _
            GetType(DeviceInformation), GetType(ValueCompare), GetType(Color)}

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Dim t As Type = Type.GetType(typeName & ", " & assemblyName)
            ' Type.GetType returns Nothing for a name it cannot resolve, and Array.IndexOf then
            ' finds nothing, so both cases throw. An enum is checked through its declaring type:
            ' an enum nested in DeviceInformation passes, while a top-level enum has no declaring
            ' type and is rejected.
            If t Is Nothing OrElse Array.IndexOf(Known, If(t.IsEnum, t.DeclaringType, t)) < 0 Then Throw New SerializationException(typeName)
            Return t
        End Function
    End Class

    ''' <summary>
    ''' Decompresses the gzip file into path &amp; ".tmp", deserializes from that file, and accepts
    ''' the result only if it is a LoggingInformation. Any exception shows an error box and returns
    ''' False. A leftover temp file from a failed attempt is deleted on the next open.
    ''' </summary>
    Private Function OpenSettingFile(ByVal path As String) As Boolean
        Dim formatter As BinaryFormatter
        Dim nRead As Integer
        Dim tmpFile As FileStream = Nothing
        Dim data() As Byte = New Byte(8192 - 1) {}
        Dim gzipread As FileStream = Nothing
        Dim dcomdata As GZipStream = Nothing
        Dim info As LoggingInformation
        Dim obj As Object
        Dim fixPath As String = path & ".tmp"
        Dim result As Boolean = False

        ' Everything up to and including the last backslash: "C:\data\a.dlg" gives "C:\data\". A
        ' path without a backslash gives an empty string.
        dlgOpen.InitialDirectory = path.Substring(0, path.LastIndexOf("\") + 1)
        dlgSave.InitialDirectory = path.Substring(0, path.LastIndexOf("\") + 1)
        dlgSave.FileName = path

        Try
            '   展開ファイルの書込先を検索し、存在した場合、上書き（Deleteの後CreateFileを呼び出し）のため削除
            If File.Exists(fixPath) Then File.Delete(fixPath)

            '   一旦圧縮の無いデータに展開
            gzipread = New FileStream(path, FileMode.Open, FileAccess.Read)
            dcomdata = New GZipStream(gzipread, CompressionMode.Decompress)

            tmpFile = New FileStream(fixPath, FileMode.Create, FileAccess.ReadWrite)
            ' Copies the decompressed data in 8192-byte chunks until Read returns 0.
            Do
                nRead = dcomdata.Read(data, 0, data.Length)
                If nRead = 0 Then Exit Do
                tmpFile.Write(data, 0, nRead)
            Loop
            ' Closing the GZipStream also closes the FileStream beneath it. The temp file is
            ' rewound next because writing left its position at the end.
            dcomdata.Close()
            tmpFile.Flush()
            tmpFile.Seek(0, SeekOrigin.Begin)

            '   展開したデータをオブジェクトに変換
            formatter = New BinaryFormatter
            ' The binder must be set before Deserialize, so that a file naming an unlisted type
            ' throws a SerializationException, which the Catch below reports.
            formatter.Binder = New SettingFileBinder
            obj = formatter.Deserialize(tmpFile)
            tmpFile.Close()

            '   一時ファイルを削除する
            File.Delete(fixPath)

            '   オブジェクトの内容をメンバー変数へコピー
            info = TryCast(obj, LoggingInformation)
            ' When the object is not a LoggingInformation, result stays False and no message is
            ' shown. The logging state, path box, record count and graph below are still reset.
            If Not IsNothing(info) Then
                _LogInfo = Nothing
                _LogInfo = info
                _LogInfo.CheckDataVersion()

                Call Me.ViewDeviceInfo()

                result = True
            End If
            Call _Logging.Initialize()

            txtPath.Clear()

            lblRecNum._Data.Value = 0

            Call Me.ViewGraph(True)

        Catch ex As Exception
            MessageBox.Show(Me, "ファイルの読込に失敗しました。" & vbCrLf & _
                            "    DeviceLoggerのファイルではない、又は" & vbCrLf & _
                            "    別Versionで保存されたファイルの可能性があります。", _
                            "Open File Error!!!", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Whichever streams were created are disposed whether or not an exception occurred. A
            ' stream that was never created is still Nothing and is skipped.
            If Not IsNothing(tmpFile) Then
                tmpFile.Dispose()
            End If
            tmpFile = Nothing
            formatter = Nothing

            If Not IsNothing(gzipread) Then
                gzipread.Dispose()
            End If
            gzipread = Nothing
            If Not IsNothing(dcomdata) Then
                dcomdata.Dispose()
            End If
            dcomdata = Nothing

            data = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Serializes _LogInfo into path &amp; ".tmp", reads those bytes back, and gzip-compresses them
    ''' into the target file. Success is returned only if every step completes; otherwise an error
    ''' box is shown and False is returned.
    ''' </summary>
    Private Function SaveSettingFile(ByVal path As String) As Boolean
        Dim formatter As BinaryFormatter
        Dim nCnt As Integer
        Dim buf() As Byte
        Dim tmpFile As FileStream = Nothing
        Dim gzipWrite As FileStream = Nothing
        Dim comData As GZipStream = Nothing
        Dim fixPath As String = path & ".tmp"
        Dim result As Boolean = False

        '   OpenFileDialogの起動時に検索するパスを変更
        dlgOpen.FileName = path
        '   開き直す時、保存のフォルダを検索してしまうため、保存のInitialDirectoryも変更しておく
        dlgOpen.InitialDirectory = path.Substring(0, path.LastIndexOf("\") + 1)
        '   ファイル保存の検索するパスを変更
        dlgSave.InitialDirectory = path.Substring(0, path.LastIndexOf("\") + 1)

        Try
            '   書込先の一時ファイルを検索し、存在した場合、上書き（Deleteの後CreateFileを呼び出し）のため削除
            If File.Exists(fixPath) Then File.Delete(fixPath)

            '   一時ファイルを開き、バイナリにシリアライズ
            tmpFile = New FileStream(fixPath, FileMode.Create, FileAccess.ReadWrite)

            formatter = New BinaryFormatter
            formatter.Serialize(tmpFile, _LogInfo)

            tmpFile.Flush()
            '   圧縮するデータのサイズを取得
            nCnt = CType(tmpFile.Length, Integer)

            '   圧縮するデータのサイズ分だけ、データを取得
            buf = New Byte(nCnt - 1) {}
            tmpFile.Seek(0, SeekOrigin.Begin)
            tmpFile.Read(buf, 0, nCnt)

            '   ファイルを閉じる
            tmpFile.Close()

            ' FileMode.Create truncates the target only at this point. A failure during
            ' serialization therefore leaves the previous file untouched.
            gzipWrite = New FileStream(path, FileMode.Create, FileAccess.Write)
            comData = New GZipStream(gzipWrite, CompressionMode.Compress)

            comData.Write(buf, 0, buf.Length)
            ' Close writes the final gzip data. It has to finish before the temp file is deleted
            ' and success is reported.
            comData.Close()

            '   一時ファイルを削除する
            File.Delete(fixPath)

            result = True

        Catch ex As Exception
            MessageBox.Show(Me, "ファイルの保存に失敗しました。" & vbCrLf & _
                            "    該当ファイルが他のアプリケーションで使用されていないか" & vbCrLf & _
                            "    アクセス権のあるフォルダかを確認して下さい。", _
                            "Save File Error!!!", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(tmpFile) Then
                tmpFile.Dispose()
            End If

            tmpFile = Nothing
            formatter = Nothing

            If Not IsNothing(gzipWrite) Then
                gzipWrite.Dispose()
            End If
            gzipWrite = Nothing
            If Not IsNothing(comData) Then
                comData.Dispose()
            End If
            comData = Nothing

            buf = Nothing
        End Try

        Return result
    End Function

#End Region

#Region " Normal Method "

    ''' <summary>
    ''' Starts logging only if it is not already running and some devices are configured. It opens
    ''' the connection, resets the counters, starts a new logging thread, switches the menus and
    ''' status to the running state, and starts the graph timer.
    ''' </summary>
    Private Sub RunLogging()
        '   既に実行中かを確認
        If _Logging.fRun = True Then Exit Sub

        '   設定されている内容を確認
        If Not _LogInfo.HasInfo() Then Exit Sub

        '   30日試用かを確認
        If Not _AppInfo.fRegOK Then Call Me.StartKillTimer()

        '   通信設定の実行
        If OpenConnection() Then
            '   エラーが無ければ更新処理を実行(不成立の場合は通信設定側でエラーを表示)
            Me.AllowDrop = False

            ' Each run starts with a zero consecutive-failure count.
            _ReadFailCount = 0

            '   更新時間等の計算
            Call _Logging.Reset(_LogInfo.DevInfo.Count)

            '   使用されているデフォルト設定を設定する
            If Not _fUseCn(PLC.DefaultConnection) Then
                ' If the default connection is not marked in use, ProcCnn becomes the first marked
                ' index. If none is marked, this loop leaves ProcCnn unchanged.
                For i As Integer = 0 To _fUseCn.Length - 1
                    If _fUseCn(i) Then
                        _Logging.ProcCnn = i
                        Exit For
                    End If
                Next i
            End If

            _LogTh.Initialize()

            lblRecNum._Data.Value = 0

            Me.txtPath.Text = ""

            _LogTh.f1st = True
            ' A new Thread object is created for each run, because a Thread that has been started
            ' cannot be started again. f1st is set before Start.
            _LogTh.Proc = New Thread(AddressOf LoggingThreadProc)
            _LogTh.Proc.Start()

            '   ごり押しで勝手に開始したことにしておく
            Me.stsRun.Text = "実行中"
            Me.stsRun.BackColor = Color.Lime

            ' While running, only mnuEdit3 stays enabled. StopLogging restores the opposite
            ' states.
            Me.mnuEdit0.Enabled = False
            Me.mnuEdit1.Enabled = False
            Me.mnuEdit2.Enabled = False
            Me.mnuEdit3.Enabled = True
            Me.mnuEdit4.Enabled = False
            Me.mnuEdit5.Enabled = False

            ' fRun is set here, and the check at the top of this method uses it to refuse a second
            ' start.
            _Logging.fRun = True

            _GrpInfo.Count = 0
            ' The graph timer never fires faster than MIN_GRAPH_REFRESH_TM. A 100 ms logging
            ' interval gives a 250 ms refresh, while 500 ms stays 500 ms.
            If _LogInfo.Interval < MIN_GRAPH_REFRESH_TM Then
                tmrGraph.Interval = MIN_GRAPH_REFRESH_TM
            Else
                tmrGraph.Interval = _LogInfo.Interval
            End If
            tmrGraph.Start()

            Call Me.ViewGraph(True)
        End If
    End Sub

    ''' <summary>
    ''' Also wired as _LogTh.StopMethod. The connection is closed first, then the thread is aborted
    ''' and waited for, and the graph timer is stopped. The menus and run label are reset only if
    ''' fRun was set, so calling this while idle only closes the connection and clears the labels.
    ''' </summary>
    Private Sub StopLogging()
        '   PLC設定から停止
        Call CloseConnection()

        '   用済みのスレッドを停止させる
        _LogTh.Proc.Abort()
        ' ThreadState is a bit mask. Join is skipped for a thread that was never started, such as
        ' the one created in the constructor, because Join on an unstarted thread throws a
        ' ThreadStateException.
        If (_LogTh.Proc.ThreadState And Threading.ThreadState.Unstarted) = 0 Then
            _LogTh.Proc.Join()
        End If

        '   グラフ更新タイマーを停止する
        tmrGraph.Stop()

        '   ごり押しで勝手に停止することにしておく
        If _Logging.fRun Then
            Me.stsRun.Text = "停止中"
            Me.stsRun.BackColor = System.Drawing.SystemColors.Control

            Me.mnuEdit0.Enabled = True
            Me.mnuEdit1.Enabled = True
            Me.mnuEdit2.Enabled = True
            Me.mnuEdit3.Enabled = False
            Me.mnuEdit4.Enabled = True
            Me.mnuEdit5.Enabled = True

            _Logging.fRun = False
        End If

        Me.stsProcessing.Text = "---"

        Me.AllowDrop = True
    End Sub

    ''' <summary>
    ''' Wired as _LogTh.ReadMethod. On success it shows the last processing time for the ProcCnn
    ''' connection in milliseconds and resets _ReadFailCount. Each failure adds one to that
    ''' consecutive count.
    ''' </summary>
    Private Function ReadLoggingData() As Boolean
        If _RdmRead.Execute() Then
            Me.stsProcessing.Text = PLC.GetLastProcesssingTime(_Logging.ProcCnn).ToString() & "ms"
            _ReadFailCount = 0
            Return True
        Else
            Me.stsProcessing.Text = "---"
            _ReadFailCount += 1
            Return False
        End If
    End Function

    ''' <summary>
    ''' Names the CSV after the start time, so a run starting at 09:05:03 gives a name ending in
    ''' _090503.csv inside _LogInfo.SavePath. It then writes the header block describing every
    ''' device.
    ''' </summary>
    Private Function MakeLogFileWithHeader() As Boolean
        '   現在の日付から全てのタイトル等の更新を行う
        _Logging.StartTime = Date.Now().AddMilliseconds(1) '   subsecondの誤差が分からん
        _Logging.Path = System.IO.Path.Combine(_LogInfo.SavePath, _Logging.StartTime.ToString("yyyyMMdd_HHmmss") & ".csv")

        '   ログファイルの初期ヘッダーを書込む
        Dim sb As New StringBuilder

        sb.AppendLine("[DeviceLogger]")
        ' Escaping "/" and ":" makes them literal characters, so the timestamp keeps those
        ' separators whatever the current culture's date and time separators are.
        sb.AppendLine("Start," & _Logging.StartTime.ToString("yyyy\/MM\/dd HH\:mm\:ss.fff"))
        sb.AppendLine("Interval," & _LogInfo.Interval.ToString())
        sb.AppendLine("Device," & _LogInfo.DevInfo.Count.ToString())

        '   DeviceHeader
        For i As Integer = 0 To _LogInfo.DevInfo.Count - 1
            ' Writes one line per device with 13 comma-separated fields. The color is 8 hex ARGB
            ' digits, so opaque red gives FFFF0000. The two calculation values use the invariant
            ' culture, so the decimal point is always ".".
            sb.AppendLine(_LogInfo.DevInfo(i).Device & "," & _
                          _LogInfo.DevInfo(i).ValueType.ToString() & "," & _
                          _LogInfo.DevInfo(i).IsDigital.ToString() & "," & _
                          _LogInfo.DevInfo(i).IsView.ToString() & "," & _
                          _LogInfo.DevInfo(i).Color.ToArgb().ToString("X8") & "," & _
                          _LogInfo.DevInfo(i).Text & "," & _
                          _LogInfo.DevInfo(i).CalculationType.ToString() & "," & _
                          _LogInfo.DevInfo(i).CalculationSign1.ToString() & "," & _
                          _LogInfo.DevInfo(i).CalculationValueA.ToString(Globalization.CultureInfo.InvariantCulture) & "," & _
                          _LogInfo.DevInfo(i).CalculationSign2.ToString() & "," & _
                          _LogInfo.DevInfo(i).CalculationValueB.ToString(Globalization.CultureInfo.InvariantCulture) & "," & _
                          _LogInfo.DevInfo(i).DigitNumber.ToString() & "," & _
                          _LogInfo.DevInfo(i).IsExponential.ToString() _
                          )
        Next i

        ' A [Data] marker follows, then a column row made of "Time" and each device name, in the
        ' same order as the header lines above.
        sb.AppendLine("[Data]")
        sb.Append("Time")

        For i As Integer = 0 To _LogInfo.DevInfo.Count - 1
            sb.Append("," & _LogInfo.DevInfo(i).Device)
        Next i

        sb.AppendLine()

        Try
            ' Encoding.Default is the system's ANSI code page on .NET Framework. Any write error
            ' returns False without a message.
            File.WriteAllText(_Logging.Path, sb.ToString(), Encoding.Default)
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

#End Region

End Class
