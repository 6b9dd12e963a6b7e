''' <summary>PLC-bound labels of CtrlLib against the PLC stand-in.</summary>
Public Class LabelTests
  <Fact>
  Public Sub DataLabel_shows_the_PLC_value_and_a_click_writes_the_entered_value()
    Dim dl As New DataLabel()
    ' With IsSettable on, the click ends in a write: the entered 42 goes to D100 as a signed word,
    ' and the label then shows 42.
    dl._Data.Device = "D100" : dl._Data.IsSettable = True
    Using sim As Mcsim = H.Sim(), f As Form = H.Show(dl)
      H.Poll(f, "D100", 1234)
      Assert.Equal("1234", dl.Text)
      Assert.Equal(0, Ui.OnDialogs(Sub() H.Click(dl), H.EnterValue("42")))
      Assert.Equal(42S, Mcsim.Read("D100")(0))
      Assert.Equal("42", dl.Text)
    End Using
  End Sub

  <Fact>
  Public Sub DevData_formats_each_data_type()
    ' Each case is "type words expected", with the words given low word first as signed 16-bit
    ' values. UINT16 turns -1 into 65535. 4779 is &H12AB, so UINT16LB shows its low byte &HAB =
    ' 171 and UINT16HB its high byte &H12 = 18. BCD16 shows &H1234 (4660) as 1234, but &HAB has
    ' nibbles above 9 and shows as Err(0x00AB). INT32 0,1 is 1 × 65536.
    For Each c As String In {"UINT16 -1 65535", "UINT16LB 4779 171", "UINT16HB 4779 18", "BCD16 4660 1234", "BCD16 171 Err(0x00AB)",
                "HEX16 255 0x00FF", "INT32 0,1 65536", "UINT32 -1,-1 4294967295", "HEX32 -1,-1 0xFFFFFFFF",
                "BCD32 22136,4660 12345678", "FLT 0,16416 3"}
      ' BCD32 22136,4660 is &H5678 low and &H1234 high, read as 12345678. FLT 0,16416 is the
      ' single-precision pattern &H40200000, which is 2.5 and comes out as 3 with no digit count
      ' set.
      Dim p() As String = c.Split(" "c)
      Dim d As New DevData With {.DataType = DirectCast([Enum].Parse(GetType(DevData.DatType), p(0)), DevData.DatType)}
      ' SetToValue takes the whole word array, one Short per comma-separated field.
      d.SetToValue(Array.ConvertAll(p(1).Split(","c), Function(x) Short.Parse(x)))
      Assert.Equal(p(2), d.GetDataString())
    Next
    ' Val_A_B applies A and then B: 650 × 0.1 = 65, and B = -40 brings it to 25, shown as 25.0
    ' because DigitNumber is 1.
    Dim cal As New DevData With {.DataType = DevData.DatType.INT16CAL, .CalculationType = DevData.CalcType.Val_A_B, .DigitNumber = 1,
      .CalculationSign1 = DevData.CalcSign.Multiplication, .CalculationValueA = 0.1, .CalculationValueB = -40}
    cal.SetToValue(New Short() {650})
    Assert.Equal("25.0", cal.GetDataString())
    ' Changing the calculation after SetToValue still changes the text, so GetDataString works
    ' from the stored raw word each time. Dividing by A = 0 yields Err with the raw 650 instead of
    ' a number.
    cal.CalculationSign1 = DevData.CalcSign.Division : cal.CalculationValueA = 0
    Assert.Equal("Err(650)", cal.GetDataString())
  End Sub

  <Fact>
  Public Sub scaled_entry_is_written_raw_and_a_field_without_device_keeps_the_value_locally()
    ' The five fields take different paths: scaled turns the entry back into a raw word, local has
    ' no device, locked has an act condition, and lo and hi each write a single byte.
    Dim scaled As New DataLabel(), local As New DataLabel(), locked As New DataLabel(), lo As New DataLabel(), hi As New DataLabel()
    With scaled._Data
      ' Maximum 100 must bound the scaled entry, since the raw 125 written below exceeds it while
      ' 12.5 does not.
      .Device = "D7" : .IsSettable = True : .DataType = DevData.DatType.INT16CAL : .Maximum = 100
      .CalculationType = DevData.CalcType.Val_A : .CalculationSign1 = DevData.CalcSign.Multiplication : .CalculationValueA = 0.1
    End With
    ' local is settable but has no Device, so its entry stays in the label's own text.
    local._Data.IsSettable = True
    locked._Data.Device = "D8" : locked._Data.IsSettable = True
    ' locked's act condition is in use with JudgeValue 1, and nothing sets its value to 1. So the
    ' click on locked takes no entry: four entries answer five clicks, and D8 stays 0.
    locked._ActCondition.Use = True : locked._ActCondition.JudgeValue = 1
    ' lo and hi are byte views, so Maximum 255 is one byte's range.
    lo._Data.Device = "D20" : lo._Data.IsSettable = True : lo._Data.DataType = DevData.DatType.UINT16LB : lo._Data.Maximum = 255
    hi._Data.Device = "D21" : hi._Data.IsSettable = True : hi._Data.DataType = DevData.DatType.UINT16HB : hi._Data.Maximum = 255
    Using sim As Mcsim = H.Sim(), f As Form = H.Show(scaled, local, locked, lo, hi)
      ' D20 and D21 both start at &H12AB, so each byte write can be seen to leave the other byte
      ' alone.
      H.Poll(f, "D20", &H12AB, &H12AB)
      Assert.Equal(0, Ui.OnDialogs(Sub()
                     H.Click(scaled) : H.Click(local) : H.Click(locked) : H.Click(lo) : H.Click(hi)
                   End Sub, H.EnterValue("12.5"), H.EnterValue("7"), H.EnterValue("205"), H.EnterValue("52")))
      ' Under × 0.1, the entry 12.5 is written to D7 as the raw 125. D8 staying 0 shows that
      ' locked wrote nothing.
      Assert.Equal(New Short() {125, 0, 0}, Mcsim.Read("D7", 3))
      ' local keeps 7 as text. In D20, 205 (&HCD) replaces the low byte: &H12AB becomes &H12CD. In
      ' D21, 52 (&H34) replaces the high byte: &H12AB becomes &H34AB.
      Assert.Equal("7", local.Text)
      ' A byte entry replaces only its own byte of the word.
      Assert.Equal(New Short() {&H12CD, &H34AB}, Mcsim.Read("D20", 2))
    End Using
  End Sub

  <Fact>
  Public Sub StatusLabel_turns_the_value_into_colour_and_text()
    Dim sl As New StatusLabel()
    With sl._StateCondition
      ' The condition's own Text and BackColor are the fallback when no JudgeInfo entry matches.
      .Device = "D50" : .Text = "idle" : .BackColor = Color.Gray
      ' Value 2 appears twice; the first entry, alarm, wins over late.
      For Each m As String In {"1 run", "2 alarm", "2 late"}
        .JudgeInfo.Add(New MatchInformation With {.Value = CInt(m.Split(" "c)(0)), .Text = m.Split(" "c)(1), .BackColor = Color.Red})
      Next
      .Use = True
    End With
    Using sim As Mcsim = H.Sim(), f As Form = H.Show(sl)
      H.Poll(f, "D50", 2)
      Assert.Equal("alarm", sl.Text)
      Assert.Equal(Color.Red, sl.BackColor)
      ' 3 has no entry, so the label drops back to idle on gray.
      H.Poll(f, "D50", 3)
      Assert.Equal("idle", sl.Text)
      Assert.Equal(Color.Gray, sl.BackColor)
      ' Setting Value directly updates the text without a poll. Use = False brings back the
      ' fallback even though 1 still matches run.
      sl._StateCondition.Value = 1
      Assert.Equal("run", sl.Text)
      sl._StateCondition.Use = False
      Assert.Equal("idle", sl.Text)
    End Using
  End Sub

  <Fact>
  Public Sub MultiLabel_shows_the_first_condition_that_holds()
    Dim ml As New MultiLabel()
    ml._StateCondition.Text = "normal"
    ' Entries are checked in list order. D12 is listed first but has Use off, so it never wins.
    For Each r As String In {"D12 0 unused", "D10 5 high", "D11 1 on"}
      Dim p() As String = r.Split(" "c)
      ' Only D10 compares with Above; the others use Equal. Above holds for 7 against 5 and fails
      ' for 4, meaning the value is at least the judge value, as the ValueCompare test shows with
      ' 1 against 1.
      ml._StateCondition.JudgeInfo.Add(New CompareInformation With {.Use = p(2) <> "unused", .Device = p(0), .JudgeValue = CInt(p(1)),
                       .JudgeType = If(p(0) = "D10", ValueCompare.Matching.Above, ValueCompare.Matching.Equal), .Text = p(2), .BackColor = Color.Yellow})
    Next
    Using sim As Mcsim = H.Sim(), f As Form = H.Show(ml)
      ' D10 = 7 and D11 = 1 make both entries in use hold, and the earlier one, high, is shown.
      H.Poll(f, "D10", 7, 1)
      Assert.Equal("high", ml.Text)
      Assert.Equal(Color.Yellow, ml.BackColor)
      ' D10 = 4 fails Above 5 while D11 is still 1, so on is shown. D11 = 0 then leaves no entry
      ' holding, and the condition's own text, normal, returns.
      H.Poll(f, "D10", 4)
      Assert.Equal("on", ml.Text)
      H.Poll(f, "D11", 0)
      Assert.Equal("normal", ml.Text)
      ' GetDeviceName(True) lists only D10 and D11, the entries in use, joined by line feeds.
      ' GetDeviceSize(False) is 3, matching all three entries including the unused D12.
      Assert.Equal("D10" & vbLf & "D11", ml._StateCondition.GetDeviceName(True))
      Assert.Equal(3, ml._StateCondition.GetDeviceSize(False))
    End Using
  End Sub

  <Fact>
  Public Sub PageButton_raises_PageChanging_with_its_page_only_while_allowed()
    Dim pb As New PageButton With {._PageNumber = 3}, pages As New List(Of Integer)
    AddHandler pb.PageChanging, Sub(s, e) pages.Add(e.Page)
    ' No act condition is in use, so the first click raises PageChanging with page 3.
    H.Click(pb)
    ' Use is on with JudgeValue 1 but Value is not yet 1, so the second click raises nothing.
    pb._ActCondition.JudgeValue = 1 : pb._ActCondition.Use = True
    H.Click(pb)
    ' Value = 1 satisfies the condition, and the event carries the page number current at click
    ' time, 5.
    pb._PageNumber = 5 : pb._ActCondition.Value = 1
    H.Click(pb)
    Assert.Equal({3, 5}, pages)
  End Sub

  <Fact>
  Public Sub AsciiText_shows_and_writes_an_ASCII_string()
    Dim at As New AsciiText()
    ' MaxLength 4 characters fills two words; LoToHi puts the first character of each pair in the
    ' word's low byte.
    at._Data.Device = "D400" : at._Data.MaxLength = 4 : at._Data.LoToHi = True : at._Data.IsSettable = True
    Using sim As Mcsim = H.Sim(), f As Form = H.Show(at)
      ' &H4241 gives A from the low byte and then B, and &H44 gives D. Its zero high byte ends the
      ' text, so three characters show.
      H.Poll(f, "D400", &H4241, &H44)
      Assert.Equal("ABD", at.Text)
      Assert.Equal(0, Ui.OnDialogs(Sub() H.Click(at), Sub(d)
                              Assert.Equal("ABD", Ui.Find(Of Label)(d, "lblCurrentData").Text)
                              Ui.Find(Of TextBox)(d, "txtNewData").Text = "xyz"
                              H.Press(d, "btnOK")
                            End Sub))
      ' xyz packs as x (&H78) low and y (&H79) high in the first word, and z (&H7A) alone in the
      ' second.
      Assert.Equal(New Short() {&H7978, &H7A}, Mcsim.Read("D400", 2))
      Assert.Equal("xyz", at.Text)
    End Using
  End Sub

  <Fact>
  Public Sub view_and_act_conditions_set_Visible_and_Enabled()
    Dim grp As New NormalGroup(), pnl As New NormalPanel(), dl As New DataLabel()
    For Each vc As ValueCompare In {grp._ViewCondition, pnl._ViewCondition}
      vc.Device = "M3" : vc.ValueType = ValueCompare.DataType.BIT : vc.JudgeValue = 1 : vc.Use = True
    Next
    ' _ActWithEnabled lets the act condition drive Enabled. dl sits inside grp, so it is reached
    ' only through the group's Controls.
    dl._ActWithEnabled = True
    With dl._ActCondition
      .Device = "D20" : .JudgeType = ValueCompare.Matching.MoreThan : .JudgeValue = 10 : .Use = True
    End With
    grp.Controls.Add(dl)
    Using sim As Mcsim = H.Sim(), f As Form = H.Show(grp, pnl)
      ' Writing 8 to the word at M0 sets bit 3, M3, which shows both containers. Writing 0 clears
      ' it and hides them.
      Mcsim.Write("M0", 8)
      ' MoreThan 10 enables dl at 11 and disables it at 10, so the judge value itself fails,
      ' unlike Above.
      H.Poll(f, "D20", 11)
      Assert.True(grp.Visible AndAlso pnl.Visible AndAlso dl.Enabled)
      Mcsim.Write("M0", 0)
      H.Poll(f, "D20", 10)
      Assert.False(grp.Visible OrElse pnl.Visible OrElse dl.Enabled)
    End Using
  End Sub

  <Fact>
  Public Sub ValueCompare_rules_per_data_type()
    ' For BIT, Above with JudgeValue 1 holds for 0 and not for 1, unlike the word types below.
    Dim vc As New ValueCompare With {.Use = True, .ValueType = ValueCompare.DataType.BIT, .JudgeType = ValueCompare.Matching.Above, .JudgeValue = 1}
    Assert.True(vc.Compare(0) AndAlso Not vc.Compare(1))
    ' As INT16, Above holds for 1 against 1 and fails for -1.
    vc.ValueType = ValueCompare.DataType.INT16
    Assert.True(vc.Compare(1) AndAlso Not vc.Compare(-1))
    ' &HFFFF is 65535 as UINT16, which is above 1; as INT16 it would be -1 and fail.
    vc.ValueType = ValueCompare.DataType.UINT16
    Assert.True(vc.Compare(&HFFFF))
    ' UINT32 takes -1 as 4294967295.
    vc.ValueType = ValueCompare.DataType.UINT32
    Assert.True(vc.Compare(-1))
    vc.ValueType = ValueCompare.DataType.FLT
    ' For FLT, the judge value and the compared values are the 32-bit patterns of the floats.
    vc.JudgeValue = DataConvert.Single2DoubleWord(1.5F)
    Assert.True(vc.Compare(DataConvert.Single2DoubleWord(2.0F)) AndAlso Not vc.Compare(DataConvert.Single2DoubleWord(-2.0F)))
    ' Each Matching value indexes the expected array, so its values run from 0 to 5. Comparing the
    ' judge value with itself holds for 0, 3 and 5.
    For Each m As ValueCompare.Matching In [Enum].GetValues(GetType(ValueCompare.Matching))
      vc.JudgeType = m
      Assert.Equal({True, False, False, True, False, True}(m), vc.Compare(vc.JudgeValue))
    Next
    ' With Use off, Compare returns True even for -2.0, which failed above.
    vc.Use = False
    Assert.True(vc.Compare(DataConvert.Single2DoubleWord(-2.0F)))
    ' No device has been set yet, and the name list is empty.
    Assert.Equal("", vc.GetDeviceName(True))
    vc.Device = "D1" : vc.ValueType = ValueCompare.DataType.INT32
    ' An INT32 at D1 takes two words: the names are D1 as given and D00002 in full form, and the
    ' size is 2.
    Assert.Equal("D1" & vbLf & "D00002", vc.GetDeviceName(False))
    Assert.Equal(2, vc.GetDeviceSize(False))
  End Sub
End Class
