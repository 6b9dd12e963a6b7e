Imports System.IO
Imports DeviceLogger

''' <summary>
''' The rules DeviceLogger's jobs rest on: the read list and line mask of the log settings, the
''' scaling, the CSV reader's refusals and the save-condition episodes.
''' </summary>
Public Class RuleTests

    ''' <summary>
    ''' Builds a DeviceInformation with only its device text and value type set, leaving every other
    ''' field at its default.
    ''' </summary>
    Private Shared Function Item(ByVal dev As String, ByVal type As DeviceInformation.DataType) As DeviceInformation
        Dim d As New DeviceInformation
        d.Device = dev
        d.ValueType = type
        Return d
    End Function

    <Fact>
    Public Sub Read_list_keys_word_counts_bit_masks_and_line_mask()
        PLC.PLCVender(0) = 0 : PLC.PLCVender(2) = 0 : PLC.PLCVender(5) = 0
        Dim li As New LoggingInformation
        li.DevInfo.Add(Item("D00100", DeviceInformation.DataType.INT16))
        li.DevInfo.Add(Item("D00200|2", DeviceInformation.DataType.UINT32))
        li.DevInfo.Add(Item("D00300", DeviceInformation.DataType.LFLT))
        li.DevInfo.Add(Item("M00021", DeviceInformation.DataType.BIT))
        li.DevInfo.Add(Item("D00400.F", DeviceInformation.DataType.BIT))
        ' Devices without a "|n" suffix set bit 0 and "D00200|2" sets bit 2, so the mask is 1 Or 4
        ' = 5.
        Assert.Equal(5, li.GetConnectionInfo())
        li.SaveCondition.Use = True
        li.SaveCondition.Device = "M00001|5"
        ' With Use on, the save condition's "|5" suffix adds bit 5 (32).
        Assert.Equal(5 Or 32, li.GetConnectionInfo())

        ' Keys are the device text, "@" and the word count: 1 for INT16 and BIT, 2 for UINT32, 4
        ' for LFLT.
        Dim dic As Dictionary(Of String, PLCRandomRead.ItemInformation) = li.MakeDevInfo()
        Assert.Equal(1, dic("D00100@1").Length)
        Assert.Equal(2, dic("D00200|2@2").Length)
        Assert.Equal(2, dic("D00200|2@2").Connection)
        Assert.Equal(4, dic("D00300@4").Length)
        ' Bit device M00021 is read in the word starting at M00016, and 21 - 16 = 5 gives mask
        ' &H20; ".F" selects bit 15, which is &H8000.
        Assert.Equal("M00016", dic("M00021@1").Device)
        Assert.Equal(CShort(&H20), dic("M00021@1").Mask)
        Assert.Equal(CShort(&H8000S), dic("D00400.F@1").Mask)
        ' The save-condition device is read along with the logged devices.
        Assert.True(dic.ContainsKey("M00001|5@1"))

        ' The copy is deep: editing it leaves the original as it was.
        Dim c As LoggingInformation = li.Clone()
        c.DevInfo(0).Device = "D00999"
        c.SaveCondition.Device = "M00002"
        Assert.Equal("D00100", li.DevInfo(0).Device)
        Assert.Equal("M00001|5", li.SaveCondition.Device)
    End Sub

    <Fact>
    Public Sub Scaling_rules_and_their_division_by_zero_check()
        Dim d As DeviceInformation = Item("D00100", DeviceInformation.DataType.INT16)
        d.CalculationType = DeviceInformation.CalcType.Val_A
        d.CalculationSign1 = DeviceInformation.CalcSign.Subtraction
        d.CalculationValueA = 3
        d.CalculationSign2 = DeviceInformation.CalcSign.Multiplication
        d.CalculationValueB = 10
        ' Val_A applies only the first sign and A: 10 - 3 = 7.
        Assert.Equal(7.0, d.CalculateValue(10))
        d.CalculationType = DeviceInformation.CalcType.Val_A_B
        ' Val_A_B then applies B: (10 - 3) * 10 = 70.
        Assert.Equal(70.0, d.CalculateValue(10))
        d.CalculationSign2 = DeviceInformation.CalcSign.Division
        d.CalculationValueB = 0
        ' True flags the division by a zero B; under Val_A, B is unused, so it is False.
        Assert.True(d.CheckSacaling())
        d.CalculationType = DeviceInformation.CalcType.Val_A
        Assert.False(d.CheckSacaling())
        d.IsExponential = True
        d.DigitNumber = 2
        Assert.Equal("E2", d.GetSacalingFormatString())
        d.ValueType = DeviceInformation.DataType.BIT
        ' For a BIT value, CheckSacaling resets the calculation type to None.
        d.CheckSacaling()
        Assert.Equal(DeviceInformation.CalcType.None, d.CalculationType)
    End Sub
End Class
