' Reinterprets values between raw bytes, 16-bit words, 32-bit double words, Single and Double by
' copying their bytes through BitConverter, so bit patterns are kept rather than numeric values
' converted. Multi-part arguments run from lowest-order part to highest, and BitConverter works in
' the host's byte order, so that layout holds on little-endian machines. It also packs byte-wide
' characters two per word and reads them back, parses decimal and hexadecimal text with 0 as the
' fallback, and converts between binary numbers and packed BCD. Word2Ascii relies on the Integer
' overload of Word2Byte, and the signed BCD encoders rely on U2S to store results whose top nibble
' is 8 or more.
Option Strict On
Option Explicit On
Imports System

''' <summary>
''' Every member is Shared and no state is kept between calls, so each function's result depends
''' only on its arguments.
''' </summary>
Public Class DataConvert

#Region "データ変換関数"

    ''' <summary>
    ''' Byte を Wordへ変換し Return します。
    ''' </summary>
    ''' <param name="LoByte">下位 Byte</param>
    ''' <param name="HiByte">上位 Byte</param>
    ''' <returns>Wordに変換したデータ</returns>
    ''' <remarks>
    ''' Byte を Word へ変換し Return します。
    ''' </remarks>
    Public Shared Function Byte2Word(ByVal LoByte As Byte, ByVal HiByte As Byte) As Short

        ' The array is read in host byte order: on a little-endian machine LoByte = &H34 and
        ' HiByte = &H12 give &H1234 (4660), and a HiByte of &H80 or more gives a negative Short,
        ' e.g. LoByte = 0, HiByte = &HFF gives -256.
        Dim data(1) As Byte

        data(0) = LoByte
        data(1) = HiByte

        Return BitConverter.ToInt16(data, 0)

    End Function

    ''' <summary>
    ''' Byte を DoubleWordへ変換し Return します。
    ''' </summary>
    ''' <param name="LLoByte">低下位 Byte</param>
    ''' <param name="LHiByte">低上位 Byte</param>
    ''' <param name="HLoByte">高下位 Byte</param>
    ''' <param name="HHiByte">高上位 Byte</param>
    ''' <returns>DoubleWordに変換したデータ</returns>
    ''' <remarks>
    ''' Byte を DoubleWore へ変換し Return します。
    ''' </remarks>
    Public Shared Function Byte2DoubleWord( _
                               ByVal LLoByte As Byte, _
                               ByVal LHiByte As Byte, _
                               ByVal HLoByte As Byte, _
                               ByVal HHiByte As Byte _
                               ) As Integer

        ' Array position decides significance, LLoByte lowest and HHiByte highest on little-endian
        ' hosts, so bytes 01 00 00 80 give &H80000001, a negative Integer.
        Dim data(3) As Byte

        data(0) = LLoByte
        data(1) = LHiByte
        data(2) = HLoByte
        data(3) = HHiByte

        Return BitConverter.ToInt32(data, 0)

    End Function

    ''' <summary>
    ''' Byte を Singleへ変換し Return します。
    ''' </summary>
    ''' <param name="LLoByte">低下位 Byte</param>
    ''' <param name="LHiByte">低上位 Byte</param>
    ''' <param name="HLoByte">高下位 Byte</param>
    ''' <param name="HHiByte">高上位 Byte</param>
    ''' <returns>Singleに変換したデータ</returns>
    ''' <remarks>
    ''' Byte を Single へ変換し Return します。
    ''' </remarks>
    Public Shared Function Byte2Single( _
                           ByVal LLoByte As Byte, _
                           ByVal LHiByte As Byte, _
                           ByVal HLoByte As Byte, _
                           ByVal HHiByte As Byte _
                           ) As Single

        ' The four bytes are read as an IEEE 754 single-precision bit pattern, not as a number: 00
        ' 00 80 3F gives 1.0, and some patterns give NaN or infinity instead of failing.
        Dim data(3) As Byte

        data(0) = LLoByte
        data(1) = LHiByte
        data(2) = HLoByte
        data(3) = HHiByte

        Return BitConverter.ToSingle(data, 0)

    End Function

    ''' <summary>
    ''' Byte を Double へ変換し Return します。
    ''' </summary>
    ''' <param name="Byte0">Byte0</param>
    ''' <param name="Byte1">Byte1</param>
    ''' <param name="Byte2">Byte2</param>
    ''' <param name="Byte3">Byte3</param>
    ''' <param name="Byte4">Byte4</param>
    ''' <param name="Byte5">Byte5</param>
    ''' <param name="Byte6">Byte6</param>
    ''' <param name="Byte7">Byte7</param>
    ''' <returns>Doubleに変換したデータ</returns>
    ''' <remarks>
    ''' Byte を Double へ変換し Return します。
    ''' </remarks>
    Public Shared Function Byte2Double( _
                           ByVal Byte0 As Byte, _
                           ByVal Byte1 As Byte, _
                           ByVal Byte2 As Byte, _
                           ByVal Byte3 As Byte, _
                           ByVal Byte4 As Byte, _
                           ByVal Byte5 As Byte, _
                           ByVal Byte6 As Byte, _
                           ByVal Byte7 As Byte _
                           ) As Double

        ' Byte0 is the lowest-order byte of the IEEE 754 double-precision pattern, so bytes 00 00
        ' 00 00 00 00 F0 3F give 1.0.
        Dim data(7) As Byte

        data(0) = Byte0
        data(1) = Byte1
        data(2) = Byte2
        data(3) = Byte3
        data(4) = Byte4
        data(5) = Byte5
        data(6) = Byte6
        data(7) = Byte7

        Return BitConverter.ToDouble(data, 0)

    End Function

#End Region

