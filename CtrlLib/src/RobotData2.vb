' Holds the stored settings for one robot figure: body shape and sizes, colours, centre point, a
' list of position-check entries, default arm stretch, turn and offset values, and four work-flag
' conditions, each with its display list. It also holds working values that are never serialized.
' Property setters enforce ranges by silently dropping bad input, and the attributes plus the
' ShouldSerialize/Reset pairs drive editing and persistence in a property grid. GetDeviceName and
' GetDeviceSize walk the same sources in the same order, so one returns the lines that the other
' counts. Clone and CoptyTo make deep copies, and Convert and Convert2 translate field for field
' to and from RobotData.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Text
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Drawing.Design

''' <summary>
''' Binary serialization skips NonSerialized fields and does not run field initializers, so after
''' deserialization the __Mem objects are Nothing and __MemView is False. The copy and convert
''' methods recreate the __Mem objects for that reason. DefaultProperty makes a property grid focus
''' PositionInfo first.
''' </summary>
<Serializable(), _
DefaultProperty("PositionInfo")> _
Public Class RobotData2
    Implements ICloneable, IDrawItem2

#Region "変数と定数*************************************************************"

    '描画のデフォールトフォント
    <NonSerialized()> Public Const __FontName As String = "MS UI Gothic"
    <NonSerialized()> Public Const __FontSize As Single = 9

    '描画条件
    Private WithEvents _View As New ValueCompare

    Private _Comment As String = ""         '図形の備考（リスト編集に使用）

    ''' <summary>
    ''' Holds the combined delegate chain behind SettingChanged. It is Nothing when no handler is
    ''' attached.
    ''' </summary>
    Private _Event As EventHandler

    ''' <summary>
    ''' AddHandler and RemoveHandler rebuild the chain with Delegate.Combine and Delegate.Remove.
    ''' RaiseEvent invokes each handler in turn, in the order they were added. An exception thrown
    ''' by one handler leaves the rest uncalled.
    ''' </summary>
    Public Custom Event SettingChanged As EventHandler
        AddHandler(ByVal value As EventHandler)
            _Event = CType([Delegate].Combine(_Event, value), EventHandler)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            _Event = CType([Delegate].Remove(_Event, value), EventHandler)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            ' With no handlers attached, raising the event does nothing.
            If _Event IsNot Nothing Then
                For Each handler As EventHandler In _Event.GetInvocationList
                    handler.Invoke(sender, e)
                Next
            End If
        End RaiseEvent
    End Event

    '描画タイプ（本体設定）
    Private _Type As RobotData.RobotType = RobotData.RobotType.SingleArm
    ''' <summary>
    ''' The setters enforce these ranges: Ratio and ArmRatio 0.001 to 5, Arm2Offset -360 to 360,
    ''' HArmWidth and HArmLength 20 to 200. Convert2 writes these fields directly and skips the
    ''' checks.
    ''' </summary>
    Private _Ratio As Single = 1              '全体の拡大比率
    Private _Arm2Offset As Single = 0         'アーム２のアーム１に対する角度補正
    Private _ArmRatio As Single = 1           'アームのサイズ比率（大きくする場合）
    Private _HArmWidth As Single = 50         'H型アームの幅
    Private _HArmLength As Single = 70        'H型アームの長さ
    Private _fJoint As Boolean = False        '関節の表示/非表示

    '描画色情報
    Private _BodyColor As Color = Color.Silver       'ボディー色
    Private _ArmColor As Color = Color.Silver        'アーム色
    Private _Hand1Color As Color = Color.LightYellow '指1色
    Private _Hand2Color As Color = Color.LightSteelBlue '指2色

    '位置情報
    Private _XCenter As Integer = 200   'ロボットの中央位置
    Private _YCenter As Integer = 200   'ロボットの中央位置
    ''' <summary>
    ''' GetDeviceName and GetDeviceSize tolerate Nothing here, because the PositionInfo setter
    ''' accepts any list reference.
    ''' </summary>
    Private _Pos As New List(Of RobotPosition2)  'ロボットの位置判定情報

    ''' <summary>
    ''' The setters keep R1 and R2 within -1 to 1 and T within -360 to 360. XOffset and YOffset have
    ''' no limit.
    ''' </summary>
    Private _R1 As Single = 0               '伸縮率
    Private _R2 As Single = 0               '伸縮率
    Private _T As Single = 0                '旋回角度
    Private _XOffset As Single = 0          '送り
    Private _YOffset As Single = 0          '送り

    'ワーク情報
    Private _WorkType As RobotData.WorkShape = RobotData.WorkShape.Round
    ''' <summary>
    ''' The WorkRadius setter keeps this value within 1 to 100.
    ''' </summary>
    Private _WorkRad As Single = 20

    'ワークフラグ
    Private _Work11 As New ValueCompare       'ワークフラグ（アーム1/ハンド1）のデバイス
    Private _Info11 As New List(Of CompareDrawInfo2)     'ワークフラグ（アーム1/ハンド1）の描画設定
    Private _Work12 As New ValueCompare       'ワークフラグ（アーム1/ハンド2）のデバイス
    Private _Info12 As New List(Of CompareDrawInfo2)      'ワークフラグ（アーム1/ハンド2）の描画設定
    Private _Work21 As New ValueCompare       'ワークフラグ（アーム2/ハンド1）のデバイス
    Private _Info21 As New List(Of CompareDrawInfo2)      'ワークフラグ（アーム2/ハンド1）の描画設定
    Private _Work22 As New ValueCompare       'ワークフラグ（アーム2/ハンド2）のデバイス
    Private _Info22 As New List(Of CompareDrawInfo2)     'ワークフラグ（アーム2/ハンド2）の描画設定

    '描画時の演算データ（保存しない）
    <NonSerialized()> Public __MemView As Boolean = _View.Compare  '条件により表示するかどうか
    <NonSerialized()> Public __MemR1 As Single              '伸縮率（演算データ）
    <NonSerialized()> Public __MemR2 As Single              '伸縮率（演算データ）
    <NonSerialized()> Public __MemT As Single               '旋回角度（演算データ）
    <NonSerialized()> Public __MemXOfs As Single            '送り（演算データ）
    <NonSerialized()> Public __MemYOfs As Single            '送り（演算データ）

    ''' <summary>
    ''' These are recreated on demand wherever they are found to be Nothing before a copy.
    ''' </summary>
    <NonSerialized()> Public __Mem11 As New RobotData.WorkInfoMemory     'ワーク情報（演算データ）
    <NonSerialized()> Public __Mem12 As New RobotData.WorkInfoMemory     'ワーク情報（演算データ）
    <NonSerialized()> Public __Mem21 As New RobotData.WorkInfoMemory     'ワーク情報（演算データ）
    <NonSerialized()> Public __Mem22 As New RobotData.WorkInfoMemory     'ワーク情報（演算データ）

