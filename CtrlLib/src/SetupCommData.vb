''' <summary>
''' Holds one channel's communication settings (vendor, protocol, timeout, network, serial and
''' per-protocol addressing values) and moves them between three places: PLC's per-channel arrays,
''' this object's public fields, and the INI section "Setting" followed by the channel number. A
''' usual sequence is: construct from a channel (or call ReadFromMemory), overlay values with
''' ReadFromFile, edit the fields, then call ApplyToMemory and WriteToFile. Every member that takes
''' a channel number clamps it into 0..7, except ReadFromMemory, which relies on its caller for
''' that. ReadAndApplyAllSettings skips the instance fields entirely: it loads all eight sections
''' straight into PLC and returns the channel names.
''' </summary>
Public Class SetupCommData


    ''' <summary>
    ''' The section name gets the channel number appended, so channel 3 is stored under "Setting3".
    ''' The key strings below must stay identical across ReadFromFile, WriteToFile and
    ''' ReadAndApplyAllSettings, or saved values will no longer be read back.
    ''' </summary>
    Private Const INI_SECTION As String = "Setting"
    Private Const INI_KEY_NAME As String = "Name"
    Private Const INI_KEY_VENDER As String = "Vender"
    Private Const INI_KEY_PROTOCOL As String = "Protocol"
    Private Const INI_KEY_TMOUT As String = "Timeout"
    Private Const INI_KEY_IsASCII As String = "Ascii"
    Private Const INI_KEY_IsUDP As String = "UDP"
    Private Const INI_KEY_IP As String = "IPAddress"
    Private Const INI_KEY_PORT As String = "Port"
    Private Const INI_KEY_BIND As String = "BindPort"
    Private Const INI_KEY_COM_PORT As String = "COMPort"
    Private Const INI_KEY_BAUD_RATE As String = "BaudRate"
    Private Const INI_KEY_PARITY As String = "Parity"
    Private Const INI_KEY_DATA_BIT As String = "DataBit"
    Private Const INI_KEY_STOP_BIT As String = "StopBit"

    Private Const INI_KEY_MC_FORMAT As String = "MCFormat"
    Private Const INI_KEY_MC_ACC_TYPE As String = "MCAccess"
    Private Const INI_KEY_MC_NETWORK As String = "MCNetwork"
    Private Const INI_KEY_MC_PC_NUM As String = "MCPCNumber"
    Private Const INI_KEY_MC_REQ_IO As String = "MCRequestIO"
    Private Const INI_KEY_MC_REQ_STN As String = "MCRequestSTN"
    Private Const INI_KEY_MC_CPU As String = "MCCPUTimer"
    Private Const INI_KEY_MC_C24 As String = "MCC24"
    Private Const INI_KEY_MC_SUM As String = "MCSum"

    Private Const INI_KEY_FINS_GCT As String = "FINSCCT"
    Private Const INI_KEY_FINS_DNA As String = "FINSDNA"
    Private Const INI_KEY_FINS_DA1 As String = "FINSDA1"
    Private Const INI_KEY_FINS_DA2 As String = "FINSDA2"
    Private Const INI_KEY_FINS_SNA As String = "FINSSNA"
    Private Const INI_KEY_FINS_SA1 As String = "FINSSA1"
    Private Const INI_KEY_FINS_SA2 As String = "FINSSA2"
    Private Const INI_KEY_FINS_UNIT As String = "FINSUnit"
    Private Const INI_KEY_FINS_RES_WAIT As String = "FINSResWait"
    Private Const INI_KEY_HI As String = ""

    Private Const INI_KEY_PC_CPU As String = "PCCPU"
    Private Const INI_KEY_PC_STATION As String = "PCStation"
    Private Const INI_KEY_PC_WAIT As String = "PCWait"


    ''' <summary>
    ''' Name travels only through the INI file. ReadFromMemory and ApplyToMemory never touch it, so
    ''' it stays empty unless ReadFromFile finds a Name entry or a caller sets it.
    ''' </summary>
    Public Name As String = ""

    Public Vender As Integer
    Public Protocol As Integer
    Public Timeout As Integer

    Public IsAscii As Boolean
    Public IsUDP As Boolean
    Public IPAddress As String
    Public Port As Integer
    Public BindPort As Integer
    ''' <summary>
    ''' BindAdapter moves only between this object and PLC. No INI key reads or writes it, so it
    ''' does not survive a WriteToFile/ReadFromFile round trip.
    ''' </summary>
    Public BindAdapter As String

    Public COMPort As Integer
    Public BaudRate As Integer
    Public Parity As Integer
    Public DataBit As Integer
    Public StopBit As Integer


    Public MCFormat As Integer
    Public AccessStnType As Integer
    Public NetworkNumber As Integer
    Public PCNumber As Integer
    Public RequestIONo As Integer
    Public RequestStnNo As Integer
    Public CpuWatchTimer As Integer
    Public StnNoC24 As Integer
    Public NoSumCheckFlag As Boolean

    Public GCT As Integer
    Public DNA As Integer
    Public DA1 As Integer
    Public DA2 As Integer
    Public SNA As Integer
    Public SA1 As Integer
    Public SA2 As Integer

    Public UnitNumber As Integer
    Public ResponseWaitTime As Integer
    Public Dummy As Integer

    Public CPUNumber As Integer
    Public StationNo As Integer
    Public WaitTimer As Integer



    ''' <summary>
    ''' Leaves every field at its default (zero, False, Nothing, or an empty Name), for callers that
    ''' fill the object from a file or set the fields by hand.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Clamps the channel before loading: -2 becomes 0 and 12 becomes 7. An out-of-range number
    ''' therefore selects the nearest end channel instead of failing.
    ''' </summary>
    Public Sub New(ByVal cn As Integer)
        If cn < 0 Then cn = 0
        If cn >= 8 Then cn = 7
        Me.ReadFromMemory(cn)

    End Sub

    ''' <summary>
    ''' Copies each per-channel PLC entry into its matching field. This method does not clamp cn, so
    ''' any caller other than the constructor must pass a value from 0 to 7. Name is not part of the
    ''' copy.
    ''' </summary>
    Public Sub ReadFromMemory(ByVal cn As Integer)
        Me.Vender = PLC.PLCVender(cn)
        Me.Protocol = PLC.Protocol(cn)
        Me.Timeout = PLC.Timeout(cn)

        Me.IsAscii = PLC.IsAscii(cn)
        Me.IsUDP = PLC.IsUDP(cn)
        Me.IPAddress = PLC.IPAddress(cn)
        Me.Port = PLC.PortNumber(cn)
        Me.BindPort = PLC.BindPortNumber(cn)
        Me.BindAdapter = PLC.BindAdapter(cn)

        Me.COMPort = PLC.COMPort(cn)
        Me.BaudRate = PLC.BaudRate(cn)
        Me.Parity = PLC.Parity(cn)
        Me.DataBit = PLC.DataBit(cn)
        Me.StopBit = PLC.StopBit(cn)

        Me.MCFormat = PLC.MCFormat(cn)
        Me.AccessStnType = PLC.AccessStnType(cn)
        Me.NetworkNumber = PLC.NetworkNumber(cn)
        Me.PCNumber = PLC.PCNumber(cn)
        Me.RequestIONo = PLC.RequestIONo(cn)
        Me.RequestStnNo = PLC.RequestStnNo(cn)
        Me.CpuWatchTimer = PLC.CpuWatchTimer(cn)
        Me.StnNoC24 = PLC.StnNoC24(cn)
        Me.NoSumCheckFlag = PLC.NoSumCheckFlag(cn)

        Me.GCT = PLC.GCT(cn)
        Me.DNA = PLC.DNA(cn)
        Me.DA1 = PLC.DA1(cn)
        Me.DA2 = PLC.DA2(cn)
        Me.SNA = PLC.SNA(cn)
        Me.SA1 = PLC.SA1(cn)
        Me.SA2 = PLC.SA2(cn)

        Me.UnitNumber = PLC.UnitNumber(cn)
        Me.ResponseWaitTime = PLC.ResponseWaitTime(cn)

        Me.CPUNumber = PLC.CPUNumber(cn)
        Me.StationNo = PLC.StationNo(cn)
        Me.WaitTimer = PLC.WaitTimer(cn)

    End Sub

    ''' <summary>
    ''' Mirrors ReadFromMemory by writing every field back into PLC's slot for the clamped channel.
    ''' A ReadFromMemory, edit, ApplyToMemory sequence therefore changes only the values that were
    ''' edited, and Name is not stored.
    ''' </summary>
    Public Sub ApplyToMemory(ByVal cn As Integer)
        If cn < 0 Then cn = 0
        If cn >= 8 Then cn = 7

        PLC.PLCVender(cn) = Me.Vender
        PLC.Protocol(cn) = Me.Protocol
        PLC.Timeout(cn) = Me.Timeout

        PLC.IsAscii(cn) = Me.IsAscii
        PLC.IsUDP(cn) = Me.IsUDP
        PLC.IPAddress(cn) = Me.IPAddress
        PLC.PortNumber(cn) = Me.Port
        PLC.BindPortNumber(cn) = Me.BindPort
        PLC.BindAdapter(cn) = Me.BindAdapter

        PLC.COMPort(cn) = Me.COMPort
        PLC.BaudRate(cn) = Me.BaudRate
        PLC.Parity(cn) = Me.Parity
        PLC.DataBit(cn) = Me.DataBit
        PLC.StopBit(cn) = Me.StopBit

        PLC.MCFormat(cn) = Me.MCFormat
        PLC.AccessStnType(cn) = Me.AccessStnType
        PLC.NetworkNumber(cn) = Me.NetworkNumber
        PLC.PCNumber(cn) = Me.PCNumber
        PLC.RequestIONo(cn) = Me.RequestIONo
        PLC.RequestStnNo(cn) = Me.RequestStnNo
        PLC.CpuWatchTimer(cn) = Me.CpuWatchTimer
        PLC.StnNoC24(cn) = Me.StnNoC24
        PLC.NoSumCheckFlag(cn) = Me.NoSumCheckFlag

        PLC.GCT(cn) = Me.GCT
        PLC.DNA(cn) = Me.DNA
        PLC.DA1(cn) = Me.DA1
        PLC.DA2(cn) = Me.DA2
        PLC.SNA(cn) = Me.SNA
        PLC.SA1(cn) = Me.SA1
        PLC.SA2(cn) = Me.SA2

        PLC.UnitNumber(cn) = Me.UnitNumber
        PLC.ResponseWaitTime(cn) = Me.ResponseWaitTime

        PLC.CPUNumber(cn) = Me.CPUNumber
        PLC.StationNo(cn) = Me.StationNo
        PLC.WaitTimer(cn) = Me.WaitTimer


    End Sub

    ''' <summary>
    ''' Overlays values from the channel's section onto the current fields. Keys missing from the
    ''' section keep whatever the object already held, which is why this is usually called after the
    ''' constructor or ReadFromMemory. A missing file, or a section that GetValueSection returns as
    ''' Nothing, leaves the object unchanged.
    ''' </summary>
    Public Sub ReadFromFile(ByVal path As String, ByVal cn As Integer)

        If cn < 0 Then cn = 0
        If cn >= 8 Then cn = 7
        If Not System.IO.File.Exists(path) Then Exit Sub


        Dim tmp As Integer
        Dim key As String
        Dim Value As String
        Dim ia As New IniFileAccess(path)
        Dim lines() As String = ia.GetValueSection(INI_SECTION & cn.ToString)
        If lines Is Nothing Then Exit Sub
        For Each line As String In lines
            ' A line is used only if "=" appears after at least one character, so blank lines,
            ' lines without "=" and lines starting with "=" are skipped. Value is everything after
            ' the first "=": "Name=A=B" gives Name "A=B". Neither key nor value is trimmed before
            ' the key comparison.
            If line.IndexOf("=") > 0 Then
                key = line.Substring(0, line.IndexOf("="))
                Value = line.Substring(line.IndexOf("=") + 1)
                ' The branch depends on whether the value parses as an integer. Numeric fields are
                ' set only from parseable values, so "Port=abc" leaves Port unchanged, while the
                ' text fields are handled in the Else branch.
                If Integer.TryParse(Value, tmp) Then
                    Select Case key
                        ' Name appears in both branches so that a purely numeric name such as
                        ' "101" is still read.
                        Case INI_KEY_NAME : Name = Value

                        Case INI_KEY_VENDER : Me.Vender = tmp
                        Case INI_KEY_PROTOCOL : Me.Protocol = tmp
                        Case INI_KEY_TMOUT : Me.Timeout = tmp

                        Case INI_KEY_IsASCII
                            ' Any nonzero number counts as true: "Ascii=2" and "Ascii=-1" both set
                            ' IsAscii, and only 0 clears it. WriteToFile writes only 1 or 0.
                            If tmp <> 0 Then Me.IsAscii = True Else IsAscii = False
                        Case INI_KEY_IsUDP
                            If tmp <> 0 Then Me.IsUDP = True Else Me.IsUDP = False

                        Case INI_KEY_PORT : Me.Port = tmp
                        Case INI_KEY_BIND : Me.BindPort = tmp
                        Case INI_KEY_COM_PORT : Me.COMPort = tmp
                        Case INI_KEY_BAUD_RATE : Me.BaudRate = tmp
                        Case INI_KEY_PARITY : Me.Parity = tmp
                        Case INI_KEY_DATA_BIT : Me.DataBit = tmp
                        Case INI_KEY_STOP_BIT : Me.StopBit = tmp


                        Case INI_KEY_MC_FORMAT : Me.MCFormat = tmp
                        Case INI_KEY_MC_ACC_TYPE : Me.AccessStnType = tmp
                        Case INI_KEY_MC_NETWORK : Me.NetworkNumber = tmp
                        Case INI_KEY_MC_PC_NUM : Me.PCNumber = tmp
                        Case INI_KEY_MC_REQ_IO : Me.RequestIONo = tmp
                        Case INI_KEY_MC_REQ_STN : Me.RequestStnNo = tmp
                        Case INI_KEY_MC_CPU : Me.CpuWatchTimer = tmp
                        Case INI_KEY_MC_C24 : Me.StnNoC24 = tmp
                        Case INI_KEY_MC_SUM
                            If tmp <> 0 Then Me.NoSumCheckFlag = True Else Me.NoSumCheckFlag = False

                        Case INI_KEY_FINS_GCT : Me.GCT = tmp
                        Case INI_KEY_FINS_DNA : Me.DNA = tmp
                        Case INI_KEY_FINS_SNA : Me.SNA = tmp
                        Case INI_KEY_FINS_SA1 : Me.SA1 = tmp
                        Case INI_KEY_FINS_SA2 : Me.SA2 = tmp
                        Case INI_KEY_FINS_DA1 : Me.DA1 = tmp
                        Case INI_KEY_FINS_DA2 : Me.DA2 = tmp
                        Case INI_KEY_FINS_UNIT : Me.UnitNumber = tmp
                        Case INI_KEY_FINS_RES_WAIT : Me.ResponseWaitTime = tmp

                        Case INI_KEY_PC_CPU : Me.CPUNumber = tmp
                        Case INI_KEY_PC_STATION : Me.StationNo = tmp
                        Case INI_KEY_PC_WAIT : Me.WaitTimer = tmp
                    End Select
                Else
                    Select Case key
                        Case INI_KEY_NAME : Name = Value
                        Case INI_KEY_IP : Me.IPAddress = Value
                    End Select
                End If
            End If
        Next
        ia = Nothing
    End Sub
    ''' <summary>
    ''' Builds the whole section as "key=value" lines in a fixed order and passes them to
    ''' IniFileAccess under "Setting" plus the clamped channel. Booleans are written as 1 or 0,
    ''' which ReadFromFile maps back to the same values.
    ''' </summary>
    Public Sub WriteToFile(ByVal path As String, ByVal cn As Integer)
        If cn < 0 Then cn = 0
        If cn >= 8 Then cn = 7

        Dim lines As New List(Of String)
        ' Concatenating a Nothing string gives an empty value, so "Name=" is written. Reading it
        ' back sets Name to an empty string.
        lines.Add(INI_KEY_NAME & "=" & Name)

        lines.Add(INI_KEY_VENDER & "=" & Me.Vender.ToString)
        lines.Add(INI_KEY_PROTOCOL & "=" & Me.Protocol.ToString)
        lines.Add(INI_KEY_TMOUT & "=" & Me.Timeout.ToString)

        If Me.IsAscii Then lines.Add(INI_KEY_IsASCII & "=1") Else lines.Add(INI_KEY_IsASCII & "=0")
        If Me.IsUDP Then lines.Add(INI_KEY_IsUDP & "=1") Else lines.Add(INI_KEY_IsUDP & "=0")

        ' A Nothing IPAddress is written as "IPAddress=". ReadFromFile then reads that back as an
        ' empty string, not Nothing.
        lines.Add(INI_KEY_IP & "=" & Me.IPAddress)
        lines.Add(INI_KEY_PORT & "=" & Me.Port.ToString)
        lines.Add(INI_KEY_BIND & "=" & Me.BindPort.ToString)

        lines.Add(INI_KEY_COM_PORT & "=" & Me.COMPort.ToString)
        lines.Add(INI_KEY_BAUD_RATE & "=" & Me.BaudRate.ToString)
        lines.Add(INI_KEY_PARITY & "=" & Me.Parity.ToString)
        lines.Add(INI_KEY_DATA_BIT & "=" & Me.DataBit.ToString)
        lines.Add(INI_KEY_STOP_BIT & "=" & Me.StopBit.ToString)

        lines.Add(INI_KEY_MC_FORMAT & "=" & Me.MCFormat.ToString)
        lines.Add(INI_KEY_MC_ACC_TYPE & "=" & Me.AccessStnType.ToString)
        lines.Add(INI_KEY_MC_NETWORK & "=" & Me.NetworkNumber.ToString)
        lines.Add(INI_KEY_MC_PC_NUM & "=" & Me.PCNumber.ToString)
        lines.Add(INI_KEY_MC_REQ_IO & "=" & Me.RequestIONo.ToString)
        lines.Add(INI_KEY_MC_REQ_STN & "=" & Me.RequestStnNo.ToString)
        lines.Add(INI_KEY_MC_CPU & "=" & Me.CpuWatchTimer.ToString)
        lines.Add(INI_KEY_MC_C24 & "=" & Me.StnNoC24.ToString)
        If Me.NoSumCheckFlag Then lines.Add(INI_KEY_MC_SUM & "=1") Else lines.Add(INI_KEY_MC_SUM & "=0")

        lines.Add(INI_KEY_FINS_GCT & "=" & Me.GCT.ToString)
        lines.Add(INI_KEY_FINS_DNA & "=" & Me.DNA.ToString)
        lines.Add(INI_KEY_FINS_SNA & "=" & Me.SNA.ToString)
        lines.Add(INI_KEY_FINS_SA1 & "=" & Me.SA1.ToString)
        lines.Add(INI_KEY_FINS_SA2 & "=" & Me.SA2.ToString)
        lines.Add(INI_KEY_FINS_DA1 & "=" & Me.DA1.ToString)
        lines.Add(INI_KEY_FINS_DA2 & "=" & Me.DA2.ToString)
        lines.Add(INI_KEY_FINS_UNIT & "=" & Me.UnitNumber.ToString)
        lines.Add(INI_KEY_FINS_RES_WAIT & "=" & Me.ResponseWaitTime.ToString)

        lines.Add(INI_KEY_PC_CPU & "=" & Me.CPUNumber.ToString)
        lines.Add(INI_KEY_PC_STATION & "=" & Me.StationNo.ToString)
        lines.Add(INI_KEY_PC_WAIT & "=" & Me.WaitTimer.ToString)

        Dim ia As New IniFileAccess(path)
        ' The keys written here are the ones ReadFromFile recognises. BindAdapter has no key and
        ' is left out.
        ia.SetValueSection(INI_SECTION & cn.ToString, lines.ToArray)
        ia = Nothing

    End Sub

    ''' <summary>
    ''' Reads all eight sections in one pass and writes each recognised value directly into PLC for
    ''' its channel, with no instance involved. It returns each channel's Name by index; ret(7)
    ''' declares eight slots, numbered 0 to 7.
    ''' </summary>
    Public Shared Function ReadAndApplyAllSettings(ByVal path As String) As String()
        Dim ret(7) As String
        ' If the file does not exist, every slot of the returned array is Nothing and PLC is
        ' untouched.
        If Not System.IO.File.Exists(path) Then Return ret

        Dim tmp As Integer
        Dim key As String
        Dim Value As String
        Dim ia As New IniFileAccess(path)
        For cn As Integer = 0 To 7
            ' A channel whose section is missing keeps its current PLC values, and its name slot
            ' stays Nothing.
            Dim lines() As String = ia.GetValueSection(INI_SECTION & cn.ToString)
            If lines IsNot Nothing Then
                For Each line As String In lines
                    ' Uses the same line rules as ReadFromFile: "=" must follow at least one
                    ' character, the value is everything after the first "=", and numeric keys
                    ' take effect only when the value parses as an integer.
                    If line.IndexOf("=") > 0 Then
                        key = line.Substring(0, line.IndexOf("="))
                        Value = line.Substring(line.IndexOf("=") + 1)
                        If Integer.TryParse(Value, tmp) Then
                            Select Case key
                                ' Names go only into the returned array, at the channel's index. A
                                ' later Name line in the same section overwrites an earlier one.
                                Case INI_KEY_NAME : ret(cn) = Value

                                Case INI_KEY_VENDER : PLC.PLCVender(cn) = tmp
                                Case INI_KEY_PROTOCOL : PLC.Protocol(cn) = tmp
                                Case INI_KEY_TMOUT : PLC.Timeout(cn) = tmp

                                Case INI_KEY_IsASCII
                                    ' As in ReadFromFile, any nonzero value sets the flag and only
                                    ' 0 clears it, so a file written by WriteToFile reloads to the
                                    ' same PLC values.
                                    If tmp <> 0 Then PLC.IsAscii(cn) = True Else PLC.IsAscii(cn) = False
                                Case INI_KEY_IsUDP
                                    If tmp <> 0 Then PLC.IsUDP(cn) = True Else PLC.IsUDP(cn) = False

                                Case INI_KEY_PORT : PLC.PortNumber(cn) = tmp
                                Case INI_KEY_BIND : PLC.BindPortNumber(cn) = tmp
                                Case INI_KEY_COM_PORT : PLC.COMPort(cn) = tmp
                                Case INI_KEY_BAUD_RATE : PLC.BaudRate(cn) = tmp
                                Case INI_KEY_PARITY : PLC.Parity(cn) = tmp
                                Case INI_KEY_DATA_BIT : PLC.DataBit(cn) = tmp
                                Case INI_KEY_STOP_BIT : PLC.StopBit(cn) = tmp


                                Case INI_KEY_MC_FORMAT : PLC.MCFormat(cn) = tmp
                                Case INI_KEY_MC_ACC_TYPE : PLC.AccessStnType(cn) = tmp
                                Case INI_KEY_MC_NETWORK : PLC.NetworkNumber(cn) = tmp
                                Case INI_KEY_MC_PC_NUM : PLC.PCNumber(cn) = tmp
                                Case INI_KEY_MC_REQ_IO : PLC.RequestIONo(cn) = tmp
                                Case INI_KEY_MC_REQ_STN : PLC.RequestStnNo(cn) = tmp
                                Case INI_KEY_MC_CPU : PLC.CpuWatchTimer(cn) = tmp
                                Case INI_KEY_MC_C24 : PLC.StnNoC24(cn) = tmp
                                Case INI_KEY_MC_SUM
                                    If tmp <> 0 Then PLC.NoSumCheckFlag(cn) = True Else PLC.NoSumCheckFlag(cn) = False

                                Case INI_KEY_FINS_GCT : PLC.GCT(cn) = tmp
                                Case INI_KEY_FINS_DNA : PLC.DNA(cn) = tmp
                                Case INI_KEY_FINS_SNA : PLC.SNA(cn) = tmp
                                Case INI_KEY_FINS_SA1 : PLC.SA1(cn) = tmp
                                Case INI_KEY_FINS_SA2 : PLC.SA2(cn) = tmp
                                Case INI_KEY_FINS_DA1 : PLC.DA1(cn) = tmp
                                Case INI_KEY_FINS_DA2 : PLC.DA2(cn) = tmp
                                Case INI_KEY_FINS_UNIT : PLC.UnitNumber(cn) = tmp
                                Case INI_KEY_FINS_RES_WAIT : PLC.ResponseWaitTime(cn) = tmp

                                Case INI_KEY_PC_CPU : PLC.CPUNumber(cn) = tmp
                                Case INI_KEY_PC_STATION : PLC.StationNo(cn) = tmp
                                Case INI_KEY_PC_WAIT : PLC.WaitTimer(cn) = tmp

                            End Select
                        Else
                            Select Case key
                                Case INI_KEY_NAME : ret(cn) = Value
                                ' IPAddress is taken from the non-numeric branch, just as
                                ' ReadFromFile does, so a dotted address reaches PLC unchanged.
                                Case INI_KEY_IP : PLC.IPAddress(cn) = Value
                            End Select
                        End If
                    End If
                Next
            End If
        Next

        ia = Nothing
        Return ret
    End Function

End Class