#Region "Word => Byte"

    ''' <summary>
    ''' Wordを Byteに変換し、引数へ設定します。
    ''' </summary>
    ''' <param name="data">Wordデータ</param>
    ''' <param name="LoByte">変換したデータの下位データ</param>
    ''' <param name="HiByte">変換したデータの上位データ</param>
    ''' <remarks>
    ''' Wordを Byteに変換し、引数へ設定します。
    ''' </remarks>
    Public Shared Sub Word2Byte(ByVal data As Short, _
                                ByRef LoByte As Integer, _
                                ByRef HiByte As Integer _
                                )
        ' Short And Integer widens data with sign extension before the mask, and >> on a Short is
        ' an arithmetic shift, so the masks keep both results in 0 to 255: data = -2 (&HFFFE)
        ' gives LoByte 254 and HiByte 255. Word2Ascii calls this overload because its buffer is
        ' Integer.
        LoByte = data And &HFF
        HiByte = (data >> 8) And &HFF

    End Sub

    ''' <summary>
    ''' Wordを Byteに変換し、引数へ設定します。
    ''' </summary>
    ''' <param name="data">Wordデータ</param>
    ''' <param name="LoByte">変換したデータの下位データ</param>
    ''' <param name="HiByte">変換したデータの上位データ</param>
    ''' <remarks>
    ''' Wordを Byteに変換し、引数へ設定します。
    ''' </remarks>
    Public Shared Sub Word2Byte(ByVal data As Short, _
                                ByRef LoByte As Short, _
                                ByRef HiByte As Short _
                                )
        ' Same split as the Integer overload, narrowed to Short; the masks hold both values in 0
        ' to 255, so CShort cannot overflow.
        LoByte = CShort(data And &HFF)
        HiByte = CShort((data >> 8) And &HFF)

    End Sub

    ''' <summary>
    ''' Wordを Byteに変換し、引数へ設定します。
    ''' </summary>
    ''' <param name="data">Wordデータ</param>
    ''' <param name="LoByte">変換したデータの下位データ</param>
    ''' <param name="HiByte">変換したデータの上位データ</param>
    ''' <remarks>
    ''' Wordを Byteに変換し、引数へ設定します。
    ''' </remarks>
    Public Shared Sub Word2Byte(ByVal data As Short, _
                                ByRef LoByte As Byte, _
                                ByRef HiByte As Byte _
                                )
        ' The bytes come straight from BitConverter instead of masks, so the split follows host
        ' byte order; on little-endian hosts it gives the same values as the two overloads above.
        Dim byteData() As Byte

        byteData = BitConverter.GetBytes(data)

        LoByte = byteData(0)
        HiByte = byteData(1)

    End Sub

#End Region

#Region "Word => DoubleWord, Single, Double"

    ''' <summary>
    ''' Word を DoubleWordへ変換し Return します。
    ''' </summary>
    ''' <param name="LoWord">下位 Word</param>
    ''' <param name="HiWord">上位 Word</param>
    ''' <returns>DoubleWordに変換したデータ</returns>
    ''' <remarks>
    ''' Word を DoubleWordへ変換し Return します。
    ''' </remarks>
    Public Shared Function Word2DoubleWord( _
                               ByVal LoWord As Short, _
                               ByVal HiWord As Short _
                               ) As Integer

        ' Each word contributes its two bytes unchanged, so a negative LoWord does not sign-extend
        ' into the upper half: LoWord = -1, HiWord = 0 gives 65535, and LoWord = 1, HiWord = 2
        ' gives &H00020001 (131073).
        Dim lword() As Byte
        Dim hword() As Byte
        Dim data(3) As Byte

        lword = BitConverter.GetBytes(LoWord)
        hword = BitConverter.GetBytes(HiWord)

        data(0) = lword(0)
        data(1) = lword(1)
        data(2) = hword(0)
        data(3) = hword(1)

        Return BitConverter.ToInt32(data, 0)

    End Function

    ''' <summary>
    ''' Word を Singleへ変換し Return します。
    ''' </summary>
    ''' <param name="LoWord">下位 Word</param>
    ''' <param name="HiWord">上位 Word</param>
    ''' <returns>Singleに変換したデータ</returns>
    ''' <remarks>
    ''' Word を Single へ変換し Return します。
    ''' </remarks>
    Public Shared Function Word2Single( _
                           ByVal LoWord As Short, _
                           ByVal HiWord As Short _
                           ) As Single

        ' The words are joined as in Word2DoubleWord and the result read as a Single bit pattern,
        ' the inverse of Single2Word: LoWord = 0, HiWord = &H3F80 gives 1.0.
        Dim lword() As Byte
        Dim hword() As Byte
        Dim data(3) As Byte

        lword = BitConverter.GetBytes(LoWord)
        hword = BitConverter.GetBytes(HiWord)

        data(0) = lword(0)
        data(1) = lword(1)
        data(2) = hword(0)
        data(3) = hword(1)

        Return BitConverter.ToSingle(data, 0)

    End Function

    ''' <summary>
    ''' Word を Double へ変換し Return します。
    ''' </summary>
    ''' <param name="LLoWord">Word0</param>
    ''' <param name="LHiWord">Word1</param>
    ''' <param name="HLoWord">Word2</param>
    ''' <param name="HHiWord">Word3</param>
    ''' <returns>Doubleに変換したデータ</returns>
    ''' <remarks>
    ''' Word を Double へ変換し Return します。
    ''' </remarks>
    Public Shared Function Word2Double( _
                           ByVal LLoWord As Short, _
                           ByVal LHiWord As Short, _
                           ByVal HLoWord As Short, _
                           ByVal HHiWord As Short _
                           ) As Double

        ' LLoWord supplies the two lowest-order bytes and HHiWord the two highest, the inverse of
        ' Double2Word: three zero words with HHiWord = &H3FF0 give 1.0.
        Dim ll() As Byte
        Dim lh() As Byte
        Dim hl() As Byte
        Dim hh() As Byte
        Dim data(7) As Byte

        ll = BitConverter.GetBytes(LLoWord)
        lh = BitConverter.GetBytes(LHiWord)
        hl = BitConverter.GetBytes(HLoWord)
        hh = BitConverter.GetBytes(HHiWord)

        data(0) = ll(0)
        data(1) = ll(1)
        data(2) = lh(0)
        data(3) = lh(1)
        data(4) = hl(0)
        data(5) = hl(1)
        data(6) = hh(0)
        data(7) = hh(1)

        Return BitConverter.ToDouble(data, 0)

    End Function

#End Region

