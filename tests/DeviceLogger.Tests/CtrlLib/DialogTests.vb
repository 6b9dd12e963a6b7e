Imports System.Linq

''' <summary>Helper controls, input, colour, device and licence dialogs.</summary>
Public Class DialogTests
  Private Shared Function Txt(ByVal f As Control) As TextBox
    ' Both the number and the text input dialogs keep their entry in a text box named txtNewData.
    Return Ui.Find(Of TextBox)(f, "txtNewData")
  End Function

  <Fact>
  Public Sub ItemLabel_picks_from_its_list_ColorButton_shows_its_state_Unselect_controls_take_no_focus()
    Dim il As New ItemLabel With {._Item = {"A", "B", "C"}, .Text = "A"}, cb As New ColorButton()
    cb._StateCondition.JudgeInfo.Add(New MatchInformation With {.Value = 1, .Text = "ON", .BackColor = Color.Lime})
    cb._StateCondition.Use = True
    Using f As Form = H.Show(il, cb, New UnselectButton(), New UnselectCheck(), New UnselectCheckButton(), New UnselectRadio(), New UnselectRadioButton())
      ' Clicking the label opens its list dialog; choosing the third item sets both the text and
      ' the index.
      Assert.Equal(0, Ui.OnDialogs(Sub() H.Click(il), Sub(d)
                               Ui.Find(Of ListBox)(d, "lstItem").SelectedIndex = 2
                               H.Press(d, "btnOK")
                             End Sub))
      Assert.Equal("C", il.Text)
      Assert.Equal(2, il._SelectedIndex)
      cb._StateCondition.Value = 1
      ' The state follows the value as soon as it is set, without a read from the PLC.
      Assert.Equal("ON", cb.Text)
      Assert.Equal(Color.Lime, cb.BackColor)
      For i As Integer = 2 To 6
        ' Indices 2 to 6 are the five Unselect controls in the order they were added.
        Assert.False(f.Controls(i).CanSelect)
      Next
      Dim ub As UnselectButton = DirectCast(f.Controls(2), UnselectButton)
      ub._IsSelectable = True
      Assert.True(ub.CanSelect)
    End Using
  End Sub

  <Fact>
  Public Sub number_dialog_takes_keypad_input_and_refuses_values_out_of_range()
    Using dlg As New frmInputValue("t", CShort(5), CShort(-10), CShort(100))
      Dim r As DialogResult, refused As Boolean
      Assert.Equal(0, Ui.OnDialogs(Sub() r = dlg.ShowDialog(),
        Sub(d)
          ' -12 is below the minimum of -10, so OK is refused: the dialog stays open with the
          ' entry marked yellow; deleting the 2 leaves -1, which passes.
          H.Press(d, "btnClear", "btnNum1", "btnNum2", "btnSign", "btnOK")
          refused = d.Visible AndAlso Txt(d).Text = "-12" AndAlso Txt(d).BackColor = Color.Yellow
          H.Press(d, "btnBack", "btnOK")
        End Sub))
      Assert.True(refused)
      Assert.Equal(DialogResult.OK, r)
      Assert.Equal(-1S, dlg.ResultToINT16)
    End Using
  End Sub

  <Fact>
  Public Sub number_dialog_bases_limits_and_exponent()
    Using d As New frmInputValue("", CUShort(255), CUShort(0), CUShort(1000))
      Txt(d).Text = "255"
      Ui.Find(Of RadioButton)(d, "rdoHEX").Checked = True
      ' Switching to hexadecimal rewrites the entry in that base.
      Assert.Equal("FF", Txt(d).Text)
      Txt(d).Text = "3E8"
      ' &H3E8 is 1000, the maximum, so it is taken; &H3E9 is 1001, out of range, so the result
      ' falls back to the initial 255.
      Assert.Equal(CUShort(1000), d.ResultToUINT16)
      Txt(d).Text = "3E9"
      Assert.Equal(CUShort(255), d.ResultToUINT16)
      H.Click(Ui.Find(Of Label)(d, "lblMin"))
      ' The minimum is shown in hexadecimal, padded to four digits.
      Assert.Equal("0000", Txt(d).Text)
    End Using
    Using d As New frmInputValue("", 1.0F, -100.0F, 100.0F, 1, False)
      Txt(d).Text = "1.5"
      ' With the caret at the end of "1.5", E and 1 append an exponent; Sign then acts on the
      ' exponent, giving 1.5E-1, which is 0.15.
      Txt(d).SelectionStart = 3
      H.Press(d, "btnNumE", "btnNum1")
      Assert.Equal("1.5E1", Txt(d).Text)
      H.Press(d, "btnSign")
      Assert.Equal("1.5E-1", Txt(d).Text)
      Assert.Equal(0.15F, d.ResultToFLT)
    End Using
  End Sub

  <Fact>
  Public Sub text_dialog_keys_shift_length_limit_and_Enter()
    Using d As New frmInputText("", "ab", 3, frmInputText.InputLimitType.Alphabet)
      ' The first key replaces the initial "ab" and ShiftL makes it upper case; pressing ShiftL
      ' again returns to lower case.
      H.Press(d, "btnShiftL", "btnChar2")
      Assert.Equal("C", Txt(d).Text)
      H.Press(d, "btnShiftL", "btnChar0", "btnChar1", "btnChar3")
      ' The limit of three characters drops the last key.
      Assert.Equal("Cab", Txt(d).Text)
      H.Press(d, "btnBackSpace")
      ' Under the Alphabet limit key 26 is disabled and a typed digit is swallowed.
      Assert.False(Ui.Find(Of Button)(d, "btnChar26").Enabled)
      Dim kp As New KeyPressEventArgs("1"c)
      Ui.CallPrivate(d, "txtNewData_KeyPress", Txt(d), kp)
      Assert.True(kp.Handled)
      Ui.CallPrivate(d, "txtNewData_KeyDown", Txt(d), New KeyEventArgs(Keys.Enter))
      Assert.Equal(DialogResult.OK, d.DialogResult)
      Assert.Equal("Ca", d.ResultText)
    End Using
  End Sub

  <Fact>
  Public Sub on_screen_keyboard_types_through_SendInput()
    Using dlg As New frmInputText2("t", "", 8)
      Dim r As DialogResult
      Assert.Equal(0, Ui.OnDialogs(Sub() r = dlg.ShowDialog(),
        Sub(d)
          ' SendInput types into whatever has focus, so the pointer is placed over the text box
          ' and focus given to it first.
          Cursor.Position = Txt(d).PointToScreen(New Point(5, 5))
          Txt(d).Focus()
          H.Press(d, "btnChar0", "btnChar27")
          ' The keys come back through the X server, so OK waits until they have arrived.
          Ui.Pump(Function() Txt(d).Text = "a1", 2000)
          ' btnEx2 closes the dialog with OK.
          H.Press(d, "btnEx2")
        End Sub))
      Assert.Equal(DialogResult.OK, r)
      Assert.Equal("a1", dlg.ResultText)
    End Using
  End Sub

  <Fact>
  Public Sub colour_dialog_selects_named_colours_and_EditStyle_picks_the_dialog()
    Using d As New frmSelectColor(Color.Blue)
      Assert.Equal(Color.Blue, d.Color)
      Assert.True(Ui.Find(Of RadioButton)(d, "rdoSystem").Checked)
      Ui.Find(Of Label)(d, "lblSystem").Text = "Red"
      ' Naming a colour on the label selects it.
      Assert.Equal(Color.Red, d.Color)
      Ui.Find(Of RadioButton)(d, "rdoWindows").Checked = True
      ' The Windows page picks from system colours.
      Assert.True(d.Color.IsSystemColor)
    End Using
    Dim old As EditStyle.ColorSelection = EditStyle.ColorSelType
    Dim csc As New ColorStatusControl()
    Using f As Form = H.Show(csc)
      Dim seen As New List(Of String)
      Try
        For Each sel As EditStyle.ColorSelection In {EditStyle.ColorSelection.Defined, EditStyle.ColorSelection.Normal}
          ' The selection style is shared, so each style is tried in turn and the old one
          ' restored; Defined opens frmSelectColor and Normal opens a different dialog.
          EditStyle.ColorSelType = sel
          Assert.Equal(0, Ui.OnDialogs(Sub() H.Press(csc, "btnBack"), Sub(d)
                                       seen.Add(d.GetType().Name)
                                       d.DialogResult = DialogResult.Cancel
                                     End Sub))
        Next
      Finally
        EditStyle.ColorSelType = old
      End Try
      Assert.Equal("frmSelectColor", seen(0))
      Assert.NotEqual("frmSelectColor", seen(1))
    End Using
  End Sub

  <Fact>
  Public Sub device_picker_steps_the_number_adds_a_bit_and_checks_the_kind()
    Using dlg As New frmDeviceDialog("D100", False)
      Dim r As DialogResult
      Assert.Equal(0, Ui.OnDialogs(Sub() r = dlg.ShowDialog(),
        Sub(d)
          Dim inc As Control = Ui.Find(Of Control)(d, "btnInc")
          ' Pressing and releasing the increment button steps D100 to D101; bit index 4 adds bit
          ' 3, and the number comes back padded to five digits.
          Ui.CallPrivate(inc, "OnMouseDown", H.LeftClick)
          Ui.CallPrivate(inc, "OnMouseUp", H.LeftClick)
          Ui.Find(Of ComboBox)(d, "cmbBit").SelectedIndex = 4
          H.Press(d, "btnOK")
        End Sub))
      Assert.Equal(DialogResult.OK, r)
      Assert.Equal("D00101.3", dlg._Ctrl.Device)
    End Using
    Using dlg As New frmDeviceDialog("D7", False, DeviceControl.LimitType.OnlyBit)
      Dim msg As String = Nothing
      ' With the OnlyBit limit TN is not offered, and the word device D7 is refused with a message
      ' while the picker stays open.
      Assert.DoesNotContain("TN", Ui.Find(Of ComboBox)(dlg, "cmbType").Items.Cast(Of String)())
      Assert.Equal(0, Ui.OnDialogs(Sub() H.Press(dlg, "btnOK"), Sub(d)
                                   msg = Ui.MessageText(d)
                                   d.DialogResult = DialogResult.OK
                                 End Sub))
      Assert.Equal("認識できないデバイスです。", msg)
      Assert.Equal(DialogResult.None, dlg.DialogResult)
    End Using
  End Sub

  <Fact>
  Public Sub licence_always_refused_version_and_registration_dialogs()
    Dim oldCfg As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
    ' Points the config folder at an empty directory, so no stored registration is found.
    Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Ui.TempDir())
    Try
      Assert.False(AppRegistry.CheckCode(AppRegistry.NUM_DEV_LOG, True))
      Assert.False(AppRegistry.IsOk(AppRegistry.NUM_DEV_LOG))
      ' Every check and registration is refused here.
      Assert.False(AppRegistry.WriteRegistryCode("0011223344556677"))
      Dim asm As Reflection.Assembly = GetType(Global.DeviceLogger.LoggingInformation).Assembly
      Using v As New frmVersion(asm, AppRegistry.NUM_DEV_LOG)
        Assert.Equal({asm.GetName().Version.ToString(), "PLCデバイス値のロギングとグラフ表示"},
              {Ui.Find(Of Label)(v, "lblVersion").Text, Ui.Find(Of Label)(v, "lblDescription").Text})
        Dim shown As String = Nothing
        ' Double-clicking the logo opens a code dialog, whose text is read before it is closed.
        Assert.Equal(0, Ui.OnDialogs(Sub() Ui.CallPrivate(v, "picLogo_DoubleClick", v, EventArgs.Empty),
                     Sub(d)
                       shown = Ui.Find(Of TextBox)(d, "txtCode").Text
                       H.Press(d, "btnOK")
                     End Sub))
        Assert.Equal("正常にインストールできませんでした", shown)
      End Using
      Using rc As New frmRegistryCode(False, AppRegistry.NUM_DEV_LOG)
        rc.Show()
        Dim code As TextBox = Ui.Find(Of TextBox)(rc, "txtCode")
        code.Text = "0011223344556677"
        ' Enter submits the code; since it is refused, the dialog stays open.
        Ui.CallPrivate(rc, "txtCode_KeyDown", code, New KeyEventArgs(Keys.Enter))
        Assert.Equal(DialogResult.None, rc.DialogResult)
      End Using
    Finally
      Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldCfg)
    End Try
  End Sub
End Class
