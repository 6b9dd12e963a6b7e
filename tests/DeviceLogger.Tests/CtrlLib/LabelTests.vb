''' <summary>L8-L14: PLC-bound labels of CtrlLib against the PLC stand-in.</summary>
Public Class LabelTests
    <Fact>
    Public Sub L8_DataLabel_shows_the_PLC_value_and_a_click_writes_the_entered_value()
        Using sim As New Mcsim(), f As New Form()
            Assert.Equal(0, PLC.Open(0))
            Mcsim.Write("D100", 1234)
            Dim dl As New DataLabel()
            dl._Data.Device = "D100"
            dl._Data.IsSettable = True
            f.Controls.Add(dl)
            f.Show()
            H.Refresh(f)
            Assert.Equal("1234", dl.Text)
            Assert.Equal(0, H.Dialogs(Sub() H.Click(dl), H.EnterValue("42")))
            Assert.Equal(42S, Mcsim.Read("D100")(0))
            Assert.Equal("42", dl.Text)
        End Using
    End Sub

    <Fact>
    Public Sub L8_DevData_formats_each_data_type()
        Dim cases As New List(Of Tuple(Of DevData.DatType, Short(), String)) From {
            Tuple.Create(DevData.DatType.UINT16, New Short() {-1}, "65535"),
            Tuple.Create(DevData.DatType.UINT16LB, New Short() {&H12AB}, "171"),
            Tuple.Create(DevData.DatType.UINT16HB, New Short() {&H12AB}, "18"),
            Tuple.Create(DevData.DatType.BCD16, New Short() {&H1234}, "1234"),
            Tuple.Create(DevData.DatType.BCD16, New Short() {&HAB}, "Err(0x00AB)"),
            Tuple.Create(DevData.DatType.HEX16, New Short() {255}, "0x00FF"),
            Tuple.Create(DevData.DatType.INT32, New Short() {0, 1}, "65536"),
            Tuple.Create(DevData.DatType.UINT32, New Short() {-1, -1}, "4294967295"),
            Tuple.Create(DevData.DatType.HEX32, New Short() {-1, -1}, "0xFFFFFFFF"),
            Tuple.Create(DevData.DatType.BCD32, New Short() {&H5678, &H1234}, "12345678"),
            Tuple.Create(DevData.DatType.FLT, New Short() {0, &H4020}, "3")}
        For Each c In cases
            Dim d As New DevData With {.DataType = c.Item1}
            d.SetToValue(c.Item2)
            Assert.Equal(c.Item3, d.GetDataString())
        Next
        Dim cal As New DevData With {.DataType = DevData.DatType.INT16CAL, .CalculationType = DevData.CalcType.Val_A_B,
            .CalculationSign1 = DevData.CalcSign.Multiplication, .CalculationValueA = 0.1,
            .CalculationSign2 = DevData.CalcSign.Addition, .CalculationValueB = -40, .DigitNumber = 1}
        cal.SetToValue(New Short() {650})
        Assert.Equal("25.0", cal.GetDataString())
        cal.CalculationSign1 = DevData.CalcSign.Division
        cal.CalculationValueA = 0
        Assert.Equal("Err(650)", cal.GetDataString())
    End Sub

    <Fact>
    Public Sub L8_scaled_entry_is_written_raw_and_a_field_without_device_keeps_the_value_locally()
        Using sim As New Mcsim(), f As New Form()
            Assert.Equal(0, PLC.Open(0))
            Dim scaled As New DataLabel(), local As New DataLabel(), locked As New DataLabel()
            With scaled._Data
                .Device = "D7" : .IsSettable = True : .DataType = DevData.DatType.INT16CAL : .Maximum = 100
                .CalculationType = DevData.CalcType.Val_A : .CalculationSign1 = DevData.CalcSign.Multiplication : .CalculationValueA = 0.1
            End With
            local._Data.IsSettable = True
            locked._Data.Device = "D8"
            locked._Data.IsSettable = True
            locked._ActCondition.Use = True
            locked._ActCondition.JudgeValue = 1
            f.Controls.AddRange({scaled, local, locked})
            f.Show()
            Assert.Equal(0, H.Dialogs(Sub()
                                          H.Click(scaled)
                                          H.Click(local)
                                          H.Click(locked)
                                      End Sub, H.EnterValue("12.5"), H.EnterValue("7")))
            Assert.Equal(New Short() {125, 0}, Mcsim.Read("D7", 2))
            Assert.Equal("7", local.Text)
            Assert.Equal(0S, Mcsim.Read("D8")(0))
        End Using
    End Sub

    Private Shared Function Match(ByVal v As Integer, ByVal text As String, ByVal back As Color) As MatchInformation
        Return New MatchInformation With {.Value = v, .Text = text, .BackColor = back, .ForeColor = Color.Black}
    End Function

    <Fact>
    Public Sub L9_StatusLabel_turns_the_value_into_colour_and_text()
        Using sim As New Mcsim(), f As New Form()
            Assert.Equal(0, PLC.Open(0))
            Dim sl As New StatusLabel()
            With sl._StateCondition
                .Device = "D50" : .Text = "idle" : .BackColor = Color.Gray
                .JudgeInfo.AddRange({Match(1, "run", Color.Lime), Match(2, "alarm", Color.Red), Match(2, "late", Color.Blue)})
                .Use = True
            End With
            f.Controls.Add(sl)
            f.Show()
            Mcsim.Write("D50", 2)
            H.Refresh(f)
            Assert.Equal("alarm", sl.Text)
            Assert.Equal(Color.Red, sl.BackColor)
            Mcsim.Write("D50", 3)
            H.Refresh(f)
            Assert.Equal("idle", sl.Text)
            Assert.Equal(Color.Gray, sl.BackColor)
            sl._StateCondition.Value = 1
            Assert.Equal("run", sl.Text)
            sl._StateCondition.Use = False
            Assert.Equal("idle", sl.Text)
        End Using
    End Sub

    Private Shared Function Rule(ByVal dev As String, ByVal m As ValueCompare.Matching, ByVal v As Integer, ByVal text As String) As CompareInformation
        Return New CompareInformation With {.Use = True, .Device = dev, .JudgeType = m, .JudgeValue = v, .Text = text,
                                            .BackColor = Color.Yellow, .ForeColor = Color.Black}
    End Function

    <Fact>
    Public Sub L10_MultiLabel_shows_the_first_condition_that_holds()
        Using sim As New Mcsim(), f As New Form()
            Assert.Equal(0, PLC.Open(0))
            Dim ml As New MultiLabel()
            Dim off As CompareInformation = Rule("D12", ValueCompare.Matching.Equal, 0, "unused")
            off.Use = False
            ml._StateCondition.Text = "normal"
            ml._StateCondition.JudgeInfo.AddRange({off, Rule("D10", ValueCompare.Matching.Above, 5, "high"), Rule("D11", ValueCompare.Matching.Equal, 1, "on")})
            f.Controls.Add(ml)
            f.Show()
            Mcsim.Write("D10", 7, 1)
            H.Refresh(f)
            Assert.Equal("high", ml.Text)
            Assert.Equal(Color.Yellow, ml.BackColor)
            Mcsim.Write("D10", 4)
            H.Refresh(f)
            Assert.Equal("on", ml.Text)
            Mcsim.Write("D11", 0)
            H.Refresh(f)
            Assert.Equal("normal", ml.Text)
            Assert.Equal("D10" & vbLf & "D11", ml._StateCondition.GetDeviceName(True))
            Assert.Equal(3, ml._StateCondition.GetDeviceSize(False))
        End Using
    End Sub

    <Fact>
    Public Sub L12_PageButton_raises_PageChanging_with_its_page_only_while_allowed()
        Dim pb As New PageButton With {._PageNumber = 3}
        Dim pages As New List(Of Integer)
        AddHandler pb.PageChanging, Sub(s, e) pages.Add(e.Page)
        H.Click(pb)
        pb._ActCondition.JudgeValue = 1
        pb._ActCondition.Use = True
        H.Click(pb)
        pb._PageNumber = 5
        pb._ActCondition.Value = 1
        H.Click(pb)
        Assert.Equal({3, 5}, pages)
    End Sub

    <Fact>
    Public Sub L13_AsciiText_shows_and_writes_an_ASCII_string()
        Using sim As New Mcsim(), f As New Form()
            Assert.Equal(0, PLC.Open(0))
            Mcsim.Write("D400", &H4241, &H44)
            Dim at As New AsciiText()
            at._Data.Device = "D400"
            at._Data.MaxLength = 4
            at._Data.LoToHi = True
            at._Data.IsSettable = True
            f.Controls.Add(at)
            f.Show()
            H.Refresh(f)
            Assert.Equal("ABD", at.Text)
            Assert.Equal(0, H.Dialogs(Sub() H.Click(at),
                                      Sub(d)
                                          Assert.Equal("ABD", Ui.Find(Of Label)(d, "lblCurrentData").Text)
                                          Ui.Find(Of TextBox)(d, "txtNewData").Text = "xyz"
                                          H.Press(d, "btnOK")
                                      End Sub))
            Assert.Equal(New Short() {&H7978, &H7A}, Mcsim.Read("D400", 2))
            Assert.Equal("xyz", at.Text)
        End Using
    End Sub

    <Fact>
    Public Sub L14_view_and_act_conditions_set_Visible_and_Enabled()
        Using sim As New Mcsim(), f As New Form()
            Assert.Equal(0, PLC.Open(0))
            Dim grp As New NormalGroup(), pnl As New NormalPanel(), dl As New DataLabel()
            For Each vc As ValueCompare In {grp._ViewCondition, pnl._ViewCondition}
                vc.Device = "M3" : vc.ValueType = ValueCompare.DataType.BIT : vc.JudgeValue = 1 : vc.Use = True
            Next
            dl._ActWithEnabled = True
            With dl._ActCondition
                .Device = "D20" : .JudgeType = ValueCompare.Matching.MoreThan : .JudgeValue = 10 : .Use = True
            End With
            f.Controls.AddRange({grp, pnl})
            grp.Controls.Add(dl)
            f.Show()
            Mcsim.Write("M0", 8)
            Mcsim.Write("D20", 11)
            H.Refresh(f)
            Assert.True(grp.Visible AndAlso pnl.Visible AndAlso dl.Enabled)
            Mcsim.Write("M0", 0)
            Mcsim.Write("D20", 10)
            H.Refresh(f)
            Assert.False(grp.Visible OrElse pnl.Visible OrElse dl.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub L14_ValueCompare_rules_per_data_type()
        Dim vc As New ValueCompare With {.Use = True, .ValueType = ValueCompare.DataType.BIT, .JudgeType = ValueCompare.Matching.Above, .JudgeValue = 1}
        Assert.True(vc.Compare(0))
        Assert.False(vc.Compare(1))
        vc.ValueType = ValueCompare.DataType.INT16
        Assert.True(vc.Compare(1) AndAlso Not vc.Compare(-1))
        vc.ValueType = ValueCompare.DataType.UINT16
        Assert.True(vc.Compare(&HFFFF))
        vc.ValueType = ValueCompare.DataType.UINT32
        Assert.True(vc.Compare(-1))
        vc.ValueType = ValueCompare.DataType.FLT
        vc.JudgeValue = DataConvert.Single2DoubleWord(1.5F)
        Assert.True(vc.Compare(DataConvert.Single2DoubleWord(2.0F)) AndAlso Not vc.Compare(DataConvert.Single2DoubleWord(-2.0F)))
        For Each m As ValueCompare.Matching In [Enum].GetValues(GetType(ValueCompare.Matching))
            vc.JudgeType = m
            Assert.Equal({True, False, False, True, False, True}(m), vc.Compare(vc.JudgeValue))
        Next
        vc.Use = False
        Assert.True(vc.Compare(DataConvert.Single2DoubleWord(-2.0F)))
        Assert.Equal("", vc.GetDeviceName(True))
        vc.Device = "D1" : vc.ValueType = ValueCompare.DataType.INT32
        Assert.Equal("D1" & vbLf & "D00002", vc.GetDeviceName(False))
        Assert.Equal(2, vc.GetDeviceSize(False))
    End Sub
End Class
