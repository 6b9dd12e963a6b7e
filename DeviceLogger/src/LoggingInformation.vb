Imports CtrlLib

''' <summary>
''' The log settings that a .dls file holds (GZip of BinaryFormatter): the items, the interval in
''' ms, the folder of the CSV logs and the save condition.
''' </summary>
<Serializable()> _
Public Class LoggingInformation
    Public DevInfo As New List(Of DeviceInformation)
    Public Interval As Integer = frmSetupLog.DEF_LOG_INTERVAL
    Public SavePath As String = ""
    Public SaveCondition As New ValueCompare
    ''' <summary>
    ''' One more row is written after the save condition turns false.
    ''' </summary>
    Public SaveLastFlag As Boolean = False

    ''' <summary>
    ''' A deep copy, so that a dialog can edit it and a cancel leaves this one as it was.
    ''' </summary>
    Public Function Clone() As LoggingInformation
        Dim info As New LoggingInformation
        For Each di As DeviceInformation In DevInfo
            info.DevInfo.Add(di.Clone)
        Next
        info.Interval = Interval
        info.SavePath = SavePath
        info.SaveCondition = DirectCast(SaveCondition.Clone, ValueCompare)
        info.SaveLastFlag = SaveLastFlag
        Return info
    End Function

    Public Function HasInfo() As Boolean
        Return DevInfo.Count > 0 AndAlso SavePath <> ""
    End Function

    ''' <summary>
    ''' Repairs what an older or partial file left empty or out of range.
    ''' </summary>
    Public Sub CheckDataVersion()
        If DevInfo Is Nothing Then DevInfo = New List(Of DeviceInformation)
        If SaveCondition Is Nothing Then SaveCondition = New ValueCompare
        If SavePath Is Nothing Then SavePath = ""
        If Interval < frmSetupLog.MIN_LOG_INTERVAL OrElse frmSetupLog.MAX_LOG_INTERVAL < Interval Then Interval = frmSetupLog.DEF_LOG_INTERVAL
    End Sub

    ''' <summary>
    ''' Bit i is set when connection i is used by an item or by the save condition.
    ''' </summary>
    Public Function GetConnectionInfo() As Integer
        Dim mask As Integer = 0
        Dim devs As New List(Of String)
        For Each di As DeviceInformation In DevInfo
            devs.Add(di.Device)
        Next
        If SaveCondition.Use Then devs.Add(SaveCondition.Device)
        For Each dev As String In devs
            mask = mask Or (1 << Math.Max(0, Math.Min(7, PLCDev.GetConnectionNumber(dev))))
        Next
        Return mask
    End Function

    ''' <summary>
    ''' The read list for PLCRandomRead, keyed "device@words" as MakeRecordData and
    ''' StoreConditionValue read it.
    ''' </summary>
    Public Function MakeDevInfo() As Dictionary(Of String, PLCRandomRead.ItemInformation)
        Dim dic As New Dictionary(Of String, PLCRandomRead.ItemInformation)
        Dim rr As New PLCRandomRead
        For Each di As DeviceInformation In DevInfo
            If di.ValueType = DeviceInformation.DataType.BIT Then
                Dim vc As New ValueCompare
                vc.Use = True
                vc.Device = di.Device
                vc.ValueType = ValueCompare.DataType.BIT
                rr.AddInfo(vc, dic)
            Else
                Dim dd As New DevData
                dd.Device = di.Device
                Select Case di.ValueType
                    Case DeviceInformation.DataType.INT16 : dd.DataType = DevData.DatType.INT16
                    Case DeviceInformation.DataType.UINT16 : dd.DataType = DevData.DatType.UINT16
                    Case DeviceInformation.DataType.INT32 : dd.DataType = DevData.DatType.INT32
                    Case DeviceInformation.DataType.UINT32 : dd.DataType = DevData.DatType.UINT32
                    Case DeviceInformation.DataType.FLT : dd.DataType = DevData.DatType.FLT
                    Case DeviceInformation.DataType.LFLT : dd.DataType = DevData.DatType.LFLT
                End Select
                rr.AddInfo(dd, dic)
            End If
        Next
        rr.AddInfo(SaveCondition, dic)
        Return dic
    End Function
End Class