#Region "DoubleWord => Byte"

    ''' <summary>
    ''' DoubleWordを Byteに変換し、Return します。
    ''' </summary>
    ''' <param name="data">DoubleWordデータ</param>
    ''' <returns>変換したデータ</returns>
    ''' <remarks>
    ''' DoubleWordを Byteに変換し、Return します。
    ''' </remarks>
    Public Shared Function DoubleWord2Byte(ByVal data As Integer) As Byte()

        ' Returns a new four-byte array, least significant byte first on little-endian hosts, the
        ' form Byte2DoubleWord takes back.
        Return BitConverter.GetBytes(data)

    End Function

    ''' <summary>
    ''' DoubleWordを Byteに変換し、引数へ設定します。
    ''' </summary>
    ''' <param name="data">DoubleWordデータ</param>
    ''' <param name="LLoByte">変換したデータの最下位データ</param>
    ''' <param name="LHiByte">変換したデータの２番目のデータ</param>
    ''' <param name="HLoByte">変換したデータの３番目のデータ</param>
    ''' <param name="HHiByte">変換したデータの最上位データ</param>
    ''' <remarks>
    ''' DoubleWordを Byteに変換し、引数へ設定します。
    ''' </remarks>
    Public Shared Sub DoubleWord2Byte(ByVal data As Integer, _
                                      ByRef LLoByte As Byte, _
                                      ByRef LHiByte As Byte, _
                                      ByRef HLoByte As Byte, _
                                      ByRef HHiByte As Byte _
                                      )

        ' Splits data into four bytes with LLoByte the least significant on little-endian hosts;
        ' &H12345678 gives &H78, &H56, &H34, &H12.
        Dim byteData() As Byte

        byteData = BitConverter.GetBytes(data)

        LLoByte = byteData(0)
        LHiByte = byteData(1)
        HLoByte = byteData(2)
        HHiByte = byteData(3)

    End Sub

    ''' <summary>
    ''' DoubleWordを Byteに変換し、引数へ設定します。
    ''' </summary>
    ''' <param name="data">DoubleWordデータ</param>
    ''' <param name="LLoByte">変換したデータの最下位データ</param>
    ''' <param name="LHiByte">変換したデータの２番目のデータ</param>
    ''' <param name="HLoByte">変換したデータの３番目のデータ</param>
    ''' <param name="HHiByte">変換したデータの最上位データ</param>
    ''' <remarks>
    ''' DoubleWordを Byteに変換し、引数へ設定します。
    ''' </remarks>
    Public Shared Sub DoubleWord2Byte(ByVal data As Integer, _
                                      ByRef LLoByte As Short, _
                                      ByRef LHiByte As Short, _
                                      ByRef HLoByte As Short, _
                                      ByRef HHiByte As Short _
                                      )

        ' Same split as the Byte overload; each byte widens to Short, so the outputs stay in 0 to
        ' 255 even for a negative data.
        Dim byteData() As Byte

        byteData = BitConverter.GetBytes(data)

        LLoByte = byteData(0)
        LHiByte = byteData(1)
        HLoByte = byteData(2)
        HHiByte = byteData(3)

    End Sub

    ''' <summary>
    ''' DoubleWordを Byteに変換し、引数へ設定します。
    ''' </summary>
    ''' <param name="data">DoubleWordデータ</param>
    ''' <param name="LLoByte">変換したデータの最下位データ</param>
    ''' <param name="LHiByte">変換したデータの２番目のデータ</param>
    ''' <param name="HLoByte">変換したデータの３番目のデータ</param>
    ''' <param name="HHiByte">変換したデータの最上位データ</param>
    ''' <remarks>
    ''' DoubleWordを Byteに変換し、引数へ設定します。
    ''' </remarks>
    Public Shared Sub DoubleWord2Byte(ByVal data As Integer, _
                                      ByRef LLoByte As Integer, _
                                      ByRef LHiByte As Integer, _
                                      ByRef HLoByte As Integer, _
                                      ByRef HHiByte As Integer _
                                      )

        ' Same split again, widened to Integer, so -1 gives 255 in all four outputs rather than
        ' -1.
        Dim byteData() As Byte

        byteData = BitConverter.GetBytes(data)

        LLoByte = byteData(0)
        LHiByte = byteData(1)
        HLoByte = byteData(2)
        HHiByte = byteData(3)

    End Sub

#End Region

#Region "DoubleWord => Word"

    ''' <summary>
    ''' DoubleWordを Wordに変換し、引数へ設定します。
    ''' </summary>
    ''' <param name="data">DoubleWordデータ</param>
    ''' <param name="LoWord">変換したデータの下位Wordデータ</param>
    ''' <param name="HiWord">変換したデータの上位Wordデータ</param>
    ''' <remarks>
    ''' DoubleWordを Wordに変換し、引数へ設定します。
    ''' </remarks>
    Public Shared Sub DoubleWord2Word(ByVal data As Integer, _
                                      ByRef LoWord As Short, _
                                      ByRef HiWord As Short _
                                      )

        ' The halves come from the raw bytes, so either may be negative: data = &H0001FFFF gives
        ' LoWord -1 and HiWord 1, and data = -1 gives -1 for both.
        Dim tmp() As Byte

        tmp = BitConverter.GetBytes(data)

        LoWord = BitConverter.ToInt16(tmp, 0)
        HiWord = BitConverter.ToInt16(tmp, 2)

    End Sub
    ''' <summary>
    ''' Splits a UInteger the same way, so values of &amp;H80000000 and above need no signed
    ''' conversion first; &amp;HFFFF0000 gives LoWord 0 and HiWord -1.
    ''' </summary>
    Public Shared Sub DoubleWord2Word(ByVal data As UInteger, _
                                      ByRef LoWord As Short, _
                                      ByRef HiWord As Short _
                                      )

        Dim tmp() As Byte

        tmp = BitConverter.GetBytes(data)

        LoWord = BitConverter.ToInt16(tmp, 0)
        HiWord = BitConverter.ToInt16(tmp, 2)
    End Sub

    ''' <summary>
    ''' DoubleWordを Singleに変換し、データを Returnします。
    ''' </summary>
    ''' <param name="data">DoubleWordデータ</param>
    ''' <returns>Singleに変換したデータ</returns>
    ''' <remarks>
    ''' DoubleWordを Singleに変換し、データを Returnします。
    ''' </remarks>
    Public Shared Function DoubleWord2Single(ByVal data As Integer) As Single

        ' Reinterprets the Integer bit pattern as a Single, the inverse of Single2DoubleWord:
        ' &H3F800000 (1065353216) gives 1.0.
        Dim tmp() As Byte

        tmp = BitConverter.GetBytes(data)

        Return BitConverter.ToSingle(tmp, 0)

    End Function

    ''' <summary>
    ''' DoubleWordを Doubleに変換し、データを Returnします。
    ''' </summary>
    ''' <param name="LoDWord">下位DoubleWordデータ</param>
    ''' <param name="HiDWord">上位DoubleWordデータ</param>
    ''' <returns>Doubleに変換したデータ</returns>
    ''' <remarks>
    ''' DoubleWordを Doubleに変換し、データを Returnします。
    ''' </remarks>
    Public Shared Function DoubleWord2Double(ByVal LoDWord As Integer, _
                                             ByVal HiDWord As Integer) As Double

        ' LoDWord fills bytes 0 to 3 and HiDWord bytes 4 to 7 before the eight bytes are read as a
        ' Double, the inverse of Double2DoubleWord: LoDWord = 0, HiDWord = &H3FF00000 gives 1.0.
        Dim ld() As Byte
        Dim hd() As Byte
        Dim data(7) As Byte

        ld = BitConverter.GetBytes(LoDWord)
        hd = BitConverter.GetBytes(HiDWord)

        data(0) = ld(0)
        data(1) = ld(1)
        data(2) = ld(2)
        data(3) = ld(3)
        data(4) = hd(0)
        data(5) = hd(1)
        data(6) = hd(2)
        data(7) = hd(3)

        Return BitConverter.ToDouble(data, 0)

    End Function

#End Region

#Region "Single => Byte, Word, DoubleWord"

    ''' <summary>
    ''' Singleを Byteに変換し、Return します。
    ''' </summary>
    ''' <param name="data">Singleデータ</param>
    ''' <returns>変換したデータ</returns>
    ''' <remarks>
    ''' Singleを Byteに変換し、Return します。
    ''' </remarks>
    Public Shared Function Single2Byte(ByVal data As Single) As Byte()

        ' Returns a new four-byte array holding the Single's IEEE 754 bit pattern; 1.0 gives 00 00
        ' 80 3F on little-endian hosts.
        Return BitConverter.GetBytes(data)

    End Function

    ''' <summary>
    ''' Singleを Byteに変換し、引数へ設定します。
    ''' </summary>
    ''' <param name="data">Singleデータ</param>
    ''' <param name="LLoByte">変換したデータの最下位データ</param>
    ''' <param name="LHiByte">変換したデータの２番目のデータ</param>
    ''' <param name="HLoByte">変換したデータの３番目のデータ</param>
    ''' <param name="HHiByte">変換したデータの最上位データ</param>
    ''' <remarks>
    ''' Singleを Byteに変換し、引数へ設定します。
    ''' </remarks>
    Public Shared Sub Single2Byte(ByVal data As Single, _
                                  ByRef LLoByte As Byte, _
                                  ByRef LHiByte As Byte, _
                                  ByRef HLoByte As Byte, _
                                  ByRef HHiByte As Byte _
                                  )

        ' Same four bytes as the array overload, handed back through ByRef arguments in the order
        ' Byte2Single takes them.
        Dim byteData() As Byte

        byteData = BitConverter.GetBytes(data)

        LLoByte = byteData(0)
        LHiByte = byteData(1)
        HLoByte = byteData(2)
        HHiByte = byteData(3)

    End Sub

    ''' <summary>
    ''' Singleを Wordに変換し、引数へ設定します。
    ''' </summary>
    ''' <param name="data">Singleデータ</param>
    ''' <param name="LoWord">変換したデータの下位Wordデータ</param>
    ''' <param name="HiWord">変換したデータの上位Wordデータ</param>
    ''' <remarks>
    ''' Singleを Wordに変換し、引数へ設定します。
    ''' </remarks>
    Public Shared Sub Single2Word(ByVal data As Single, _
                                  ByRef LoWord As Short, _
                                  ByRef HiWord As Short _
                                  )

        Dim tmp() As Byte

        ' The halves come from the raw bit pattern, so 1.0 gives LoWord 0 and HiWord &H3F80
        ' (16256), while -1.0 gives HiWord &HBF80, which is -16512 as a Short.
        tmp = BitConverter.GetBytes(data)

        LoWord = BitConverter.ToInt16(tmp, 0)
        HiWord = BitConverter.ToInt16(tmp, 2)

    End Sub

    ''' <summary>
    ''' SingleをDoubleWordに変換し、データを Returnします。
    ''' </summary>
    ''' <param name="data">Singleデータ</param>
    ''' <returns>DoubleWordに変換したデータ</returns>
    ''' <remarks>
    ''' SingleをDoubleWordに変換し、データを Returnします。
    ''' </remarks>
    Public Shared Function Single2DoubleWord(ByVal data As Single) As Integer

        Dim tmp() As Byte

        ' Copies the bit pattern instead of rounding the number: 1.0 gives 1065353216, not 1.
        tmp = BitConverter.GetBytes(data)

        Return BitConverter.ToInt32(tmp, 0)

    End Function

#End Region

#Region "Double => Byte"

    ''' <summary>
    ''' Doubleを Byteに変換し、Return します。
    ''' </summary>
    ''' <param name="data">Doubleデータ</param>
    ''' <returns>変換したデータ</returns>
    ''' <remarks>
    ''' Doubleを Byteに変換し、Return します。
    ''' </remarks>
    Public Shared Function Double2Byte(ByVal data As Double) As Byte()

        ' Returns a new eight-byte array with the IEEE 754 double-precision pattern, least
        ' significant byte first on little-endian hosts.
        Return BitConverter.GetBytes(data)

    End Function

    ''' <summary>
    ''' Doubleを Byteに変換し、引数へ設定します。
    ''' </summary>
    ''' <param name="data">Doubleデータ</param>
    ''' <param name="Byte0">変換したデータの最下位データ</param>
    ''' <param name="Byte1">変換したデータの２番目のデータ</param>
    ''' <param name="Byte2">変換したデータの３番目のデータ</param>
    ''' <param name="Byte3">変換したデータの４番目のデータ</param>
    ''' <param name="Byte4">変換したデータの５番目のデータ</param>
    ''' <param name="Byte5">変換したデータの６番目のデータ</param>
    ''' <param name="Byte6">変換したデータの７番目のデータ</param>
    ''' <param name="Byte7">変換したデータの最上位データ</param>
    ''' <remarks>
    ''' Doubleを Byteに変換し、引数へ設定します。
    ''' </remarks>
    Public Shared Sub Double2Byte(ByVal data As Double, _
                                  ByRef Byte0 As Byte, _
                                  ByRef Byte1 As Byte, _
                                  ByRef Byte2 As Byte, _
                                  ByRef Byte3 As Byte, _
                                  ByRef Byte4 As Byte, _
                                  ByRef Byte5 As Byte, _
                                  ByRef Byte6 As Byte, _
                                  ByRef Byte7 As Byte _
                                  )

        ' Same eight bytes as the array overload, passed out one by one in the order Byte2Double
        ' takes them back.
        Dim byteData() As Byte

        byteData = BitConverter.GetBytes(data)

        Byte0 = byteData(0)
        Byte1 = byteData(1)
        Byte2 = byteData(2)
        Byte3 = byteData(3)
        Byte4 = byteData(4)
        Byte5 = byteData(5)
        Byte6 = byteData(6)
        Byte7 = byteData(7)

    End Sub

