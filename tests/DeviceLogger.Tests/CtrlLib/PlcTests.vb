''' <summary>L4 device reads and writes by address, L5 address parsing and offsets.</summary>
Public Class PlcTests
    <Fact>
    Public Sub L4_read_and_write_devices_by_address()
        Using sim As New Mcsim()
            Assert.Equal(0, PLC.Open(0))
            Mcsim.Write("D200", 1, -2, 3)
            Assert.Equal(New Short() {1, -2, 3}, Mcsim.Read("D200", 3))
            Assert.Equal(0, PLC.SetBitDevice("M3"))
            Assert.Equal(0, PLC.SetBitDevice("M17"))
            Assert.Equal(0, PLC.ReverseBitDevice("M4"))
            Assert.Equal(New Short() {&H18, 2}, Mcsim.Read("M0", 2))
            Assert.Equal(0, PLC.ResetBitDevice("M3"))
            Assert.Equal(0, PLC.ReverseBitDevice("M4"))
            Assert.Equal(0S, Mcsim.Read("M0")(0))
            Dim d(1) As Short
            Assert.Equal(0, PLC.ReadDeviceRandom("D202" & vbLf & "D200", 2, d))
            Assert.Equal(New Short() {3, 1}, d)
            Assert.Equal(0, PLC.WriteDeviceRandom("D300" & vbLf & "D310", 2, New Short() {7, 8}))
            Assert.Equal(0, PLC.WriteBitDeviceRandom("M1" & vbLf & "M5", 2, New Short() {1, 1}))
            Assert.Equal(New Short() {7}, Mcsim.Read("D300"))
            Assert.Equal(New Short() {8}, Mcsim.Read("D310"))
            Assert.Equal(New Short() {&H22}, Mcsim.Read("M0"))
        End Using
    End Sub

    <Fact>
    Public Sub L4_argument_and_line_checks_refuse_before_sending()
        Dim errs As Integer = 0
        Dim h As PLC.ErrorOccurredEventHandler = Sub(s, e) errs += 1
        AddHandler PLC.ErrorOccurred, h
        Try
            Using sim As New Mcsim()
                Dim d(1) As Short
                Assert.Equal(PLC.RET_NOT_OPENED, PLC.ReadDeviceBlock("D0", 1, d))
                Assert.Equal(0, PLC.Open(0))
                Assert.Equal(PLC.RET_INVALID_ARGUMENT, PLC.ReadDeviceBlock("Q0", 1, d))
                Assert.Equal(PLC.RET_INVALID_ARGUMENT, PLC.WriteDeviceBlock("D0|8", 1, d))
                Assert.Equal(PLC.RET_NOT_OPENED, PLC.ReadDeviceBlock("D0|1", 1, d))
                Assert.Equal(PLC.RET_INVALID_ARGUMENT, PLC.SetBitDevice("TN0"))
                Assert.Equal(PLC.RET_INVALID_ARGUMENT, PLC.ReadDeviceRandom("D0" & vbLf & vbLf & "D1", 3, d))
                Assert.Equal(0, PLC.ReadDeviceRandom("D0" & vbLf & vbLf & "D1", 2, d))
                Assert.Equal(PLC.RET_INVALID_ARGUMENT, PLC.ReadDeviceRandom("D0", 0, d))
                Assert.Equal(PLC.RET_INVALID_ARGUMENT, PLC.WriteDeviceRandom("D0" & vbLf & "D1|0" & vbLf & "D2|2", 3, d))
                Assert.Equal(PLC.RET_INVALID_ARGUMENT, PLC.WriteBitDeviceRandom("M0" & vbLf & "TN1", 2, d))
                Assert.Equal(PLC.RET_NOT_OPENED, PLC.WriteDeviceRandom("D0|3" & vbLf & "Q", 2, d))
                Assert.Equal(0, errs)
            End Using
        Finally
            RemoveHandler PLC.ErrorOccurred, h
        End Try
    End Sub

    ''' <summary>Runs body with line 0 set to a vendor, then restores it.</summary>
    Private Shared Sub WithVendor(ByVal v As Integer, ByVal body As Action)
        Dim old As Integer = PLC.PLCVender(0)
        PLC.PLCVender(0) = v
        Try
            body()
        Finally
            PLC.PLCVender(0) = old
        End Try
    End Sub

    Private Shared Function Parts(ByVal dev As String) As String
        Dim t, n, b, c As Integer
        If Not PLCDev.DivideAddress(dev, t, n, b, c) Then Return "no"
        Return t & "," & n & "," & b & "," & c
    End Function

    <Fact>
    Public Sub L5_each_vendor_parses_its_addresses_and_rebuilds_them_with_an_offset()
        WithVendor(0, Sub()
                          Assert.Equal("9,100,15,0", Parts("d100.f"))
                          Assert.Equal("D00101", PLCDev.RebuildDevice("D100", 1))
                          Assert.Equal("X0020", PLCDev.RebuildDevice("X1F", 1))
                          Assert.Equal("D00099.D|0", PLCDev.RebuildDevice("D100.2|0", -5))
                      End Sub)
        WithVendor(1, Sub()
                          Assert.Equal("101,100,0,0", Parts("W100"))
                          Assert.Equal("W101.01", PLCDev.RebuildDevice("W100.03", 14))
                          Assert.Equal("E10_00020.03", PLCDev.RebuildDevice("E10_00020.03"))
                      End Sub)
        WithVendor(2, Sub()
                          Assert.Equal("DM00011.00", PLCDev.RebuildDevice("DM10.15", 1))
                          Assert.Equal("R01100", PLCDev.RebuildDevice("R1015", 1))
                      End Sub)
        WithVendor(3, Sub()
                          Assert.Equal("D00002", PLCDev.RebuildDevice("D1", 1))
                          Assert.Equal("X00301", PLCDev.RebuildDevice("X264", 1))
                      End Sub)
    End Sub

    <Fact>
    Public Sub L5_malformed_or_out_of_range_addresses_are_refused()
        WithVendor(0, Sub()
                          For Each bad As String In {"", "Q1", "D100.G", "M10.1", "D1|8", "D1|x", "XFFFFFFFF", "D-1", "TQ1"}
                              Assert.False(PLCDev.IsDevice(bad), bad)
                          Next
                          Assert.Equal("", PLCDev.RebuildDevice("D0", -1))
                      End Sub)
        WithVendor(1, Sub()
                          Assert.False(PLCDev.IsDevice("W1.16"))
                          Assert.False(PLCDev.IsDevice("E19_00001.00"))
                          Assert.True(PLCDev.IsDevice("E18_00001.00"))
                      End Sub)
        WithVendor(2, Sub()
                          Assert.False(PLCDev.IsDevice("R1016"))
                          Assert.False(PLCDev.IsDevice("MR5.1"))
                      End Sub)
        WithVendor(3, Sub()
                          Assert.False(PLCDev.IsDevice("X00365"))
                          Assert.False(PLCDev.IsDevice("X00164"))
                          Assert.False(PLCDev.IsDevice("D0"))
                          Assert.Equal("", PLCDev.RebuildDevice("X201", -1))
                      End Sub)
    End Sub

    <Fact>
    Public Sub L5_bit_addresses_map_to_their_word_and_word_offsets_scale_bit_devices()
        Dim diff As Integer
        WithVendor(0, Sub()
                          Assert.Equal("M00032", PLCDev.RebuildBitDevice("M37", diff)) : Assert.Equal(5, diff)
                          Assert.Equal("D00100", PLCDev.RebuildBitDevice("D100.F", diff)) : Assert.Equal(15, diff)
                          Assert.Equal("M00132", PLCDev.RebuildDeviceComWord("M100", 2))
                          Assert.Equal("TS0012", PLCDev.RebuildDeviceComWord("TS10", 2))
                      End Sub)
        WithVendor(1, Sub()
                          Assert.Equal("W100", PLCDev.RebuildBitDevice("W100.05", diff)) : Assert.Equal(5, diff)
                          Assert.Equal("TS0010", PLCDev.RebuildBitDevice("TS10", diff)) : Assert.Equal(0, diff)
                          Assert.Equal("W101.03", PLCDev.RebuildDeviceComWord("W100.03", 1))
                      End Sub)
        WithVendor(2, Sub()
                          Assert.Equal("R01000", PLCDev.RebuildBitDevice("R1012", diff)) : Assert.Equal(12, diff)
                          Assert.Equal("R01100", PLCDev.RebuildDeviceComWord("R1000", 1))
                          Dim t, n, b, c As Integer
                          Assert.True(PLCDev.DivideAddressCom("R1015", t, n, b, c))
                          Assert.Equal(175, n)
                      End Sub)
        WithVendor(3, Sub()
                          Assert.Equal("I00033", PLCDev.RebuildBitDevice("I40", diff)) : Assert.Equal(7, diff)
                          Assert.Equal("X00233", PLCDev.RebuildBitDevice("X237", diff)) : Assert.Equal(4, diff)
                          Assert.Equal("X00217", PLCDev.RebuildDeviceComWord("X201", 1))
                      End Sub)
    End Sub

    <Fact>
    Public Sub L5_bit_and_word_kinds_and_type_lists_follow_the_vendor()
        Dim t, n, b, c As Integer, isBit As Boolean
        WithVendor(0, Sub()
                          Assert.True(PLCDev.DivideAddress2("D1.3", t, n, b, c, isBit) AndAlso isBit)
                          Assert.True(PLCDev.DivideAddress2("D1", t, n, b, c, isBit) AndAlso Not isBit)
                          Assert.True(PLCDev.IsBitDev("M0") AndAlso Not PLCDev.IsBitDev("TN0"))
                          Assert.Contains("TN", PLCDev.GetDeviceTypes(0, 0))
                          Assert.DoesNotContain("TN", PLCDev.GetDeviceTypes(1, 0))
                          Assert.Equal("M00000", PLCDev.DefaultBitDevice())
                      End Sub)
        WithVendor(1, Sub()
                          Assert.True(PLCDev.DivideAddress2("W1", t, n, b, c, isBit) AndAlso Not isBit)
                          Assert.True(PLCDev.DivideAddress2("W1.02", t, n, b, c, isBit) AndAlso isBit)
                          Assert.True(PLCDev.IsWordDev("W1") AndAlso Not PLCDev.IsBitDev("W1"))
                          Assert.True(PLCDev.IsBitDev("W1.02") AndAlso Not PLCDev.IsWordDev("W1.02"))
                          Assert.Equal("0000.00", PLCDev.DefaultBitDevice())
                      End Sub)
        Assert.Equal("DM00000", PLCDev.DefaultWordDevice(2))
        Assert.Equal("D00001", PLCDev.DefaultWordDevice(3))
    End Sub
End Class