#End Region

#Region "プロパティ*************************************************************"

    <TypeConverter(GetType(ExpandableObjectConverter)), _
    Editor(GetType(ValueCompareEditor), GetType(UITypeEditor)), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
    Category("描画設定"), Description("ロボットの表示条件を示します。")> _
    Public Property ViewCondition() As ValueCompare Implements IDrawItem2.ViewCondition
        Get
            Return _View
        End Get
        Set(ByVal Value As ValueCompare)
            _View = Value
        End Set
    End Property

    <DefaultValue(""), _
    Category("描画設定"), Description("図形の名称を示します。(リスト表示に使用されます)")> _
    Public Property Comment() As String Implements IDrawItem2.Comment
        Get
            Return _Comment
        End Get
        Set(ByVal Value As String)
            _Comment = Value
        End Set
    End Property

    <Category("描画設定"), Description("描画するロボットの形状を示します。"), _
    DefaultValue(GetType(RobotData.RobotType), "SingleArm")> _
    Public Property Type() As RobotData.RobotType
        Get
            Return _Type
        End Get
        Set(ByVal Value As RobotData.RobotType)
            ' Assigning the current value returns early. Otherwise the enum is stored without
            ' validation.
            If _Type = Value Then Return
            _Type = Value
            Return
        End Set
    End Property

    <Category("描画設定"), Description("ロボット全体のサイズ比率を示します。(0.001～5.000)"), _
    DefaultValue(1.0F)> _
    Public Property Ratio() As Single
        Get
            Return _Ratio
        End Get
        Set(ByVal Value As Single)
            ' Out-of-range input is dropped without an exception, so 0 or 6 leaves the old ratio
            ' in place. NaN fails both comparisons and is dropped as well.
            If Not (0.001F <= Value AndAlso Value <= 5) Then Return
            If _Ratio = Value Then Return
            _Ratio = Value
            Return
        End Set
    End Property

    <Category("描画設定"), Description("アーム1に対するアーム2の角度オフセットを示します。(-360.0～+360.0)"), _
    DefaultValue(0.0F)> _
    Public Property Arm2Offset() As Single
        Get
            Return _Arm2Offset
        End Get
        Set(ByVal Value As Single)
            ' A value such as 400 is ignored, not wrapped to 40.
            If Not (-360 <= Value AndAlso Value <= 360) Then Return
            If _Arm2Offset = Value Then Return
            _Arm2Offset = Value
            Return
        End Set
    End Property

    <Category("描画設定"), Description("アームのサイズ比率を示します。(0.001～5.000)"), _
    DefaultValue(1.0F)> _
    Public Property ArmRatio() As Single
        Get
            Return _ArmRatio
        End Get
        Set(ByVal Value As Single)
            ' The same rule as Ratio applies: 0.0005 or 5.5 is silently ignored.
            If Not (0.001F <= Value AndAlso Value <= 5) Then Return
            If _ArmRatio = Value Then Return
            _ArmRatio = Value
            Return
        End Set
    End Property

    <Category("描画設定"), Description("H型アームの幅(間隔)を示します。形状がH型(HShape)でのみ有効です。"), _
    DefaultValue(50.0F)> _
    Public Property HArmWidth() As Single
        Get
            Return _HArmWidth
        End Get
        Set(ByVal Value As Single)
            ' A width of 10 or 250 is ignored and the previous width stays.
            If Not (20 <= Value AndAlso Value <= 200) Then Return
            If _HArmWidth = Value Then Return
            _HArmWidth = Value
            Return
        End Set
    End Property

    <Category("描画設定"), Description("H型アームの長さを示します。形状がH型(HShape)でのみ有効です。"), _
    DefaultValue(70.0F)> _
    Public Property HArmLength() As Single
        Get
            Return _HArmLength
        End Get
        Set(ByVal Value As Single)
            ' The length uses the same 20 to 200 window as the width.
            If Not (20 <= Value AndAlso Value <= 200) Then Return
            If _HArmLength = Value Then Return
            _HArmLength = Value
            Return
        End Set
    End Property

    <Category("描画設定"), Description("アーム関節部の表示/非表示を示します。"), _
    DefaultValue(False)> _
    Public Property IsJoint() As Boolean
        Get
            Return _fJoint
        End Get
        Set(ByVal Value As Boolean)
            If _fJoint = Value Then Return
            _fJoint = Value
            Return
        End Set
    End Property

    <Category("描画設定"), Description("ボディの色を示します。"), _
    DefaultValue(GetType(Color), "Silver")> _
    Public Property BodyColor() As Color
        Get
            Return _BodyColor
        End Get
        Set(ByVal Value As Color)
            ' Color.Equals compares the known-colour name state as well as ARGB, so assigning an
            ' ARGB-built colour equal to Silver still replaces the field.
            If _BodyColor.Equals(Value) Then Return
            _BodyColor = Value
            Return
        End Set
    End Property

    <Category("描画設定"), Description("アームの色を示します。"), _
    DefaultValue(GetType(Color), "Silver")> _
    Public Property ArmColor() As Color
        Get
            Return _ArmColor
        End Get
        Set(ByVal Value As Color)
            If _ArmColor.Equals(Value) Then Return
            _ArmColor = Value
            Return
        End Set
    End Property

    <Category("描画設定"), Description("ハンド1の色を示します。"), _
    DefaultValue(GetType(Color), "LightYellow")> _
    Public Property Hand1Color() As Color
        Get
            Return _Hand1Color
        End Get
        Set(ByVal Value As Color)
            If _Hand1Color.Equals(Value) Then Return
            _Hand1Color = Value
            Return
        End Set
    End Property

    <Category("描画設定"), Description("ハンド2の色を示します。"), _
    DefaultValue(GetType(Color), "LightSteelBlue")> _
    Public Property Hand2Color() As Color
        Get
            Return _Hand2Color
        End Get
        Set(ByVal Value As Color)
            If _Hand2Color.Equals(Value) Then Return
            _Hand2Color = Value
            Return
        End Set
    End Property

    <Category("配置"), Description("ロボットの描画中心位置(横方向)を示します。"), _
    DefaultValue(200)> _
    Public Property X() As Integer Implements IDrawItem2.X
        Get
            Return _XCenter
        End Get
        Set(ByVal Value As Integer)
            ' Any integer is accepted, including negative positions.
            If _XCenter = Value Then Return
            _XCenter = Value
            Return
        End Set
    End Property

    <Category("配置"), Description("ロボットの描画中心位置(縦方向)を示します。"), _
    DefaultValue(200)> _
    Public Property Y() As Integer Implements IDrawItem2.Y
        Get
            Return _YCenter
        End Get
        Set(ByVal Value As Integer)
            If _YCenter = Value Then Return
            _YCenter = Value
            Return
        End Set
    End Property

    <Category("位置情報"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
    Description("ロボットの位置判定(R1/R2/T)情報です。"), _
    Editor(GetType(RobotPositionEditor), GetType(UITypeEditor))> _
    Public Property PositionInfo() As List(Of RobotPosition2)
        Get
            ' Returns the live list, so edits from RobotPositionEditor change this object
            ' directly.
            Return _Pos
        End Get
        Set(ByVal Value As List(Of RobotPosition2))
            ' Nothing is accepted. ShouldSerializePositionInfo then answers True, and ToString
            ' would fail on Count.
            _Pos = Value
        End Set
    End Property

    <Category("位置情報"), Description("通常時アーム1の伸縮比率を示します。(-1.000～+1.000)"), _
    DefaultValue(0.0F)> _
    Public Property R1() As Single
        Get
            Return _R1
        End Get
        Set(ByVal Value As Single)
            ' For example, 1.5 or -1.2 is ignored and R1 keeps its previous value.
            If Not (-1 <= Value AndAlso Value <= 1) Then Return
            If _R1 = Value Then Return
            _R1 = Value
            Return
        End Set
    End Property

    <Category("位置情報"), Description("通常時アーム2の伸縮比率を示します。(-1.000～+1.000)"), _
    DefaultValue(0.0F)> _
    Public Property R2() As Single
        Get
            Return _R2
        End Get
        Set(ByVal Value As Single)
            ' Same -1 to 1 window as R1.
            If Not (-1 <= Value AndAlso Value <= 1) Then Return
            If _R2 = Value Then Return
            _R2 = Value
            Return
        End Set
    End Property

    <Category("位置情報"), Description("通常時の旋回角度を示します。(-360.0～+360.0)"), _
       DefaultValue(0.0F)> _
    Public Property T() As Single
        Get
            Return _T
        End Get
        Set(ByVal Value As Single)
            ' For example, 370 is dropped rather than folded back to 10.
            If Not (-360 <= Value AndAlso Value <= 360) Then Return
            If _T = Value Then Return
            _T = Value
            Return
        End Set
    End Property

    <Category("位置情報"), Description("通常時のX座標のオフセットを示します。"), _
    DefaultValue(0.0F)> _
    Public Property XOffset() As Single
        Get
            Return _XOffset
        End Get
        Set(ByVal Value As Single)
            ' No range is applied to the offsets.
            If _XOffset = Value Then Return
            _XOffset = Value
            Return
        End Set
    End Property

    <Category("位置情報"), Description("通常時のY座標のオフセットを示します。"), _
    DefaultValue(0.0F)> _
    Public Property YOffset() As Single
        Get
            Return _YOffset
        End Get
        Set(ByVal Value As Single)
            If _YOffset = Value Then Return
            _YOffset = Value
            Return
        End Set
    End Property

    <Category("ワーク情報"), Description("描画するワークの形状を示します。"), _
    DefaultValue(GetType(RobotData.WorkShape), "Round")> _
    Public Property WorkType() As RobotData.WorkShape
        Get
            Return _WorkType
        End Get
        Set(ByVal Value As RobotData.WorkShape)
            If _WorkType = Value Then Return
            _WorkType = Value
            Return
        End Set
    End Property

    <Category("ワーク情報"), Description("ワークの半径を示します。"), _
    DefaultValue(20.0F)> _
    Public Property WorkRadius() As Single
        Get
            Return _WorkRad
        End Get
        Set(ByVal Value As Single)
            ' For example, 0.5 or 150 leaves the radius unchanged.
            If Not (1 <= Value AndAlso Value <= 100) Then Return
            If _WorkRad = Value Then Return
            _WorkRad = Value
            Return
        End Set
    End Property

    <Category("ワーク情報"), _
    Editor(GetType(ValueCompareEditor), GetType(UITypeEditor)), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
    TypeConverter(GetType(ExpandableObjectConverter)), _
    Description("ワーク(アーム1/ハンド1)の有無を示します。")> _
    Public Property IsWork11() As ValueCompare
        Get
            ' Returns the live ValueCompare. ExpandableObjectConverter lets the grid edit its
            ' members in place.
            Return _Work11
        End Get
        Set(ByVal Value As ValueCompare)
            ' Replaces the object outright. ResetIsWork11 does the same with a fresh instance.
            _Work11 = Value
        End Set
    End Property

    <Category("ワーク情報"), _
    Editor(GetType(CompareDrawInfoEditor), GetType(UITypeEditor)), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
    Description("ワーク(アーム1/ハンド1)の表示情報を示します。")> _
    Public Property InfoWork11() As List(Of CompareDrawInfo2)
        Get
            ' Returns the live list that GetDeviceName and GetDeviceSize walk first among the four
            ' work lists.
            Return _Info11
        End Get
        Set(ByVal Value As List(Of CompareDrawInfo2))
            _Info11 = Value
        End Set
    End Property

    <Category("ワーク情報"), _
    Editor(GetType(ValueCompareEditor), GetType(UITypeEditor)), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
    TypeConverter(GetType(ExpandableObjectConverter)), _
    Description("ワーク(アーム1/ハンド2)の有無を示します。")> _
    Public Property IsWork12() As ValueCompare
        Get
            ' Same pattern as IsWork11, for the second slot.
            Return _Work12
        End Get
        Set(ByVal Value As ValueCompare)
            _Work12 = Value
        End Set
    End Property

    <Category("ワーク情報"), _
    Editor(GetType(CompareDrawInfoEditor), GetType(UITypeEditor)), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
    Description("ワーク(アーム1/ハンド2)の表示情報を示します。")> _
    Public Property InfoWork12() As List(Of CompareDrawInfo2)
        Get
            ' Second of the four lists walked by the device methods.
            Return _Info12
        End Get
        Set(ByVal Value As List(Of CompareDrawInfo2))
            _Info12 = Value
        End Set
    End Property

    <Category("ワーク情報"), Description("ワーク(アーム2/ハンド1)の有無を示します。"), _
    Editor(GetType(ValueCompareEditor), GetType(UITypeEditor)), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
    TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Property IsWork21() As ValueCompare
        Get
            ' Same pattern as IsWork11, for the third slot.
            Return _Work21
        End Get
        Set(ByVal Value As ValueCompare)
            _Work21 = Value
        End Set
    End Property

    <Category("ワーク情報"), _
    Editor(GetType(CompareDrawInfoEditor), GetType(UITypeEditor)), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
    Description("ワーク(アーム2/ハンド1)の表示情報を示します。")> _
    Public Property InfoWork21() As List(Of CompareDrawInfo2)
        Get
            ' Third list walked by the device methods.
            Return _Info21
        End Get
        Set(ByVal Value As List(Of CompareDrawInfo2))
            _Info21 = Value
        End Set
    End Property

    <Category("ワーク情報"), Description("ワーク(アーム2/ハンド2)の有無を示します。"), _
    Editor(GetType(ValueCompareEditor), GetType(UITypeEditor)), _
    TypeConverter(GetType(ExpandableObjectConverter)), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property IsWork22() As ValueCompare
        Get
            ' Same pattern as IsWork11, for the fourth slot.
            Return _Work22
        End Get
        Set(ByVal Value As ValueCompare)
            _Work22 = Value
        End Set
    End Property

    <Category("ワーク情報"), _
    Editor(GetType(CompareDrawInfoEditor), GetType(UITypeEditor)), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
    Description("ワーク(アーム2/ハンド2)の表示情報を示します。")> _
    Public Property InfoWork22() As List(Of CompareDrawInfo2)
        Get
            ' Last list walked by the device methods.
            Return _Info22
        End Get
        Set(ByVal Value As List(Of CompareDrawInfo2))
            _Info22 = Value
        End Set
    End Property

#End Region

#Region "Methods01---------------------------------------------------------------"

    ''' <summary>
    ''' Returns True only for DoubleArm and DoubleArmSym. Every other RobotType, SingleArm included,
    ''' gives False.
    ''' </summary>
    Public Function IsArm2() As Boolean
        If _Type = RobotData.RobotType.DoubleArm Or _
           _Type = RobotData.RobotType.DoubleArmSym Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "Methods02---------------------------------------------------------------"

    ''' <summary>
    ''' Builds a vbLf-separated list of device names in a fixed order: the view condition, each
    ''' position entry, then the entries of _Info11, _Info12, _Info21 and _Info22. With fOnlyUse
    ''' True, only entries whose Use is set are listed. With False, all entries are listed. The line
    ''' count of the result matches GetDeviceSize for the same flag, so any change here must be
    ''' mirrored there.
    ''' </summary>
    Public Function GetDeviceName(ByVal fOnlyUse As Boolean) As String Implements CtrlLib.IDrawItem2.GetDeviceName

        Dim sb As New StringBuilder(512)
        ' Puts the separator only between names, so the result has no leading or trailing vbLf.
        Dim fFirst As Boolean = True
        Dim nLoop As Integer
        ' Four slots, indices 0 to 3, let one loop handle the four work lists in a fixed order.
        Dim ObjList(3) As List(Of CompareDrawInfo2)

        If _View IsNot Nothing Then
            If _View.Use Or Not fOnlyUse Then
                If fFirst Then
                    fFirst = False
                    sb.Append(_View.Device)
                Else
                    sb.Append(vbLf + _View.Device)
                End If
                ' A ValueType of 3 or more adds a second line, built by PLCDev.RebuildDevice from
                ' the same device with argument 1. GetDeviceSize counts such an entry as 2.
                If 3 <= _View.ValueType Then
                    sb.Append(vbLf + PLCDev.RebuildDevice(_View.Device, 1))
                End If
            End If
        End If

        If _Pos IsNot Nothing Then
            For Each rp As RobotPosition2 In _Pos
                ' Or evaluates both sides, which is harmless here. With fOnlyUse False the
                ' condition is always True.
                If rp.Use Or Not fOnlyUse Then
                    If fFirst Then
                        fFirst = False
                        sb.Append(rp.Device)
                    Else
                        sb.Append(vbLf + rp.Device)
                    End If
                    ' Position entries use the same threshold of 3 as the view condition.
                    If 3 <= rp.ValueType Then
                        sb.Append(vbLf + PLCDev.RebuildDevice(rp.Device, 1))
                    End If
                End If
            Next
        End If

        ObjList(0) = _Info11
        ObjList(1) = _Info12
        ObjList(2) = _Info21
        ObjList(3) = _Info22
        For nLoop = 0 To 3
            If ObjList(nLoop) IsNot Nothing Then
                For Each ci As CompareDrawInfo2 In ObjList(nLoop)
                    ' The value device and the text device of one entry are judged separately, so
                    ' an entry can contribute zero, one or two names, each possibly doubled.
                    If ci.Use Or Not fOnlyUse Then
                        If fFirst Then
                            fFirst = False
                            sb.Append(ci.Device)
                        Else
                            sb.Append(vbLf + ci.Device)
                        End If
                        If 3 <= ci.ValueType Then
                            sb.Append(vbLf + PLCDev.RebuildDevice(ci.Device, 1))
                        End If
                    End If

                    ' The text device is listed when the entry is used and its text is not Fixed.
                    ' When fOnlyUse is False it is always listed, even for an unused entry with
                    ' fixed text.
                    If (ci.Use AndAlso ci.Text.TextType <> DrawTextData.TxtType.Fixed) Or Not fOnlyUse Then
                        If fFirst Then
                            fFirst = False
                            sb.Append(ci.Text.Device)
                        Else
                            sb.Append(vbLf + ci.Text.Device)
                        End If
                        ' Text data types use a threshold of 8, not 3, to decide on the extra
                        ' rebuilt line.
                        If 8 <= ci.Text.DataType Then
                            sb.Append(vbLf + PLCDev.RebuildDevice(ci.Text.Device, 1))
                        End If
                    End If
                Next
            End If
            ' Clears only the local slot. The field still holds its list.
            ObjList(nLoop) = Nothing
        Next

        ' Example: fOnlyUse True, view used with ValueType 0 and device A, one used position with
        ' ValueType 3 and device B. The result is A, B and RebuildDevice(B, 1) on three lines.
        Return sb.ToString

    End Function

    ''' <summary>
    ''' Counts the same entries as GetDeviceName under the same conditions. Each included device
    ''' counts 1, or 2 where GetDeviceName adds a rebuilt line, so the total equals that method's
    ''' line count.
    ''' </summary>
    Public Function GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer Implements CtrlLib.IDrawItem2.GetDeviceSize
        Dim nSize As Integer = 0
        Dim nLoop As Integer
        Dim ObjList(3) As List(Of CompareDrawInfo2)

        If _View IsNot Nothing Then
            If _View.Use Or Not fOnlyUse Then
                ' Below 3 means one line, and 3 or more means two, matching the threshold in
                ' GetDeviceName.
                If _View.ValueType < 3 Then
                    nSize += 1
                Else
                    nSize += 2
                End If
            End If
        End If

        If _Pos IsNot Nothing Then
            For Each rp As RobotPosition2 In _Pos
                If rp.Use Or Not fOnlyUse Then
                    ' Example: two used positions with ValueType 0 and 4 add 1 + 2 = 3.
                    If rp.ValueType < 3 Then
                        nSize += 1
                    Else
                        nSize += 2
                    End If
                End If
            Next
        End If

        ObjList(0) = _Info11
        ObjList(1) = _Info12
        ObjList(2) = _Info21
        ObjList(3) = _Info22
        For nLoop = 0 To 3
            If ObjList(nLoop) IsNot Nothing Then
                For Each ci As CompareDrawInfo2 In ObjList(nLoop)
                    If ci.Use Or Not fOnlyUse Then
                        ' The value device of a work entry uses the same threshold of 3.
                        If ci.ValueType < 3 Then
                            nSize += 1
                        Else
                            nSize += 2
                        End If
                    End If

                    ' This must keep the exact condition GetDeviceName uses for the text device,
                    ' or the count and the name list drift apart.
                    If (ci.Use AndAlso ci.Text.TextType <> DrawTextData.TxtType.Fixed) Or Not fOnlyUse Then
                        ' Text devices switch to 2 at DataType 8, matching GetDeviceName.
                        If ci.Text.DataType < 8 Then
                            nSize += 1
                        Else
                            nSize += 2
                        End If
                    End If
                Next
            End If
            ObjList(nLoop) = Nothing
        Next
        ' With the worked example from GetDeviceName, this returns 1 + 2 = 3.
        Return nSize
    End Function

#End Region

#Region "Methods03---------------------------------------------------------------"

    ''' <summary>
    ''' Builds a new RobotData2 from its default state and copies every stored setting into it. Each
    ''' position and work-display entry is cloned, so the copy shares no list or entry with this
    ''' object. Of the working values, only __MemView and the four WorkInfoMemory objects are
    ''' copied. __MemR1 through __MemYOfs start at their defaults in the clone.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim cln As New RobotData2
        With cln
            ' Copies into the clone's own ValueCompare instead of sharing this object's reference.
            _View.CoptyTo(._View)

            ._Comment = _Comment

            ._Type = _Type
            ._Ratio = _Ratio
            ._Arm2Offset = _Arm2Offset
            ._ArmRatio = _ArmRatio
            ._HArmWidth = _HArmWidth
            ._HArmLength = _HArmLength
            ._fJoint = _fJoint

            ._BodyColor = _BodyColor
            ._ArmColor = _ArmColor
            ._Hand1Color = _Hand1Color
            ._Hand2Color = _Hand2Color

            ._XCenter = _XCenter
            ._YCenter = _YCenter

            ' Each entry is cloned one by one, so editing a position in the clone leaves the
            ' source untouched.
            For n As Integer = 0 To _Pos.Count - 1
                ._Pos.Add(CType(_Pos(n).Clone, RobotPosition2))
            Next

            ._R1 = _R1
            ._R2 = _R2
            ._T = _T
            ._XOffset = _XOffset
            ._YOffset = _YOffset

            ._WorkType = _WorkType
            ._WorkRad = _WorkRad

            ' Each work flag is copied into the clone's own instance, and each display entry is
            ' cloned before being added.
            _Work11.CoptyTo(._Work11)
            For n As Integer = 0 To _Info11.Count - 1
                ._Info11.Add(CType(_Info11(n).Clone, CompareDrawInfo2))
            Next
            _Work12.CoptyTo(._Work12)
            For n As Integer = 0 To _Info12.Count - 1
                ._Info12.Add(CType(_Info12(n).Clone, CompareDrawInfo2))
            Next
            _Work21.CoptyTo(._Work21)
            For n As Integer = 0 To _Info21.Count - 1
                ._Info21.Add(CType(_Info21(n).Clone, CompareDrawInfo2))
            Next
            _Work22.CoptyTo(._Work22)
            For n As Integer = 0 To _Info22.Count - 1
                ._Info22.Add(CType(_Info22(n).Clone, CompareDrawInfo2))
            Next

            .__MemView = __MemView

            ' These may be Nothing after deserialization, so they are rebuilt on this source
            ' object before CopyTo reads them.
            If __Mem11 Is Nothing Then __Mem11 = New RobotData.WorkInfoMemory
            If __Mem12 Is Nothing Then __Mem12 = New RobotData.WorkInfoMemory
            If __Mem21 Is Nothing Then __Mem21 = New RobotData.WorkInfoMemory
            If __Mem22 Is Nothing Then __Mem22 = New RobotData.WorkInfoMemory

            __Mem11.CopyTo(.__Mem11)
            __Mem12.CopyTo(.__Mem12)
            __Mem21.CopyTo(.__Mem21)
            __Mem22.CopyTo(.__Mem22)
        End With
        Return cln
    End Function

    ''' <summary>
    ''' Same field-for-field copy as Clone, but into an existing object, which keeps its identity
    ''' and its own list instances. Each target list is cleared before refilling, so repeated calls
    ''' do not pile up entries.
    ''' </summary>
    Public Sub CoptyTo(ByVal dest As RobotData2)
        With dest

            _View.CoptyTo(._View)

            ._Comment = _Comment

            ._Type = _Type
            ._Ratio = _Ratio
            ._Arm2Offset = _Arm2Offset
            ._ArmRatio = _ArmRatio
            ._HArmWidth = _HArmWidth
            ._HArmLength = _HArmLength
            ._fJoint = _fJoint

            ._BodyColor = _BodyColor
            ._ArmColor = _ArmColor
            ._Hand1Color = _Hand1Color
            ._Hand2Color = _Hand2Color

            ._XCenter = _XCenter
            ._YCenter = _YCenter

            ' Without Clear, the copied positions would be appended after the target's old ones.
            ._Pos.Clear()
            For n As Integer = 0 To _Pos.Count - 1
                ._Pos.Add(CType(_Pos(n).Clone, RobotPosition2))
            Next

            ._R1 = _R1
            ._R2 = _R2
            ._T = _T
            ._XOffset = _XOffset
            ._YOffset = _YOffset

            ._WorkType = _WorkType
            ._WorkRad = _WorkRad

            _Work11.CoptyTo(._Work11)
            ' Each work list is emptied the same way before its cloned entries are added.
            ._Info11.Clear()
            For n As Integer = 0 To _Info11.Count - 1
                ._Info11.Add(CType(_Info11(n).Clone, CompareDrawInfo2))
            Next
            _Work12.CoptyTo(._Work12)
            ._Info12.Clear()
            For n As Integer = 0 To _Info12.Count - 1
                ._Info12.Add(CType(_Info12(n).Clone, CompareDrawInfo2))
            Next
            _Work21.CoptyTo(._Work21)
            ._Info21.Clear()
            For n As Integer = 0 To _Info21.Count - 1
                ._Info21.Add(CType(_Info21(n).Clone, CompareDrawInfo2))
            Next
            _Work22.CoptyTo(._Work22)
            ._Info22.Clear()
            For n As Integer = 0 To _Info22.Count - 1
                ._Info22.Add(CType(_Info22(n).Clone, CompareDrawInfo2))
            Next

            .__MemView = __MemView

            ' Guards this source's working objects in the same way as Clone before copying them
            ' into dest.
            If __Mem11 Is Nothing Then __Mem11 = New RobotData.WorkInfoMemory
            If __Mem12 Is Nothing Then __Mem12 = New RobotData.WorkInfoMemory
            If __Mem21 Is Nothing Then __Mem21 = New RobotData.WorkInfoMemory
            If __Mem22 Is Nothing Then __Mem22 = New RobotData.WorkInfoMemory

            __Mem11.CopyTo(.__Mem11)
            __Mem12.CopyTo(.__Mem12)
            __Mem21.CopyTo(.__Mem21)
            __Mem22.CopyTo(.__Mem22)
        End With
    End Sub

    ''' <summary>
    ''' Example: a DoubleArm with two positions gives "DoubleArm, 2position".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New StringBuilder(64)
        sb.Append(Type.ToString + ", " + PositionInfo.Count.ToString + "position")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Produces a RobotData with the same settings. It assigns through RobotData's public
    ''' properties, so whatever checks those setters apply take effect. Positions and work-display
    ''' entries are converted one by one with their own Convert. The new object's CheckStatus runs
    ''' before it is returned.
    ''' </summary>
    Public Function Convert() As RobotData
        Dim rd As New RobotData
        With rd

            ' Clones the view condition so the two objects do not share it.
            .ViewCondition = DirectCast(_View.Clone, ValueCompare)

            .Comment = _Comment

            .Type = _Type
            .Ratio = _Ratio
            .Arm2Offset = _Arm2Offset
            .ArmRatio = _ArmRatio
            .HArmWidth = _HArmWidth
            .HArmLength = _HArmLength
            .IsJoint = _fJoint

            .BodyColor = _BodyColor
            .ArmColor = _ArmColor
            .Hand1Color = _Hand1Color
            .Hand2Color = _Hand2Color

            .X = _XCenter
            .Y = _YCenter

            For Each rp As RobotPosition2 In _Pos
                ' Each RobotPosition2 is turned into the older position type by its own Convert
                ' and appended to the new object's list.
                .PositionInfo.Add(rp.Convert)
            Next

            .R1 = _R1
            .R2 = _R2
            .T = _T
            .XOffset = _XOffset
            .YOffset = _YOffset

            .WorkType = _WorkType
            .WorkRadius = _WorkRad

            ' Copies into the ValueCompare that the new object's IsWork11 already holds, rather
            ' than handing over this object's instance.
            _Work11.CoptyTo(.IsWork11)
            For Each dc As CompareDrawInfo2 In _Info11
                .InfoWork11.Add(dc.Convert)
            Next
            _Work12.CoptyTo(.IsWork12)
            For Each dc As CompareDrawInfo2 In _Info12
                .InfoWork12.Add(dc.Convert)
            Next
            _Work21.CoptyTo(.IsWork21)
            For Each dc As CompareDrawInfo2 In _Info21
                .InfoWork21.Add(dc.Convert)
            Next
            _Work22.CoptyTo(.IsWork22)
            For Each dc As CompareDrawInfo2 In _Info22
                .InfoWork22.Add(dc.Convert)
            Next

            ' This only ensures this object's own working objects exist. Nothing from them is
            ' passed to rd here.
            If __Mem11 Is Nothing Then __Mem11 = New RobotData.WorkInfoMemory
            If __Mem12 Is Nothing Then __Mem12 = New RobotData.WorkInfoMemory
            If __Mem21 Is Nothing Then __Mem21 = New RobotData.WorkInfoMemory
            If __Mem22 Is Nothing Then __Mem22 = New RobotData.WorkInfoMemory

            ' Inside the With block this calls rd.CheckStatus, not this class's method.
            .CheckStatus()
        End With

        Return rd
    End Function

    ''' <summary>
    ''' Builds a RobotData2 from a RobotData by writing private fields directly. The range checks in
    ''' this class's setters are bypassed, so values arrive exactly as the source holds them. The
    ''' view and work flags are cloned, and positions and display entries are converted through the
    ''' Convert2 of their own types.
    ''' </summary>
    Public Shared Function Convert2(ByVal src As RobotData) As RobotData2
        Dim rd As New RobotData2
        With src
            ' Replaces the default ValueCompare created by the field initializer with a clone of
            ' the source's.
            rd._View = DirectCast(.ViewCondition.Clone, ValueCompare)

            rd._Comment = .Comment

            rd._Type = .Type
            rd._Ratio = .Ratio
            rd._Arm2Offset = .Arm2Offset
            rd._ArmRatio = .ArmRatio
            rd._HArmWidth = .HArmWidth
            rd._HArmLength = .HArmLength
            rd._fJoint = .IsJoint

            rd._BodyColor = .BodyColor
            rd._ArmColor = .ArmColor
            rd._Hand1Color = .Hand1Color
            rd._Hand2Color = .Hand2Color

            rd._XCenter = .X
            rd._YCenter = .Y

            For Each rp As RobotPosition In .PositionInfo
                rd._Pos.Add(RobotPosition2.Convert2(rp))
            Next

            rd._R1 = .R1
            rd._R2 = .R2
            rd._T = .T
            rd._XOffset = .XOffset
            rd._YOffset = .YOffset

            rd._WorkType = .WorkType
            rd._WorkRad = .WorkRadius

            ' The cloned flag replaces rd's default instance. The matching display entries go
            ' through the public InfoWork11 list.
            rd._Work11 = DirectCast(.IsWork11.Clone, ValueCompare)
            For Each dc As CompareDrawInfo In .InfoWork11
                rd.InfoWork11.Add(CompareDrawInfo2.Convert2(dc))
            Next
            rd._Work12 = DirectCast(.IsWork12.Clone, ValueCompare)
            For Each dc As CompareDrawInfo In .InfoWork12
                rd.InfoWork12.Add(CompareDrawInfo2.Convert2(dc))
            Next
            rd._Work21 = DirectCast(.IsWork21.Clone, ValueCompare)
            For Each dc As CompareDrawInfo In .InfoWork21
                rd.InfoWork21.Add(CompareDrawInfo2.Convert2(dc))
            Next
            rd._Work22 = DirectCast(.IsWork22.Clone, ValueCompare)
            For Each dc As CompareDrawInfo In .InfoWork22
                rd.InfoWork22.Add(CompareDrawInfo2.Convert2(dc))
            Next

            ' These assignments create missing working objects on src itself, so this shared
            ' method can change its argument.
            If .__Mem11 Is Nothing Then .__Mem11 = New RobotData.WorkInfoMemory
            If .__Mem12 Is Nothing Then .__Mem12 = New RobotData.WorkInfoMemory
            If .__Mem21 Is Nothing Then .__Mem21 = New RobotData.WorkInfoMemory
            If .__Mem22 Is Nothing Then .__Mem22 = New RobotData.WorkInfoMemory

            ' The runtime state is carried across, unlike in Convert, which builds a fresh
            ' RobotData.
            rd.__MemView = .__MemView
            .__Mem11.CopyTo(rd.__Mem11)
            .__Mem12.CopyTo(rd.__Mem12)
            .__Mem21.CopyTo(rd.__Mem21)
            .__Mem22.CopyTo(rd.__Mem22)
        End With
        Return rd
    End Function
#End Region

#Region "Methods04---------------------------------------------------------------"

    Public Sub Draw(ByVal g As Graphics) Implements CtrlLib.IDrawItem2.Draw
        Return
    End Sub

    Public Function CheckStatus() As Integer Implements CtrlLib.IDrawItem2.CheckStatus
        Return 0
    End Function
#End Region

#Region "PropertGrid用応答***************************************************"

    ''' <summary>
    ''' Returns False only when all six members of the view condition are still at their defaults,
    ''' which keeps the property out of designer output and shows it as unmodified in the grid. Any
    ''' single difference, such as Use True, returns True.
    ''' </summary>
    Public Function ShouldSerializeViewCondition() As Boolean Implements IDrawItem2.ShouldSerializeViewCondition
        With _View
            If .Use = False AndAlso _
               .Device = "" AndAlso _
               .JudgeValue = 0 AndAlso _
               .JudgeType = ValueCompare.Matching.Equal AndAlso _
               .ValueType = ValueCompare.DataType.INT16 AndAlso _
               .Value = 0 Then Return False
        End With
        Return True
    End Function

    ''' <summary>
    ''' Installs a fresh default instance. The previous object is dropped rather than cleared.
    ''' </summary>
    Public Sub ResetViewCondition() Implements IDrawItem2.ResetViewCondition
        _View = New ValueCompare
    End Sub

    ''' <summary>
    ''' False only for an existing empty list. A Nothing list answers True.
    ''' </summary>
    Private Function ShouldSerializePositionInfo() As Boolean
        If _Pos IsNot Nothing AndAlso _Pos.Count = 0 Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Reset gives a new empty list rather than Nothing, so later Count checks and loops are valid.
    ''' </summary>
    Private Sub ResetPositionInfo()
        _Pos = New List(Of RobotPosition2)
    End Sub

    ''' <summary>
    ''' The same six-field default test as ShouldSerializeViewCondition. These private members are
    ''' still found by the property grid through the ShouldSerialize/Reset naming pattern.
    ''' </summary>
    Private Function ShouldSerializeIsWork11() As Boolean
        With _Work11
            If .Use = False AndAlso _
               .Device = "" AndAlso _
               .JudgeValue = 0 AndAlso _
               .JudgeType = ValueCompare.Matching.Equal AndAlso _
               .ValueType = ValueCompare.DataType.INT16 AndAlso _
               .Value = 0 Then Return False
        End With
        Return True
    End Function

    ''' <summary>
    ''' Replaces the flag with a fresh default, after which ShouldSerializeIsWork11 returns False.
    ''' </summary>
    Private Sub ResetIsWork11()
        _Work11 = New ValueCompare
    End Sub

    ''' <summary>
    ''' False only for an existing empty list. Nothing answers True.
    ''' </summary>
    Private Function ShouldSerializeInfoWork11() As Boolean
        If _Info11 IsNot Nothing AndAlso _Info11.Count = 0 Then Return False
        Return True
    End Function

    Private Sub ResetInfoWork11()
        _Info11 = New List(Of CompareDrawInfo2)
    End Sub

    ''' <summary>
    ''' Same default test for the second work flag.
    ''' </summary>
    Private Function ShouldSerializeIsWork12() As Boolean
        With _Work12
            If .Use = False AndAlso _
               .Device = "" AndAlso _
               .JudgeValue = 0 AndAlso _
               .JudgeType = ValueCompare.Matching.Equal AndAlso _
               .ValueType = ValueCompare.DataType.INT16 AndAlso _
               .Value = 0 Then Return False
        End With
        Return True
    End Function

    Private Sub ResetIsWork12()
        _Work12 = New ValueCompare
    End Sub

    ''' <summary>
    ''' Same empty-list rule for the second display list.
    ''' </summary>
    Private Function ShouldSerializeInfoWork12() As Boolean
        If _Info12 IsNot Nothing AndAlso _Info12.Count = 0 Then Return False
        Return True
    End Function

    Private Sub ResetInfoWork12()
        _Info12 = New List(Of CompareDrawInfo2)
    End Sub

    ''' <summary>
    ''' Same default test for the third work flag.
    ''' </summary>
    Private Function ShouldSerializeIsWork21() As Boolean
        With _Work21
            If .Use = False AndAlso _
               .Device = "" AndAlso _
               .JudgeValue = 0 AndAlso _
               .JudgeType = ValueCompare.Matching.Equal AndAlso _
               .ValueType = ValueCompare.DataType.INT16 AndAlso _
               .Value = 0 Then Return False
        End With
        Return True
    End Function

    Private Sub ResetIsWork21()
        _Work21 = New ValueCompare
    End Sub

    ''' <summary>
    ''' Same empty-list rule for the third display list.
    ''' </summary>
    Private Function ShouldSerializeInfoWork21() As Boolean
        If _Info21 IsNot Nothing AndAlso _Info21.Count = 0 Then Return False
        Return True
    End Function

    Private Sub ResetInfoWork21()
        _Info21 = New List(Of CompareDrawInfo2)
    End Sub

    ''' <summary>
    ''' Same default test for the fourth work flag.
    ''' </summary>
    Private Function ShouldSerializeIsWork22() As Boolean
        With _Work22
            If .Use = False AndAlso _
               .Device = "" AndAlso _
               .JudgeValue = 0 AndAlso _
               .JudgeType = ValueCompare.Matching.Equal AndAlso _
               .ValueType = ValueCompare.DataType.INT16 AndAlso _
               .Value = 0 Then Return False
        End With
        Return True
    End Function

    Private Sub ResetIsWork22()
        _Work22 = New ValueCompare
    End Sub

    ''' <summary>
    ''' Same empty-list rule for the fourth display list.
    ''' </summary>
    Private Function ShouldSerializeInfoWork22() As Boolean
        If _Info22 IsNot Nothing AndAlso _Info22.Count = 0 Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Resets to a new empty list, which ShouldSerializeInfoWork22 then reports as default.
    ''' </summary>
    Private Sub ResetInfoWork22()
        _Info22 = New List(Of CompareDrawInfo2)
    End Sub

#End Region

End Class
