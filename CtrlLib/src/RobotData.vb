' Holds the settings for one robot figure and paints it with GDI+: a round body, one or two
' jointed arms or an H-shaped frame, the hands, and up to four works with text labels. Property
' setters check ranges and raise SettingChanged only when a value really changes. CheckStatus
' reduces the live conditions (the view condition, the first matching RobotPosition and the first
' matching CompareDrawInfo of each work slot) into the __Mem fields, and returns whether anything
' visible changed. Draw reads extension, turn, offset and work state only from those __Mem fields,
' so CheckStatus must run before Draw for the picture to follow the conditions. GetDeviceName and
' GetDeviceSize walk the same condition objects to list and count the devices they read. Clone and
' CoptyTo deep-copy the settings and then refresh the target's memory with CheckStatus.
Option Explicit On
Option Strict On
Option Compare Binary

Imports System.ComponentModel

''' <summary>ロボットの描画データの保持/制御を行うクラスです。</summary>
<Serializable(), DefaultProperty("PositionInfo")> _
Public Class RobotData
    Implements ICloneable
    Implements IDrawItem

    ''' <summary>ロボットのタイプを示します。</summary>
    Public Enum RobotType As Integer
        ''' <summary>
        ''' Integer values 0 to 6 follow the order of the strings from GetRobotTypeStringTable, so a
        ''' value can index that table directly; Draw turns the value into its fOffset, f1arm2,
        ''' fHanran and isHShape flags.
        ''' </summary>
        <Description("シングルアーム")> SingleArm = 0
        <Description("シングルアーム(対称型)")> SingleArmSym = 1
        <Description("シングルアーム, 2ハンド")> SingleArm2 = 2
        <Description("シングルアーム(対称型), 2ハンド")> SingleArmSym2 = 3
        <Description("ダブルアーム")> DoubleArm = 4
        <Description("ダブルアーム(対称型)")> DoubleArmSym = 5
        <Description("H型")> HShape = 6
    End Enum
    ''' <summary>ワークの形状を示します。</summary>
    Public Enum WorkShape As Integer
        ''' <summary>
        ''' Draw fills Round as a circle and draws Square as a square turned with the arm; values 0
        ''' and 1 index GetWorkShapeStringTable.
        ''' </summary>
        <Description("丸型")> Round = 0
        <Description("角型")> Square = 1
    End Enum

    ''' <summary>
    ''' 設定情報が変更されたときに発生するイベントです。
    ''' </summary>
    Public Event SettingChanged As EventHandler

    ''' <summary>
    ''' Font face and base point size for the work labels in Draw; the size is multiplied by Ratio
    ''' unless SharedData.RobotWkIDNoRatio is True, and it is raised to at least 1.
    ''' </summary>
    <NonSerialized()> Public Const __FontName As String = "MS UI Gothic"
    <NonSerialized()> Public Const __FontSize As Single = 9.0!

    ''' <summary>
    ''' RobotTypeの文字列テーブルを返します。
    ''' </summary>
    ''' <returns>テーブル文字列</returns>
    Public Shared Function GetRobotTypeStringTable() As String()
        ' A new array is built on each call, so callers may change it freely; entry n is the text
        ' of RobotType value n and matches the Description attributes above.
        Return New String() {"シングルアーム", "シングルアーム(対称型)", "シングルアーム, 2ハンド", "シングルアーム(対称型), 2ハンド", _
                             "ダブルアーム", "ダブルアーム(対称型)", "H型"}

    End Function
    ''' <summary>
    ''' WorkShapeの文字列テーブルを返します。
    ''' </summary>
    ''' <returns>テーブル文字列</returns>
    Public Shared Function GetWorkShapeStringTable() As String()
        ' Entry 0 is Round and entry 1 is Square, matching the WorkShape values.
        Return New String() {"丸型", "角型"}
    End Function

    ''' <summary>
    ''' 表示条件を格納します。
    ''' </summary>
    Private WithEvents _View As New ValueCompare()
    ''' <summary>
    ''' コメント(オブジェクト名称)を格納します。
    ''' </summary>
    Private _Comment As String = ""
    ''' <summary>
    ''' 描画するロボットの形状を格納します。
    ''' </summary>
    Private _Type As RobotType = RobotType.SingleArm
    ''' <summary>
    ''' ロボット全体のサイズ比率を格納します。
    ''' </summary>
    Private _Ratio As Single = 1
    ''' <summary>
    ''' アーム1に対するアーム2の角度オフセットを格納します。
    ''' </summary>
    Private _Arm2Offset As Single = 0.0!
    ''' <summary>
    ''' アームのサイズ比率を格納します。
    ''' </summary>
    Private _ArmRatio As Single = 1
    ''' <summary>
    ''' H型アームの幅(間隔)を格納します。
    ''' </summary>
    Private _HArmWidth As Single = 50.0!
    ''' <summary>
    ''' H型アームの長さを格納します。
    ''' </summary>
    Private _HArmLength As Single = 70.0!
    ''' <summary>
    ''' アーム関節部の表示を格納します。
    ''' </summary>
    Private _fJoint As Boolean = False
    ''' <summary>
    ''' ボディの色を格納します。
    ''' </summary>
    Private _BodyColor As Color = Color.Silver
    ''' <summary>
    ''' アームの色を格納します。
    ''' </summary>
    Private _ArmColor As Color = Color.Silver
    ''' <summary>
    ''' ハンド1の色を格納します。
    ''' </summary>
    Private _Hand1Color As Color = Color.LightYellow
    ''' <summary>
    ''' ハンド2の色を格納します。
    ''' </summary>
    Private _Hand2Color As Color = Color.LightSteelBlue
    ''' <summary>
    ''' ロボットの描画中心位置X座標を格納します。
    ''' </summary>
    Private _XCenter As Integer = 200
    ''' <summary>
    ''' ロボットの描画中心位置Y座標を格納します。
    ''' </summary>
    Private _YCenter As Integer = 200
    ''' <summary>
    ''' ロボットの位置判定情報を格納します。
    ''' </summary>
    Private _Pos As New List(Of RobotPosition)
    ''' <summary>
    ''' 通常時アーム1の伸縮比率を格納します。
    ''' </summary>
    Private _R1 As Single = 0.0!
    ''' <summary>
    ''' 通常時アーム2の伸縮比率を格納します。
    ''' </summary>
    Private _R2 As Single = 0.0!
    ''' <summary>
    ''' 通常時旋回角度を格納します。
    ''' </summary>
    Private _T As Single = 0.0!
    ''' <summary>
    ''' 通常時のX座標オフセットを格納します。
    ''' </summary>
    Private _XOffset As Single = 0.0!
    ''' <summary>
    ''' 通常時のY座標オフセットを格納します。
    ''' </summary>
    Private _YOffset As Single = 0.0!
    ''' <summary>
    ''' 描画するワークの形状を格納します。
    ''' </summary>
    Private _WorkType As WorkShape = WorkShape.Round
    ''' <summary>
    ''' ワークの半径を格納します。
    ''' </summary>
    Private _WorkRad As Single = 20.0!
    ''' <summary>
    ''' ワーク(アーム1/ハンド1)の有無を格納します。
    ''' </summary>
    Private _Work11 As New ValueCompare()
    ''' <summary>
    ''' ワーク(アーム1/ハンド1)の表示情報を格納します。
    ''' </summary>
    Private _Info11 As New List(Of CompareDrawInfo)
    ''' <summary>
    ''' ワーク(アーム1/ハンド2)の有無を格納します。
    ''' </summary>
    Private _Work12 As New ValueCompare()
    ''' <summary>
    ''' ワーク(アーム1/ハンド2)の表示情報を格納します。
    ''' </summary>
    Private _Info12 As New List(Of CompareDrawInfo)
    ''' <summary>
    ''' ワーク(アーム2/ハンド1)の有無を格納します。
    ''' </summary>
    Private _Work21 As New ValueCompare()
    ''' <summary>
    ''' ワーク(アーム2/ハンド1)の表示情報を格納します。
    ''' </summary>
    Private _Info21 As New List(Of CompareDrawInfo)
    ''' <summary>
    ''' ワーク(アーム2/ハンド2)の有無を格納します。
    ''' </summary>
    Private _Work22 As New ValueCompare()
    ''' <summary>
    ''' ワーク(アーム2/ハンド2)の表示情報を格納します。
    ''' </summary>
    Private _Info22 As New List(Of CompareDrawInfo)

    ' 以下、直前に表示されていたロボットを管理するメンバ
    ''' <summary>
    ''' [メモ情報]表示条件を格納します。
    ''' </summary>
    <NonSerialized()> Public __MemView As Boolean = _View.Compare()
    ''' <summary>
    ''' [メモ情報]通常時アーム1の伸縮比率を格納します。
    ''' </summary>
    <NonSerialized()> Public __MemR1 As Single
    ''' <summary>
    ''' [メモ情報]通常時アーム2の伸縮比率を格納します。
    ''' </summary>
    <NonSerialized()> Public __MemR2 As Single
    ''' <summary>
    ''' [メモ情報]通常時旋回角度を格納します。
    ''' </summary>
    <NonSerialized()> Public __MemT As Single
    ''' <summary>
    ''' [メモ情報]通常時X座標オフセットを格納します。
    ''' </summary>
    <NonSerialized()> Public __MemXOfs As Single
    ''' <summary>
    ''' [メモ情報]通常時Y座標オフセットを格納します。
    ''' </summary>
    <NonSerialized()> Public __MemYOfs As Single
    ''' <summary>
    ''' [メモ情報]ワーク(アーム1/ハンド1)の情報を格納します。
    ''' </summary>
    <NonSerialized()> Public __Mem11 As New WorkInfoMemory()
    ''' <summary>
    ''' [メモ情報]ワーク(アーム1/ハンド2)の情報を格納します。
    ''' </summary>
    <NonSerialized()> Public __Mem12 As New WorkInfoMemory()
    ''' <summary>
    ''' [メモ情報]ワーク(アーム2/ハンド1)の情報を格納します。
    ''' </summary>
    <NonSerialized()> Public __Mem21 As New WorkInfoMemory()
    ''' <summary>
    ''' [メモ情報]ワーク(アーム2/ハンド2)の情報を格納します。
    ''' </summary>
    <NonSerialized()> Public __Mem22 As New WorkInfoMemory()

    ''' <summary>
    ''' ロボットの表示条件を示します。
    ''' </summary>
    <Category("描画設定"), Description("ロボットの表示条件を示します。"), Editor(GetType(ValueCompareEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property ViewCondition() As ValueCompare Implements IDrawItem.ViewCondition
        Get
            Return _View
        End Get
        Set(ByVal Value As ValueCompare)
            ' Unlike most setters this one raises no SettingChanged and does not call CheckStatus;
            ' the new condition takes effect the next time CheckStatus runs, which records True
            ' when the condition is Nothing.
            _View = Value
        End Set
    End Property
    ''' <summary>
    ''' 図形の名称を示します。
    ''' </summary>
    <Category("描画設定"), Description("図形の名称を示します。(リスト表示に使用されます)"), DefaultValue("")> _
    Public Property Comment() As String Implements IDrawItem.Comment
        Get
            Return _Comment
        End Get
        Set(ByVal Value As String)
            _Comment = Value
        End Set
    End Property
    ''' <summary>
    ''' 描画するロボットの形状を示します。
    ''' </summary>
    <Category("描画設定"), Description("描画するロボットの形状を示します。"), DefaultValue(GetType(RobotType), "SingleArm")> _
    Public Property Type() As RobotType
        Get
            Return _Type
        End Get
        Set(ByVal Value As RobotType)
            ' Comparing first means that assigning the current value raises no SettingChanged;
            ' every value setter below follows this rule.
            If _Type <> Value Then
                _Type = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' ロボット全体のサイズ比率を示します。
    ''' </summary>
    <Category("描画設定"), Description("ロボット全体のサイズ比率を示します。(0.001～5.000)"), System.ComponentModel.DefaultValue(1.0!)> _
    Public Property Ratio() As Single
        Get
            Return _Ratio
        End Get
        Set(ByVal Value As Single)
            ' Values outside 0.001 to 5.000 are dropped silently: the old value stays and no event
            ' is raised. Ratio scales every length in Draw; for example the body is drawn with
            ' diameter 48 × Ratio, so 0.5 gives a 24-pixel body.
            If 0.001! <= Value AndAlso Value <= 5.0! AndAlso _Ratio <> Value Then
                _Ratio = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' アーム1に対するアーム2の角度オフセットを示します。
    ''' </summary>
    <Category("描画設定"), Description("アーム1に対するアーム2の角度オフセットを示します。(-360.0～+360.0)"), System.ComponentModel.DefaultValue(0.0!)> _
    Public Property Arm2Offset() As Single
        Get
            Return _Arm2Offset
        End Get
        Set(ByVal Value As Single)
            ' Draw uses this only for arm 2 of the double-arm types, adding it to that arm's turn
            ' angle, so 180 draws arm 2 pointing opposite to arm 1. Values outside -360 to 360 are
            ' ignored.
            If -360.0! <= Value AndAlso Value <= 360.0! AndAlso _Arm2Offset <> Value Then
                _Arm2Offset = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' アームのサイズ比率を示します。
    ''' </summary>
    <Category("描画設定"), Description("アームのサイズ比率を示します。(0.001～5.000)"), System.ComponentModel.DefaultValue(1.0!)> _
    Public Property ArmRatio() As Single
        Get
            Return _ArmRatio
        End Get
        Set(ByVal Value As Single)
            ' Scales only the arm link length ro(0) = 48 × Ratio × ArmRatio in Draw; with Ratio 1
            ' and ArmRatio 1.5 each link is 72 long. Out-of-range values are ignored.
            If 0.001! <= Value AndAlso Value <= 5.0! AndAlso _ArmRatio <> Value Then
                _ArmRatio = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' H型アームの幅を示します。
    ''' </summary>
    <Category("描画設定"), Description("H型アームの幅(間隔)を示します。形状がH型(HShape)でのみ有効です。"), System.ComponentModel.DefaultValue(50.0!)> _
    Public Property HArmWidth() As Single
        Get
            Return _HArmWidth
        End Get
        Set(ByVal Value As Single)
            ' Accepted range is 20 to 200. Draw uses HArmWidth × Ratio as the length of the H
            ' crossbar, which is also the spacing between the two side bars.
            If 20.0! <= Value AndAlso Value <= 200.0! AndAlso _HArmWidth <> Value Then
                _HArmWidth = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' H型アームの長さを示します。
    ''' </summary>
    <Category("描画設定"), Description("H型アームの長さを示します。形状がH型(HShape)でのみ有効です。"), System.ComponentModel.DefaultValue(70.0!)> _
    Public Property HArmLength() As Single
        Get
            Return _HArmLength
        End Get
        Set(ByVal Value As Single)
            ' Accepted range is 20 to 200. Draw uses HArmLength × Ratio as the length of each H
            ' side bar, and half of it (hlen) places the hands at the bar ends.
            If 20.0! <= Value AndAlso Value <= 200.0! AndAlso _HArmLength <> Value Then
                _HArmLength = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' アーム関節部の表示/非表示を示します。
    ''' </summary>
    <Category("描画設定"), Description("アーム関節部の表示/非表示を示します。"), System.ComponentModel.DefaultValue(False)> _
    Public Property IsJoint() As Boolean
        Get
            Return _fJoint
        End Get
        Set(ByVal Value As Boolean)
            ' When True, Draw adds a circle of radius 4 × Ratio at each elbow joint.
            If _fJoint <> Value Then
                _fJoint = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' ボディの色を示します。
    ''' </summary>
    <Category("描画設定"), Description("ボディの色を示します。"), System.ComponentModel.DefaultValue(GetType(Color), "Silver")> _
    Public Property BodyColor() As Color
        Get
            Return _BodyColor
        End Get
        Set(ByVal Value As Color)
            ' Color.Equals compares the known-color name as well as the ARGB value, so replacing
            ' Silver with an ARGB color of the same value still counts as a change and raises the
            ' event.
            If _BodyColor.Equals(Value) = False Then
                _BodyColor = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' アームの色を示します。
    ''' </summary>
    <Category("描画設定"), Description("アームの色を示します。"), System.ComponentModel.DefaultValue(GetType(Color), "Silver")> _
    Public Property ArmColor() As Color
        Get
            Return _ArmColor
        End Get
        Set(ByVal Value As Color)
            If _ArmColor.Equals(Value) = False Then
                _ArmColor = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' ハンド1の色を示します。
    ''' </summary>
    <Category("描画設定"), Description("ハンド1の色を示します。"), System.ComponentModel.DefaultValue(GetType(Color), "LightYellow")> _
    Public Property Hand1Color() As Color
        Get
            Return _Hand1Color
        End Get
        Set(ByVal Value As Color)
            If _Hand1Color.Equals(Value) = False Then
                _Hand1Color = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' ハンド2の色を示します。
    ''' </summary>
    <Category("描画設定"), Description("ハンド2の色を示します。"), System.ComponentModel.DefaultValue(GetType(Color), "LightSteelBlue")> _
    Public Property Hand2Color() As Color
        Get
            Return _Hand2Color
        End Get
        Set(ByVal Value As Color)
            If _Hand2Color.Equals(Value) = False Then
                _Hand2Color = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' ロボットの描画中心位置(X座標)を示します。
    ''' </summary>
    <Category("配置"), Description("ロボットの描画中心位置(横方向)を示します。"), System.ComponentModel.DefaultValue(200)> _
    Public Property X() As Integer Implements IDrawItem.X
        Get
            Return _XCenter
        End Get
        Set(ByVal Value As Integer)
            ' X and Y have no range check; Draw adds the remembered __MemXOfs and __MemYOfs to
            ' them to get the body center.
            If _XCenter <> Value Then
                _XCenter = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' ロボットの描画中心位置(Y座標)を示します。
    ''' </summary>
    <Category("配置"), Description("ロボットの描画中心位置(縦方向)を示します。"), System.ComponentModel.DefaultValue(200)> _
    Public Property Y() As Integer Implements IDrawItem.Y
        Get
            Return _YCenter
        End Get
        Set(ByVal Value As Integer)
            If _YCenter <> Value Then
                _YCenter = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' ロボットの位置判定(R1/R2/T)情報を示します。
    ''' </summary>
    <Category("位置情報"), Description("ロボットの位置判定(R1/R2/T)情報です。"), Editor(GetType(RobotPositionEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property PositionInfo() As List(Of RobotPosition)
        Get
            Return _Pos
        End Get
        Set(ByVal Value As List(Of RobotPosition))
            ' The list is kept by reference, not copied. CheckStatus runs at once so the new
            ' entries reach the memory fields, and SettingChanged fires only if the drawn state
            ' changed.
            _Pos = Value
            If CheckStatus() <> 0 Then
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' 通常時アーム1の伸縮比率を示します。
    ''' </summary>
    <Category("位置情報"), Description("通常時アーム1の伸縮比率を示します。(-1.000～+1.000)"), DefaultValue(0.0!)> _
    Public Property R1() As Single
        Get
            Return _R1
        End Get
        Set(ByVal Value As Single)
            ' Range is -1 to +1. Draw turns it into an elbow angle of 90 × R, so 0.5 gives 45° and
            ' puts the hand 2 × ro(0) × sin 45°, about 68, from the center at unit ratios. Draw
            ' uses it only when no enabled RobotPosition matches, and only after CheckStatus
            ' copies it into __MemR1.
            If -1.0! <= Value AndAlso Value <= +1.0! AndAlso _R1 <> Value Then
                _R1 = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' 通常時アーム2の伸縮比率を示します。
    ''' </summary>
    <Category("位置情報"), Description("通常時アーム2の伸縮比率を示します。(-1.000～+1.000)"), DefaultValue(0.0!)> _
    Public Property R2() As Single
        Get
            Return _R2
        End Get
        Set(ByVal Value As Single)
            ' Same range and rules as R1; Draw uses it for arm 2 of the double-arm types.
            If -1.0! <= Value AndAlso Value <= +1.0! AndAlso _R2 <> Value Then
                _R2 = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' 通常時旋回角度を示します。
    ''' </summary>
    <Category("位置情報"), Description("通常時の旋回角度を示します。(-360.0～+360.0)"), DefaultValue(0.0!)> _
    Public Property T() As Single
        Get
            Return _T
        End Get
        Set(ByVal Value As Single)
            ' Range is -360 to 360 degrees. Through MemT it rotates the whole arm assembly about
            ' the body center, again only after CheckStatus has stored it.
            If -360.0! <= Value AndAlso Value <= 360.0! AndAlso _T <> Value Then
                _T = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' 通常時のX座標オフセットを示します。
    ''' </summary>
    <Category("位置情報"), Description("通常時のX座標のオフセットを示します。"), DefaultValue(0.0!)> _
    Public Property XOffset() As Single
        Get
            Return _XOffset
        End Get
        Set(ByVal Value As Single)
            ' No range check. Draw adds the value held in __MemXOfs to X, so the whole robot
            ' moves, body included.
            If _XOffset <> Value Then
                _XOffset = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' 通常時のY座標オフセットを示します。
    ''' </summary>
    <Category("位置情報"), Description("通常時のY座標のオフセットを示します。"), DefaultValue(0.0!)> _
    Public Property YOffset() As Single
        Get
            Return _YOffset
        End Get
        Set(ByVal Value As Single)
            If _YOffset <> Value Then
                _YOffset = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' 描画するワークの形状を示します。
    ''' </summary>
    <Category("ワーク情報"), Description("描画するワークの形状を示します。"), DefaultValue(GetType(WorkShape), "Round")> _
    Public Property WorkType() As WorkShape
        Get
            Return _WorkType
        End Get
        Set(ByVal Value As WorkShape)
            If _WorkType <> Value Then
                _WorkType = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' ワークの半径を示します。
    ''' </summary>
    <Category("ワーク情報"), Description("ワークの半径を示します。"), DefaultValue(20.0!)> _
    Public Property WorkRadius() As Single
        Get
            Return _WorkRad
        End Get
        Set(ByVal Value As Single)
            ' Range is 1 to 100. Draw scales it by Ratio, so radius 20 at Ratio 0.5 gives a work
            ' 20 pixels across.
            If 1.0! <= Value AndAlso Value <= 100.0! AndAlso _WorkRad <> Value Then
                _WorkRad = Value
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' ワーク(アーム1/ハンド1)の有無を示します。
    ''' </summary>
    <Category("ワーク情報"), Description("ワーク(アーム1/ハンド1)の有無を示します。"), Editor(GetType(ValueCompareEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property IsWork11() As ValueCompare
        Get
            Return _Work11
        End Get
        Set(ByVal Value As ValueCompare)
            ' All eight work setters follow this pattern: store the reference, run CheckStatus so
            ' the memory slot reflects it, and raise SettingChanged only if CheckStatus returned
            ' -1 or 1.
            _Work11 = Value
            If CheckStatus() <> 0 Then
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' ワーク(アーム1/ハンド1)の表示情報を示します。
    ''' </summary>
    <Category("ワーク情報"), Description("ワーク(アーム1/ハンド1)の表示情報を示します。"), Editor(GetType(CompareDrawInfoEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property InfoWork11() As List(Of CompareDrawInfo)
        Get
            Return _Info11
        End Get
        Set(ByVal Value As List(Of CompareDrawInfo))
            ' CheckStatus scans this list in order, and only the first entry that is in use and
            ' whose condition matches sets the colors and text of slot 11.
            _Info11 = Value
            If CheckStatus() <> 0 Then
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' ワーク(アーム1/ハンド2)の有無を示します。
    ''' </summary>
    <Category("ワーク情報"), Description("ワーク(アーム1/ハンド2)の有無を示します。"), Editor(GetType(ValueCompareEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property IsWork12() As ValueCompare
        Get
            Return _Work12
        End Get
        Set(ByVal Value As ValueCompare)
            _Work12 = Value
            If CheckStatus() <> 0 Then
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' ワーク(アーム1/ハンド2)の表示情報を示します。
    ''' </summary>
    <Category("ワーク情報"), Description("ワーク(アーム1/ハンド2)の表示情報を示します。"), Editor(GetType(CompareDrawInfoEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property InfoWork12() As List(Of CompareDrawInfo)
        Get
            Return _Info12
        End Get
        Set(ByVal Value As List(Of CompareDrawInfo))
            _Info12 = Value
            If CheckStatus() <> 0 Then
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' ワーク(アーム2/ハンド1)の有無を示します。
    ''' </summary>
    <Category("ワーク情報"), Description("ワーク(アーム2/ハンド1)の有無を示します。"), Editor(GetType(ValueCompareEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property IsWork21() As ValueCompare
        Get
            Return _Work21
        End Get
        Set(ByVal Value As ValueCompare)
            _Work21 = Value
            If CheckStatus() <> 0 Then
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' ワーク(アーム2/ハンド1)の表示情報を示します。
    ''' </summary>
    <Category("ワーク情報"), Description("ワーク(アーム2/ハンド1)の表示情報を示します。"), Editor(GetType(CompareDrawInfoEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property InfoWork21() As List(Of CompareDrawInfo)
        Get
            Return _Info21
        End Get
        Set(ByVal Value As List(Of CompareDrawInfo))
            _Info21 = Value
            If CheckStatus() <> 0 Then
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' ワーク(アーム2/ハンド2)の有無を示します。
    ''' </summary>
    <Category("ワーク情報"), Description("ワーク(アーム2/ハンド2)の有無を示します。"), Editor(GetType(ValueCompareEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property IsWork22() As ValueCompare
        Get
            Return _Work22
        End Get
        Set(ByVal Value As ValueCompare)
            _Work22 = Value
            If CheckStatus() <> 0 Then
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' ワーク(アーム2/ハンド2)の表示情報を示します。
    ''' </summary>
    <Category("ワーク情報"), Description("ワーク(アーム2/ハンド2)の表示情報を示します。"), Editor(GetType(CompareDrawInfoEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property InfoWork22() As List(Of CompareDrawInfo)
        Get
            Return _Info22
        End Get
        Set(ByVal Value As List(Of CompareDrawInfo))
            _Info22 = Value
            If CheckStatus() <> 0 Then
                OnSettingChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' アーム2を持つロボットであるかを返します。
    ''' </summary>
    Public Function IsArm2() As Boolean
        ' Only DoubleArm and DoubleArmSym count; HShape carries four hands but returns False.
        If _Type = RobotType.DoubleArm OrElse _Type = RobotType.DoubleArmSym Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' ロボットの描画要素が変更されたか調べます。
    ''' </summary>
    ''' <returns>-1:ロボットの伸縮/旋回に影響がある変更, 1:伸縮/旋回に影響がない変更. 0:変更なし.</returns>
    Public Function CheckStatus() As Integer Implements IDrawItem.CheckStatus
        ' These start as the configured fallback values; a matching RobotPosition below replaces
        ' all five at once.
        Dim R1 As Single = _R1
        Dim R2 As Single = _R2
        Dim T As Single = _T
        Dim XOfs As Single = _XOffset
        Dim YOfs As Single = _YOffset
        ' w2 is the result: 0 while nothing changed, 1 for a color-only change, -1 for a change of
        ' visibility, extension, turn, offset or text. The color tests are guarded by w2 = 0, so
        ' they cannot turn a -1 back into 1, while a later -1 test can raise a 1 to -1.
        Dim w2 As Integer = 0
        Dim fv As Boolean
        Dim CurMem As WorkInfoMemory
        ' The arrays hold the current field references, so a setter that has just replaced a field
        ' is seen here.
        Dim view() As ValueCompare = {_Work11, _Work12, _Work21, _Work22}
        Dim ObjList() As List(Of CompareDrawInfo) = {_Info11, _Info12, _Info21, _Info22}

        ' 表示条件が変わったら優先的に調べる
        If Not _View Is Nothing Then
            ' Nothing counts as True here.
            fv = _View.Compare
        Else
            fv = True
        End If
        ' Each test compares against the value the previous call saved, and every saved value is
        ' overwritten before returning. A second call with nothing changed in between therefore
        ' returns 0, and only the caller that runs the check after a change is told about it.
        If __MemView <> fv Then w2 = -1
        __MemView = fv

        '' 通常時伸縮/旋回情報 API側の判定アルゴリズムに合わせる
        If Not _Pos Is Nothing Then
            ' Entries are tried in list order, and the first one that is in use and whose Compare
            ' is True wins. With no match, or an empty or Nothing list, the property values R1,
            ' R2, T, XOffset and YOffset are used.
            For Each item As RobotPosition In _Pos
                If item.Use AndAlso item.Compare Then
                    R1 = item.R1
                    R2 = item.R2
                    T = item.T
                    XOfs = item.XOffset
                    YOfs = item.YOffset
                    Exit For
                End If
            Next
        End If
        ' 状態チェック
        If __MemR1 <> R1 Then w2 = -1
        If __MemR2 <> R2 Then w2 = -1
        If __MemT <> T Then w2 = -1
        If __MemXOfs <> XOfs Then w2 = -1
        If __MemYOfs <> YOfs Then w2 = -1
        ' The values are saved even when unchanged, so Draw always shows what this call resolved.
        __MemR1 = R1
        __MemR2 = R2
        __MemT = T
        __MemXOfs = XOfs
        __MemYOfs = YOfs

        ' ワーク情報 API側の判定アルゴリズムに合わせる
        '  条件取得
        CurMem = New WorkInfoMemory()
        ' Slots 0 to 3 are arm 1/hand 1, arm 1/hand 2, arm 2/hand 1 and arm 2/hand 2, in the
        ' same order as view and ObjList.
        Dim colm() As WorkInfoMemory = {__Mem11, __Mem12, __Mem21, __Mem22}
        ' Each slot starts as a copy of its previous memory. A slot whose ValueCompare is Nothing
        ' keeps its last visibility, and a slot whose list has no matching entry keeps its last
        ' colors and text rather than returning to defaults.
        For w1 As Integer = 0 To 3
            ' メモリ情報取得
            colm(w1).CopyTo(CurMem)
            ' 条件チェック
            If Not view(w1) Is Nothing Then
                ' A condition that is not in use hides the work; a condition in use shows it
                ' exactly when Compare returns True.
                If view(w1).Use = False Then
                    CurMem.fView = False
                Else
                    CurMem.fView = view(w1).Compare()
                End If
            End If
            If Not ObjList(w1) Is Nothing Then
                For Each item As CompareDrawInfo In ObjList(w1)
                    ' Only the first matching entry counts, as with the positions; its label text
                    ' comes from MakeText on its DrawTextData.
                    If item.Use AndAlso item.Compare() Then
                        ' 描画情報取得
                        CurMem.Back = item.BackColor
                        CurMem.Fore = item.ForeColor
                        CurMem.Text = item.Text.MakeText()
                        Exit For
                    End If
                Next
            End If
            ' 状態チェック
            If CurMem.fView <> colm(w1).fView Then w2 = -1
            ' Example: only slot 11's back color changes, from White to Red, with visibility and
            ' text the same, so w2 becomes 1. If slot 21 then changes its text, w2 becomes -1 and
            ' stays there.
            If w2 = 0 AndAlso CurMem.Back.Equals(colm(w1).Back) = False Then w2 = 1
            ' The fore color matters only when there is label text, since only the label uses it.
            If w2 = 0 AndAlso CurMem.Text <> "" AndAlso CurMem.Fore.Equals(colm(w1).Fore) = False Then w2 = 1
            ' Text is compared whatever w2 is, so a text change always gives -1.
            If CurMem.Text <> colm(w1).Text Then w2 = -1
            ' メモリ置き換え
            CurMem.CopyTo(colm(w1))
        Next

        Return w2
    End Function
    ''' <summary>
    ''' 設定が変更されたときに発生するイベントを発生させます。
    ''' </summary>
    Protected Overridable Sub OnSettingChanged(ByVal e As EventArgs)
        ' Derived types can override this to add handling; the base raises SettingChanged with
        ' this instance as sender.
        RaiseEvent SettingChanged(Me, e)
    End Sub

    ''' <summary>
    ''' 設定データからデバイス情報を構築します。
    ''' </summary>
    ''' <param name="fOnlyUse">Trueの時、機能が使用の項目のみの表示とする。</param>
    Public Function GetDeviceName(ByVal fOnlyUse As Boolean) As String Implements IDrawItem.GetDeviceName
        ' The result is device names joined by line feeds in this order: the view condition, each
        ' position entry, then for slots 11, 12, 21 and 22 each entry's condition device followed
        ' by its text device. fi keeps the first name from getting a leading line feed.
        Dim sb As New System.Text.StringBuilder(512)
        Dim fi As Boolean = True '最初の項目
        Dim ObjList(3) As List(Of CompareDrawInfo)

        ' With fOnlyUse False every condition is listed even when not in use; with True only those
        ' in use are listed.
        If Not _View Is Nothing AndAlso (_View.Use OrElse Not fOnlyUse) Then
            ' 表示条件をチェックする
            If fi Then : fi = False : sb.Append(_View.Device)
            Else : sb.Append(vbLf & _View.Device) : End If
            ' Value types at or above INT32 in the DataType order add a second line made by
            ' PLCDev.RebuildDevice(device, 1); GetDeviceSize counts these as 2.
            If _View.ValueType >= ValueCompare.DataType.INT32 Then
                sb.Append(vbLf & PLCDev.RebuildDevice(_View.Device, 1))
            End If
        End If
        If Not _Pos Is Nothing Then
            For Each item As RobotPosition In _Pos
                If item.Use OrElse Not fOnlyUse Then
                    If fi Then : fi = False : sb.Append(item.Device)
                    Else : sb.Append(vbLf & item.Device) : End If
                    If item.ValueType >= ValueCompare.DataType.INT32 Then
                        sb.Append(vbLf & PLCDev.RebuildDevice(item.Device, 1))
                    End If
                End If
            Next
        End If
        ObjList(0) = _Info11 : ObjList(1) = _Info12 : ObjList(2) = _Info21 : ObjList(3) = _Info22

        ' ワーク情報
        For w1 As Integer = 0 To 3
            If ObjList(w1) IsNot Nothing Then
                For Each item As CompareDrawInfo In ObjList(w1)
                    ' 条件判定取得
                    If item.Use OrElse Not fOnlyUse Then
                        ' デバイス取得
                        If fi Then
                            fi = False : sb.Append(item.Device)
                        Else : sb.Append(ControlChars.Lf & item.Device)
                        End If
                        If item.ValueType >= ValueCompare.DataType.INT32 Then
                            sb.Append(vbLf & PLCDev.RebuildDevice(item.Device, 1))
                        End If
                    End If
                    ' テキストデバイス取得
                    If ((item.Use AndAlso item.Text.TextType <> DrawTextData.TxtType.Fixed) OrElse Not fOnlyUse) Then
                        ' A text device is listed when its entry is in use and its text is not
                        ' Fixed, or always when fOnlyUse is False. With fOnlyUse True an unused
                        ' entry therefore lists neither of its devices.
                        If fi Then
                            fi = False : sb.Append(item.Text.Device)
                        Else : sb.Append(ControlChars.Lf & item.Text.Device)
                        End If
                        ' Text types from ASC4LH upward take two lines;
                        ' GetDeviceSize mirrors this.
                        If item.Text.DataType >= DrawTextData.DatType.ASC4LH Then
                            sb.Append(vbLf & PLCDev.RebuildDevice(item.Text.Device, 1))
                        End If
                    End If
                Next
            End If
            ' This clears only the local array's reference; the field itself is untouched.
            ObjList(w1) = Nothing
        Next w1

        Return sb.ToString()
    End Function
    ''' <summary>
    ''' 設定データからデバイスサイズを算出します。
    ''' </summary>
    ''' <param name="fOnlyUse">Trueの時、機能が使用の項目のみをカウントする。</param>
    Public Function GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer Implements IDrawItem.GetDeviceSize
        ' Counts what GetDeviceName lists: 1 per entry below INT32 (below
        ' ASC4LH for text), otherwise 2. Example with fOnlyUse True: a
        ' used INT16 view condition, one used INT32 position and one used INT16 entry with
        ' Fixed text give 1 + 2 + 1 = 4, which matches the four lines GetDeviceName returns.
        Dim size As Integer = 0
        Dim ObjList(3) As List(Of CompareDrawInfo)

        If Not _View Is Nothing Then
            If _View.Use OrElse Not fOnlyUse Then
                ' 表示条件をチェックする
                size += If(_View.ValueType < ValueCompare.DataType.INT32, 1, 2)
            End If
        End If

        '' 伸縮/旋回のみの情報について 
        If Not _Pos Is Nothing Then
            ' Each entry counts separately even when several share a device, because GetDeviceName
            ' lists duplicates too.
            For Each item As RobotPosition In _Pos
                If item.Use OrElse Not fOnlyUse Then
                    size += If(item.ValueType < ValueCompare.DataType.INT32, 1, 2)
                End If
            Next
        End If

        ObjList(0) = _Info11 : ObjList(1) = _Info12 : ObjList(2) = _Info21 : ObjList(3) = _Info22
        For w1 As Integer = 0 To 3
            If ObjList(w1) IsNot Nothing Then
                For Each item As CompareDrawInfo In ObjList(w1)
                    ' 条件判定取得
                    If item.Use OrElse Not fOnlyUse Then
                        ' デバイス取得
                        size += If(item.ValueType < ValueCompare.DataType.INT32, 1, 2)
                    End If
                    ' テキストデバイス取得
                    If ((item.Use AndAlso item.Text.TextType <> DrawTextData.TxtType.Fixed) OrElse Not fOnlyUse) Then
                        size += If(item.Text.DataType < DrawTextData.DatType.ASC4LH, 1, 2)
                    End If
                Next
            End If
            ObjList(w1) = Nothing
        Next

        Return size
    End Function
    ''' <summary>
    ''' 新しい要素を生成し、コピーを返します。
    ''' </summary>
    ''' <returns>コピーされた新しいオブジェクト</returns>
    Public Function Clone() As Object Implements ICloneable.Clone
        ' The new instance's field initializers already created empty lists and ValueCompare
        ' objects, so the loops below only add clones, and CoptyTo on each ValueCompare fills
        ' dest's own object.
        Dim dest As New RobotData()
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
            ' Each RobotPosition and CompareDrawInfo is cloned, so the copy shares no list items
            ' with this instance.
            For i As Integer = 0 To _Pos.Count - 1
                ._Pos.Add(DirectCast(_Pos.Item(i).Clone(), RobotPosition))
            Next i
            ._R1 = _R1
            ._R2 = _R2
            ._T = _T
            ._XOffset = _XOffset
            ._YOffset = _YOffset
            ._WorkType = _WorkType
            ._WorkRad = _WorkRad
            _Work11.CoptyTo(._Work11)
            For i As Integer = 0 To _Info11.Count - 1
                ._Info11.Add(DirectCast(_Info11.Item(i).Clone(), CompareDrawInfo))
            Next i
            _Work12.CoptyTo(._Work12)
            For i As Integer = 0 To _Info12.Count - 1
                ._Info12.Add(DirectCast(_Info12.Item(i).Clone(), CompareDrawInfo))
            Next i
            _Work21.CoptyTo(._Work21)
            For i As Integer = 0 To _Info21.Count - 1
                ._Info21.Add(DirectCast(_Info21.Item(i).Clone(), CompareDrawInfo))
            Next i
            _Work22.CoptyTo(._Work22)
            For i As Integer = 0 To _Info22.Count - 1
                ._Info22.Add(DirectCast(_Info22.Item(i).Clone(), CompareDrawInfo))
            Next i
            ' メモリ情報は、新規オブジェクトに継承
            .__MemView = __MemView
            ' These checks act on this instance's own work memory, not on dest's. dest keeps the
            ' fresh WorkInfoMemory objects from its field initializers, while __MemView is copied
            ' across.
            If __Mem11 Is Nothing Then __Mem11 = New WorkInfoMemory()
            If __Mem12 Is Nothing Then __Mem12 = New WorkInfoMemory()
            If __Mem21 Is Nothing Then __Mem21 = New WorkInfoMemory()
            If __Mem22 Is Nothing Then __Mem22 = New WorkInfoMemory()
            ' 状態更新
            .CheckStatus()
        End With
        ' Before this return, dest.CheckStatus has filled dest's position and work memory from the
        ' copied conditions, so the clone can be drawn at once; its return value is discarded.
        Return dest
    End Function
    ''' <summary>
    ''' 指定された要素に自身のコピーを行います。
    ''' </summary>
    ''' <param name="dest">コピー先オブジェクト</param>
    Public Sub CoptyTo(ByVal dest As RobotData)
        ' Copies the same fields as Clone, but into an existing object. dest's lists are cleared
        ' first, so entries are replaced rather than appended, and dest's ValueCompare objects are
        ' passed to CoptyTo as targets instead of being replaced.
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
            ._Pos.Clear()
            For i As Integer = 0 To _Pos.Count - 1
                ._Pos.Add(DirectCast(_Pos.Item(i).Clone(), RobotPosition))
            Next i
            ._R1 = _R1
            ._R2 = _R2
            ._T = _T
            ._XOffset = _XOffset
            ._YOffset = _YOffset
            ._WorkType = _WorkType
            ._WorkRad = _WorkRad
            _Work11.CoptyTo(._Work11)
            ._Info11.Clear()
            For i As Integer = 0 To _Info11.Count - 1
                ._Info11.Add(DirectCast(_Info11.Item(i).Clone(), CompareDrawInfo))
            Next i
            _Work12.CoptyTo(._Work12)
            ._Info12.Clear()
            For i As Integer = 0 To _Info12.Count - 1
                ._Info12.Add(DirectCast(_Info12.Item(i).Clone(), CompareDrawInfo))
            Next i
            _Work21.CoptyTo(._Work21)
            ._Info21.Clear()
            For i As Integer = 0 To _Info21.Count - 1
                ._Info21.Add(DirectCast(_Info21.Item(i).Clone(), CompareDrawInfo))
            Next i
            _Work22.CoptyTo(._Work22)
            ._Info22.Clear()
            For i As Integer = 0 To _Info22.Count - 1
                ._Info22.Add(DirectCast(_Info22.Item(i).Clone(), CompareDrawInfo))
            Next i

            ' メモリ情報は、新規オブジェクトに継承
            .__MemView = __MemView
            ' As in Clone, these checks touch only this instance's memory. dest's memory is
            ' updated by the CheckStatus call that follows, whose result is not used. Because
            ' fields are written directly, dest raises no SettingChanged.
            If __Mem11 Is Nothing Then __Mem11 = New WorkInfoMemory()
            If __Mem12 Is Nothing Then __Mem12 = New WorkInfoMemory()
            If __Mem21 Is Nothing Then __Mem21 = New WorkInfoMemory()
            If __Mem22 Is Nothing Then __Mem22 = New WorkInfoMemory()
            ' 状態更新
            .CheckStatus()
        End With
    End Sub
    ''' <summary>
    ''' ロボットの情報を示す文字列を返します
    ''' </summary>
    Public Overrides Function ToString() As String
        ' Example: an HShape robot with three position entries gives "HShape, 3position".
        Dim sb As New System.Text.StringBuilder(64)
        sb.Append(Type.ToString() & ", " & PositionInfo.Count.ToString() & "position")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Rotates (x, y) about the origin by ang degrees with the standard 2-D rotation, writing
    ''' through the ByRef argument. With GDI+ y pointing down, a positive angle turns clockwise on
    ''' screen. Example: ang 90 and (48, 0) give about (0, 48).
    ''' </summary>
    Public Sub CoordRotate(ByVal ang As Single, ByVal x As Single, ByVal y As Single, ByRef xy As System.Drawing.PointF)
        xy.X = CSng(x * Math.Cos(ang * Math.PI / 180.0) - y * Math.Sin(ang * Math.PI / 180.0))
        xy.Y = CSng(x * Math.Sin(ang * Math.PI / 180.0) + y * Math.Cos(ang * Math.PI / 180.0))
    End Sub
    ''' <summary>
    ''' Fills and outlines a w × h rectangle. Its corners are rotated about its own center by ang +
    ''' ang2, the center (x, y) is rotated about the origin by ang2 alone, and (xo, yo) is added
    ''' last, rounding to whole pixels. Draw passes 0 for ang2, xo and yo, so the shape is turned by
    ''' ang about (x, y).
    ''' </summary>
    Private Sub DrawRotateRect(ByVal g As System.Drawing.Graphics, _
                                ByVal x As Integer, ByVal y As Integer, _
                                ByVal w As Integer, ByVal h As Integer, _
                                ByVal ang As Single, ByVal ang2 As Single, _
                                ByVal xo As Single, ByVal yo As Single, _
                                ByVal fc As Brush, ByVal lc As Pen)
        Dim i As Integer
        Dim w2 As Single
        Dim h2 As Single
        Dim rect As Point() = New Point(3) {}
        Dim pnt As PointF() = New PointF(3) {}
        Dim loc As PointF

        w2 = CSng(w) / 2.0!
        h2 = CSng(h) / 2.0!
        ' 中心を原点として、4点の座標を求める
        CoordRotate(ang + ang2, -w2, -h2, pnt(0))
        CoordRotate(ang + ang2, +w2, -h2, pnt(1))
        CoordRotate(ang + ang2, +w2, +h2, pnt(2))
        CoordRotate(ang + ang2, -w2, +h2, pnt(3))
        ' ワールド座標を求める
        CoordRotate(ang2, x, y, loc)
        For i = 0 To 3
            rect(i).X = CInt(xo + pnt(i).X + loc.X)
            rect(i).Y = CInt(yo + pnt(i).Y + loc.Y)
        Next i
        g.FillPolygon(fc, rect)
        g.DrawPolygon(lc, rect)
    End Sub
    ''' <summary>
    ''' Builds a stadium-like outline of length w between two arc centers: the right end has radius
    ''' r(1), the left end r(0), joined by straight edges, so unequal radii give a tapered link. The
    ''' transform moves to (xo, yo), turns by ang2, moves to (x, y) and turns by ang, so (x, y) lies
    ''' in the frame already turned by ang2. The transform is reset before and after, which also
    ''' clears any transform the caller had set.
    ''' </summary>
    Private Sub DrawOval2(ByVal g As System.Drawing.Graphics, _
                            ByVal x As Single, ByVal y As Single, _
                            ByVal w As Single, ByVal r() As Single, _
                            ByVal ang As Single, _
                            ByVal xo As Single, ByVal yo As Single, _
                            ByVal ang2 As Single, _
                            ByVal fc As Color, ByVal lc As Color, ByVal pw As Single)
        Dim line As New System.Drawing.Drawing2D.GraphicsPath()
        Dim cp As New Pen(lc, pw)
        Dim fp As New SolidBrush(fc)

        line.FillMode = Drawing2D.FillMode.Winding
        g.ResetTransform()
        line.StartFigure()
        g.TranslateTransform(xo, yo) : g.RotateTransform(ang2)
        g.TranslateTransform(x, y) : g.RotateTransform(ang)
        line.AddArc(w / 2.0! - r(1), -r(1), r(1) * 2.0!, r(1) * 2.0!, -90.0!, 180.0!)
        line.AddLine(w / 2.0!, r(1), -w / 2.0!, r(0))
        line.AddArc(-w / 2.0! - r(0), -r(0), r(0) * 2.0!, r(0) * 2.0!, 90.0!, 180.0!)
        line.AddLine(-w / 2.0!, -r(0), w / 2.0!, -r(1))
        line.CloseFigure()
        g.FillPath(fp, line)
        g.DrawPath(cp, line)
        g.ResetTransform()
        line.Dispose() : line = Nothing
        cp.Dispose() : cp = Nothing
        fp.Dispose() : fp = Nothing
    End Sub
    ''' <summary>
    ''' Draws a circle of radius r centered on (x, y); turning by ang leaves a circle unchanged. The
    ''' pen and brush are created and disposed on each call.
    ''' </summary>
    Private Sub DrawEllipse2(ByVal g As System.Drawing.Graphics, _
                                ByVal x As Single, ByVal y As Single, _
                                ByVal r As Single, _
                                ByVal ang As Single, _
                                ByVal fc As Color, ByVal lc As Color, ByVal pw As Single)
        Dim line As New System.Drawing.Drawing2D.GraphicsPath()
        Dim cp As New Pen(lc, pw)
        Dim fp As New SolidBrush(fc)

        line.FillMode = Drawing2D.FillMode.Winding
        g.ResetTransform()
        line.StartFigure()
        g.TranslateTransform(x, y) : g.RotateTransform(ang)
        line.AddEllipse(-r, -r, r * 2.0!, r * 2.0!)
        line.CloseFigure()
        g.FillPath(fp, line)
        g.DrawPath(cp, line)
        g.ResetTransform()
        line.Dispose() : line = Nothing
        cp.Dispose() : cp = Nothing
        fp.Dispose() : fp = Nothing
    End Sub
    ''' <summary>
    ''' Draws a w × h rectangle centered on (x, y) in a frame first moved to (xo, yo) and turned by
    ''' ang2, then turned by ang about its own center. Draw passes the robot center as (xo, yo) and
    ''' the arm turn as ang2, so x and y are relative to the arm.
    ''' </summary>
    Private Sub DrawRotateRect2(ByVal g As System.Drawing.Graphics, _
                                ByVal x As Single, ByVal y As Single, _
                                ByVal w As Single, ByVal h As Single, _
                                ByVal ang As Single, _
                                ByVal xo As Single, ByVal yo As Single, _
                                ByVal ang2 As Single, _
                                ByVal fc As Color, ByVal lc As Color, ByVal pw As Single)
        Dim line As New System.Drawing.Drawing2D.GraphicsPath()
        Dim cp As New Pen(lc, pw)
        Dim fp As New SolidBrush(fc)

        line.FillMode = Drawing2D.FillMode.Winding
        g.ResetTransform()
        line.StartFigure()
        g.TranslateTransform(xo, yo) : g.RotateTransform(ang2)
        g.TranslateTransform(x, y) : g.RotateTransform(ang)
        line.AddRectangle(New System.Drawing.RectangleF(-w / 2.0!, -h / 2.0!, w, h))
        line.CloseFigure()
        g.FillPath(fp, line)
        g.DrawPath(cp, line)
        g.ResetTransform()
        line.Dispose() : line = Nothing
        cp.Dispose() : cp = Nothing
        fp.Dispose() : fp = Nothing
    End Sub
    ''' <summary>
    ''' Draws the hand as a 13-point polygon: a base of width sz(0) at y = 0 and two prongs reaching
    ''' up to -sz(1), with a notch of width sz(4) between them. With Ratio 1 the base spans x ±12,
    ''' the prongs lie between x ±12 and ±18 from y -48, their inner edges run down to y -24, and
    ''' the notch bottom is at y -16 between x ±8.
    ''' </summary>
    Private Sub DrawRobotHand(ByRef g As System.Drawing.Graphics, _
                                ByVal x As Single, ByVal y As Single, _
                                ByVal sz() As Single, ByVal cl As Color, _
                                ByVal ang As Single, ByVal ang2 As Single)
        Dim index As Integer
        Dim rect(12) As Point
        Dim brs As Brush = New SolidBrush(cl)
        Dim x2 As Single = sz(6)
        Dim y2 As Single = sz(7)
        Dim pos As PointF

        ' When ang2 is set, the Graphics transform places and turns the hand and the polygon is
        ' built at the origin. Otherwise no transform is used and each point is turned by ang
        ' about the pivot (sz(6), sz(7)). At angle 0 both paths give the same shape.
        If ang2 <> 0.0! Then
            g.TranslateTransform(x, y) : g.RotateTransform(ang2)
            x = 0.0!
            y = 0.0!
            x2 = 0.0!
            y2 = 0.0!
            ang = 0.0!
        End If
        rect(0).X = CInt(-sz(0) / 2.0!) : rect(0).Y = 0
        rect(1).X = CInt(-sz(2) / 2.0!) : rect(1).Y = CInt(-(sz(1) - sz(5)))
        rect(2).X = CInt(-sz(2) / 2.0!) : rect(2).Y = CInt(-(sz(1)))
        rect(3).X = CInt(-sz(0) / 2.0!) : rect(3).Y = CInt(-sz(1))
        rect(4).X = CInt(-sz(0) / 2.0!) : rect(4).Y = CInt(-(sz(1) - sz(3)))
        rect(5).X = CInt(-sz(4) / 2.0!) : rect(5).Y = CInt(-(sz(1) - sz(5)))
        rect(6).X = CInt(+sz(4) / 2.0!) : rect(6).Y = CInt(-(sz(1) - sz(5)))
        rect(7).X = CInt(+sz(0) / 2.0!) : rect(7).Y = CInt(-(sz(1) - sz(3)))
        rect(8).X = CInt(+sz(0) / 2.0!) : rect(8).Y = CInt(-sz(1))
        rect(9).X = CInt(+sz(2) / 2.0!) : rect(9).Y = CInt(-sz(1))
        rect(10).X = CInt(+sz(2) / 2.0!) : rect(10).Y = CInt(-(sz(1) - sz(5)))
        rect(11).X = CInt(+sz(0) / 2.0!) : rect(11).Y = 0
        ' Point 12 is never assigned and stays at (0, 0), the middle of the base edge between
        ' points 11 and 0, so the outline closes through it. Each point is shifted so the pivot
        ' becomes the origin, rotated, and shifted back; with the pivot at the robot center this
        ' swings the hand around that center.
        For index = 0 To 12
            ' 中心を原点として、座標を求める
            CoordRotate(ang, rect(index).X + (x - x2), rect(index).Y + (y - y2), pos)
            ' ワールド座標を求める
            rect(index).X = CInt(pos.X + x2)
            rect(index).Y = CInt(pos.Y + y2)
        Next index
        g.FillPolygon(brs, rect)
        g.DrawPolygon(Pens.Black, rect)
        ' Only the transform path set a transform, so only that path resets it; the shared
        ' Pens.Black pen is not disposed.
        If ang2 <> 0.0! Then g.ResetTransform()
        brs.Dispose() : brs = Nothing
    End Sub
    ''' <summary>
    ''' ロボットの描画処理
    ''' </summary>
    ''' <param name="g">描画先Graphicsオブジェクト</param>
    Public Sub Draw(ByVal g As Graphics) Implements IDrawItem.Draw
        Dim ro() As Single
        Dim rectoffset As Single
        Dim xofs(1) As Single
        Dim rad(1) As Single
        Dim rst(,) As Boolean
        Dim size As Single
        Dim brsbody, brsarm, brshand1, brshand2 As Brush
        Dim workfore(,), workfill(,) As Brush
        Dim handColors() As Color
        Dim f1arm2, isHShape As Boolean
        Dim font As Font
        Dim fOffset As Boolean
        Dim fontsize As Single
        Dim fHanran As Boolean
        Dim w, w2 As Single
        Dim i As Integer
        Dim wb As Single
        Dim outlineColor As Color
        Dim outlinePen As Pen
        Dim outlineWidth As Single
        Dim MemR() As Single
        Dim arm2_T As Single
        Dim rnum(,) As String
        Dim sf As System.Drawing.StringFormat
        Dim sz(20) As Single
        Dim MemT, TargetOffset, wkRad, x1, cx, x2, zx1 As Single
        Dim rotPos() As PointF
        Dim y1, cy, y2, zy1 As Single
        Dim rr As RectangleF
        Dim hlen As Single

        ' Draw never reads R1, R2, T, XOffset or YOffset directly. Extension, turn and offset come
        ' from the memory filled by the last CheckStatus, so a setting change appears only after
        ' CheckStatus has run.
        MemR = New Single() {__MemR1, __MemR2}
        MemT = __MemT
        wkRad = _WorkRad * _Ratio
        ' ro(0) is the length of one arm link. The body, the joint radius wb = 4 × Ratio and the H
        ' dimensions scale with Ratio only.
        ro = New Single() {48.0! * _Ratio * _ArmRatio, 56.0! * _Ratio * _ArmRatio}
        size = 48.0! * _Ratio
        wb = 4.0! * _Ratio
        w2 = _HArmWidth * _Ratio
        w = _HArmLength * _Ratio
        rotPos = New PointF(3) {}
        outlinePen = New Pen(Color.Black)

        handColors = New Color() {_Hand1Color, _Hand2Color}
        ' 描画条件
        outlineWidth = 1.0!
        outlineColor = Color.Black
        brsbody = New SolidBrush(_BodyColor)
        brsarm = New SolidBrush(_ArmColor)
        brshand1 = New SolidBrush(_Hand1Color)
        brshand2 = New SolidBrush(_Hand2Color)
        ' ワークIDの表示サイズ
        fontsize = If(SharedData.RobotWkIDNoRatio, __FontSize, __FontSize * _Ratio)
        ' Example: Ratio 0.05 gives 9 × 0.05 = 0.45, which is raised to 1 before the font is
        ' created.
        font = New System.Drawing.Font(__FontName, If(fontsize < 1.0!, 1.0!, fontsize))
        ' ワーク表示情報
        rst = New Boolean(,) {{__Mem11.fView, __Mem12.fView}, {__Mem21.fView, __Mem22.fView}}
        ' Row 0 is arm 1 and row 1 is arm 2; column 0 is hand 1 and column 1 is hand 2. rst, rnum,
        ' workfill and workfore therefore all index the __Mem11 to __Mem22 slots the same way.
        rnum = New String(,) {{__Mem11.Text, __Mem12.Text}, {__Mem21.Text, __Mem22.Text}}
        workfill = New Brush(,) {{New SolidBrush(__Mem11.Back), New SolidBrush(__Mem12.Back)}, _
                                 {New SolidBrush(__Mem21.Back), New SolidBrush(__Mem22.Back)}}
        workfore = New Brush(,) {{New SolidBrush(__Mem11.Fore), New SolidBrush(__Mem12.Fore)}, _
                                 {New SolidBrush(__Mem21.Fore), New SolidBrush(__Mem22.Fore)}}
        sf = New System.Drawing.StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        ' The center includes the remembered offsets, so the whole robot shifts by XOffset/YOffset
        ' or by the matching position's offsets.
        cx = _XCenter + __MemXOfs : cy = _YCenter + __MemYOfs
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
        ' ロボットのタイプを示すフラグ取得
        f1arm2 = False : fOffset = False : isHShape = False : fHanran = False
        ' The three symmetric types set fOffset, which draws links on both sides and shifts them
        ' by rectoffset = 8 × Ratio. DoubleArmSym sets both fOffset and f1arm2.
        If _Type = RobotType.SingleArmSym OrElse _Type = RobotType.SingleArmSym2 OrElse _Type = RobotType.DoubleArmSym Then fOffset = True
        If _Type = RobotType.DoubleArm OrElse _Type = RobotType.DoubleArmSym Then f1arm2 = True
        If _Type = RobotType.SingleArm2 OrElse _Type = RobotType.SingleArmSym2 Then fHanran = True
        If _Type = RobotType.HShape Then isHShape = True
        ' オフセット
        rectoffset = If(fOffset, 8, 0) * _Ratio
        '------------------------------------- ロボット本体 -------------------------------------
        size = 48.0! * _Ratio
        ' Link thickness is 12 × Ratio for symmetric types and 16 × Ratio otherwise; the upper-arm
        ' and hand-base rectangles also use it as their height.
        xofs(0) = If(fOffset And Not isHShape, 12, 16) * _Ratio
        xofs(1) = If(fOffset, 8, 12) * _Ratio
        '' 描画(中心点)
        DrawEllipse2(g, cx, cy, size / 2.0!, 0.0!, _BodyColor, outlineColor, outlineWidth)

        '' 描画(Arm中心部)
        If isHShape = False Then
            ' Pass i = 0 draws arm 2 (double-arm types only), and pass i = 1 draws arm 1.
            ' Drawing arm 2 first leaves arm 1 on top. MemR(1 - i), handColors(1 - i) and row 1 -
            ' i select the matching arm: arm 1 uses R1 and the hand 1 color, arm 2 uses R2 and
            ' the hand 2 color.
            For i = 0 To 1
                ' 条件追加
                If i = 1 Or f1arm2 Then
                    ' アーム1,2伸縮の取得(アーム1,2位置の取得)
                    arm2_T = 90.0! * MemR(1 - i)
                    ' Arm 2 adds Arm2Offset to the remembered turn, while arm 1 uses MemT alone.
                    ' arm2_T = 90 × R is the elbow angle, so R from -1 to 1 maps to -90° to 90°.
                    TargetOffset = MemT + If(i = 0, _Arm2Offset, 0.0!)
                    ' 左手座標
                    Me.CoordRotate(arm2_T, ro(0) / 2.0!, 0.0!, rotPos(0))
                    x1 = rectoffset + rotPos(0).X : y1 = rotPos(0).Y
                    ' 描画矩形の設定
                    rad(0) = xofs(0) / 2.0!
                    ' One end radius is xofs(0)/2, and on non-symmetric types the other end is 5 ×
                    ' Ratio larger: 8 and 13 at Ratio 1. For arm 1 the second block below swaps
                    ' the two radii.
                    rad(1) = (xofs(0) + If(fOffset, 0, 10) * _Ratio) / 2.0!
                    ' Without fOffset, arm 2 (i = 0) draws only its left-hand links and arm 1 only
                    ' its right-hand ones; with fOffset each arm draws both sides. The same test
                    ' repeats for each link and joint below.
                    If Not (Not fOffset And i = 1) Then
                        DrawOval2(g, -x1, -y1, ro(0), rad, arm2_T, cx, cy, TargetOffset, _ArmColor, outlineColor, outlineWidth)
                    End If
                    If fOffset Or (Not fOffset And i = 1) Then
                        ' 描画矩形の設定
                        If i = 0 Then
                            rad(0) = xofs(0) / 2.0!
                            rad(1) = (xofs(0) + If(fOffset, 0, 10) * _Ratio) / 2.0!
                        Else
                            rad(0) = (xofs(0) + If(fOffset, 0, 10) * _Ratio) / 2.0!
                            rad(1) = xofs(0) / 2.0!
                        End If
                        ' 描画
                        DrawOval2(g, x1, -y1, ro(0), rad, -arm2_T, cx, cy, TargetOffset, _ArmColor, outlineColor, outlineWidth)
                    End If
                    ' 描画(中心点)
                    If fOffset And i = 1 Then DrawEllipse2(g, cx, cy, size / 3.0!, 0.0!, _BodyColor, outlineColor, outlineWidth)

                    ' 右手座標
                    Me.CoordRotate(arm2_T, ro(0), 0.0!, rotPos(0))
                    ' The outer link starts where the inner one ends; its center combines a
                    ' rotation by arm2_T of the full length ro(0) with a reverse rotation of half
                    ' that length.
                    Me.CoordRotate(-arm2_T, ro(0) / 2.0!, 0.0!, rotPos(1))
                    x1 = rectoffset + rotPos(0).X - rotPos(1).X : y1 = -rotPos(1).Y + rotPos(0).Y
                    ' 描画矩形の設定
                    rad(0) = xofs(0) / 2.0!
                    rad(1) = xofs(0) / 2.0!
                    ' 描画
                    If Not (Not fOffset And i = 1) Then
                        DrawOval2(g, -x1, -y1, ro(0), rad, -arm2_T, cx, cy, TargetOffset, _ArmColor, outlineColor, outlineWidth)
                    End If
                    If fOffset Or (Not fOffset And i = 1) Then
                        DrawOval2(g, x1, -y1, ro(0), rad, arm2_T, cx, cy, TargetOffset, _ArmColor, outlineColor, outlineWidth)
                    End If

                    ' 中間部分(関節部)
                    If _fJoint Then
                        ' The joint circle sits at distance ro(0) rotated by arm2_T and then by
                        ' the arm turn, mirrored in x for the right-hand side.
                        Me.CoordRotate(arm2_T, ro(0), 0.0!, rotPos(0))
                        x1 = rectoffset + rotPos(0).X : y1 = rotPos(0).Y
                        If Not (Not fOffset And i = 1) Then
                            Me.CoordRotate(TargetOffset, x1, y1, rotPos(1))
                            zx1 = rotPos(1).X : zy1 = rotPos(1).Y
                            DrawEllipse2(g, cx - zx1, cy - zy1, wb, 0.0!, _ArmColor, outlineColor, outlineWidth)
                        End If
                        If fOffset Or (Not fOffset And i = 1) Then
                            Me.CoordRotate(TargetOffset, -x1, y1, rotPos(1))
                            zx1 = rotPos(1).X : zy1 = rotPos(1).Y
                            DrawEllipse2(g, cx - zx1, cy - zy1, wb, 0.0!, _ArmColor, outlineColor, outlineWidth)
                        End If
                    End If

                    ' Arm上部分(矩形回転)
                    Me.CoordRotate(arm2_T, ro(0), 0.0!, rotPos(0))
                    Me.CoordRotate(-arm2_T, ro(0), 0.0!, rotPos(1))
                    ' Worked example: rotPos(0) and rotPos(1) differ only in the sign of y, so x1
                    ' = rectoffset and y1 = 2 × ro(0) × sin(arm2_T). With ro(0) 48 and R 0.5 that
                    ' is about 67.9, so the hand base sits about 68 pixels out along the turned
                    ' arm. R 0 leaves it at the center, and a negative R puts it on the other
                    ' side.
                    x1 = rectoffset + rotPos(0).X - rotPos(1).X : y1 = -rotPos(1).Y + rotPos(0).Y
                    zx1 = cx : zy1 = cy - y1
                    ' The hand-base rectangle is 24 × Ratio wide and centered on (0, -y1) in the
                    ' arm frame. This is the same point the hand below reaches by swinging (cx, cy
                    ' - y1) about the center by TargetOffset.
                    DrawRotateRect2(g, 0.0!, -y1, 24.0! * _Ratio, xofs(0), 0.0!, cx, cy, TargetOffset, _ArmColor, outlineColor, outlineWidth)
                    ' sz(0) to sz(5) are the hand dimensions DrawRobotHand uses, and sz(6), sz(7)
                    ' its pivot. The work code after this loop reads sz(1) = 48 × Ratio again, so
                    ' this assignment must run first; the arm 1 pass always reaches it.
                    sz(0) = 24.0! * _Ratio : sz(1) = 48.0! * _Ratio : sz(2) = 36.0! * _Ratio
                    sz(3) = 24.0! * _Ratio : sz(4) = 16.0! * _Ratio : sz(5) = 32.0! * _Ratio
                    sz(6) = cx : sz(7) = cy
                    ' The hand is drawn 5 × Ratio beyond the rectangle center and swung by
                    ' TargetOffset about the robot center.
                    DrawRobotHand(g, zx1, zy1 - (5.0! * _Ratio), sz, handColors(1 - i), TargetOffset, 0.0!)

                    ' ハンド2の場合、反対にも描画
                    If (fOffset And Not f1arm2) Or fHanran Then
                        ' The outer test also admits symmetric single-arm types, but only fHanran
                        ' types draw here. Swapping the rotation signs gives y1 = -2 × ro(0) ×
                        ' sin(arm2_T), and the extra 180° turns this second hand to face the other
                        ' way, in the hand 2 color.
                        If fHanran Then
                            Me.CoordRotate(-arm2_T, ro(0), 0.0!, rotPos(0))
                            Me.CoordRotate(arm2_T, ro(0), 0.0!, rotPos(1))
                            x1 = rectoffset + rotPos(0).X - rotPos(1).X : y1 = -rotPos(1).Y + rotPos(0).Y
                            zx1 = cx : zy1 = cy - y1
                            DrawRotateRect2(g, 0.0!, -y1, 24.0! * _Ratio, xofs(0), 0.0!, cx, cy, TargetOffset + 180.0!, _ArmColor, outlineColor, outlineWidth)
                            sz(0) = 24.0! * _Ratio : sz(1) = 48.0! * _Ratio : sz(2) = 36.0! * _Ratio
                            sz(3) = 24.0! * _Ratio : sz(4) = 16.0! * _Ratio : sz(5) = 32.0! * _Ratio
                            sz(6) = cx : sz(7) = cy
                            DrawRobotHand(g, zx1, zy1 - (5.0! * _Ratio), sz, handColors(1), TargetOffset + 180.0!, 0.0!)
                        End If
                    End If
                End If
            Next i
            ' ワーク
            For i = 0 To 1
                ' 条件追加
                If i = 1 Or f1arm2 Then
                    ' アーム1,2伸縮の取得(アーム1,2位置の取得)
                    arm2_T = 90.0! * MemR(1 - i)
                    ' The arm loop's angles are recomputed because works are drawn only after all
                    ' arms, which keeps every work on top of the arms.
                    TargetOffset = MemT + If(i = 0, _Arm2Offset, 0.0!)

                    ' ワーク1 描画
                    If rst(1 - i, 0) Then
                        Me.CoordRotate(arm2_T, ro(0), 0.0!, rotPos(0))
                        Me.CoordRotate(-arm2_T, ro(0), 0.0!, rotPos(1))
                        x1 = rotPos(0).X - rotPos(1).X : y1 = -rotPos(1).Y + rotPos(0).Y
                        ' Here x1 ends as 0 and y1 as 2 × ro(0) × sin(arm2_T), and the work center
                        ' is pushed a further sz(1) - wkRad/2 out. Example at Ratio 1, R 0,
                        ' WorkRadius 20 and turn 0: y = 48 - 10 = 38, so the work is centered at
                        ' (cx, cy - 38).
                        Me.CoordRotate(TargetOffset, x1, y1 + sz(1) - wkRad / 2.0!, rotPos(2))
                        x1 = rotPos(2).X : y1 = rotPos(2).Y
                        If _WorkType = WorkShape.Round Then
                            g.FillEllipse(workfill(1 - i, 0), cx - x1 - wkRad, cy - y1 - wkRad, wkRad * 2.0!, wkRad * 2.0!)
                            g.DrawEllipse(outlinePen, cx - x1 - wkRad, cy - y1 - wkRad, wkRad * 2.0!, wkRad * 2.0!)
                        ElseIf _WorkType = WorkShape.Square Then
                            ' The square work turns with the arm because TargetOffset is passed as
                            ' its own angle; CInt rounds its center and size to whole pixels.
                            DrawRotateRect(g, CInt(cx - x1), CInt(cy - y1), CInt(wkRad * 2.0!), CInt(wkRad * 2.0!), TargetOffset, 0.0!, 0.0!, 0.0!, workfill(1 - i, 0), outlinePen)
                        End If
                        ' The label box is as wide as the work plus 1 and one font line tall,
                        ' centered vertically on the work; sf centers the text both ways inside
                        ' it.
                        rr = New RectangleF(cx - x1 - wkRad + 0.5!, cy - y1 - font.Height / 2.0! + 0.5!, wkRad * 2.0! + 1.0!, font.Height + 1)
                        g.DrawString(rnum(1 - i, 0), font, workfore(1 - i, 0), rr, sf)
                    End If

                    ' ワーク2 描画
                    If rst(1 - i, 1) And fHanran Then
                        ' Only fHanran types draw a second work; it follows the hand 2 geometry
                        ' above and is turned by TargetOffset + 180.
                        Me.CoordRotate(-arm2_T, ro(0), 0.0!, rotPos(0))
                        Me.CoordRotate(arm2_T, ro(0), 0.0!, rotPos(1))
                        x1 = rotPos(0).X - rotPos(1).X : y1 = -rotPos(1).Y + rotPos(0).Y
                        Me.CoordRotate(TargetOffset + 180.0!, x1, y1 + sz(1) - wkRad / 2.0!, rotPos(2))
                        x1 = rotPos(2).X : y1 = rotPos(2).Y
                        If _WorkType = WorkShape.Round Then
                            g.FillEllipse(workfill(1 - i, 1), cx - x1 - wkRad, cy - y1 - wkRad, wkRad * 2.0!, wkRad * 2.0!)
                            g.DrawEllipse(outlinePen, cx - x1 - wkRad, cy - y1 - wkRad, wkRad * 2.0!, wkRad * 2.0!)
                        ElseIf _WorkType = WorkShape.Square Then
                            DrawRotateRect(g, CInt(cx - x1), CInt(cy - y1), CInt(wkRad * 2.0!), CInt(wkRad * 2.0!), TargetOffset, 0.0!, 0.0!, 0.0!, workfill(1 - i, 1), outlinePen)
                        End If
                        rr = New RectangleF(cx - x1 - wkRad + 0.5!, cy - y1 - font.Height / 2.0! + 0.5!, wkRad * 2.0! + 1.0!, font.Height + 1)
                        g.DrawString(rnum(1 - i, 1), font, workfore(1 - i, 1), rr, sf)
                    End If
                End If
            Next i
        Else ''H型
            ''アーム1/2取得
            arm2_T = 90.0! * MemR(0)
            ' The H shape uses only R1 (MemR(0)) and the remembered turn; Arm2Offset and
            ' rectoffset play no part.
            TargetOffset = MemT
            rectoffset = 0.0!
            ' 左手座標
            Me.CoordRotate(arm2_T, ro(0) / 2.0!, 0.0!, rotPos(0))
            x1 = rectoffset + rotPos(0).X : y1 = rotPos(0).Y
            ' 描画矩形の設定
            rad(0) = xofs(0) / 2.0!
            rad(1) = xofs(0) / 2.0!
            ' Only the left-hand link pair is drawn, with equal end radii of xofs(0)/2.
            DrawOval2(g, -x1, -y1, ro(0), rad, arm2_T, cx, cy, TargetOffset, _ArmColor, outlineColor, outlineWidth)
            ' 右手座標
            Me.CoordRotate(arm2_T, ro(0), 0.0!, rotPos(0))
            Me.CoordRotate(-arm2_T, ro(0) / 2.0!, 0.0!, rotPos(1))
            x1 = rectoffset + rotPos(0).X - rotPos(1).X : y1 = -rotPos(1).Y + rotPos(0).Y
            ' 描画矩形の設定
            rad(0) = xofs(0) / 2.0!
            rad(1) = xofs(0) / 2.0!
            ' 描画
            DrawOval2(g, -x1, -y1, ro(0), rad, -arm2_T, cx, cy, TargetOffset, _ArmColor, outlineColor, outlineWidth)
            ' 中間部分(関節部)
            If _fJoint Then
                Me.CoordRotate(arm2_T, ro(0), 0.0!, rotPos(0))
                x1 = rectoffset + rotPos(0).X : y1 = rotPos(0).Y
                ' i is never set in this branch and keeps its initial 0, and fOffset is False for
                ' HShape, so this test passes whenever joints are enabled.
                If Not (Not fOffset And i = 1) Then
                    Me.CoordRotate(TargetOffset, x1, y1, rotPos(1))
                    zx1 = rotPos(1).X : zy1 = rotPos(1).Y
                    DrawEllipse2(g, cx - zx1, cy - zy1, wb, 0.0!, _ArmColor, outlineColor, outlineWidth)
                End If
            End If
            ' 前後アーム1
            Me.CoordRotate(arm2_T, ro(0), 0.0!, rotPos(0))
            Me.CoordRotate(-arm2_T, ro(0), 0.0!, rotPos(1))
            x1 = rectoffset + rotPos(0).X - rotPos(1).X : y1 = -rotPos(1).Y + rotPos(0).Y
            ' This is the crossbar of the H: HArmWidth × Ratio long and centered at distance 2 ×
            ' ro(0) × sin(arm2_T) in the turned frame. The wrist circle below marks its middle.
            DrawRotateRect2(g, 0.0!, -y1, w2, xofs(0), 0.0!, cx, cy, TargetOffset, _ArmColor, outlineColor, outlineWidth)
            ' 手首(円)
            Me.CoordRotate(TargetOffset, x1, y1, rotPos(1))
            DrawEllipse2(g, cx - rotPos(1).X, cy - rotPos(1).Y, wb, 0.0!, _ArmColor, outlineColor, outlineWidth)

            ' 1 2
            ' 3 4 を表すイメージ

            ' 描画
            Me.CoordRotate(-arm2_T, ro(0), 0.0!, rotPos(0))
            Me.CoordRotate(arm2_T, ro(0), 0.0!, rotPos(1))
            ' The sign-swapped rotations give y1 = -2 × ro(0) × sin(arm2_T), the crossbar center
            ' in this frame. The two side bars, each HArmLength × Ratio long, therefore cross the
            ' bar's ends at x ± HArmWidth/2.
            x1 = rectoffset + rotPos(0).X - rotPos(1).X : y1 = -rotPos(1).Y + rotPos(0).Y
            zx1 = x1 - w2 / 2.0! : zy1 = y1
            DrawRotateRect2(g, zx1, y1, xofs(0), w, 0.0!, cx, cy, TargetOffset, _ArmColor, outlineColor, outlineWidth)
            zx1 = x1 + w2 / 2.0! : zy1 = y1
            DrawRotateRect2(g, zx1, y1, xofs(0), w, 0.0!, cx, cy, TargetOffset, _ArmColor, outlineColor, outlineWidth)

            ' アーム2
            ''' ハンド
            arm2_T = 90.0! * MemR(0)
            ' hlen is half the side-bar length; each side-bar end carries a 24 × Ratio base
            ' rectangle, with a hand 5 × Ratio beyond it.
            hlen = w / 2.0!
            TargetOffset = MemT
            Me.CoordRotate(arm2_T, ro(0), 0.0!, rotPos(0))
            Me.CoordRotate(-arm2_T, ro(0), 0.0!, rotPos(1))
            x1 = rotPos(0).X - rotPos(1).X : y1 = -rotPos(1).Y + rotPos(0).Y
            ' 1
            Me.CoordRotate(TargetOffset, x1 + w2 / 2.0!, y1 + hlen, rotPos(2))
            x2 = rotPos(2).X : y2 = rotPos(2).Y
            ' Of the four corners, the two at y1 + hlen get the hand 1 color at angle
            ' TargetOffset, and the two at y1 - hlen get the hand 2 color turned a further 180°,
            ' so every hand faces away from the bar. Points are subtracted from (cx, cy), so at
            ' turn 0 the y1 + hlen ends lie above the center.
            DrawRotateRect(g, CInt(cx - x2), CInt(cy - y2), CInt(24.0! * _Ratio), CInt(xofs(0)), TargetOffset, 0.0!, 0.0!, 0.0!, brsarm, outlinePen)

            sz(0) = 24.0! * _Ratio : sz(1) = 48.0! * _Ratio : sz(2) = 36.0! * _Ratio
            sz(3) = 24.0! * _Ratio : sz(4) = 16.0! * _Ratio : sz(5) = 32.0! * _Ratio
            sz(6) = cx : sz(7) = cy
            Me.CoordRotate(TargetOffset, x1 + w2 / 2.0!, y1 + hlen + (5.0! * _Ratio), rotPos(2))
            x2 = rotPos(2).X : y2 = rotPos(2).Y
            ' DrawRobotHand gets an already-turned position and ang2 = TargetOffset, so it takes
            ' the transform path. At a turn of exactly 0 it falls back to the pivot path with ang
            ' 0, which draws the same polygon.
            DrawRobotHand(g, cx - x2, cy - y2, sz, handColors(0), 0.0!, TargetOffset)
            ' 3
            Me.CoordRotate(TargetOffset, x1 - w2 / 2.0!, y1 + hlen, rotPos(2))
            x2 = rotPos(2).X : y2 = rotPos(2).Y
            DrawRotateRect(g, CInt(cx - x2), CInt(cy - y2), CInt(24.0! * _Ratio), CInt(xofs(0)), TargetOffset, 0.0!, 0.0!, 0.0!, brsarm, outlinePen)

            sz(0) = 24.0! * _Ratio : sz(1) = 48.0! * _Ratio : sz(2) = 36.0! * _Ratio
            sz(3) = 24.0! * _Ratio : sz(4) = 16.0! * _Ratio : sz(5) = 32.0! * _Ratio
            sz(6) = cx : sz(7) = cy
            Me.CoordRotate(TargetOffset, x1 - w2 / 2.0!, y1 + hlen + (5.0! * _Ratio), rotPos(2))
            x2 = rotPos(2).X : y2 = rotPos(2).Y
            DrawRobotHand(g, cx - x2, cy - y2, sz, handColors(0), 0.0!, TargetOffset)
            ' 4
            Me.CoordRotate(TargetOffset, x1 + w2 / 2.0!, y1 - hlen, rotPos(2))
            x2 = rotPos(2).X : y2 = rotPos(2).Y
            DrawRotateRect(g, CInt(cx - x2), CInt(cy - y2), CInt(24.0! * _Ratio), CInt(xofs(0)), TargetOffset, 0.0!, 0.0!, 0.0!, brsarm, outlinePen)

            sz(0) = 24.0! * _Ratio : sz(1) = 48.0! * _Ratio : sz(2) = 36.0! * _Ratio
            sz(3) = 24.0! * _Ratio : sz(4) = 16.0! * _Ratio : sz(5) = 32.0! * _Ratio
            sz(6) = cx : sz(7) = cy
            Me.CoordRotate(TargetOffset, x1 + w2 / 2.0!, y1 - hlen - (5.0! * _Ratio), rotPos(2))
            x2 = rotPos(2).X : y2 = rotPos(2).Y
            DrawRobotHand(g, cx - x2, cy - y2, sz, handColors(1), 0.0!, TargetOffset + 180.0!)
            ' 2
            Me.CoordRotate(TargetOffset, x1 - w2 / 2.0!, y1 - hlen, rotPos(2))
            x2 = rotPos(2).X : y2 = rotPos(2).Y
            DrawRotateRect(g, CInt(cx - x2), CInt(cy - y2), CInt(24.0! * _Ratio), CInt(xofs(0)), TargetOffset, 0.0!, 0.0!, 0.0!, brsarm, outlinePen)

            sz(0) = 24.0! * _Ratio : sz(1) = 48.0! * _Ratio : sz(2) = 36.0! * _Ratio
            sz(3) = 24.0! * _Ratio : sz(4) = 16.0! * _Ratio : sz(5) = 32.0! * _Ratio
            sz(6) = cx : sz(7) = cy
            Me.CoordRotate(TargetOffset, x1 - w2 / 2.0!, y1 - hlen - (5.0! * _Ratio), rotPos(2))
            x2 = rotPos(2).X : y2 = rotPos(2).Y
            DrawRobotHand(g, cx - x2, cy - y2, sz, handColors(1), 0.0!, TargetOffset + 180.0!)
            ' ワーク 前後アーム1
            ' 前ワーク
            Me.CoordRotate(arm2_T, ro(0), 0.0!, rotPos(0))
            Me.CoordRotate(-arm2_T, ro(0), 0.0!, rotPos(1))
            x2 = rotPos(0).X - rotPos(1).X : y2 = -rotPos(1).Y + rotPos(0).Y
            TargetOffset = MemT
            ' Front works use slots 11 and 12 at the y + hlen ends, pushed out by sz(1) - wkRad/2;
            ' back works use slots 21 and 22, mirrored at the y - hlen ends. Each position is
            ' computed before its visibility test but used only when the slot is shown.
            Me.CoordRotate(TargetOffset, x2 + (w2 / 2.0!), y2 + sz(1) - wkRad / 2.0! + (w / 2.0!), rotPos(2))
            If rst(0, 0) Then
                x1 = rotPos(2).X : y1 = rotPos(2).Y
                If _WorkType = WorkShape.Round Then
                    g.FillEllipse(workfill(0, 0), cx - x1 - wkRad, cy - y1 - wkRad, wkRad * 2.0!, wkRad * 2.0!)
                    g.DrawEllipse(outlinePen, cx - x1 - wkRad, cy - y1 - wkRad, wkRad * 2.0!, wkRad * 2.0!)
                ElseIf _WorkType = WorkShape.Square Then
                    DrawRotateRect(g, CInt(cx - x1), CInt(cy - y1), CInt(wkRad * 2.0!), CInt(wkRad * 2.0!), TargetOffset, 0.0!, 0.0!, 0.0!, workfill(0, 0), outlinePen)
                End If
                rr = New RectangleF(cx - x1 - wkRad + 0.5!, cy - y1 - font.Height / 2.0! + 0.5!, wkRad * 2.0! + 1.0!, font.Height + 1)
                g.DrawString(rnum(0, 0), font, workfore(0, 0), rr, sf)
            End If
            Me.CoordRotate(TargetOffset, x2 - (w2 / 2.0!), y2 + sz(1) - wkRad / 2.0! + (w / 2.0!), rotPos(2))
            If rst(0, 1) Then
                x1 = rotPos(2).X : y1 = rotPos(2).Y
                If _WorkType = WorkShape.Round Then
                    g.FillEllipse(workfill(0, 1), cx - x1 - wkRad, cy - y1 - wkRad, wkRad * 2.0!, wkRad * 2.0!)
                    g.DrawEllipse(outlinePen, cx - x1 - wkRad, cy - y1 - wkRad, wkRad * 2.0!, wkRad * 2.0!)
                ElseIf _WorkType = WorkShape.Square Then
                    DrawRotateRect(g, CInt(cx - x1), CInt(cy - y1), CInt(wkRad * 2.0!), CInt(wkRad * 2.0!), TargetOffset, 0.0!, 0.0!, 0.0!, workfill(0, 1), outlinePen)
                End If
                rr = New RectangleF(cx - x1 - wkRad + 0.5!, cy - y1 - font.Height / 2.0! + 0.5!, wkRad * 2.0! + 1.0!, font.Height + 1)
                g.DrawString(rnum(0, 1), font, workfore(0, 1), rr, sf)
            End If

            ' 後ろワーク
            Me.CoordRotate(TargetOffset, x2 - (w2 / 2.0!), y2 - sz(1) + wkRad / 2.0! - (w / 2.0!), rotPos(2))
            If rst(1, 0) Then
                x1 = rotPos(2).X : y1 = rotPos(2).Y
                If _WorkType = WorkShape.Round Then
                    g.FillEllipse(workfill(1, 0), cx - x1 - wkRad, cy - y1 - wkRad, wkRad * 2.0!, wkRad * 2.0!)
                    g.DrawEllipse(outlinePen, cx - x1 - wkRad, cy - y1 - wkRad, wkRad * 2.0!, wkRad * 2.0!)
                ElseIf _WorkType = WorkShape.Square Then
                    DrawRotateRect(g, CInt(cx - x1), CInt(cy - y1), CInt(wkRad * 2.0!), CInt(wkRad * 2.0!), TargetOffset, 0.0!, 0.0!, 0.0!, workfill(1, 0), outlinePen)
                End If
                rr = New RectangleF(cx - x1 - wkRad + 0.5!, cy - y1 - font.Height / 2.0! + 0.5!, wkRad * 2.0! + 1.0!, font.Height + 1)
                g.DrawString(rnum(1, 0), font, workfore(1, 0), rr, sf)
            End If
            Me.CoordRotate(TargetOffset, x2 + (w2 / 2.0!), y2 - sz(1) + wkRad / 2.0! - (w / 2.0!), rotPos(2))
            If rst(1, 1) Then
                x1 = rotPos(2).X : y1 = rotPos(2).Y
                If _WorkType = WorkShape.Round Then
                    g.FillEllipse(workfill(1, 1), cx - x1 - wkRad, cy - y1 - wkRad, wkRad * 2.0!, wkRad * 2.0!)
                    g.DrawEllipse(outlinePen, cx - x1 - wkRad, cy - y1 - wkRad, wkRad * 2.0!, wkRad * 2.0!)
                ElseIf _WorkType = WorkShape.Square Then
                    DrawRotateRect(g, CInt(cx - x1), CInt(cy - y1), CInt(wkRad * 2.0!), CInt(wkRad * 2.0!), TargetOffset, 0.0!, 0.0!, 0.0!, workfill(1, 1), outlinePen)
                End If
                rr = New RectangleF(cx - x1 - wkRad + 0.5!, cy - y1 - font.Height / 2.0! + 0.5!, wkRad * 2.0! + 1.0!, font.Height + 1)
                g.DrawString(rnum(1, 1), font, workfore(1, 1), rr, sf)
            End If
        End If
        ' 描画(グラフィックオブジェクト解放)
        outlinePen.Dispose() : outlinePen = Nothing
        ' Every pen, font, brush and string format created above is disposed here, including the
        ' eight work brushes.
        font.Dispose() : font = Nothing
        brsbody.Dispose() : brsbody = Nothing
        brsarm.Dispose() : brsarm = Nothing
        brshand1.Dispose() : brshand1 = Nothing
        brshand2.Dispose() : brshand2 = Nothing
        workfill(0, 0).Dispose() : workfill(0, 0) = Nothing
        workfill(1, 0).Dispose() : workfill(1, 0) = Nothing
        workfill(0, 1).Dispose() : workfill(0, 1) = Nothing
        workfill(1, 1).Dispose() : workfill(1, 1) = Nothing
        workfore(0, 0).Dispose() : workfore(0, 0) = Nothing
        workfore(1, 0).Dispose() : workfore(1, 0) = Nothing
        workfore(0, 1).Dispose() : workfore(0, 1) = Nothing
        workfore(1, 1).Dispose() : workfore(1, 1) = Nothing
        sf.Dispose() : sf = Nothing
    End Sub
#Region "ロボットタブエディタ用操作メソッド"
    ''' <summary>
    ''' [ロボットタブエディタ用]内部シリアライズメソッド
    ''' </summary>
    Public Function ShouldSerializeViewCondition() As Boolean Implements IDrawItem.ShouldSerializeViewCondition
        ' Designer serialization finds ShouldSerialize<Name> and Reset<Name> methods by name,
        ' private ones included. This returns False only when Use is False, Device is empty,
        ' JudgeValue and Value are 0, JudgeType is Equal and ValueType is INT16; any other field
        ' value causes the condition to be written.
        Dim vd As ValueCompare = Me._View
        If vd.Use = False AndAlso vd.Device = "" AndAlso vd.JudgeValue = 0 AndAlso vd.JudgeType = ValueCompare.Matching.Equal AndAlso vd.ValueType = ValueCompare.DataType.INT16 AndAlso vd.Value = 0 Then
            Return False
        End If
        vd = Nothing

        Return True
    End Function
    ''' <summary>
    ''' [ロボットタブエディタ用]内部リセットメソッド
    ''' </summary>
    Public Sub ResetViewCondition() Implements IDrawItem.ResetViewCondition
        ' The object is replaced rather than cleared, so anyone holding the old ValueCompare keeps
        ' the old settings. No SettingChanged is raised, and the memory changes only at the next
        ' CheckStatus.
        Me._View = New ValueCompare()
    End Sub
    ''' <summary>
    ''' [ロボットタブエディタ用]内部シリアライズメソッド
    ''' </summary>
    Private Function ShouldSerializePositionInfo() As Boolean
        ' A Nothing list returns True, so only an existing empty list is left out.
        If Not Me._Pos Is Nothing AndAlso Me._Pos.Count = 0 Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' [ロボットタブエディタ用]内部リセットメソッド
    ''' </summary>
    Private Sub ResetPositionInfo()
        Me._Pos = New List(Of RobotPosition)()
    End Sub
    ''' <summary>
    ''' [ロボットタブエディタ用]内部シリアライズメソッド
    ''' </summary>
    Private Function ShouldSerializeIsWork11() As Boolean
        ' Applies the same test as ShouldSerializeViewCondition to slot 11's presence condition;
        ' the methods for the other three slots repeat it.
        Dim vd As ValueCompare = Me._Work11
        If vd.Use = False AndAlso vd.Device = "" AndAlso vd.JudgeValue = 0 AndAlso vd.JudgeType = ValueCompare.Matching.Equal AndAlso vd.ValueType = ValueCompare.DataType.INT16 AndAlso vd.Value = 0 Then
            Return False
        End If
        vd = Nothing

        Return True
    End Function
    ''' <summary>
    ''' [ロボットタブエディタ用]内部リセットメソッド
    ''' </summary>
    Private Sub ResetIsWork11()
        Me._Work11 = New ValueCompare()
    End Sub
    ''' <summary>
    ''' [ロボットタブエディタ用]内部シリアライズメソッド
    ''' </summary>
    Private Function ShouldSerializeInfoWork11() As Boolean
        ' Follows the same rule as PositionInfo: only an existing empty list is skipped.
        If Not Me._Info11 Is Nothing AndAlso Me._Info11.Count = 0 Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' [ロボットタブエディタ用]内部リセットメソッド
    ''' </summary>
    Private Sub ResetInfoWork11()
        Me._Info11 = New List(Of CompareDrawInfo)
    End Sub

    ''' <summary>
    ''' [ロボットタブエディタ用]内部シリアライズメソッド
    ''' </summary>
    Private Function ShouldSerializeIsWork12() As Boolean
        Dim vd As ValueCompare = Me._Work12
        If vd.Use = False AndAlso vd.Device = "" AndAlso vd.JudgeValue = 0 AndAlso vd.JudgeType = ValueCompare.Matching.Equal AndAlso vd.ValueType = ValueCompare.DataType.INT16 AndAlso vd.Value = 0 Then
            Return False
        End If
        vd = Nothing

        Return True
    End Function
    ''' <summary>
    ''' [ロボットタブエディタ用]内部リセットメソッド
    ''' </summary>
    Private Sub ResetIsWork12()
        Me._Work12 = New ValueCompare()
    End Sub
    ''' <summary>
    ''' [ロボットタブエディタ用]内部シリアライズメソッド
    ''' </summary>
    Private Function ShouldSerializeInfoWork12() As Boolean
        If Not Me._Info12 Is Nothing AndAlso Me._Info12.Count = 0 Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' [ロボットタブエディタ用]内部リセットメソッド
    ''' </summary>
    Private Sub ResetInfoWork12()
        Me._Info12 = New List(Of CompareDrawInfo)
    End Sub

    ''' <summary>
    ''' [ロボットタブエディタ用]内部シリアライズメソッド
    ''' </summary>
    Private Function ShouldSerializeIsWork21() As Boolean
        Dim vd As ValueCompare = Me._Work21
        If vd.Use = False AndAlso vd.Device = "" AndAlso vd.JudgeValue = 0 AndAlso vd.JudgeType = ValueCompare.Matching.Equal AndAlso vd.ValueType = ValueCompare.DataType.INT16 AndAlso vd.Value = 0 Then
            Return False
        End If
        vd = Nothing

        Return True
    End Function
    ''' <summary>
    ''' [ロボットタブエディタ用]内部リセットメソッド
    ''' </summary>
    Private Sub ResetIsWork21()
        Me._Work21 = New ValueCompare()
    End Sub
    ''' <summary>
    ''' [ロボットタブエディタ用]内部シリアライズメソッド
    ''' </summary>
    Private Function ShouldSerializeInfoWork21() As Boolean
        If Not Me._Info21 Is Nothing AndAlso Me._Info21.Count = 0 Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' [ロボットタブエディタ用]内部リセットメソッド
    ''' </summary>
    Private Sub ResetInfoWork21()
        Me._Info21 = New List(Of CompareDrawInfo)
    End Sub

    ''' <summary>
    ''' [ロボットタブエディタ用]内部シリアライズメソッド
    ''' </summary>
    Private Function ShouldSerializeIsWork22() As Boolean
        Dim vd As ValueCompare = Me._Work22
        If vd.Use = False AndAlso vd.Device = "" AndAlso vd.JudgeValue = 0 AndAlso vd.JudgeType = ValueCompare.Matching.Equal AndAlso vd.ValueType = ValueCompare.DataType.INT16 AndAlso vd.Value = 0 Then
            Return False
        End If
        vd = Nothing

        Return True
    End Function
    ''' <summary>
    ''' [ロボットタブエディタ用]内部リセットメソッド
    ''' </summary>
    Private Sub ResetIsWork22()
        Me._Work22 = New ValueCompare()
    End Sub
    ''' <summary>
    ''' [ロボットタブエディタ用]内部シリアライズメソッド
    ''' </summary>
    Private Function ShouldSerializeInfoWork22() As Boolean
        If Not Me._Info22 Is Nothing AndAlso Me._Info22.Count = 0 Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' [ロボットタブエディタ用]内部リセットメソッド
    ''' </summary>
    Private Sub ResetInfoWork22()
        Me._Info22 = New List(Of CompareDrawInfo)
    End Sub
#End Region
    ''' <summary>
    ''' ワーク表示比較時に使用されるメモリ情報を示すクラスです。
    ''' </summary>
    Public Class WorkInfoMemory
        ''' <summary>
        ''' 描画有無を格納します。
        ''' </summary>
        Public fView As Boolean
        ''' <summary>
        ''' 背景色を格納します。
        ''' </summary>
        Public Back As Color
        ''' <summary>
        ''' 文字色を格納します。
        ''' </summary>
        Public Fore As Color
        ''' <summary>
        ''' 文字列を格納します。
        ''' </summary>
        Public Text As String = ""
        ''' <summary>
        ''' オブジェクトの複製を行います。
        ''' </summary>
        Public Function Clone() As WorkInfoMemory
            ' Copies all four fields into a new object; Color is a value type, so Back and Fore
            ' become independent copies.
            Dim dest As New WorkInfoMemory()
            dest.fView = fView
            dest.Back = Back : dest.Fore = Fore : dest.Text = Text
            Return dest
        End Function
        ''' <summary>
        ''' オブジェクトの複製対象を、指定されたプロパティにコピーします。
        ''' </summary>
        Public Sub CopyTo(ByVal dest As WorkInfoMemory)
            ' Overwrites dest in place. CheckStatus relies on this both to load the previous slot
            ' into CurMem and to save the new state back into the __Mem object that Draw reads.
            dest.fView = fView
            dest.Back = Back : dest.Fore = Fore : dest.Text = Text
        End Sub
        ''' <summary>
        ''' 指定されたオブジェクトが、内部情報と比較して等価であるか調べます。
        ''' </summary>
        Public Function Equal(ByVal obj As WorkInfoMemory) As Boolean
            ' True only when all four fields match; Color.Equals also compares the known-color
            ' name, so two colors with the same ARGB value can still differ.
            If obj.fView = fView AndAlso obj.Back.Equals(Back) AndAlso obj.Fore.Equals(Fore) AndAlso obj.Text = Text Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
End Class
