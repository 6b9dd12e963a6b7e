''' <summary>
''' Holds one PLC command as an action kind, a start device and an integer value. GetDeviceName
''' reports which device names the action needs, so callers can check them in advance, and SendToPLC
''' carries the action out through PLC bit or block-write calls, logging any non-zero status and
''' returning False. Clone, CoptyTo and EqualsValue copy and compare the three fields, so a caller
''' can keep a snapshot and later tell whether the settings changed. The setters store values
''' without validation and raise no events.
''' </summary>
<System.ComponentModel.DefaultProperty("Device")> _
Public Class CmdAct
    Implements ICloneable
    '
    'Member-----------------------------------------------------------------------------
    '動作の種類
    Public Enum ActType
        ''' <summary>
        ''' The members take the values 0 to 8 in declaration order, with NOP as 0; the DefaultValue
        ''' attribute on Action refers to NOP by name.
        ''' </summary>
        <System.ComponentModel.Description("動作なし")> _
        NOP     '動作なし
        <System.ComponentModel.Description("ビットモーメンタリ")> _
        BitOnOff    'momentary writing
        <System.ComponentModel.Description("ビットセット")> _
        BitSet      'SetBit
        <System.ComponentModel.Description("ビットリセット")> _
        BitReset    'ResetBit
        <System.ComponentModel.Description("ビット反転")> _
        BitReverse  'ReverseBit
        <System.ComponentModel.Description("符号付2Byteデータ書込")> _
        DataINT16   '符号付2Byte
        <System.ComponentModel.Description("符号無2Byteデータ書込")> _
        DataUINT16  '符号無2Byte
        <System.ComponentModel.Description("符号付4Byteデータ書込")> _
        DataINT32   '符号付4Byte
        <System.ComponentModel.Description("符号無4Byteデータ書込")> _
        DataUINT32  '符号無4Byte
    End Enum
    '
    Private _Act As ActType = ActType.NOP 'Action
    Private _Dev As String = ""         'デバイス
    Private _Val As Integer = 0        '値
    '
    'Constructor-----------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()
    End Sub
    'Peropaties-----------------------------------------------------------------------------
    '
    '動作を指定します。初期設定は"NOP".
    '
    <System.ComponentModel.Category("コマンド動作"), _
     System.ComponentModel.DefaultValue(GetType(ActType), "NOP"), _
     System.ComponentModel.Description("コマンド動作を指定します。")> _
    Public Property Action() As ActType
        Get
            Return _Act
        End Get
        Set(ByVal Value As ActType)
            _Act = Value
        End Set
    End Property
    '
    '動作デバイスを指定します。初期設定は"".
    '
    <System.ComponentModel.Category("コマンド動作"), _
     System.ComponentModel.Editor(GetType(DeviceEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     System.ComponentModel.DefaultValue(""), _
     System.ComponentModel.Description("コマンドのデバイスを指定します。")> _
    Public Property Device() As String
        Get
            Return _Dev
        End Get
        Set(ByVal Value As String)
            _Dev = Value
        End Set
    End Property
    '
    '値にはバイナリ値を指定します。
    '初期設定は0.
    '
    <System.ComponentModel.Category("コマンド動作"), _
     System.ComponentModel.DefaultValue(0), _
     System.ComponentModel.Description("書込デバイスを指定します。")> _
    Public Property Value() As Integer
        Get
            Return _Val
        End Get
        Set(ByVal Value As Integer)
            _Val = Value
        End Set
    End Property
    'Method-----------------------------------------------------------------------------
    '
    '必要デバイス名を取得します。
    'ハンドル初期化時に必要チェックのため使用します。
    '
    Public Function GetDeviceName() As String()
        ' The result stays Nothing for NOP, for any other unmatched action, or when the device
        ' check fails, so callers must treat Nothing as "no devices".
        Dim DevName() As String = Nothing
        ' The name is rebuilt at offset 0 before any check, and this rebuilt form, not _Dev, is
        ' what gets returned.
        Dim Dev As String = PLCDev.RebuildDevice(_Dev, 0)
        '
        Select Case _Act
            Case ActType.BitOnOff, ActType.BitSet, _
                    ActType.BitReset, ActType.BitReverse
                If PLCDev.IsBitDev(Dev) Then
                    ReDim DevName(0)
                    DevName(0) = Dev
                End If
            Case ActType.DataINT16, ActType.DataUINT16
                If PLCDev.IsWordAvailable(Dev) Then
                    ReDim DevName(0)
                    DevName(0) = Dev
                End If
            Case ActType.DataINT32, ActType.DataUINT32
                If PLCDev.IsWordAvailable(Dev) Then
                    ' 32-bit actions occupy two consecutive words, so the second name is built at
                    ' offset 1 from the rebuilt first name.
                    ReDim DevName(1)
                    DevName(0) = Dev
                    DevName(1) = PLCDev.RebuildDevice(Dev, 1)
                End If
        End Select
        '
        Return DevName
    End Function
    '
    'データ送信を行う場合に呼び出されます。
    '戻り値には成否の結果が返されます。正常終了の場合,True.
    '
    Public Function SendToPLC(ByVal fDown As Boolean) As Boolean
        Dim ret As Integer  'ret status
        '
        Select Case _Act
            Case ActType.BitOnOff
                ' BitOnOff follows the press state: fDown True sets the bit and False resets it,
                ' so the caller invokes this on both press and release.
                If fDown Then
                    ret = PLC.SetBitDevice(_Dev)
                Else
                    ret = PLC.ResetBitDevice(_Dev)
                End If
            Case ActType.BitSet
                ret = PLC.SetBitDevice(_Dev)
            Case ActType.BitReset
                ret = PLC.ResetBitDevice(_Dev)
            Case ActType.BitReverse
                ret = PLC.ReverseBitDevice(_Dev)
            Case ActType.DataINT16, ActType.DataUINT16
                ' _Val is split into two words, but only WriteData(0) is written, with a count of
                ' 1. Which half lands in WriteData(0) is decided by DoubleWord2Word. Signed and
                ' unsigned 16-bit actions send the same bits.
                Dim WriteData(1) As Short
                '
                Call DataConvert.DoubleWord2Word(_Val, WriteData(0), WriteData(1))
                ret = PLC.WriteDeviceBlock(_Dev, 1, WriteData)
            Case ActType.DataINT32, ActType.DataUINT32
                Dim WriteData(1) As Short
                '
                Call DataConvert.DoubleWord2Word(_Val, WriteData(0), WriteData(1))
                ' Both words are written as a single two-word block starting at _Dev.
                ret = PLC.WriteDeviceBlock(_Dev, 2, WriteData)
            Case Else
                ' NOP, and any action not matched above, counts as success without any PLC call.
                ret = 0
        End Select
        '
        If ret = 0 Then
            Return True
        Else
            ' A failure log records the status as eight hex digits together with the device name.
            DebugLog.WriteMessage("Error >>> 0x" + ret.ToString("X8") + _
                    ", Device=" + _Dev)
            Return False
        End If
    End Function
    'ICloneable-----------------------------------------------------------------------------------
    '
    '複製を作成します.
    '
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim cln As New CmdAct
        '
        With cln
            ' All three fields are copied directly; the copy shares only the device string.
            ._Act = _Act
            ._Dev = _Dev
            ._Val = _Val
        End With
        '
        Return cln
    End Function
    '
    '複製を作成します.
    '
    Public Sub CoptyTo(ByVal dest As CmdAct)
        With dest
            ._Act = _Act
            ._Dev = _Dev
            ._Val = _Val
        End With
    End Sub
    '
    'Cloneクラスとの比較を行います。
    '
    Public Function EqualsValue(ByVal value As CmdAct) As Boolean
        ' value must not be Nothing. True is returned only when action, device string and value
        ' all match.
        With value
            If ._Act = _Act Then
                If ._Dev = _Dev Then
                    If ._Val = _Val Then
                        Return True
                    End If
                End If
            End If
        End With
        '一つでも一致しない場合,False
        Return False
    End Function
    '
    '設定情報を文字列にして返します.
    '
    Public Overrides Function ToString() As String
        Dim strb As New System.Text.StringBuilder(512)
        '
        With Me
            Select Case ._Act
                Case CmdAct.ActType.NOP
                    strb.Append("No Operation")
                Case CmdAct.ActType.BitOnOff, CmdAct.ActType.BitSet, _
                        CmdAct.ActType.BitReset, CmdAct.ActType.BitReverse
                    strb.Append(._Act.ToString() + ", ")
                    strb.Append(._Dev)
                Case CmdAct.ActType.DataINT16, CmdAct.ActType.DataUINT16, _
                        CmdAct.ActType.DataINT32, CmdAct.ActType.DataUINT32
                    strb.Append(._Act.ToString() + ", ")
                    strb.Append(._Dev + ", ")
                    ' Only DataUINT32 is passed through DataConvert.S2U before formatting.
                    ' DataUINT16 and the signed types print the stored Integer as it is.
                    If ._Act <> CmdAct.ActType.DataUINT32 Then
                        strb.Append(._Val.ToString)
                    Else
                        strb.Append(DataConvert.S2U(._Val).ToString)
                    End If
                Case Else
                    ' This branch is reached only for a value outside the enum, and it prints the
                    ' type name from Object.ToString.
                    strb.Append(MyBase.ToString)
            End Select
        End With
        '
        Return strb.ToString
    End Function

End Class
