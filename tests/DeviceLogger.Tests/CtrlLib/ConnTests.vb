Imports System.IO

''' <summary>Connection settings from an INI, the connection settings dialogs.</summary>
Public Class ConnTests
  <Fact>
  Public Sub settings_written_to_an_INI_are_applied_to_their_line()
    Dim ini As String = Path.Combine(Ui.TempDir(), "setting.ini")
    Dim d As New SetupCommData(5)
    d.Name = "Line F" : d.Vender = 1 : d.Protocol = 3 : d.Timeout = 2500 : d.IsUDP = True
    d.IPAddress = "10.1.2.3" : d.Port = 9600 : d.COMPort = 3 : d.BaudRate = 19200 : d.DNA = 7 : d.SA1 = 9
    d.WriteToFile(ini, 5)
    Call New IniFileAccess(ini).SetValue("Common", "Default", 5)
    Dim names() As String = SetupCommData.ReadAndApplyAllSettings(ini)
    Try
      Assert.Equal("Line F", names(5))
      ' Names are indexed by line number; a line with no section in the file stays Nothing.
      Assert.Null(names(4))
      Assert.Equal({1, 3, 2500, 9600, 3, 19200, 7, 9}, {PLC.PLCVender(5), PLC.Protocol(5), PLC.Timeout(5), PLC.PortNumber(5), PLC.COMPort(5), PLC.BaudRate(5), PLC.DNA(5), PLC.SA1(5)})
      Assert.True(PLC.IsUDP(5))
      Assert.Equal("10.1.2.3", PLC.IPAddress(5))
      frmSetupPLC.ReadDefaultConnection(ini)
      Assert.Equal(5, PLC.DefaultConnection)
      Dim back As New SetupCommData()
      back.ReadFromFile(ini, 5)
      Assert.Equal({"Line F", "10.1.2.3"}, {back.Name, back.IPAddress})
      ' A missing file yields no names rather than failing.
      Assert.Equal(Nothing, SetupCommData.ReadAndApplyAllSettings(ini & ".none")(0))
    Finally
      PLC.DefaultConnection = 0
      PLC.PLCVender(5) = 0
    End Try
  End Sub

  <Fact>
  Public Sub config_ini_vendor_mask_limits_the_selectable_makers()
    ' Reads the private shared array itself; _SetupAvailableVender fills that same instance, so
    ' sel shows each change, and the Finally copies back into it rather than replacing it.
    Dim sel() As Boolean = DirectCast(GetType(frmSelectPLC).GetField("_fSelectable", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), Boolean())
    Dim saved() As Boolean = DirectCast(sel.Clone(), Boolean())
    Dim oldPath As String = SharedData.DefaultPath
    Try
      SharedData.DefaultPath = Ui.TempDir()
      frmSelectPLC._SetupAvailableVender()
      ' With no config.ini in the folder the mask is left as it was.
      Assert.Equal(saved, sel)
      File.WriteAllText(Path.Combine(SharedData.DefaultPath, "config.ini"), "[Setup]" & vbLf & "Vender=12" & vbLf)
      frmSelectPLC._SetupAvailableVender()
      ' Vender=12 is binary 1100, so only makers 2 and 3 become selectable.
      Assert.Equal({False, False, True, True}, sel)
      Using f As New frmSelectPLC("OMRON")
        ' The maker name given to the form maps to index 2, and index 3 is accepted because it is
        ' now selectable.
        Assert.Equal(2, f._Vender)
        f._Vender = 3
        Assert.Equal(3, f._Vender)
      End Using
      File.WriteAllText(Path.Combine(SharedData.DefaultPath, "config.ini"), "[Setup]" & vbLf)
      frmSelectPLC._SetupAvailableVender()
      ' A Setup section without a Vender key falls back to the first two makers.
      Assert.Equal({True, True, False, False}, sel)
    Finally
      saved.CopyTo(sel, 0)
      SharedData.DefaultPath = oldPath
    End Try
  End Sub

  <Fact>
  Public Sub a_line_set_up_in_the_dialogs_is_saved_and_applied()
    Dim ini As String = Path.Combine(Ui.TempDir(), "setting.ini")
    frmSetupPLC.StoreSettingNames(New String() {"A", "B"})
    Dim serialShown As Boolean, etherShown As Boolean = True, saved As String = Nothing
    Try
      Using dlg As New frmSetupPLC(ini)
        Dim r As DialogResult
        ' The handlers run in the order the dialogs open: the line list, the line page, the maker
        ' picker and protocol list opened from that page, and last the message shown after Save.
        Assert.Equal(0, Ui.OnDialogs(Sub() r = dlg.ShowDialog(),
          Sub(f)
                H.Press(f, "btnSetup3", "btnSave", "btnOK")
              End Sub,
          Sub(f)
                Ui.Find(Of TextBox)(f, "txtName").Text = "Line D"
                H.Click(Ui.Find(Of Label)(f, "lblVender"))
                H.Click(Ui.Find(Of ItemLabel)(f, "lblProtocol"))
                ' Switching to tab 1 shows the connection page, where only the serial control is
                ' expected to be visible for the chosen protocol.
                Ui.Find(Of TabControl)(f, "tabSetup").SelectedIndex = 1
                serialShown = Ui.Find(Of Serial)(f, "ucSerial").Visible
                etherShown = Ui.Find(Of Ether)(f, "ucEther").Visible
                Ui.Find(Of Serial)(f, "ucSerial")._COMPort = 4
                Ui.Find(Of Serial)(f, "ucSerial")._Ctrl._BaudRate = 19200
                H.Press(f, "btnOK")
              End Sub,
          Sub(f)
            Ui.Find(Of RadioButton)(f, "rdoPLC2").Checked = True
            H.Press(f, "btnOK")
          End Sub,
          Sub(f)
            Dim lst As ListBox = Ui.Find(Of ListBox)(f, "lstItem")
            lst.SelectedIndex = lst.Items.IndexOf("KVモード(上位リンク)")
            H.Press(f, "btnOK")
          End Sub,
          Sub(f)
            saved = Ui.MessageText(f)
            f.DialogResult = DialogResult.OK
          End Sub))
        Assert.Equal(DialogResult.OK, r)
        Assert.Equal("Line D", Ui.Find(Of Label)(dlg, "lblName3").Text)
      End Using
      Assert.True(serialShown AndAlso Not etherShown)
      Assert.Equal("通信設定を保存しました。", saved)
      Assert.Equal({2, 11, 4, 19200}, {PLC.PLCVender(3), PLC.Protocol(3), PLC.COMPort(3), PLC.BaudRate(3)})
      Dim back As New SetupCommData()
      back.ReadFromFile(ini, 3)
      Assert.Equal({"Line D", "2", "11", "4"}, {back.Name, back.Vender.ToString(), back.Protocol.ToString(), back.COMPort.ToString()})
      ' Saving a line leaves the INI's default line at 0.
      Assert.Equal(0, New IniFileAccess(ini).GetValueInt("Common", "Default", -1))
    Finally
      PLC.PLCVender(3) = 0
      PLC.Protocol(3) = 1
    End Try
  End Sub

  <Fact>
  Public Sub the_settings_page_refuses_out_of_range_values_and_maps_the_Ethernet_and_serial_pages()
    Dim d As New SetupCommData(2)
    d.Timeout = 50 : d.IPAddress = "192.168.0.9" : d.Vender = 0 : d.Protocol = 1
    Using f As New frmSetupComm(d, 2)
      ' A timeout of 50 is refused, so OK leaves the dialog open.
      H.Press(f, "btnOK")
      Assert.Equal(DialogResult.None, f.DialogResult)
      Ui.Find(Of DataLabel)(f, "lblTimeout")._Data.Value = 500
      Dim eth As Ether = Ui.Find(Of Ether)(f, "ucEther")
      Assert.Equal("192.168.0.9", eth._Ctrl._Data)
      eth._Ctrl._Data = "10.0"
      ' 70000 does not fit a port and wraps by 65536 to 4464, while the malformed address "10.0"
      ' keeps the old one, as the asserts below show.
      eth._Port = 70000
      eth._IsUDP = True
      H.Press(f, "btnOK")
      Assert.Equal(DialogResult.OK, f.DialogResult)
    End Using
    Assert.Equal({"192.168.0.9", "4464", "500", "True"}, {d.IPAddress, d.Port.ToString(), d.Timeout.ToString(), d.IsUDP.ToString()})
    Using ss As New SerialSetup With {._BaudRate = 19200, ._DataLength = 7, ._StopBit = 1, ._ParityBit = 2}
      ' Stop bit index 1 gives 1.5 and parity index 2 gives E in the port setting string.
      Assert.Equal("19200,7,1.5,E", ss._SettingString)
    End Using
  End Sub
End Class
