Imports System.IO
Imports DeviceLogger

''' <summary>
''' DeviceLogger's jobs, through frmMain as EntryPoint builds it, in an application folder of
''' the test's own whose setting.ini points line 0 at the PLC stand-in.
''' </summary>
Partial Public Class AppTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new AppTests for each test, so each test gets its own Mcsim and folder, and
    ''' Dispose tears them down.
    ''' </summary>
    Private ReadOnly _Sim As New Mcsim()
    Private ReadOnly _Dir As String = Ui.TempDir()

    Public Sub New()
        SharedData.DefaultPath = _Dir
        File.WriteAllText(Path.Combine(_Dir, "setting.ini"), "[Common]" & vbLf & "Default=0" & vbLf & "[Setting0]" & vbLf & "Name=Line A" & vbLf & "Vender=0" & vbLf & "Protocol=1" & vbLf & "Timeout=1000" & vbLf & "IPAddress=127.0.0.1" & vbLf & "Port=" & _Sim.Port & vbLf)
        ' PortNumber(0) = 1 is a value setting.ini never holds, so finding _Sim.Port later shows
        ' the file was read. WithFocus starts True so the options test can see it turned off.
        PLC.PortNumber(0) = 1
        CtrlLib.EditStyle.WithFocus = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' OpenForms is copied to a list first, since disposing a form changes it. Mcsim goes last,
        ' after the forms that may use it.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        _Sim.Dispose()
    End Sub

    ''' <summary>As EntryPoint.Main: the licence check, then frmMain, shown.</summary>
    Private Function Start(Optional ByVal file As String = "") As frmMain
        ' CheckCode(1, True) is False here, as the licence test asserts, so frmMain starts in
        ' trial mode. DoEvents lets its start-up messages run before the test goes on.
        AppRegistry.SetConfirmFlag(True)
        Dim frm As New frmMain(AppRegistry.CheckCode(1, True), file)
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    Private Shared Function Item(ByVal dev As String, ByVal type As DeviceInformation.DataType) As DeviceInformation
        Dim d As New DeviceInformation
        d.Device = dev
        d.ValueType = type
        d.IsView = True
        Return d
    End Function

    Private Function Info(ByVal interval As Integer, ByVal ParamArray items() As DeviceInformation) As LoggingInformation
        Dim li As New LoggingInformation
        li.DevInfo.AddRange(items)
        li.Interval = interval
        li.SavePath = _Dir
        Return li
    End Function

    Private Shared Sub Apply(ByVal frm As frmMain, ByVal li As LoggingInformation)
        ' _LogInfo is private; ViewDeviceInfo makes the window reflect it, as a loaded file would.
        Ui.SetField(frm, "_LogInfo", li)
        Ui.CallPrivate(frm, "ViewDeviceInfo")
    End Sub

    Private Shared Function Logging(ByVal frm As frmMain, ByVal name As String) As Object
        ' The logger's private fields used below are Count, Path and fRun.
        Return Ui.Field(Ui.Field(frm, "_Logging"), name)
    End Function

    ''' <summary>Runs logging (F5) past the trial notice until rows rows are logged.</summary>
    Private Shared Sub Run(ByVal frm As frmMain, ByVal rows As Integer)
        ' mnuEdit2 first shows the trial notice, which is closed with OK.
        Assert.Equal(0, Ui.OnDialogs(Sub() frm.mnuEdit2.PerformClick(), Sub(f) f.DialogResult = DialogResult.OK))
        Assert.True(Ui.Pump(Function() CInt(Logging(frm, "Count")) >= rows))
    End Sub

    Private Function SaveAs(ByVal frm As frmMain, ByVal name As String) As String
        Dim file As String = Path.Combine(_Dir, name)
        ' The file name is set on dlgSave beforehand, so the dialog only needs its Save button
        ' pressed.
        frm.dlgSave.FileName = file
        Assert.Equal(0, Ui.OnDialogs(Sub() frm.mnuFile3.PerformClick(), Sub(f) Ui.ClickText(f, "Save")))
        Return file
    End Function

    Private Shared Function LogInfo(ByVal frm As frmMain) As LoggingInformation
        Return DirectCast(Ui.Field(frm, "_LogInfo"), LoggingInformation)
    End Function

    <Fact>
    Public Sub starts_from_the_command_line_with_a_dls_and_restores_window_settings()
        Dim frm As frmMain = Start()
        Apply(frm, Info(250, Item("D00100", DeviceInformation.DataType.INT16)))
        ' start.dls holds interval 250. The window is closed so that EntryPoint.Main opens a fresh
        ' one from the command line.
        Dim dls As String = SaveAs(frm, "start.dls")
        frm.Close()
        File.WriteAllText(Path.Combine(_Dir, "history.ini"), "[DevLogForm]" & vbLf & "X=30" & vbLf & "Y=40" & vbLf & "W=700" & vbLf & "H=500" & vbLf & "TopMost=1" & vbLf & "Opacity=0.80" & vbLf & "[DevLogView]" & vbLf & "StatusBar=0" & vbLf)

        Dim seen As String = Nothing, top As Boolean, interval As Integer
        ' Main runs its own message loop until the main form closes. This timer fires inside that
        ' loop, records what the window shows and closes it, so Main returns.
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               Dim m As Form = Application.OpenForms.Cast(Of Form)().OfType(Of frmMain)().First()
                               seen = m.Text : top = m.TopMost : interval = LogInfo(DirectCast(m, frmMain)).Interval
                               m.Close()
                           End Sub
        t.Start()
        EntryPoint.Main({dls})
        ' The title joins the trial prefix and the file name from the command line. TopMost comes
        ' from history.ini and interval 250 from the .dls.
        Assert.Equal("[試用] Device Logger - start.dls", seen)
        Assert.True(top)
        Assert.Equal(250, interval)
        Assert.Equal("127.0.0.1", PLC.IPAddress(0))
        Assert.Equal(_Sim.Port, PLC.PortNumber(0))
    End Sub

    <Fact>
    Public Sub new_clears_the_settings()
        Dim frm As frmMain = Start()
        Apply(frm, Info(100, Item("D00100", DeviceInformation.DataType.INT16)))
        ' mnuFile0 starts a new setting with no items and the new-file title.
        frm.mnuFile0.PerformClick()
        Assert.Empty(LogInfo(frm).DevInfo)
        Assert.EndsWith("新規", frm.Text)
    End Sub

    <Fact>
    Public Sub save_as_then_open_a_dls_gives_the_same_settings()
        Dim frm As frmMain = Start()
        ' Two items, a colour and a save condition make the round trip cover lists, enums, colours
        ' and nested settings.
        Dim li As LoggingInformation = Info(700, Item("D00100", DeviceInformation.DataType.INT32), Item("M00010", DeviceInformation.DataType.BIT))
        li.DevInfo(0).Color = Color.Red
        li.SaveCondition.Use = True
        li.SaveCondition.Device = "M00020"
        Apply(frm, li)
        Dim dls As String = SaveAs(frm, "a.dls")
        ' A .dls is gzip-compressed: 1F 8B is the gzip magic number and 08 the deflate method.
        Dim head As Byte() = File.ReadAllBytes(dls).Take(3).ToArray()
        Assert.Equal(New Byte() {&H1F, &H8B, &H8}, head)

        frm.mnuFile0.PerformClick()
        frm.dlgOpen.FileName = dls
        ' dlgOpen has its file set beforehand, so only its Open button is pressed.
        Assert.Equal(0, Ui.OnDialogs(Sub() frm.mnuFile1.PerformClick(), Sub(f) Ui.ClickText(f, "Open")))
        Dim got As LoggingInformation = LogInfo(frm)
        Assert.Equal(700, got.Interval)
        Assert.Equal({"D00100", "M00010"}, got.DevInfo.Select(Function(d) d.Device))
        Assert.Equal(DeviceInformation.DataType.BIT, got.DevInfo(1).ValueType)
        ' Colours are compared by ARGB because a colour read back need not equal the named
        ' Color.Red.
        Assert.Equal(Color.Red.ToArgb, got.DevInfo(0).Color.ToArgb)
        Assert.Equal("M00020", got.SaveCondition.Device)
        Assert.EndsWith("a.dls", frm.Text)

        ' Save (Ctrl+S) writes back to the file that was opened, without asking.
        got.Interval = 900
        ' Save is given no dialog to answer; 900 then reaching the file shows that it wrote back
        ' to dls.
        Assert.Equal(0, Ui.OnDialogs(Sub() frm.mnuFile2.PerformClick()))
        frm.mnuFile0.PerformClick()
        ' Reopening after a New shows that 900 came from the file, not from memory.
        Ui.CallPrivate(frm, "OpenSettingFile", dls)
        Assert.Equal(900, LogInfo(frm).Interval)

        ' A file naming a type that the program never writes is refused before an object of it is made.
        Dim other As String = Path.Combine(_Dir, "other.dls")
        ' other.dls has the same gzip framing as a real file but holds a Foreign object.
        Using gz As New Compression.GZipStream(File.Create(other), Compression.CompressionMode.Compress)
            Call New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Serialize(gz, New Foreign)
        End Using
        Dim opened As Boolean = True
        ' OpenSettingFile shows a message, closed with OK, and returns False.
        Assert.Equal(0, Ui.OnDialogs(Sub() opened = CBool(Ui.CallPrivate(frm, "OpenSettingFile", other)), Sub(f) f.DialogResult = DialogResult.OK))
        Assert.False(opened)
        ' Made = 0 means no Foreign was ever rebuilt, and the settings keep 900.
        Assert.Equal(0, Foreign.Made)
        Assert.Equal(900, LogInfo(frm).Interval)
    End Sub

    ''' <summary>A serializable type that no .dls holds; Made counts the objects read back.</summary>
    <Serializable()> Public Class Foreign
        Public Shared Made As Integer
        ''' <summary>
        ''' OnDeserialized runs once for each Foreign the formatter finishes rebuilding.
        ''' </summary>
        <Runtime.Serialization.OnDeserialized()> Private Sub Done(ByVal c As Runtime.Serialization.StreamingContext)
            Made += 1
        End Sub
    End Class

    <Fact>
    Public Sub a_dropped_csv_log_is_opened()
        Dim csv As String = Path.Combine(_Dir, "drop.csv")
        ' The log has a [DeviceLogger] block with Start, Interval and Device count, then one line
        ' per device: address, type, two flags and colour as ARGB hex. A [Data] block follows,
        ' with a Time column and one row per sample.
        File.WriteAllText(csv, "[DeviceLogger]" & vbCrLf & "Start,2024/05/01 09:30:00.000" & vbCrLf & "Interval,500" & vbCrLf & "Device,1" & vbCrLf & "D00100,INT16,False,True,FF00FF00" & vbCrLf & "[Data]" & vbCrLf & "Time,D00100" & vbCrLf & "0.000,5" & vbCrLf & "0.500,6" & vbCrLf)
        Dim frm As frmMain = Start()
        ' The drop is driven by calling the private DragDrop handler with a FileDrop payload.
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, {csv}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        Ui.CallPrivate(frm, "frmMain_DragDrop", frm, e)
        Assert.EndsWith("drop.csv", frm.Text)
        ' Interval 500 and the two rows come from the file; SavePath becomes the folder the file
        ' was in.
        Assert.Equal(500, LogInfo(frm).Interval)
        Assert.Equal(2, CInt(Logging(frm, "Count")))
        Assert.Equal(_Dir, LogInfo(frm).SavePath)
    End Sub

    <Fact>
    Public Sub exit_writes_history_ini()
        Dim frm As frmMain = Start()
        ' mnuView0 turns TopMost on and mnuFile4 exits; both settings, along with the shown status
        ' bar, then appear in history.ini.
        frm.mnuView0.PerformClick()
        frm.mnuFile4.PerformClick()
        Dim ini As New IniFileAccess(Path.Combine(_Dir, "history.ini"))
        Assert.Equal(1, ini.GetValueInt("DevLogForm", "TopMost", 0))
        Assert.Equal(1, ini.GetValueInt("DevLogView", "StatusBar", 0))
        Assert.True(frm.IsDisposed OrElse Not frm.Visible)
    End Sub

    <Fact>
    Public Sub communication_setup_saves_every_key_of_a_line_and_applies_it()
        Dim frm As frmMain = Start()
        ' setLine1 fills in the line-1 dialog that btnSetup1 opens, giving port 6001.
        Dim setLine1 As Action(Of Form) = Sub(f)
                                             Dim c As frmSetupComm = DirectCast(f, frmSetupComm)
                                             c.ucEther._Ctrl._Data = "127.0.0.1"
                                             c.ucEther._Port = 6001
                                             Ui.Click(f, "btnOK")
                                         End Sub
        Assert.Equal(0, Ui.OnDialogs(Sub() frm.mnuEdit0.PerformClick(),
                                     Sub(f)
                                         Ui.Click(f, "btnSetup1")
                                         ' btnSave writes the lines to setting.ini before OK; the
                                         ' last dialog is closed with OK.
                                         Ui.Click(f, "btnSave")
                                         Ui.Click(f, "btnOK")
                                     End Sub, setLine1, Sub(f) f.DialogResult = DialogResult.OK))
        Assert.Equal(6001, PLC.PortNumber(1))
        Dim ini As New IniFileAccess(Path.Combine(_Dir, "setting.ini"))
        Dim keys As String() = ini.GetValueSection("Setting1")
        Assert.Contains("Port=6001", keys)
        Assert.Contains("IPAddress=127.0.0.1", keys)
        Assert.True(keys.Length > 20)
    End Sub
    <Fact>
    Public Sub status_bar_double_clicks_edit_the_default_line_ip_and_port()
        Dim frm As frmMain = Start()
        Assert.Equal(0, Ui.OnDialogs(Sub() Ui.CallPrivate(frm, "stsIP_DoubleClick", frm, EventArgs.Empty),
                                     Sub(f)
                                         DirectCast(f, frmInputIP)._Ctrl._Data = "127.0.0.9"
                                         Ui.Click(f, "btnOK")
                                     End Sub))
        Assert.Equal("127.0.0.9", PLC.IPAddress(0))
        Assert.Equal("IP: 127.0.0.9", frm.stsIP.Text)
        Assert.Equal(0, Ui.OnDialogs(Sub() Ui.CallPrivate(frm, "stsPort_DoubleClick", frm, EventArgs.Empty),
                                     Sub(f)
                                         Ui.Find(Of TextBox)(f, "txtNewData").Text = "6000"
                                         Ui.Click(f, "btnOK")
                                     End Sub))
        Assert.Equal(6000, PLC.PortNumber(0))
    End Sub

    <Fact>
    Public Sub log_setup_adds_items_through_the_device_and_type_dialogs()
        Dim frm As frmMain = Start()
        ' pick makes a cell current and calls the grid's protected OnClick, so the dialog reacts
        ' as it would to a click on that cell.
        Dim pick As Action(Of Form, Integer, Integer) = Sub(f, col, row)
                                                            Dim g As DataGridView = Ui.Find(Of DataGridView)(f, "dgvItem")
                                                            g.CurrentCell = g(col, row)
                                                            Ui.CallPrivate(g, "OnClick", EventArgs.Empty)
                                                        End Sub
        Assert.Equal(0, Ui.OnDialogs(Sub() frm.mnuEdit1.PerformClick(),
                                     Sub(f)
                                         ' Two rows are added. Column 2 of row 1 opens the type
                                         ' list, and column 1 of rows 1 and 0 opens the device
                                         ' dialog.
                                         Ui.Click(f, "btnAdd")
                                         Ui.Click(f, "btnAddCopy")
                                         pick(f, 2, 1)
                                         pick(f, 1, 1)
                                         pick(f, 1, 0)
                                         Ui.Find(Of TextBox)(f, "txtInterval").Text = "200"
                                         Ui.Find(Of TextBox)(f, "txtDir").Text = _Dir
                                         Ui.Click(f, "btnOK")
                                     End Sub,
                                     Sub(f)
                                         DirectCast(f, frmSelectItem).lstItem.SelectedIndex = 0
                                         Ui.Click(f, "btnOK")
                                     End Sub,
                                     Sub(f)
                                         DirectCast(f, frmDeviceDialog)._Ctrl.Device = "M10"
                                         Ui.Click(f, "btnOK")
                                     End Sub,
                                     Sub(f)
                                         DirectCast(f, frmDeviceDialog)._Ctrl.Device = "D100"
                                         Ui.Click(f, "btnOK")
                                     End Sub))
        Dim li As LoggingInformation = LogInfo(frm)
        ' Addresses typed as D100 and M10 come back in five-digit form: D00100 as INT16 and M00010
        ' as BIT.
        Assert.Equal({"D00100", "M00010"}, li.DevInfo.Select(Function(d) d.Device))
        Assert.Equal(New DeviceInformation.DataType() {DeviceInformation.DataType.INT16, DeviceInformation.DataType.BIT}, li.DevInfo.Select(Function(d) d.ValueType).ToArray())
        Assert.Equal(200, li.Interval)
        Assert.Equal(_Dir, li.SavePath)
        Assert.EndsWith(" (*)", frm.Text)
    End Sub

    <Fact>
    Public Sub scaling_dialog_sets_the_calculation_of_an_item()
        Dim d As DeviceInformation = Item("D00100", DeviceInformation.DataType.INT16)
        ' frmSetupScale leaves d as it is; its choice comes back through Result.
        Dim dlg As New frmSetupScale(d, True)
        Assert.Equal(0, Ui.OnDialogs(Sub() dlg.ShowDialog(),
                                     Sub(f)
                                         ' Type 2 with sign 1 at index 2, A = 0.1, sign 2 at index
                                         ' 1, B = 40 and one digit turns a raw 500 into 500 × 0.1
                                         ' − 40 = 10, formatted F1.
                                         dlg.rdoType2.Checked = True
                                         dlg.cmbSign1.SelectedIndex = 2
                                         dlg.txtCalcValA.Text = "0.1"
                                         dlg.cmbSign2.SelectedIndex = 1
                                         dlg.txtCalcValB.Text = "40"
                                         dlg.txtDigit.Text = "1"
                                         Ui.Click(f, "btnOK")
                                     End Sub))
        Assert.Equal(DialogResult.OK, dlg.DialogResult)
        Assert.Equal(10.0, dlg.Result.CalculateValue(500), 6)
        Assert.Equal("F1", dlg.Result.GetSacalingFormatString())
        Assert.Equal(DeviceInformation.CalcType.None, d.CalculationType)
    End Sub

    <Fact>
    Public Sub logging_appends_csv_rows_and_draws_the_graph()
        Dim frm As frmMain = Start()
        ' D00100 is scaled × 0.5 with one digit, so its raw 21 logs as 10.5. M0 = &H400 sets bit
        ' 10, M00010. D200 = 0, 1 read as INT32, low word first, is 65536.
        Dim li As LoggingInformation = Info(100, Item("D00100", DeviceInformation.DataType.INT16), Item("M00010", DeviceInformation.DataType.BIT), Item("D00200", DeviceInformation.DataType.INT32))
        li.DevInfo(0).CalculationType = DeviceInformation.CalcType.Val_A
        li.DevInfo(0).CalculationSign1 = DeviceInformation.CalcSign.Multiplication
        li.DevInfo(0).CalculationValueA = 0.5
        li.DevInfo(0).DigitNumber = 1
        Apply(frm, li)
        ' The line is opened only to seed the values and closed again, so logging opens it on its
        ' own.
        PLC.Open(0)
        Mcsim.Write("D100", 21)
        Mcsim.Write("M0", &H400)
        Mcsim.Write("D200", 0, 1)
        PLC.Close(0)
        ' The logging thread writes the same text under a culture whose decimal separator is a comma.
        Dim culture As Globalization.CultureInfo = Globalization.CultureInfo.DefaultThreadCurrentCulture
        ' New threads default to de-DE, whose decimal separator is a comma; the expected row still
        ' reads 10.5.
        Globalization.CultureInfo.DefaultThreadCurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            ' A row is counted before it is written, so 4 counted rows leave 3 in the file.
            Run(frm, 4)
        Finally
            Globalization.CultureInfo.DefaultThreadCurrentCulture = culture
        End Try
        frm.mnuEdit3.PerformClick()
        ' Header lines are 0 the tag, 1 start time, 2 interval, 3 device count, 4 to 6 one per
        ' device, 7 [Data] and 8 the columns. Data starts at 9, so three rows make at least 12
        ' lines.
        Dim lines As String() = File.ReadAllLines(CStr(Logging(frm, "Path")))
        Assert.Equal("[DeviceLogger]", lines(0))
        Assert.Equal("Interval,100", lines(2))
        Assert.Equal("Device,3", lines(3))
        ' The device line carries FF00FF00, which is Lime, followed by the calculation settings.
        Assert.StartsWith("D00100,INT16,False,True,FF00FF00,,Val_A,Multiplication,0.5,", lines(4))
        Assert.Equal("[Data]", lines(7))
        Assert.Equal("Time,D00100,M00010,D00200", lines(8))
        Assert.Equal("0.000,10.5,1,65536", lines(9))
        Assert.True(lines.Length >= 12)
        ' The graph: the item's colour is drawn in the plot.
        Ui.CallPrivate(frm, "ViewGraph", True)
        ' The plot is searched for Lime, the items' colour; checking every second column halves
        ' the pixels read.
        Dim bmp As Bitmap = DirectCast(frm.picGraph.Image, Bitmap)
        Dim lime As Boolean = False
        For x As Integer = 0 To bmp.Width - 1 Step 2
            For y As Integer = 0 To bmp.Height - 1
                If bmp.GetPixel(x, y).ToArgb = Color.Lime.ToArgb Then lime = True : Exit For
            Next
            If lime Then Exit For
        Next
        Assert.True(lime)
    End Sub

    <Fact>
    Public Sub logging_stops_by_hand_and_by_itself_when_the_PLC_is_gone()
        Dim frm As frmMain = Start()
        Apply(frm, Info(100, Item("D00100", DeviceInformation.DataType.INT16)))
        Run(frm, 1)
        frm.mnuEdit3.PerformClick()
        Assert.False(CBool(Logging(frm, "fRun")))
        Assert.False(PLC.IsOpen(0))

        ' A log file is named by the second it starts in, so the next run starts in a later second.
        Ui.Pump(Function() False, 1100)
        Run(frm, 2)
        ' Killing Mcsim mid-run makes logging stop by itself, show an error code in the status bar
        ' and close the line.
        _Sim.Kill()
        Assert.True(Ui.Pump(Function() Not CBool(Logging(frm, "fRun"))))
        Assert.StartsWith("Err Code: 0x", frm.stsError.Text)
        Assert.False(PLC.IsOpen(0))
    End Sub

    <Fact>
    Public Sub view_menu_switches_topmost_opacity_status_items_and_legend()
        Dim frm As frmMain = Start()
        frm.mnuView0.PerformClick()
        Assert.True(frm.TopMost)
        ' mnuView5 lowers the opacity, mnuView3 raises it, and mnuView2 restores it to full.
        frm.mnuView5.PerformClick()
        Dim low As Double = frm.Opacity
        frm.mnuView3.PerformClick()
        Assert.True(frm.Opacity > low)
        frm.mnuView2.PerformClick()
        Assert.Equal(1.0, frm.Opacity, 2)
        ' mnuView1 hides the status bar and a second click shows it again. mnuView63 hides the IP
        ' field, and mnuView7 is a checked toggle.
        frm.mnuView1.PerformClick()
        Assert.False(frm.stsApp.Visible)
        frm.mnuView1.PerformClick()
        frm.mnuView63.PerformClick()
        Assert.False(frm.stsIP.Visible)
        frm.mnuView7.PerformClick()
        Assert.True(frm.mnuView7.Checked)
    End Sub

    <Fact>
    Public Sub communication_test_is_refused_without_a_registered_licence_and_runs_behind_it()
        Dim frm As frmMain = Start()
        Apply(frm, Info(100, Item("D00100", DeviceInformation.DataType.INT16), Item("D00101", DeviceInformation.DataType.INT16), Item("M00010", DeviceInformation.DataType.BIT)))
        Dim opened As Boolean = False
        ' In trial mode the communication test opens no dialog.
        Ui.OnDialogs(Sub() frm.mnuEdit4.PerformClick(), Sub(f) opened = True)
        Assert.False(opened)
        Assert.False(AppRegistry.CheckCode(1, True))

        ' Behind the check: the dialog as frmMain makes it, 開始 reads 3 times against the PLC.
        Dim dlg As New frmTestComm(LogInfo(frm))
        ' frmTestComm is built straight from the settings, going past the licence refusal.
        dlg.Show(frm)
        Assert.Equal(3, CInt(dlg.lblDevNum._Data.Value))
        Assert.Equal(3, CInt(dlg.lblReadNum._Data.Value))
        Ui.Click(dlg, "btnStart")
        Assert.True(Ui.Pump(Function() dlg.btnStart.Enabled))
        Dim rows As Func(Of String()) = Function() dlg.dgvTest.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
        Assert.Equal({"平均", "1回目", "2回目", "3回目"}, rows())
        Assert.False(PLC.IsOpen(0))

        ' With no PLC listening, 開始 tells the line failed, adds no rows and stays enabled.
        _Sim.Kill()
        Dim msg As String = Nothing
        Assert.Equal(0, Ui.OnDialogs(Sub() Ui.Click(dlg, "btnStart"),
                                     Sub(f)
                                         msg = Ui.MessageText(f)
                                         f.DialogResult = DialogResult.OK
                                     End Sub))
        Assert.Equal("回線の接続に失敗しました。(No.1)", msg)
        Assert.Equal(4, rows().Length)
        Assert.True(dlg.btnStart.Enabled)
    End Sub

    <Fact>
    Public Sub bit_search_counts_on_and_off_periods_of_a_logged_bit()
        ' M00010 is 0,0,1,1,0,0,0,1,1,1,0 at 0.5 s steps: ON periods of 1.0 and 1.5 s, one OFF period of 1.5 s.
        Dim bits As Integer() = {0, 0, 1, 1, 0, 0, 0, 1, 1, 1, 0}
        ' The file has one item at interval 500; each row's time is i × 0.5 with three decimals.
        Dim csv As New Text.StringBuilder("[DeviceLogger]" & vbCrLf & "Start,2024/05/01 09:30:00.000" & vbCrLf & "Interval,500" & vbCrLf & "Device,1" & vbCrLf & "M00010,BIT,False,True,FF00FF00" & vbCrLf & "[Data]" & vbCrLf & "Time,M00010" & vbCrLf)
        For i As Integer = 0 To bits.Length - 1
            csv.Append((i * 0.5).ToString("F3") & "," & bits(i) & vbCrLf)
        Next
        Dim file As String = Path.Combine(_Dir, "bits.csv")
        IO.File.WriteAllText(file, csv.ToString())
        Dim frm As frmMain = Start()
        ' OpenLogDataFile loads the file directly and returns True.
        Assert.True(CBool(Ui.CallPrivate(frm, "OpenLogDataFile", file)))
        Dim row As DataGridViewRow = Nothing
        Assert.Equal(0, Ui.OnDialogs(Sub() frm.mnuEdit5.PerformClick(),
                                     Sub(f)
                                         Ui.Click(f, "btnFind")
                                         ' Only the first result row is taken before the dialog is
                                         ' cancelled.
                                         row = Ui.Find(Of DataGridView)(f, "dgvFind").Rows(0)
                                         f.DialogResult = DialogResult.Cancel
                                     End Sub))
        Assert.Equal("M00010", CStr(row.Cells(0).Value))
        ' Column 1 counts the ON periods (2) and column 3 the OFF periods (1). Of the three OFF
        ' runs, only the one between two ON runs counts.
        Assert.Equal("2", CStr(row.Cells(1).Value))
        Assert.Equal("1", CStr(row.Cells(3).Value))
    End Sub

    <Fact>
    Public Sub communication_log_toggles_on_the_default_line()
        Dim frm As frmMain = Start()
        ' Toggling twice returns to the starting state, so no communication log is left on.
        Dim was As Boolean = PLC.IsLogging(0)
        frm.mnuTool0.PerformClick()
        Assert.NotEqual(was, PLC.IsLogging(0))
        frm.mnuTool0.PerformClick()
        Assert.Equal(was, PLC.IsLogging(0))
    End Sub

    <Fact>
    Public Sub tool_options_are_written_to_setting_ini_and_applied()
        Dim frm As frmMain = Start()
        Assert.Equal(0, Ui.OnDialogs(Sub() frm.mnuTool1.PerformClick(),
                                     Sub(f)
                                         ' NoKeyboard = 1 turns EditStyle.WithFocus off, and
                                         ' LastViewState is written as 0.
                                         Ui.Find(Of CheckBox)(f, "chkNoKeyBd").Checked = True
                                         Ui.Find(Of CheckBox)(f, "chkLastView").Checked = False
                                         Ui.Click(f, "btnOK")
                                     End Sub))
        Dim ini As New IniFileAccess(Path.Combine(_Dir, "setting.ini"))
        Assert.Equal(1, ini.GetValueInt("DevLogOption", "NoKeyboard", 0))
        Assert.Equal(0, ini.GetValueInt("DevLogOption", "LastViewState", 1))
        Assert.False(CtrlLib.EditStyle.WithFocus)
        Assert.Equal(_Sim.Port, ini.GetValueInt("Setting0", "Port", 0))
    End Sub

    <Fact>
    Public Sub help_manual_ships_beside_the_exe()
        ' Help opens this file with the desktop's viewer (Process.Start); Mono here has no viewer.
        Dim exeDir As String = Path.GetDirectoryName(GetType(frmMain).Assembly.Location)
        ' The manual must start as a PDF and contain a page object.
        Dim pdf As String = File.ReadAllText(Path.Combine(exeDir, "Manual_DeviceLogger.pdf"))
        Assert.StartsWith("%PDF-1.4", pdf)
        Assert.Contains("/Type /Page ", pdf)
        ' DefaultPath points at the exe folder, where the manual lies; the click only has to not
        ' throw.
        SharedData.DefaultPath = exeDir
        Start().mnuHelp0.PerformClick()
    End Sub

    <Fact>
    Public Sub version_dialog_and_the_refusing_registration()
        Dim frm As frmMain = Start()
        Dim product As String = Nothing, code As String = Nothing
        Assert.Equal(0, Ui.OnDialogs(Sub() frm.mnuHelp1.PerformClick(),
                                     Sub(f)
                                         product = Ui.Find(Of Label)(f, "lblProduct").Text
                                         ' Double-clicking the logo opens the registration dialog,
                                         ' whose code box holds a fixed message rather than a
                                         ' code.
                                         Ui.CallPrivate(f, "picLogo_DoubleClick", f, EventArgs.Empty)
                                         f.DialogResult = DialogResult.OK
                                     End Sub,
                                     Sub(f)
                                         code = Ui.Find(Of TextBox)(f, "txtCode").Text
                                         f.DialogResult = DialogResult.OK
                                     End Sub))
        Assert.Equal("DeviceLogger", product)
        Assert.Equal("正常にインストールできませんでした", code)
        ' Writing a registration code is refused.
        Assert.False(AppRegistry.WriteRegistryCode("0123456789ABCDEF"))
    End Sub

    <Fact>
    Public Sub trial_mode_notice_kill_timer_and_100_record_limit()
        Dim frm As frmMain = Start()
        Assert.StartsWith("[試用] ", frm.Text)
        ' Interval 50 reaches the 100-row trial limit quickly.
        Apply(frm, Info(50, Item("D00100", DeviceInformation.DataType.INT16)))
        Dim okAtFirst As Boolean = True, msg As String = Nothing
        Assert.Equal(0, Ui.OnDialogs(Sub()
                                         frm.mnuEdit2.PerformClick()
                                         Ui.Pump(Function() Not CBool(Logging(frm, "fRun")), 20000)
                                     End Sub,
                                     Sub(f)
                                         Dim ok As Button = Ui.Find(Of Button)(f, "btnOK")
                                         ' The notice's OK starts disabled and becomes enabled
                                         ' later.
                                         okAtFirst = ok.Enabled
                                         Ui.Pump(Function() ok.Enabled, 7000)
                                         Ui.Click(f, "btnOK")
                                     End Sub,
                                     Sub(f)
                                         msg = Ui.MessageText(f)
                                         f.DialogResult = DialogResult.OK
                                     End Sub))
        Assert.False(okAtFirst)
        ' After the stop, tmrKill runs with 300000 ms, five minutes.
        Assert.True(frm.tmrKill.Enabled)
        Assert.Equal(300000, frm.tmrKill.Interval)
        Assert.Equal("試用版のログ保存件数制限に達したため停止しました。", msg)
        ' With one device the header is 7 lines: 4 fixed lines, the device line, [Data] and the
        ' column line. That leaves exactly 100 data rows.
        Dim rows As Integer = File.ReadAllLines(CStr(Logging(frm, "Path"))).Length - 7
        Assert.Equal(100, rows)
    End Sub
