' Holds one command action as three values: an action kind from CmdAct.ActType, a device name and
' an integer value, exposed as designer-editable properties. Clone and CoptyTo copy the fields
' directly, EqualsValue compares them one by one, and ToString builds a summary whose shape
' depends on the action kind. Convert and Convert2 translate field for field to and from CmdAct
' through its Action, Device and Value properties.
Imports System.ComponentModel
Imports System.Drawing.Design

<Serializable(), _
    DefaultProperty("Device")> _
Public Class CmdAct2
    Implements ICloneable

    ' フィールド
    Private _Act As CmdAct.ActType = CmdAct.ActType.NOP
    Private _Dev As String = ""
    Private _Val As Integer = 0

    ' プロパティ
    <DefaultValue(GetType(CmdAct.ActType), "NOP"), _
        Category("コマンド動作"), _
        Description("コマンド動作を指定します。")> _
    Public Property Action() As CmdAct.ActType
        Get
            Return _Act
        End Get
        Set(ByVal value As CmdAct.ActType)
            _Act = value
        End Set
    End Property

    <Category("コマンド動作"), _
        Description("コマンドのデバイスを指定します。"), _
        Editor(GetType(DeviceEditor), GetType(UITypeEditor)), _
        DefaultValue("")> _
    Public Property Device() As String
        Get
            Return _Dev
        End Get
        Set(ByVal value As String)
            _Dev = value
        End Set
    End Property

    <Category("コマンド動作"), _
        Description("書込デバイスを指定します。"), DefaultValue(0)> _
    Public Property Value() As Integer
        Get
            Return _Val
        End Get
        Set(ByVal value As Integer)
            _Val = value
        End Set
    End Property

    ' IClonable インターフェイスの実装
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' All three fields are value types or strings, so copying them gives a new object that
        ' shares no mutable state with this one.
        Dim obj As New CmdAct2()

        With obj
            ._Act = Me._Act
            ._Dev = Me._Dev
            ._Val = Me._Val
        End With

        Return obj
    End Function

    ' 内容のコピー
    Public Sub CoptyTo(ByVal dest As CmdAct2)
        With dest
            ._Act = Me._Act
            ._Dev = Me._Dev
            ._Val = Me._Val
        End With
    End Sub

    ''' <summary>
    ''' Returns False at the first field that differs. The argument must not be Nothing, since the
    ''' With block reads its fields; for Device, VB string comparison treats Nothing and an empty
    ''' string as equal.
    ''' </summary>
    Public Function EqualsValue(ByVal value As CmdAct2) As Boolean
        With value
            If ._Act <> Me._Act Then
                Return False
            End If
            If ._Dev <> Me._Dev Then
                Return False
            End If
            If ._Val <> Me._Val Then
                Return False
            End If
        End With

        Return True
    End Function


    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder(512)

        ' Bit actions show only the device, and data actions also show the value, e.g. DataINT16
        ' on device D10 with value -5 gives "DataINT16, D10, -5"; any other kind falls back to
        ' Object.ToString, the full type name.
        Select Case _Act
            Case CmdAct.ActType.NOP
                sb.Append("No Operation")

            Case CmdAct.ActType.BitOnOff, CmdAct.ActType.BitSet, _
                 CmdAct.ActType.BitReset, CmdAct.ActType.BitReverse
                sb.Append(_Act.ToString() & ", ")
                sb.Append(_Dev)

            Case CmdAct.ActType.DataINT16, CmdAct.ActType.DataUINT16, _
                 CmdAct.ActType.DataINT32, CmdAct.ActType.DataUINT32
                sb.Append(_Act.ToString() & ", ")
                sb.Append(_Dev & ", ")
                ' Only DataUINT32 passes the stored Integer through DataConvert.S2U into a
                ' UInteger before printing; the other data kinds print the signed value as stored.
                If _Act <> CmdAct.ActType.DataUINT32 Then
                    sb.Append(_Val.ToString())
                Else
                    Dim v As UInteger = DataConvert.S2U(_Val)
                    sb.Append(v.ToString())
                End If

            Case Else
                sb.Append(MyBase.ToString())
        End Select

        Return sb.ToString()
    End Function


    ' Serialize 専用
    Public Function Convert() As CmdAct
        Dim obj As New CmdAct()

        With obj
            .Action = Me._Act
            .Device = Me._Dev
            .Value = Me._Val
        End With

        Return obj
    End Function


    ' Serialize 専用
    Public Shared Function Convert2(ByVal src As CmdAct) As CmdAct2
        Dim obj As New CmdAct2()

        With src
            obj._Act = .Action
            obj._Dev = .Device
            obj._Val = .Value
        End With

        Return obj
    End Function

End Class