#End Region

#Region "Double => Word, DoubleWord"

    ''' <summary>
    ''' Doubleを Word変換し、引数へ設定します。
    ''' </summary>
    ''' <param name="data">Doubleデータ</param>
    ''' <param name="LLoWord">変換したデータの下位Wordデータ</param>
    ''' <param name="LHiWord">変換したデータの２番目のWordデータ</param>
    ''' <param name="HLoWord">変換したデータの３番目のWordデータ</param>
    ''' <param name="HHiWord">変換したデータの上位Wordデータ</param>
    ''' <remarks>
    ''' Doubleを Word変換し、引数へ設定します。
    ''' </remarks>
    Public Shared Sub Double2Word(ByVal data As Double, _
                                  ByRef LLoWord As Short, _
                                  ByRef LHiWord As Short, _
                                  ByRef HLoWord As Short, _
                                  ByRef HHiWord As Short _
                                  )

        Dim byteData() As Byte

        ' The four Short values are read at byte offsets 0, 2, 4 and 6, so 1.0 gives 0, 0, 0 and
        ' &H3FF0; Word2Double rebuilds the Double from them.
        byteData = BitConverter.GetBytes(data)

        LLoWord = BitConverter.ToInt16(byteData, 0)
        LHiWord = BitConverter.ToInt16(byteData, 2)
        HLoWord = BitConverter.ToInt16(byteData, 4)
        HHiWord = BitConverter.ToInt16(byteData, 6)

    End Sub

    ''' <summary>
    ''' Doubleを DoubleWordに変換し、引数へ設定します。
    ''' </summary>
    ''' <param name="data">Doubleデータ</param>
    ''' <param name="LoDWord">変換したデータの下位DoubleWordデータ</param>
    ''' <param name="HiDWord">変換したデータの上位DoubleWordデータ</param>
    ''' <remarks>
    ''' Doubleを DoubleWordに変換し、引数へ設定します。
    ''' </remarks>
    Public Shared Sub Double2DoubleWord( _
                        ByVal data As Double, _
                        ByRef LoDWord As Integer, _
                        ByRef HiDWord As Integer)
        Dim byteData() As Byte

        ' The halves are read at byte offsets 0 and 4, so 1.0 gives LoDWord 0 and HiDWord
        ' &H3FF00000; DoubleWord2Double joins them back.
        byteData = BitConverter.GetBytes(data)

        LoDWord = BitConverter.ToInt32(byteData, 0)
        HiDWord = BitConverter.ToInt32(byteData, 4)

    End Sub