End Class

Partial Public Class AppTests
    <Fact>
    Public Sub Csv_reader_refuses_a_comment_with_a_comma_or_an_empty_file_and_keeps_the_settings()
        Dim csv As String = Path.Combine(_Dir, "bad.csv")
        Dim frm As frmMain = Start()
        Apply(frm, Info(300, Item("D00200", DeviceInformation.DataType.INT16)))
        ' The first text puts a,b after the colour, a comment holding a comma, which the reader
        ' refuses; the second text is an empty file. Each gets its own message.
        For Each text As String In {"[DeviceLogger]" & vbCrLf & "Start,2024/05/01 09:30:00.000" & vbCrLf & "Interval,500" & vbCrLf & "Device,1" & vbCrLf & "D00100,INT16,False,True,FF00FF00,a,b,None,Addition,0,Addition,0,0,False" & vbCrLf & "[Data]" & vbCrLf & "Time,D00100" & vbCrLf, ""}
            File.WriteAllText(csv, text)
            Dim msg As String = Nothing
            Dim ok As Boolean = True
            Assert.Equal(0, Ui.OnDialogs(Sub() ok = CBool(Ui.CallPrivate(frm, "OpenLogDataFile", csv)),
                                         Sub(f)
                                             msg = Ui.MessageText(f)
                                             f.DialogResult = DialogResult.OK
                                         End Sub))
            Assert.False(ok)
            Assert.Contains(If(text = "", "読出に失敗", "カンマ"), msg)
            ' Interval 300 stays, since a refused file leaves the current settings untouched.
            Assert.Equal(300, LogInfo(frm).Interval)
        Next
    End Sub

    <Fact>
    Public Sub Save_condition_episodes_each_make_a_new_file_with_one_last_row()
        Dim frm As frmMain = Start()
        Dim li As LoggingInformation = Info(100, Item("D00100", DeviceInformation.DataType.INT16))
        li.SaveCondition.Use = True
        li.SaveCondition.Device = "M00020"
        ' Files are saved only while bit M00020 is 1; SaveLastFlag is on as well.
        li.SaveCondition.ValueType = ValueCompare.DataType.BIT
        li.SaveCondition.JudgeValue = 1
        li.SaveLastFlag = True
        Apply(frm, li)
        Assert.Equal(0, Ui.OnDialogs(Sub() frm.mnuEdit2.PerformClick(), Sub(f) f.DialogResult = DialogResult.OK))
        ' While M00020 is 0, logging runs but makes no file, so Path stays empty.
        Ui.Pump(Function() False, 400)
        Assert.Equal("", CStr(Logging(frm, "Path")))
        Dim files As New List(Of String)
        For episode As Integer = 1 To 2
            ' &H10 in the word at M16 sets bit 4, M20, which starts an episode with its own file.
            Mcsim.Write("M16", &H10)
            Assert.True(Ui.Pump(Function() CStr(Logging(frm, "Path")) <> "" AndAlso CInt(Logging(frm, "Count")) >= 2))
            files.Add(CStr(Logging(frm, "Path")))
            ' Clearing M20 ends the episode and Path empties. Count stays put for over a second,
            ' so no rows are logged while the condition fails.
            Mcsim.Write("M16", 0)
            Assert.True(Ui.Pump(Function() CStr(Logging(frm, "Path")) = ""))
            Dim rows As Integer = CInt(Logging(frm, "Count"))
            ' The wait also puts the next file's start in a later second, so its name differs.
            Ui.Pump(Function() False, 1100)
            Assert.Equal(rows, CInt(Logging(frm, "Count")))
        Next
        frm.mnuEdit3.PerformClick()
        Assert.NotEqual(files(0), files(1))
        For Each f As String In files
            ' Each file holds the 7-line header and at least 3 rows.
            Assert.True(File.ReadAllLines(f).Length >= 7 + 3)
        Next
    End Sub
End Class
