''' <summary>Device reads and writes by address, address parsing and offsets.</summary>
Public Class PlcTests
  ''' <summary>A device list with one device per line.</summary>
  Private Shared Function L(ByVal devs As String) As String
    ' PLC's random-access calls take their device list one device per line; L lets the tests write
    ' that list with commas.
    Return devs.Replace(",", vbLf)
  End Function

  <Fact>
  Public Sub read_and_write_devices_by_address()
    Using sim As Mcsim = H.Sim()
      ' Three signed words at D200 to D202 read back unchanged, -2 included.
      Mcsim.Write("D200", 1, -2, 3)
      Assert.Equal(New Short() {1, -2, 3}, Mcsim.Read("D200", 3))
      ' M3 and M4 are bits 3 and 4 of the word at M0, giving &H18. M17 is bit 1 of the word at
      ' M16, giving 2. Each call returns 0.
      Assert.Equal({0, 0, 0}, {PLC.SetBitDevice("M3"), PLC.SetBitDevice("M17"), PLC.ReverseBitDevice("M4")})
      Assert.Equal(New Short() {&H18, 2}, Mcsim.Read("M0", 2))
      ' Resetting M3 and reversing M4 again clears both bits.
      Assert.Equal({0, 0}, {PLC.ResetBitDevice("M3"), PLC.ReverseBitDevice("M4")})
      Assert.Equal(0S, Mcsim.Read("M0")(0))
      Dim d(1) As Short
      ' Values come back in list order, not address order: D202 then D200 gives 3, 1.
      Assert.Equal(0, PLC.ReadDeviceRandom(L("D202,D200"), 2, d))
      Assert.Equal(New Short() {3, 1}, d)
      Assert.Equal(0, PLC.WriteDeviceRandom(L("D300,D310"), 2, New Short() {7, 8}))
      ' M1 and M5 set bits 1 and 5 of the word at M0: &H22.
      Assert.Equal(0, PLC.WriteBitDeviceRandom(L("M1,M5"), 2, New Short() {1, 1}))
      Assert.Equal({7S, 8S, &H22S}, {Mcsim.Read("D300")(0), Mcsim.Read("D310")(0), Mcsim.Read("M0")(0)})
    End Using
  End Sub

  <Fact>
  Public Sub argument_and_line_checks_refuse_before_sending()
    ' errs counts ErrorOccurred, which none of the refusals below may raise.
    Const BAD As Integer = PLC.RET_INVALID_ARGUMENT, SHUT As Integer = PLC.RET_NOT_OPENED
    Dim errs As Integer = 0, d(1) As Short
    Dim h As PLC.ErrorOccurredEventHandler = Sub(s, e) errs += 1
    AddHandler PLC.ErrorOccurred, h
    Try
      Using sim As New Mcsim()
        ' Before Open(0), even a valid read gets RET_NOT_OPENED.
        Assert.Equal(SHUT, PLC.ReadDeviceBlock("D0", 1, d))
        Assert.Equal(0, PLC.Open(0))
        Assert.Equal({BAD, BAD, SHUT, BAD, BAD, 0, BAD, BAD, BAD, SHUT},
                     {PLC.ReadDeviceBlock("Q0", 1, d), PLC.WriteDeviceBlock("D0|8", 1, d), PLC.ReadDeviceBlock("D0|1", 1, d),
                      PLC.SetBitDevice("TN0"), PLC.ReadDeviceRandom(L("D0,,D1"), 3, d), PLC.ReadDeviceRandom(L("D0,,D1"), 2, d),
                      PLC.ReadDeviceRandom("D0", 0, d), PLC.WriteDeviceRandom(L("D0,D1|0,D2|2"), 3, d),
                      PLC.WriteBitDeviceRandom(L("M0,TN1"), 2, d), PLC.WriteDeviceRandom(L("D0|3,Q"), 2, d)})
        Assert.Equal(0, errs)
      End Using
    Finally
      ' ErrorOccurred is shared, so the handler is removed even when an assert fails; otherwise it
      ' would keep counting in later tests.
      RemoveHandler PLC.ErrorOccurred, h
    End Try
  End Sub

  ''' <summary>Runs body with line 0 set to a vendor, then restores it.</summary>
  Private Shared Sub WithVendor(ByVal v As Integer, ByVal body As Action)
    ' PLCVender is shared per line; restoring it in Finally keeps one case's vendor from leaking
    ' into the next.
    Dim old As Integer = PLC.PLCVender(0)
    PLC.PLCVender(0) = v
    Try
      body()
    Finally
      PLC.PLCVender(0) = old
    End Try
  End Sub

  ''' <summary>P parse, R rebuild with offset, W word offset, B bit to word/diff, C address sent to the line.</summary>
  Private Shared Function Run(ByVal op As String, ByVal dev As String, ByVal n As Integer) As String
    ' t, d, b and c receive the parsed parts. P returns all four, C returns only d, and a failing
    ' parse returns "no".
    Dim t, d, b, c As Integer
    Select Case op
      Case "R" : Return PLCDev.RebuildDevice(dev, n)
      Case "W" : Return PLCDev.RebuildDeviceComWord(dev, n)
      ' B returns the word that holds the bit, then "/" and the bit's offset in that word.
      Case "B" : Return PLCDev.RebuildBitDevice(dev, d) & "/" & d
      Case "C" : Return If(PLCDev.DivideAddressCom(dev, t, d, b, c), d.ToString(), "no")
      Case Else : Return If(PLCDev.DivideAddress(dev, t, d, b, c), t & "," & d & "," & b & "," & c, "no")
    End Select
  End Function

  <Fact>
  Public Sub each_vendor_parses_checks_and_offsets_its_addresses()
    ' Each case is "vendor op device n expected"; an empty expected means the op returns "". For
    ' vendor 0: d100.f parses in lower case. X counts in hex, so X1F + 1 = X0020. D100.2 − 5
    ' counts in bits: 100 × 16 + 2 − 5 = 1597 = 99 × 16 + 13, giving D00099.D. M37 is bit 5 of the
    ' word at M32. A word offset of 2 moves M by 32 bits but TS only by 2.
    For Each line As String In {
      "0 P d100.f 0 9,100,15,0", "0 R D100 1 D00101", "0 R X1F 1 X0020", "0 R D100.2|0 -5 D00099.D|0", "0 R D0 -1 ",
      "0 B M37 0 M00032/5", "0 B D100.F 0 D00100/15", "0 W M100 2 M00132", "0 W TS10 2 TS0012",
      "1 P W100 0 101,100,0,0", "1 R W100.03 14 W101.01", "1 R E10_00020.03 0 E10_00020.03", "1 P E18_00001.00 0 32,1,0,0",
      "1 B W100.05 0 W100/5", "1 B TS10 0 TS0010/0", "1 W W100.03 1 W101.03",
      "2 R DM10.15 1 DM00011.00", "2 R R1015 1 R01100", "2 B R1012 0 R01000/12", "2 W R1000 1 R01100", "2 C R1015 0 175",
      "3 R D1 1 D00002", "3 R X264 1 X00301", "3 R X201 -1 ", "3 B I40 0 I00033/7", "3 B X237 0 X00233/4", "3 W X201 1 X00217"}
      ' Vendor 1 bits run .00 to .15: W100.03 + 14 is bit 17, which is W101.01, and a word offset
      ' keeps the bit. For vendor 2, DM10.15 + 1 carries to DM00011.00. R1015 is bit 15 of word
      ' R10, so + 1 gives R01100.
      Dim p() As String = line.Split(" "c)
      ' The case string is passed as the assert message, so a failing case can be told apart.
      WithVendor(CInt(p(0)), Sub() Assert.True(p(4) = Run(p(1), p(2), CInt(p(3))), line))
    Next
    For Each line As String In {"0 ", "0 Q1", "0 D100.G", "0 M10.1", "0 D1|8", "0 D1|x", "0 XFFFFFFFF", "0 D-1", "0 TQ1",
                  "1 W1.16", "1 E19_00001.00", "2 R1016", "2 MR5.1", "3 X00365", "3 X00164", "3 D0"}
      Dim p() As String = line.Split(" "c)
      WithVendor(CInt(p(0)), Sub() Assert.False(PLCDev.IsDevice(p(1)), line))
    Next
  End Sub

  <Fact>
  Public Sub bit_and_word_kinds_and_type_lists_follow_the_vendor()
    Dim t, n, b, c As Integer, isBit As Boolean
    WithVendor(0, Sub()
             ' For vendor 0, a dotted address is a bit and a plain D address is a word.
             Assert.True(PLCDev.DivideAddress2("D1.3", t, n, b, c, isBit) AndAlso isBit)
             Assert.True(PLCDev.DivideAddress2("D1", t, n, b, c, isBit) AndAlso Not isBit)
             Assert.True(PLCDev.IsBitDev("M0") AndAlso Not PLCDev.IsBitDev("TN0"))
             Assert.Contains("TN", PLCDev.GetDeviceTypes(0, 0))
             Assert.DoesNotContain("TN", PLCDev.GetDeviceTypes(1, 0))
             Assert.Equal("M00000", PLCDev.DefaultBitDevice())
           End Sub)
    WithVendor(1, Sub()
             ' For vendor 1, a W address is a word unless it carries a two-digit bit. IsBitDev and
             ' IsWordDev agree with DivideAddress2.
             Assert.True(PLCDev.DivideAddress2("W1", t, n, b, c, isBit) AndAlso Not isBit)
             Assert.True(PLCDev.DivideAddress2("W1.02", t, n, b, c, isBit) AndAlso isBit)
             Assert.True(PLCDev.IsWordDev("W1") AndAlso Not PLCDev.IsBitDev("W1"))
             Assert.True(PLCDev.IsBitDev("W1.02") AndAlso Not PLCDev.IsWordDev("W1.02"))
             Assert.Equal("0000.00", PLCDev.DefaultBitDevice())
           End Sub)
    ' DefaultWordDevice takes the vendor as an argument, so it needs no WithVendor.
    Assert.Equal("DM00000", PLCDev.DefaultWordDevice(2))
    Assert.Equal("D00001", PLCDev.DefaultWordDevice(3))
  End Sub
End Class