#End Region


    'U⇔S変換
    Public Shared Function S2U(ByVal data As Short) As UShort
        ' Passing the bytes through keeps the bit pattern with no range check, so -1 maps to 65535
        ' and -32768 to 32768, where CUShort would reject a negative value.
        Dim byteData() As Byte = BitConverter.GetBytes(data)
        Return BitConverter.ToUInt16(byteData, 0)
    End Function
    Public Shared Function S2U(ByVal data As Integer) As UInteger
        ' Same bit-for-bit reinterpretation at 32 bits: -1 gives 4294967295.
        Dim byteData() As Byte = BitConverter.GetBytes(data)
        Return BitConverter.ToUInt32(byteData, 0)
    End Function
    Public Shared Function S2U(ByVal data As Long) As ULong
        ' Same at 64 bits: -1 gives 18446744073709551615.
        Dim byteData() As Byte = BitConverter.GetBytes(data)
        Return BitConverter.ToUInt64(byteData, 0)
    End Function
    Public Shared Function U2S(ByVal data As UShort) As Short
        ' Inverse of S2U: 32768 and above wrap to negatives, e.g. 65535 gives -1; BIN2BCD for
        ' Short stores BCD patterns above &H7FFF this way.
        Dim byteData() As Byte = BitConverter.GetBytes(data)
        Return BitConverter.ToInt16(byteData, 0)
    End Function
    Public Shared Function U2S(ByVal data As UInteger) As Integer
        ' 4294967295 gives -1; BIN2BCD for Integer relies on this for patterns such as &H99999999.
        Dim byteData() As Byte = BitConverter.GetBytes(data)
        Return BitConverter.ToInt32(byteData, 0)
    End Function
    Public Shared Function U2S(ByVal data As ULong) As Long
        ' 18446744073709551615 gives -1.
        Dim byteData() As Byte = BitConverter.GetBytes(data)
        Return BitConverter.ToInt64(byteData, 0)
    End Function

#Region "ASCII <=> Word変換"

    ''' <summary>
    ''' Reads byte-wide characters packed two per word from data(StartIndex) onward and stops at the
    ''' first zero byte, at the end of the array, or once CharNum characters are read. CharNum left
    ''' at -1, or set to 0 or below, never equals the count, so it sets no limit. Example: data =
    ''' {&amp;H4241, 0} gives "AB" when fLoHi is True and "BA" when it is False.
    ''' </summary>
    Public Shared Function Word2Ascii( _
                                ByVal data() As Short, _
                                ByVal fLoHi As Boolean, _
           Optional ByVal StartIndex As Integer = 0, _
           Optional ByVal CharNum As Integer = -1) _
                                As String
        Dim i As Integer
        Dim sb As New System.Text.StringBuilder(256)
        Dim AscChar(1) As Integer
        Dim ByteData(1) As Integer
        Dim nScan As Integer
        Dim CharCount As Integer

        CharCount = 0
        ' AscChar is the reading order of each word's two bytes: index 0 (low byte) first when
        ' fLoHi is True, index 1 (high byte) first otherwise; Ascii2Word uses the same rule when
        ' writing.
        If fLoHi Then
            AscChar(0) = 0
            AscChar(1) = 1
        Else
            AscChar(0) = 1
            AscChar(1) = 0
        End If

        ' A StartIndex at or past the end of data skips the loop and an empty string is returned.
        For i = StartIndex To data.Length - 1

            ' ByteData is Integer, so this resolves to the masking Word2Byte overload and each
            ' value lies in 0 to 255.
            Word2Byte(data(i), ByteData(0), ByteData(1))
            For nScan = 0 To 1
                ' A zero byte ends the whole scan, not only this word, so nothing after a
                ' terminator is read even if later words hold text.
                If ByteData(AscChar(nScan)) = 0 Then
                    GoTo ScanEnd
                Else
                    sb.Append(Chr(ByteData(AscChar(nScan))))
                    CharCount += 1

                    ' The limit is checked after every character, so a word may be half used:
                    ' CharNum = 1 takes only the first byte read from the word at StartIndex.
                    If CharCount = CharNum Then
                        GoTo ScanEnd
                    End If
                End If
            Next

        Next
