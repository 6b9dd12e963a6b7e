Imports System.IO

''' <summary>INI access, error log, data conversion, key state and key limits.</summary>
Public Class UtilTests
  ''' <summary>
  ''' SendInput gets the INPUT record as raw bytes, which Key builds.
  ''' </summary>
  Private Declare Function SendInput Lib "user32.dll" (ByVal n As Integer, ByVal inputs() As Byte, ByVal cb As Integer) As Integer

  <Fact>
  Public Sub IniFileAccess_keeps_sections_and_values()
    ' The file already holds section B with x=1, so section order and existing values can be
    ' checked.
    Dim path As String = IO.Path.Combine(Ui.TempDir(), "t.ini")
    File.WriteAllText(path, "[B]" & vbLf & "x=1" & vbLf)
    Dim ini As New IniFileAccess(path)
    ' k3 holds a non-ASCII value, which GetValueSection returns intact.
    Assert.True(ini.SetValueSection("A", {"k1=1", "k2=two", "k3=三"}))
    Assert.True(ini.SetValue("A", "k2", "zwei"))
    Assert.True(ini.SetValue("B", "y", 42))
    Assert.Equal({"k1=1", "k2=zwei", "k3=三"}, ini.GetValueSection("A"))
    ' A missing key gives the default, 7.
    Assert.Equal({42, 7, 1}, {ini.GetValueInt("B", "y", 0), ini.GetValueInt("B", "none", 7), ini.GetValueInt("B", "x", 0)})
    Assert.Equal("def", ini.GetValueString("C", "k", "def"))
    ' Sections come back in file order: the existing B, then the new A.
    Assert.Equal({"B", "A"}, ini.GetSectionNames())
    ' Setting a key to Nothing removes it, leaving only k2 and k3.
    Assert.True(ini.SetValue("A", "k1", CStr(Nothing)))
    Assert.Equal({"k2", "k3"}, ini.GetKeyNames("A"))
    ' A missing section returns Nothing, not an empty array.
    Assert.Null(ini.GetValueSection("C"))
  End Sub

  <Fact>
  Public Sub DebugLog_appends_indented_entries_to_Error_log()
    ' DefaultPath is shared and Error.log is written beneath it, so it points at a temp folder and
    ' is restored in Finally.
    Dim old As String = SharedData.DefaultPath
    SharedData.DefaultPath = Ui.TempDir()
    Try
      ' Each line of the message is written tab-indented, with the leading spaces of the second
      ' line dropped.
      DebugLog.WriteMessage("first" & vbCrLf & "  second")
      DebugLog.WriteMessage(New InvalidOperationException("broken"))
      Dim lines() As String = File.ReadAllLines(Path.Combine(SharedData.DefaultPath, "Error.log"))
      ' Each entry starts with a time stamp to the millisecond and the calling class and method in
      ' brackets.
      Assert.Matches("^\d{4}/\d\d/\d\d \d\d:\d\d:\d\d\.\d{3} \[UtilTests\.DebugLog\w+\]$", lines(0))
      ' Index 3 is not checked; the exception's message lands at index 4.
      Assert.Equal({vbTab & "first", vbTab & "second", vbTab & "broken"}, {lines(1), lines(2), lines(4)})
    Finally
      SharedData.DefaultPath = old
    End Try
  End Sub

  <Fact>
  Public Sub DataConvert_round_trips_words_numbers_BCD_and_ASCII()
    Dim lo, hi As Short
    ' &H12345678 splits into low word &H5678 and high word &H1234.
    DataConvert.DoubleWord2Word(&H12345678, lo, hi)
    Assert.Equal({&H5678S, &H1234S}, {lo, hi})
    Assert.Equal(&H12345678, DataConvert.Word2DoubleWord(lo, hi))
    Assert.Equal(1.5F, DataConvert.DoubleWord2Single(DataConvert.Single2DoubleWord(1.5F)))
    Dim w(3) As Short
    ' A double spreads over four words and rebuilds exactly.
    DataConvert.Double2Word(-2.25, w(0), w(1), w(2), w(3))
    Assert.Equal(-2.25, DataConvert.Word2Double(w(0), w(1), w(2), w(3)))
    Assert.Equal({CUShort(65535), CUShort(1)}, {DataConvert.S2U(-1S), CUShort(DataConvert.U2S(CUShort(1)))})
    Dim bin, bcd As Integer
    ' BCD reads each nibble as a decimal digit, so &H1234 becomes 1234; &H12A4 holds A and fails.
    Assert.True(DataConvert.BCD2BIN(&H1234, bin) AndAlso bin = 1234)
    Assert.False(DataConvert.BCD2BIN(&H12A4, bin))
    ' 99999999 in BCD is &H99999999, which is compared as a signed Integer through U2S.
    Assert.True(DataConvert.BIN2BCD(99999999, bcd) AndAlso bcd = DataConvert.U2S(&H99999999UI))
    Dim a(2) As Short
    ' Ascii2Word returns 3, the characters written. A goes low and B high in the first word, C low
    ' in the second, and the third word stays 0.
    Assert.Equal(3, DataConvert.Ascii2Word("ABC", True, 6, a))
    Assert.Equal(New Short() {&H4241, &H43, 0}, a)
    Assert.Equal("ABC", DataConvert.Word2Ascii(a, True))
    ' Read high byte first, the first word gives B then A, and the second word starts with its
    ' zero high byte, which ends the text.
    Assert.Equal("BA", DataConvert.Word2Ascii(a, False))
    ' An unparsable decimal string gives 0.
    Assert.Equal({0S, 255S}, {DataConvert.DECString2Short("x"), DataConvert.HEXString2Short("FF")})
  End Sub

  Private Shared Sub Key(ByVal vk As Integer, ByVal up As Boolean)
    ' The INPUT record holds type 1 (keyboard) at offset 0, the virtual key at 8 and the flags at
    ' 12, where 2 marks a key release.
    Dim b(31) As Byte
    BitConverter.GetBytes(1).CopyTo(b, 0)
    BitConverter.GetBytes(CShort(vk)).CopyTo(b, 8)
    BitConverter.GetBytes(If(up, 2, 0)).CopyTo(b, 12)
    SendInput(1, b, 32)
  End Sub

  <Fact>
  Public Sub KeyState_reads_held_modifiers_and_KeyLimit_filters_keystrokes()
    Assert.False(KeyState.IsShift() OrElse KeyState.IsCtrl())
    ' 16 is the Shift key; Ctrl stays up.
    Key(16, False)
    Try
      Assert.True(Ui.Pump(Function() KeyState.IsShift(), 2000))
      Assert.False(KeyState.IsCtrl())
    Finally
      ' Shift is released in Finally, so a failed assert cannot leave it held for other tests.
      Key(16, True)
    End Try
    Assert.True(Ui.Pump(Function() Not KeyState.IsShift(), 2000))
    ' The Integer 8, the backspace code, passes IsNumber; 200 lies beyond ASCII.
    Assert.Equal({True, False, True, True, False, True, True, False},
          {KeyLimit.IsNumber("5"c), KeyLimit.IsNumber("a"c), KeyLimit.IsNumber(8), KeyLimit.IsHexNumeric("f"c),
           KeyLimit.IsHexNumeric("g"c), KeyLimit.IsDecimal("."c), KeyLimit.IsExponential("E"c), KeyLimit.IsAscii(200)})
    Assert.Equal({True, False}, {KeyLimit.IsAlphabet("Q"c), KeyLimit.IsAlphaNumeric("-"c)})
  End Sub
End Class
