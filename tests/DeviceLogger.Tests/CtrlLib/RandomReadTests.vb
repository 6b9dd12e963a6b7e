''' <summary>PLCRandomRead polls devices in one batch, by dictionary or by form.</summary>
Public Class RandomReadTests
  ''' <summary>
  ''' xUnit builds a new instance for each test, so rr and dic start empty every time.
  ''' </summary>
  Private ReadOnly rr As New PLCRandomRead(), dic As New Dictionary(Of String, PLCRandomRead.ItemInformation)

  ''' <summary>Adds "device type" entries as a host does: BIT through ValueCompare, words through DevData.</summary>
  Private Sub Add(ByVal ParamArray items() As String)
    For Each it As String In items
      Dim p() As String = it.Split(" "c)
      ' BIT items go in through a ValueCompare with Use on. AddInfo returns False for a refused
      ' device, which the assert catches.
      If p(1) = "BIT" Then
        Assert.True(rr.AddInfo(New ValueCompare With {.Use = True, .Device = p(0), .ValueType = ValueCompare.DataType.BIT}, dic))
      Else
        Assert.True(rr.AddInfo(New DevData With {.Device = p(0), .DataType = DirectCast([Enum].Parse(GetType(DevData.DatType), p(1)), DevData.DatType)}, dic))
      End If
    Next
    ' MakeInformation must follow the adds, because it builds the batch from everything in dic.
    rr.MakeInformation(dic)
  End Sub

  Private Function Words(ByVal dev As String, ByVal n As Integer) As Short()
    ' GetData0 to GetData3 give the first to fourth word of an item of n words; Words gathers them
    ' so one assert checks all four.
    Return {rr.GetData0(dev, n), rr.GetData1(dev, n), rr.GetData2(dev, n), rr.GetData3(dev, n)}
  End Function

  <Fact>
  Public Sub a_device_list_is_read_in_one_batch_and_given_back_by_word()
    Using sim As Mcsim = H.Sim()
      Mcsim.Write("D10", 5, 6, 7, 8)
      Mcsim.Write("M0", &H20)
      ' D10 is wanted both as INT16 and as LFLT, and the LFLT covers D10 to D13. &H20 in the word
      ' at M0 is bit 5, M5.
      Add("D10 INT16", "D10 LFLT", "M5 BIT")
      Assert.True(rr.HasDevice(0) AndAlso rr.Execute())
      ' A one-word item reports 0 for the words it does not have.
      Assert.Equal(New Short() {5, 0, 0, 0}, Words("D10", 1))
      Assert.Equal(New Short() {5, 6, 7, 8}, Words("D10", 4))
      Assert.Equal(1S, rr.GetData0("M5", 1))
    End Using
  End Sub

  <Fact>
  Public Sub bit_masks_up_to_bit_F_shared_words_and_word_counts()
    Using sim As Mcsim = H.Sim()
      Mcsim.Write("D100", &H8000S, 3)
      Mcsim.Write("TS0", &H20)
      ' D100.F and D100.E are bits 15 and 14 of D100. The UINT32 at D100 also covers D101. TS0005
      ' and TS0004 sit in the word at TS0.
      Add("D100.F BIT", "D100.E BIT", "D100 UINT32", "D101 INT16", "TS0005 BIT", "TS0004 BIT")
      ' A ValueCompare with Use off is accepted but adds no device; Q1 is refused.
      Assert.True(rr.AddInfo(New ValueCompare With {.Device = "D500"}, dic))
      Assert.False(rr.AddInfo(New ValueCompare With {.Use = True, .Device = "Q1"}, dic))
      ' Bit F gives the mask &H8000, the top bit of a signed word.
      Assert.Equal(&H8000S, dic("D100.F@1").Mask)
      rr.MakeInformation(dic)
      ' Three words are read, D100, D101 and TS0, shared by all the items; D500 is not among them.
      Assert.Equal(3, rr.GetReadDeviceCount())
      Assert.True(rr.Execute())
      ' &H8000 has bit 15 set and bit 14 clear; &H20 has bit 5 set and bit 4 clear.
      Assert.Equal(New Short() {1, 0, 1, 0}, {rr.GetData0("D100.F", 1), rr.GetData0("D100.E", 1), rr.GetData0("TS0005", 1), rr.GetData0("TS0004", 1)})
      Assert.Equal(New Short() {&H8000S, 3, 0, 0}, Words("D100", 2))
      Assert.Equal(3S, rr.GetData0("D101", 1))
    End Using
  End Sub

  <Fact>
  Public Sub items_sharing_a_word_each_get_their_own_words()
    Using sim As Mcsim = H.Sim()
      Mcsim.Write("D9", 1, 2, 3)
      ' With D9 = 1, D10 = 2, D11 = 3 and D8 unset, each item takes its own words from the shared
      ' range. The INT32 at D9 gets 1, 2, the INT16 at D10 gets 2, and the LFLT at D8 gets 0, 1,
      ' 2, 3.
      Add("D10 INT16", "D9 INT32", "D8 LFLT")
      Assert.True(rr.Execute())
      Assert.Equal(New Short() {1, 2, 2}, {rr.GetData0("D9", 2), rr.GetData1("D9", 2), rr.GetData0("D10", 1)})
      Assert.Equal(New Short() {0, 1, 2, 3}, Words("D8", 4))
    End Using
  End Sub

  <Fact>
  Public Sub failed_or_closed_lines_keep_the_last_values()
    Using sim As Mcsim = H.Sim()
      Mcsim.Write("D1", 9)
      Add("D1 INT16", "D2|1 INT16")
      Assert.True(rr.HasDevice(1) AndAlso rr.Execute())
      Assert.Equal(9S, rr.GetData0("D1", 1))
      ' After Kill the batch fails, yet the last value read, 9, is still returned.
      sim.Kill()
      Assert.False(rr.Execute())
      Assert.Equal(9S, rr.GetData0("D1", 1))
    End Using
  End Sub

  <Fact>
  Public Sub every_PLC_bound_control_of_a_form_is_refreshed_also_in_nested_containers()
    ' dl and sl sit inside pnl while nl sits on the form, so the walk must enter nested containers
    ' to reach all three.
    Dim pnl As New NormalPanel(), dl As New DataLabel(), sl As New StatusLabel(), nl As New NormalLabel()
    dl._Data.Device = "D100"
    sl._StateCondition.Device = "D101"
    sl._StateCondition.JudgeInfo.Add(New MatchInformation With {.Value = 2, .Text = "RUN", .BackColor = Color.Red})
    sl._StateCondition.Use = True
    nl._ViewCondition.Device = "D102" : nl._ViewCondition.JudgeValue = 1 : nl._ViewCondition.Use = True
    pnl.Controls.AddRange({dl, sl})
    Using sim As Mcsim = H.Sim(), f As Form = H.Show(pnl, nl)
      ' D100 = 12, D101 = 2 and D102 = 1 feed the data label, the status label's RUN entry and
      ' nl's view condition.
      Mcsim.Write("D100", 12, 2, 1)
      ' MakeInformation(f) gathers the three devices from the form's controls. Execute reads them,
      ' and UpdateInformation then pushes the values to the controls.
      rr.MakeInformation(f)
      Assert.Equal(3, rr.GetReadDeviceCount())
      Assert.True(rr.Execute())
      rr.UpdateInformation(f)
      Assert.Equal("12", dl.Text)
      Assert.Equal("RUN", sl.Text)
      Assert.Equal(Color.Red, sl.BackColor)
      Assert.True(nl.Visible)
      ' D102 = 0 no longer matches JudgeValue 1, so after the next read and update nl is hidden.
      Mcsim.Write("D102", 0)
      Assert.True(rr.Execute())
      rr.UpdateInformation(f)
      Assert.False(nl.Visible)
    End Using
  End Sub
End Class
