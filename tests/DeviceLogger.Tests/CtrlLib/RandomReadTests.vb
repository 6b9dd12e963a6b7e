''' <summary>L6/L7: PLCRandomRead polls devices in one batch, by dictionary or by form.</summary>
Public Class RandomReadTests
    Private Shared Function Cond(ByVal dev As String, ByVal t As ValueCompare.DataType) As ValueCompare
        Return New ValueCompare With {.Use = True, .Device = dev, .ValueType = t}
    End Function

    Private Shared Function Data(ByVal dev As String, ByVal t As DevData.DatType) As DevData
        Return New DevData With {.Device = dev, .DataType = t}
    End Function

    <Fact>
    Public Sub L6_a_device_list_is_read_in_one_batch_and_given_back_by_word()
        Using sim As New Mcsim()
            Assert.Equal(0, PLC.Open(0))
            Mcsim.Write("D10", 5, 6, 7, 8)
            Mcsim.Write("M0", &H20)
            Dim rr As New PLCRandomRead(), dic As New Dictionary(Of String, PLCRandomRead.ItemInformation)
            Assert.True(rr.AddInfo(Data("D10", DevData.DatType.INT16), dic))
            Assert.True(rr.AddInfo(Data("D10", DevData.DatType.LFLT), dic))
            Assert.True(rr.AddInfo(Cond("M5", ValueCompare.DataType.BIT), dic))
            rr.MakeInformation(dic)
            Assert.True(rr.HasDevice(0))
            Assert.True(rr.Execute())
            Assert.Equal(5S, rr.GetData0("D10", 1))
            Assert.Equal(New Short() {5, 6, 7, 8}, {rr.GetData0("D10", 4), rr.GetData1("D10", 4), rr.GetData2("D10", 4), rr.GetData3("D10", 4)})
            Assert.Equal(1S, rr.GetData0("M5", 1))
        End Using
    End Sub

    <Fact>
    Public Sub L6_bits_masks_shared_words_and_word_counts()
        Using sim As New Mcsim()
            Assert.Equal(0, PLC.Open(0))
            Mcsim.Write("D100", &H8000S, 3)
            Mcsim.Write("TS0", &H20)
            Dim rr As New PLCRandomRead(), dic As New Dictionary(Of String, PLCRandomRead.ItemInformation)
            For Each c As ValueCompare In {Cond("D100.F", ValueCompare.DataType.BIT), Cond("D100.E", ValueCompare.DataType.BIT),
                                           Cond("D100", ValueCompare.DataType.UINT32), Cond("D101", ValueCompare.DataType.INT16),
                                           Cond("TS0005", ValueCompare.DataType.BIT), Cond("TS0004", ValueCompare.DataType.BIT),
                                           New ValueCompare With {.Device = "D500"}}
                Assert.True(rr.AddInfo(c, dic))
            Next
            Assert.False(rr.AddInfo(Cond("Q1", ValueCompare.DataType.INT16), dic))
            Assert.Equal(&H8000S, dic("D100.F@1").Mask)
            Assert.Equal(2, dic("D100@2").Length)
            rr.MakeInformation(dic)
            Assert.Equal(3, rr.GetReadDeviceCount())
            Assert.True(rr.Execute())
            Assert.Equal(New Short() {1, 0, 1, 0}, {rr.GetData0("D100.F", 1), rr.GetData0("D100.E", 1), rr.GetData0("TS0005", 1), rr.GetData0("TS0004", 1)})
            Assert.Equal(New Short() {&H8000S, 3, 3, 0}, {rr.GetData0("D100", 2), rr.GetData1("D100", 2), rr.GetData0("D101", 1), rr.GetData1("D101", 1)})
            Assert.Equal(0S, rr.GetData0("D100", 1))
        End Using
    End Sub

    <Fact>
    Public Sub L6_items_sharing_a_word_each_get_their_own_words()
        Using sim As New Mcsim()
            Assert.Equal(0, PLC.Open(0))
            Mcsim.Write("D9", 1, 2, 3)
            Dim rr As New PLCRandomRead(), dic As New Dictionary(Of String, PLCRandomRead.ItemInformation)
            rr.AddInfo(Data("D10", DevData.DatType.INT16), dic)
            rr.AddInfo(Data("D9", DevData.DatType.INT32), dic)
            rr.AddInfo(Data("D8", DevData.DatType.LFLT), dic)
            rr.MakeInformation(dic)
            Assert.True(rr.Execute())
            Assert.Equal(New Short() {1, 2, 2}, {rr.GetData0("D9", 2), rr.GetData1("D9", 2), rr.GetData0("D10", 1)})
            Assert.Equal(New Short() {0, 1, 2, 3}, {rr.GetData0("D8", 4), rr.GetData1("D8", 4), rr.GetData2("D8", 4), rr.GetData3("D8", 4)})
        End Using
    End Sub

    <Fact>
    Public Sub L6_failed_or_closed_lines_keep_the_last_values()
        Using sim As New Mcsim()
            Assert.Equal(0, PLC.Open(0))
            Mcsim.Write("D1", 9)
            Dim rr As New PLCRandomRead(), dic As New Dictionary(Of String, PLCRandomRead.ItemInformation)
            rr.AddInfo(Data("D1", DevData.DatType.INT16), dic)
            rr.AddInfo(Data("D2|1", DevData.DatType.INT16), dic)
            rr.MakeInformation(dic)
            Assert.True(rr.HasDevice(1))
            Assert.True(rr.Execute())
            Assert.Equal(9S, rr.GetData0("D1", 1))
            sim.Kill()
            Assert.False(rr.Execute())
            Assert.Equal(9S, rr.GetData0("D1", 1))
        End Using
    End Sub

    <Fact>
    Public Sub L7_every_PLC_bound_control_of_a_form_is_refreshed_also_in_nested_containers()
        Using sim As New Mcsim(), f As New Form()
            Assert.Equal(0, PLC.Open(0))
            Mcsim.Write("D100", 12, 2, 1)
            Dim pnl As New NormalPanel(), dl As New DataLabel(), sl As New StatusLabel(), nl As New NormalLabel()
            dl._Data.Device = "D100"
            sl._StateCondition.Device = "D101"
            sl._StateCondition.JudgeInfo.Add(New MatchInformation With {.Value = 2, .Text = "RUN", .BackColor = Color.Red})
            sl._StateCondition.Use = True
            nl._ViewCondition.Device = "D102"
            nl._ViewCondition.JudgeValue = 1
            nl._ViewCondition.Use = True
            pnl.Controls.AddRange({dl, sl})
            f.Controls.AddRange({pnl, nl})
            f.Show()
            Dim rr As New PLCRandomRead()
            rr.MakeInformation(f)
            Assert.Equal(3, rr.GetReadDeviceCount())
            Assert.True(rr.Execute())
            rr.UpdateInformation(f)
            Assert.Equal("12", dl.Text)
            Assert.Equal("RUN", sl.Text)
            Assert.Equal(Color.Red, sl.BackColor)
            Assert.True(nl.Visible)
            Mcsim.Write("D102", 0)
            Assert.True(rr.Execute())
            rr.UpdateInformation(f)
            Assert.False(nl.Visible)
        End Using
    End Sub
End Class
