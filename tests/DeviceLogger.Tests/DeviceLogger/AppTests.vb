Imports System.IO
Imports DeviceLogger

''' <summary>
''' DeviceLogger's jobs, through frmMain as EntryPoint builds it, in an application folder of
''' the test's own whose setting.ini points line 0 at the PLC stand-in.
''' </summary>
Public Class AppTests
    Implements IDisposable

    Private ReadOnly _Sim As New Mcsim()
    Private ReadOnly _Dir As String = Ui.TempDir()

    Public Sub New()
        SharedData.DefaultPath = _Dir
        File.WriteAllText(Path.Combine(_Dir, "setting.ini"), "[Common]" & vbLf & "Default=0" & vbLf & "[Setting0]" & vbLf & "Name=Line A" & vbLf & "Vender=0" & vbLf & "Protocol=1" & vbLf & "Timeout=1000" & vbLf & "IPAddress=127.0.0.1" & vbLf & "Port=" & _Sim.Port & vbLf)
        PLC.PortNumber(0) = 1
        CtrlLib.EditStyle.WithFocus = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        _Sim.Dispose()
    End Sub

    ''' <summary>As EntryPoint.Main: the licence check, then frmMain, shown.</summary>
    Private Function Start(Optional ByVal file As String = "") As frmMain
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
        Ui.SetField(frm, "_LogInfo", li)
        Ui.CallPrivate(frm, "ViewDeviceInfo")
    End Sub

    Private Shared Function Logging(ByVal frm As frmMain, ByVal name As String) As Object
        Return Ui.Field(Ui.Field(frm, "_Logging"), name)
    End Function

    ''' <summary>Runs logging (F5) past the trial notice until rows rows are logged.</summary>
    Private Shared Sub Run(ByVal frm As frmMain, ByVal rows As Integer)
        Assert.Equal(0, Ui.OnDialogs(Sub() frm.mnuEdit2.PerformClick(), Sub(f) f.DialogResult = DialogResult.OK))
        Assert.True(Ui.Pump(Function() CInt(Logging(frm, "Count")) >= rows))
    End Sub

    Private Function SaveAs(ByVal frm As frmMain, ByVal name As String) As String
        Dim file As String = Path.Combine(_Dir, name)
        frm.dlgSave.FileName = file
        Assert.Equal(0, Ui.OnDialogs(Sub() frm.mnuFile3.PerformClick(), Sub(f) Ui.ClickText(f, "Save")))
        Return file
    End Function

    Private Shared Function LogInfo(ByVal frm As frmMain) As LoggingInformation
        Return DirectCast(Ui.Field(frm, "_LogInfo"), LoggingInformation)
    End Function

    <Fact>
    Public Sub DL1_starts_from_the_command_line_with_a_dls_and_restores_window_settings()
        Dim frm As frmMain = Start()
        Apply(frm, Info(250, Item("D00100", DeviceInformation.DataType.INT16)))
        Dim dls As String = SaveAs(frm, "start.dls")
        frm.Close()
        File.WriteAllText(Path.Combine(_Dir, "history.ini"), "[DevLogForm]" & vbLf & "X=30" & vbLf & "Y=40" & vbLf & "W=700" & vbLf & "H=500" & vbLf & "TopMost=1" & vbLf & "Opacity=0.80" & vbLf & "[DevLogView]" & vbLf & "StatusBar=0" & vbLf)

        Dim seen As String = Nothing, top As Boolean, interval As Integer
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               Dim m As Form = Application.OpenForms.Cast(Of Form)().OfType(Of frmMain)().First()
                               seen = m.Text : top = m.TopMost : interval = LogInfo(DirectCast(m, frmMain)).Interval
                               m.Close()
                           End Sub
        t.Start()
        EntryPoint.Main({dls})
        Assert.Equal("[試用] Device Logger - start.dls", seen)
        Assert.True(top)
        Assert.Equal(250, interval)
        Assert.Equal("127.0.0.1", PLC.IPAddress(0))
        Assert.Equal(_Sim.Port, PLC.PortNumber(0))
    End Sub

    <Fact>
    Public Sub DL2_new_clears_the_settings()
        Dim frm As frmMain = Start()
        Apply(frm, Info(100, Item("D00100", DeviceInformation.DataType.INT16)))
        frm.mnuFile0.PerformClick()
        Assert.Empty(LogInfo(frm).DevInfo)
        Assert.EndsWith("新規", frm.Text)
    End Sub

    <Fact>
    Public Sub DL3_DL4_save_as_then_open_a_dls_gives_the_same_settings()
        Dim frm As frmMain = Start()
        Dim li As LoggingInformation = Info(700, Item("D00100", DeviceInformation.DataType.INT32), Item("M00010", DeviceInformation.DataType.BIT))
        li.DevInfo(0).Color = Color.Red
        li.SaveCondition.Use = True
        li.SaveCondition.Device = "M00020"
        Apply(frm, li)
        Dim dls As String = SaveAs(frm, "a.dls")
        Dim head As Byte() = File.ReadAllBytes(dls).Take(3).ToArray()
        Assert.Equal(New Byte() {&H1F, &H8B, &H8}, head)

        frm.mnuFile0.PerformClick()
        frm.dlgOpen.FileName = dls
        Assert.Equal(0, Ui.OnDialogs(Sub() frm.mnuFile1.PerformClick(), Sub(f) Ui.ClickText(f, "Open")))
        Dim got As LoggingInformation = LogInfo(frm)
        Assert.Equal(700, got.Interval)
        Assert.Equal({"D00100", "M00010"}, got.DevInfo.Select(Function(d) d.Device))
        Assert.Equal(DeviceInformation.DataType.BIT, got.DevInfo(1).ValueType)
        Assert.Equal(Color.Red.ToArgb, got.DevInfo(0).Color.ToArgb)
        Assert.Equal("M00020", got.SaveCondition.Device)
        Assert.EndsWith("a.dls", frm.Text)

        ' Save (Ctrl+S) writes back to the file that was opened, without asking.
        got.Interval = 900
        Assert.Equal(0, Ui.OnDialogs(Sub() frm.mnuFile2.PerformClick()))
        frm.mnuFile0.PerformClick()
        Ui.CallPrivate(frm, "OpenSettingFile", dls)
        Assert.Equal(900, LogInfo(frm).Interval)
    End Sub

    <Fact>
    Public Sub DL5_a_dropped_csv_log_is_opened()
        Dim csv As String = Path.Combine(_Dir, "drop.csv")
        File.WriteAllText(csv, "[DeviceLogger]" & vbCrLf & "Start,2024/05/01 09:30:00.000" & vbCrLf & "Interval,500" & vbCrLf & "Device,1" & vbCrLf & "D00100,INT16,False,True,FF00FF00" & vbCrLf & "[Data]" & vbCrLf & "Time,D00100" & vbCrLf & "0.000,5" & vbCrLf & "0.500,6" & vbCrLf)
        Dim frm As frmMain = Start()
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, {csv}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        Ui.CallPrivate(frm, "frmMain_DragDrop", frm, e)
        Assert.EndsWith("drop.csv", frm.Text)
        Assert.Equal(500, LogInfo(frm).Interval)
        Assert.Equal(2, CInt(Logging(frm, "Count")))
        Assert.Equal(_Dir, LogInfo(frm).SavePath)
    End Sub

    <Fact>
    Public Sub DL6_exit_writes_history_ini()
        Dim frm As frmMain = Start()
        frm.mnuView0.PerformClick()
        frm.mnuFile4.PerformClick()
        Dim ini As New IniFileAccess(Path.Combine(_Dir, "history.ini"))
        Assert.Equal(1, ini.GetValueInt("DevLogForm", "TopMost", 0))
        Assert.Equal(1, ini.GetValueInt("DevLogView", "StatusBar", 0))
        Assert.True(frm.IsDisposed OrElse Not frm.Visible)
    End Sub

    <Fact>
    Public Sub DL7_communication_setup_saves_every_key_of_a_line_and_applies_it()
        Dim frm As frmMain = Start()
        Dim setLine1 As Action(Of Form) = Sub(f)
                                             Dim c As frmSetupComm = DirectCast(f, frmSetupComm)
                                             c.ucEther._Ctrl._Data = "127.0.0.1"
                                             c.ucEther._Port = 6001
                                             Ui.Click(f, "btnOK")
                                         End Sub
        Assert.Equal(0, Ui.OnDialogs(Sub() frm.mnuEdit0.PerformClick(),
                                     Sub(f)
                                         Ui.Click(f, "btnSetup1")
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
End Class