ScanEnd:

        If CharCount = 0 Then
            Return ""
        Else
            ' CharCount equals the number of characters appended, so this returns the whole
            ' builder; the 256 given at creation is only an initial capacity, not a length limit.
            Return sb.ToString(0, CharCount)
        End If

    End Function

    'アスキー文字をWord登録（文字数分の１Wordを確保必要）
    Public Shared Function Ascii2Word( _
                                    ByVal AscString As String, _
                                    ByVal fLoHi As Boolean, _
                                    ByVal MinCharNum As Integer, _
                                    ByRef data() As Short) _
                                        As Integer

        ' Packs AscString two characters per word into data from index 0, in the same fLoHi byte
        ' order as Word2Ascii, then adds zero words until at least MinCharNum byte positions are
        ' filled. Returns the number of words written, or -1 at the first character code outside 0
        ' to 255, with any words already stored left in data. data must already have room for
        ' every word written, or the store throws.
        Dim Ascii As Integer
        Dim i As Integer
        Dim AscChar(1) As Integer
        Dim ByteData(1) As Byte
        Dim nWordAddr As Integer
        Dim nCharNum As Integer

        ' nWordAddr is the next word to write and becomes the return value; nCharNum counts filled
        ' byte positions, padding included, and is compared with MinCharNum.
        nWordAddr = 0
        nCharNum = 0

        If fLoHi Then
            AscChar(0) = 0
            AscChar(1) = 1
        Else
            AscChar(0) = 1
            AscChar(1) = 0
        End If

        For i = 0 To AscString.Length - 1

            ' Asc gives the character code; the range check stops before a code that cannot fit in
            ' one byte reaches CByte.
            Ascii = Asc(AscString.Substring(i, 1))
            If Ascii < 0 OrElse Ascii > 255 Then Return -1

            ' Even positions fill the first slot in reading order and odd positions the second; a
            ' word is stored only when both are set, and clearing ByteData afterwards leaves a
            ' zero in the unused slot when the last word is half full.
            If ((i And &H1) = 0) Then
                ByteData(AscChar(0)) = CByte(Ascii)
                nCharNum += 1
            Else
                ByteData(AscChar(1)) = CByte(Ascii)
                nCharNum += 1
                data(nWordAddr) = Byte2Word(ByteData(0), ByteData(1))
                nWordAddr += 1
                ByteData(0) = 0
                ByteData(1) = 0
            End If

        Next

        '奇数の場合
        If (AscString.Length And &H1) <> 0 Then
            ' An odd length leaves one character waiting; its word is stored with the other byte
            ' zero, and that zero counts toward nCharNum and serves as the terminator Word2Ascii
            ' stops at.
            data(nWordAddr) = Byte2Word(ByteData(0), ByteData(1))
            nWordAddr += 1
            nCharNum += 1
        End If

        'データ変換書込（偶数）
        Do Until MinCharNum <= nCharNum
            ' Each padding word adds two zero positions. Example: "ABC", fLoHi True, MinCharNum 8
            ' stores &H4241 and &H0043, nCharNum reaches 4, two zero words raise it to 8, and 4 is
            ' returned. An even-length string with MinCharNum at or below its length gets no zero
            ' word after it.
            data(nWordAddr) = 0
            nWordAddr += 1
            nCharNum += 2
        Loop

        Return nWordAddr

    End Function

#End Region

#Region "DEC,HEX文字列数値 <=> 数値変換"

    Public Shared Function DECString2Short(ByVal data As String) As Short
        Dim NewData As Short
        ' TryParse uses the current culture and accepts surrounding whitespace and a leading sign;
        ' empty, Nothing, non-numeric or out-of-range text gives 0, so a return of 0 does not show
        ' whether parsing succeeded. The other DECString2 functions follow the same rule for their
        ' types.
        If Short.TryParse(data, NewData) Then
            Return NewData
        Else
            Return 0
        End If
    End Function
    Public Shared Function DECString2UShort(ByVal data As String) As UShort
        Dim NewData As UShort
        ' Negative text such as "-5" is out of range for UShort and falls back to 0.
        If UShort.TryParse(data, NewData) Then
            Return NewData
        Else
            Return 0
        End If
    End Function
    Public Shared Function DECString2Integer(ByVal data As String) As Integer
        Dim NewData As Integer
        ' Text beyond Integer's range, such as "2147483648", gives 0 rather than being clamped.
        If Integer.TryParse(data, NewData) Then
            Return NewData
        Else
            Return 0
        End If
    End Function
    Public Shared Function DECString2UInteger(ByVal data As String) As UInteger
        Dim NewData As UInteger
        ' Values up to 4294967295 parse; anything larger or negative gives 0.
        If UInteger.TryParse(data, NewData) Then
            Return NewData
        Else
            Return 0
        End If
    End Function
    Public Shared Function DECString2Long(ByVal data As String) As Long
        Dim NewData As Long
        ' The fallback 0 also applies to text with a decimal point, such as "1.5", since the
        ' default style allows no fraction.
        If Long.TryParse(data, NewData) Then
            Return NewData
        Else
            Return 0
        End If
    End Function
    Public Shared Function DECString2ULong(ByVal data As String) As ULong
        Dim NewData As ULong
        ' Values up to 18446744073709551615 parse; anything larger gives 0.
        If ULong.TryParse(data, NewData) Then
            Return NewData
        Else
            Return 0
        End If
    End Function

    Public Shared Function HEXString2Short(ByVal data As String) As Short
        Dim NewData As Short
        ' HexNumber accepts only hex digits with surrounding whitespace, no sign and no 0x or &H
        ' prefix, and Nothing as provider means the current culture. For signed types the digits
        ' are read as a two's-complement pattern, so "FFFF" gives -1 while "1FFFF" overflows and
        ' gives 0.
        If Short.TryParse(data, Globalization.NumberStyles.HexNumber, Nothing, NewData) Then
            Return NewData
        Else
            Return 0
        End If
    End Function
    Public Shared Function HEXString2UShort(ByVal data As String) As UShort
        Dim NewData As UShort
        ' "FFFF" gives 65535 here; more than four significant digits give 0.
        If UShort.TryParse(data, Globalization.NumberStyles.HexNumber, Nothing, NewData) Then
            Return NewData
        Else
            Return 0
        End If
    End Function
    Public Shared Function HEXString2Integer(ByVal data As String) As Integer
        Dim NewData As Integer
        ' "80000000" gives -2147483648, and "FFFFFFFF" gives -1.
        If Integer.TryParse(data, Globalization.NumberStyles.HexNumber, Nothing, NewData) Then
            Return NewData
        Else
            Return 0
        End If
    End Function
    Public Shared Function HEXString2UInteger(ByVal data As String) As UInteger
        Dim NewData As UInteger
        ' "FFFFFFFF" gives 4294967295.
        If UInteger.TryParse(data, Globalization.NumberStyles.HexNumber, Nothing, NewData) Then
            Return NewData
        Else
            Return 0
        End If
    End Function
    Public Shared Function HEXString2Long(ByVal data As String) As Long
        Dim NewData As Long
        ' Sixteen digits are read as a 64-bit two's-complement pattern, so "FFFFFFFFFFFFFFFF"
        ' gives -1.
        If Long.TryParse(data, Globalization.NumberStyles.HexNumber, Nothing, NewData) Then
            Return NewData
        Else
            Return 0
        End If
    End Function
    Public Shared Function HEXString2ULong(ByVal data As String) As ULong
        Dim NewData As ULong
        ' Up to sixteen significant hex digits fit; a seventeenth non-zero digit gives 0.
        If ULong.TryParse(data, Globalization.NumberStyles.HexNumber, Nothing, NewData) Then
            Return NewData
        Else
            Return 0
        End If
    End Function

#End Region

#Region "BCD / BIN 変換"

    'each 4 bits(0~9) is valid for bcd data.
    Public Shared Function BCD2BIN(ByVal bcd As Short, ByRef bin As Short) As Boolean
        ' Reads four nibbles from least to most significant, each worth one decimal digit: &H1234
        ' gives 1234, and &H9999, negative as a Short, gives 9999. Any nibble above 9 returns
        ' False and leaves bin unchanged.
        Dim digit As Integer
        Dim conv_res As Double
        Dim i As Integer

        conv_res = 0.0

        For i = 0 To 4 - 1
            digit = bcd And 15 '&H000f
            If IsBCDDigit(digit) Then
                conv_res = conv_res + (10.0 ^ i) * digit
            Else
                Return False
            End If
            ' The arithmetic shift copies the sign bit into the top nibble, but only four nibbles
            ' are read, so a negative Short still decodes from its own 16 bits.
            bcd = bcd >> 4
        Next i

        ' A conversion exception is written to the console and reported as False rather than
        ' thrown; four digits cannot exceed 9999.
        Try
            bin = CShort(conv_res)
        Catch ex As Exception
            Console.WriteLine("DataConvert.BCD2BIN(Short) Failure...{0}{1}", ControlChars.NewLine, ex.ToString)
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Same decoding as the Short overload; the logical shift of a UShort brings in zeros.
    ''' </summary>
    Public Shared Function BCD2BIN(ByVal bcd As UShort, ByRef bin As UShort) As Boolean
        Dim digit As Integer
        Dim conv_res As Double
        Dim i As Integer

        conv_res = 0.0

        For i = 0 To 4 - 1
            digit = bcd And 15 '&H000f
            If IsBCDDigit(digit) Then
                conv_res = conv_res + (10.0 ^ i) * digit
            Else
                Return False
            End If
            bcd = bcd >> 4
        Next i

        Try
            bin = CUShort(conv_res)
        Catch ex As Exception
            Console.WriteLine("DataConvert.BCD2BIN(UShort) Failure...{0}{1}", ControlChars.NewLine, ex.ToString)
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Eight nibbles are decoded, so the result reaches at most 99999999, which fits Integer;
    ''' &amp;H12345678 gives 12345678.
    ''' </summary>
    Public Shared Function BCD2BIN(ByVal bcd As Integer, ByRef bin As Integer) As Boolean
        Dim digit As Integer
        Dim conv_res As Double
        Dim i As Integer

        conv_res = 0.0

        For i = 0 To 8 - 1
            digit = bcd And 15 '&H000f
            If IsBCDDigit(digit) Then
                conv_res = conv_res + (10.0 ^ i) * digit
            Else
                Return False
            End If
            bcd = bcd >> 4
        Next i

        Try
            bin = CInt(conv_res)
        Catch ex As Exception
            Console.WriteLine("DataConvert.BCD2BIN(Integer) Failure...{0}{1}", ControlChars.NewLine, ex.ToString)
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Same eight-digit decoding for UInteger; the mask result is converted to Integer before the
    ''' digit test.
    ''' </summary>
    Public Shared Function BCD2BIN(ByVal bcd As UInteger, ByRef bin As UInteger) As Boolean
        Dim digit As Integer
        Dim conv_res As Double
        Dim i As Integer

        conv_res = 0.0

        For i = 0 To 8 - 1
            digit = CInt(bcd And 15) '&H000f
            If IsBCDDigit(digit) Then
                conv_res = conv_res + (10.0 ^ i) * digit
            Else
                Return False
            End If
            bcd = bcd >> 4
        Next i

        Try
            bin = CUInt(conv_res)
        Catch ex As Exception
            Console.WriteLine("DataConvert.BCD2BIN(UInteger) Failure...{0}{1}", ControlChars.NewLine, ex.ToString)
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Sixteen digits can reach 9999999999999999, above 2^53 where Double stops holding every
    ''' integer exactly, so the sum is kept in Decimal; each power of ten up to 10^15 is still exact
    ''' as a Double before CDec.
    ''' </summary>
    Public Shared Function BCD2BIN(ByVal bcd As Long, ByRef bin As Long) As Boolean
        Dim digit As Integer
        Dim conv_res As Decimal
        Dim i As Integer

        conv_res = 0D

        For i = 0 To 16 - 1
            digit = CInt(bcd And 15) '&H000f
            If IsBCDDigit(digit) Then
                conv_res = conv_res + CDec(10.0 ^ i) * digit
            Else
                Return False
            End If
            bcd = bcd >> 4
        Next i

        Try
            bin = CLng(conv_res)
        Catch ex As Exception
            Console.WriteLine("DataConvert.BCD2BIN(Long) Failure...{0}{1}", ControlChars.NewLine, ex.ToString)
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Same Decimal accumulation as the Long overload; sixteen digits always fit ULong.
    ''' </summary>
    Public Shared Function BCD2BIN(ByVal bcd As ULong, ByRef bin As ULong) As Boolean
        Dim digit As Integer
        Dim conv_res As Decimal
        Dim i As Integer

        conv_res = 0D

        For i = 0 To 16 - 1
            digit = CInt(bcd And 15UL) '&H000f
            If IsBCDDigit(digit) Then
                conv_res = conv_res + CDec(10.0 ^ i) * digit
            Else
                Return False
            End If
            bcd = bcd >> 4
        Next i

        Try
            bin = CULng(conv_res)
        Catch ex As Exception
            Console.WriteLine("DataConvert.BCD2BIN(ULong) Failure...{0}{1}", ControlChars.NewLine, ex.ToString)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Callers pass a nibble already masked to 0 to 15, so only 10 to 15 make this return False.
    ''' </summary>
    Private Shared Function IsBCDDigit(ByVal bcd As Integer) As Boolean

        If bcd < 0 OrElse 9 < bcd Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Takes decimal digits from the least significant upward, each into its own nibble: 1234 gives
    ''' &amp;H1234 (4660). The loop ends once the quotient reaches 0, so 0 gives 0; a quotient still
    ''' left after four digits means the value exceeds 9999, and False is returned with bcd
    ''' unchanged.
    ''' </summary>
    Public Shared Function BIN2BCD(ByVal bin As Short, ByRef bcd As Short) As Boolean

        Dim temp As Integer
        Dim conv_res As Double
        Dim i As Integer
        Dim digit As Integer

        conv_res = 0.0

        Try
            temp = bin
            For i = 0 To 3
                digit = temp Mod 10
                conv_res = conv_res + (16.0 ^ i) * digit
                ' Math.Floor rounds toward minus infinity, so a negative input settles at -1 and
                ' never reaches 0, making every negative bin return False.
                temp = CInt(Math.Floor(temp / 10))
                If temp = 0 Then Exit For
            Next i

            If temp <> 0 Then Return False
            ' 9999 becomes &H9999 (39321), too large for Short, so the pattern is built as UShort
            ' and reinterpreted by U2S, giving -26215.
            bcd = U2S(CUShort(conv_res))

        Catch ex As Exception
            Console.WriteLine("DataConvert.BIN2BCD(Short) Failure...{0}{1}", ControlChars.NewLine, ex.ToString)
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Same digit loop as the Short overload; the result fits UShort directly, and 10000 or more
    ''' returns False.
    ''' </summary>
    Public Shared Function BIN2BCD(ByVal bin As UShort, ByRef bcd As UShort) As Boolean

        Dim temp As Integer
        Dim conv_res As Double
        Dim i As Integer
        Dim digit As Integer

        conv_res = 0.0

        Try
            temp = bin
            For i = 0 To 3
                digit = temp Mod 10
                conv_res = conv_res + (16.0 ^ i) * digit
                temp = CInt(Math.Floor(temp / 10))
                If temp = 0 Then Exit For
            Next i

            If temp <> 0 Then Return False

            bcd = CUShort(conv_res)

        Catch ex As Exception
            Console.WriteLine("DataConvert.BIN2BCD(UShort) Failure...{0}{1}", ControlChars.NewLine, ex.ToString)
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Eight digits are packed, so 99999999 gives &amp;H99999999, which U2S stores as a negative
    ''' Integer; 100000000 or more and any negative value return False.
    ''' </summary>
    Public Shared Function BIN2BCD(ByVal bin As Integer, ByRef bcd As Integer) As Boolean

        Dim temp As Integer
        Dim conv_res As Double
        Dim i As Integer
        Dim digit As Integer

        conv_res = 0.0

        Try
            temp = bin
            For i = 0 To 7
                digit = temp Mod 10
                conv_res = conv_res + (16.0 ^ i) * digit
                temp = CInt(Math.Floor(temp / 10))
                If temp = 0 Then Exit For
            Next i

            If temp <> 0 Then Return False

            bcd = U2S(CUInt(conv_res))

        Catch ex As Exception
            Console.WriteLine("DataConvert.BIN2BCD(Integer) Failure...{0}{1}", ControlChars.NewLine, ex.ToString)
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' UInteger divided by an Integer with / yields a Double, so the quotient is floored and
    ''' converted back; an unsigned input cannot take the negative path.
    ''' </summary>
    Public Shared Function BIN2BCD(ByVal bin As UInteger, ByRef bcd As UInteger) As Boolean

        Dim temp As UInteger
        Dim conv_res As Double
        Dim i As Integer
        Dim digit As UInteger

        conv_res = 0.0

        Try
            temp = bin
            For i = 0 To 7
                digit = temp Mod 10UI
                conv_res = conv_res + (16.0 ^ i) * digit
                temp = CUInt(Math.Floor(temp / 10))
                If temp = 0UI Then Exit For
            Next i

            If temp <> 0UI Then Return False

            bcd = CUInt(conv_res)

        Catch ex As Exception
            Console.WriteLine("DataConvert.BIN2BCD(UInteger) Failure...{0}{1}", ControlChars.NewLine, ex.ToString)
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' The loop packs at most eight digits and the result passes through CUInt, so only 0 to
    ''' 99999999 give True; negatives fail as in the Short overload.
    ''' </summary>
    Public Shared Function BIN2BCD(ByVal bin As Long, ByRef bcd As Long) As Boolean

        Dim temp As Long
        Dim conv_res As Double
        Dim i As Integer
        Dim digit As Long

        conv_res = 0.0

        Try
            temp = bin
            For i = 0 To 7
                digit = temp Mod 10L
                conv_res = conv_res + (16.0 ^ i) * digit
                temp = CLng(Math.Floor(temp / 10))
                If temp = 0L Then Exit For
            Next i

            If temp <> 0L Then Return False

            bcd = CUInt(conv_res)

        Catch ex As Exception
            Console.WriteLine("DataConvert.BIN2BCD(Long) Failure...{0}{1}", ControlChars.NewLine, ex.ToString)
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' As in the Long overload, at most eight digits are packed and stored through CUInt, so values
    ''' above 99999999 return False.
    ''' </summary>
    Public Shared Function BIN2BCD(ByVal bin As ULong, ByRef bcd As ULong) As Boolean

        Dim temp As ULong
        Dim conv_res As Double
        Dim i As Integer
        Dim digit As ULong

        conv_res = 0.0

        Try
            temp = bin
            For i = 0 To 7
                digit = temp Mod 10UL
                conv_res = conv_res + (16.0 ^ i) * digit
                temp = CULng(Math.Floor(temp / 10))
                If temp = 0UL Then Exit For
            Next i

            If temp <> 0UL Then Return False

            bcd = CUInt(conv_res)

        Catch ex As Exception
            Console.WriteLine("DataConvert.BIN2BCD(ULong) Failure...{0}{1}", ControlChars.NewLine, ex.ToString)
            Return False
        End Try

        Return True

    End Function

#End Region

End Class
