' Shows one robot's drawing settings in a user control, lets the user edit them, and passes them
' in and out as a single RobotData. The settings are robot and work type, joint flag, size ratios,
' position, arm geometry, colours, work size and offsets. Most numeric and list values are held
' twice: once in an editable control and once in a label copy. Each setter writes both, and each
' getter reads the editor while IsFocus is true and the label otherwise. AllData packs every
' property into a new RobotData, cloning the comparison conditions and work draw lists, and its
' setter unpacks one and refreshes the condition text boxes. The constructor fills both type lists
' before assigning a default RobotData through AllData, because Type and WorkType select by index
' into those lists.
Imports System.ComponentModel

Partial Public Class RobotDataControl
    Inherits System.Windows.Forms.UserControl

#Region "Initialize"
    '''<summary>
    '''インスタンスの新規生成
    '''</summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' ロボット種別
        Dim robotTypes() As String = RobotData.GetRobotTypeStringTable()
        ' The same string array fills the combo box and the label's _Item, so both list the robot
        ' types in the same order. The Type getter relies on that order when it turns a list index
        ' back into a RobotType value. BeginUpdate and EndUpdate wrap the clear and add so the
        ' list is rebuilt as one change.
        With cmbType
            .BeginUpdate()
            .Items.Clear()
            .Items.AddRange(robotTypes)
            .EndUpdate()
        End With
        ' The label receives the same array, so its item count matches the combo box and the range
        ' check in the Type getter gives the same answer whichever source is read.
        Me.lblType._Item = robotTypes

        ' ワーク形状
        Dim workShapes() As String = RobotData.GetWorkShapeStringTable()
        ' Work shapes follow the robot type pattern, so the WorkType getter can cast an index from
        ' either source straight to a WorkShape value.
        With cmbWorkType
            .BeginUpdate()
            .Items.Clear()
            .Items.AddRange(workShapes)
            .EndUpdate()
        End With
        ' The label copy of the work shape list keeps _Item.Length equal to the combo item count
        ' for the WorkType range check.
        Me.lblWorkType._Item = workShapes

        ' 全体を表すデータの生成
        Me.AllData = New RobotData
    End Sub

#End Region

#Region "Property Control"
    ''' <summary>
    ''' Returns the embedded position control itself, so changes made through it act on the
    ''' displayed control and appear in the next AllData.PositionInfo.
    ''' </summary>
    <Description("RobotPositionControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As RobotPositionControl
        Get
            Return Me.ucInfo
        End Get
    End Property
#End Region

    ' フォーカス有りでKeyDownイベントが発生した時に押されたキーを返すイベント
    <Description("フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。")> _
    Public Event KeyDownOK As KeyDownOKEventHandler

    ' フォーカス有りでKeyDownイベントが発生した時に押されたキーを返すイベント
    <Description("フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。")> _
    Public Event KeyDownCancel As KeyDownCancelEventHandler

#Region "Property Main"

    ''' <summary>
    ''' ロボットのデータをまとめてやり取りする
    ''' </summary>
    <Browsable(False)> _
    <Description("RobotDataクラスを指定します。")> _
    <Category("描画設定")> _
    Public Property AllData() As RobotData
        Get
            ' Every read builds a fresh RobotData. Callers get a snapshot, and editing it changes
            ' nothing here until it is assigned back through the setter.
            Dim data As New RobotData

            With data
                .Comment = Me.Comment
                ' Creating the field when it is Nothing keeps the Clone call below from running on
                ' Nothing. As a side effect, the getter initialises the field.
                If Me._View Is Nothing Then Me._View = New ValueCompare
                ' Cloning keeps the returned object from sharing the condition with this control,
                ' so later edits on either side stay separate.
                .ViewCondition = CType(Me._View.Clone, ValueCompare)
                .Type = Me.Type
                .IsJoint = Me.IsJoint
                .Ratio = Me.Ratio
                .ArmRatio = Me.ArmRatio
                .X = Me.X
                .Y = Me.Y
                .Arm2Offset = Me.Arm2Offset
                .HArmWidth = Me.HArmWidth
                .HArmLength = Me.HArmLength
                .BodyColor = Me.BodyColor
                .ArmColor = Me.ArmColor
                .Hand1Color = Me.Hand1Color
                .Hand2Color = Me.Hand2Color
                .WorkType = Me.WorkType
                .WorkRadius = Me.WorkRadius
                .R1 = Me.R1
                .R2 = Me.R2
                .T = Me.T
                .XOffset = Me.XOffset
                .YOffset = Me.YOffset
                ' Position details come from ucInfo's own AllData rather than from fields of this
                ' control.
                .PositionInfo = Me.ucInfo.AllData
                If Me._IsWork11 Is Nothing Then Me._IsWork11 = New ValueCompare
                .IsWork11 = CType(Me._IsWork11.Clone, ValueCompare)
                If Me._InfoWork11 Is Nothing Then Me._InfoWork11 = New List(Of CompareDrawInfo)
                ' Clearing first discards any list the new RobotData started with. Two entries in
                ' _InfoWork11 therefore give exactly two cloned entries in the result.
                .InfoWork11.Clear()
                Dim w11 As CompareDrawInfo
                ' Each CompareDrawInfo is cloned on its own, so the returned list and the
                ' control's list never hold the same element objects.
                For Each w11 In Me._InfoWork11
                    .InfoWork11.Add(CType(w11.Clone, CompareDrawInfo))
                Next w11

                ' The 12, 21 and 22 blocks repeat the 11 steps: create the condition if missing,
                ' clone it, create the list if missing, clear the target list and copy clones
                ' across.
                If Me._IsWork12 Is Nothing Then Me._IsWork12 = New ValueCompare
                .IsWork12 = CType(Me._IsWork12.Clone, ValueCompare)
                If Me._InfoWork12 Is Nothing Then Me._InfoWork12 = New List(Of CompareDrawInfo)
                .InfoWork12.Clear()
                Dim w12 As CompareDrawInfo
                For Each w12 In Me._InfoWork12
                    .InfoWork12.Add(CType(w12.Clone, CompareDrawInfo))
                Next w12

                If Me._IsWork21 Is Nothing Then Me._IsWork21 = New ValueCompare
                .IsWork21 = CType(Me._IsWork21.Clone, ValueCompare)
                If Me._InfoWork21 Is Nothing Then Me._InfoWork21 = New List(Of CompareDrawInfo)
                .InfoWork21.Clear()
                Dim w21 As CompareDrawInfo
                For Each w21 In Me._InfoWork21
                    .InfoWork21.Add(CType(w21.Clone, CompareDrawInfo))
                Next w21

                If Me._IsWork22 Is Nothing Then Me._IsWork22 = New ValueCompare
                .IsWork22 = CType(Me._IsWork22.Clone, ValueCompare)
                If Me._InfoWork22 Is Nothing Then Me._InfoWork22 = New List(Of CompareDrawInfo)
                .InfoWork22.Clear()
                Dim w22 As CompareDrawInfo
                For Each w22 In Me._InfoWork22
                    .InfoWork22.Add(CType(w22.Clone, CompareDrawInfo))
                Next w22
            End With

            Return data
        End Get

        Set(ByVal Value As RobotData)

            ' The setter reads Value's members directly. It clones the conditions and lists so
            ' that later changes to Value do not reach this control.
            With Value
                Me.Comment = .Comment
                Me._View = CType(.ViewCondition.Clone, ValueCompare)
                ' _View is kept only as a field, so its text form has to be pushed into txtView
                ' here for the user to see the new condition.
                Me.txtView.Text = Me._View.ToString
                ' Values are assigned through the control's own properties, so each one lands in
                ' both the editor and its label copy.
                Me.Type = .Type
                Me.IsJoint = .IsJoint
                Me.Ratio = .Ratio
                Me.ArmRatio = .ArmRatio
                Me.X = .X
                Me.Y = .Y
                Me.Arm2Offset = .Arm2Offset
                Me.HArmWidth = .HArmWidth
                Me.HArmLength = .HArmLength
                Me.BodyColor = .BodyColor
                Me.ArmColor = .ArmColor
                Me.Hand1Color = .Hand1Color
                Me.Hand2Color = .Hand2Color
                Me.WorkType = .WorkType
                Me.WorkRadius = .WorkRadius
                Me.R1 = .R1
                Me.R2 = .R2
                Me.T = .T
                Me.XOffset = .XOffset
                Me.YOffset = .YOffset
                ' Position details are handed whole to ucInfo, which owns their display.
                Me.ucInfo.AllData = .PositionInfo

                Me._IsWork11 = CType(.IsWork11.Clone, ValueCompare)
                ' The list is created on first use and then cleared, so the incoming entries
                ' replace the previous ones instead of being appended.
                If Me._InfoWork11 Is Nothing Then Me._InfoWork11 = New List(Of CompareDrawInfo)
                Me._InfoWork11.Clear()
                Dim w11 As CompareDrawInfo
                For Each w11 In .InfoWork11
                    Me._InfoWork11.Add(CType(w11.Clone, CompareDrawInfo))
                Next w11
                ' ViewWorkInfo runs only after the field holds the new condition and list, so the
                ' text box shows the values just copied in.
                Me.ViewWorkInfo(Me.txtWork11, Me._IsWork11, Me._InfoWork11)

                Me._IsWork12 = CType(.IsWork12.Clone, ValueCompare)
                If Me._InfoWork12 Is Nothing Then Me._InfoWork12 = New List(Of CompareDrawInfo)
                Me._InfoWork12.Clear()
                Dim w12 As CompareDrawInfo
                For Each w12 In .InfoWork12
                    Me._InfoWork12.Add(CType(w12.Clone, CompareDrawInfo))
                Next w12
                ' Work 12 is refreshed the same way once its clones are in place.
                Me.ViewWorkInfo(Me.txtWork12, Me._IsWork12, Me._InfoWork12)

                Me._IsWork21 = CType(.IsWork21.Clone, ValueCompare)
                If Me._InfoWork21 Is Nothing Then Me._InfoWork21 = New List(Of CompareDrawInfo)
                Me._InfoWork21.Clear()
                Dim w21 As CompareDrawInfo
                For Each w21 In .InfoWork21
                    Me._InfoWork21.Add(CType(w21.Clone, CompareDrawInfo))
                Next w21
                ' Work 21 follows the same copy-then-display order.
                Me.ViewWorkInfo(Me.txtWork21, Me._IsWork21, Me._InfoWork21)

                Me._IsWork22 = CType(.IsWork22.Clone, ValueCompare)
                If Me._InfoWork22 Is Nothing Then Me._InfoWork22 = New List(Of CompareDrawInfo)
                Me._InfoWork22.Clear()
                Dim w22 As CompareDrawInfo
                For Each w22 In .InfoWork22
                    Me._InfoWork22.Add(CType(w22.Clone, CompareDrawInfo))
                Next w22
                ' Work 22 follows the same copy-then-display order, which completes the unpacking.
                Me.ViewWorkInfo(Me.txtWork22, Me._IsWork22, Me._InfoWork22)

            End With
        End Set
    End Property

    ''' <summary>
    ''' コメントを設定取得する
    ''' </summary>
    <Browsable(False)> _
    <DefaultValue("")> _
    Public Property Comment() As String
        Get
            ' The comment lives only in the text box, with no label copy and no focus branch.
            Return Me.txtComment.Text
        End Get
        Set(ByVal Value As String)
            Me.txtComment.Text = Value
        End Set
    End Property

#Region "Property Robot"
    ''' <summary>
    ''' ロボット種類を設定取得する
    ''' </summary>
    <Browsable(False)> _
    <DefaultValue(GetType(RobotData.RobotType), "SingleArm")> _
    Public Property Type() As RobotData.RobotType
        Get
            Dim Index As Integer
            Dim Maxitem As Integer

            ' IsFocus picks the source. With focus the combo box is read, otherwise the ItemLabel
            ' copy is read, so the setter must keep both in step.
            If Me.IsFocus Then
                Index = Me.cmbType.SelectedIndex
                Maxitem = Me.cmbType.Items.Count
            Else
                Index = Me.lblType._SelectedIndex
                Maxitem = Me.lblType._Item.Length
            End If

            ' Any index outside the list falls back to SingleArm. With three items, an index of -1
            ' (nothing selected) or 3 returns SingleArm, while 1 passes the check.
            If Index < 0 OrElse Maxitem < 1 OrElse Index >= Maxitem Then
                Return RobotData.RobotType.SingleArm
            Else
                ' The index is cast straight to the enum, so list position 1 becomes the RobotType
                ' whose value is 1.
                Return CType(Index, RobotData.RobotType)
            End If
        End Get
        Set(ByVal Value As RobotData.RobotType)
            ' The enum's integer value is used directly as the index in both the editor and the
            ' label, which keeps the two sources equal for the getter.
            Me.cmbType.SelectedIndex = CType(Value, Integer)
            Me.lblType._SelectedIndex = CType(Value, Integer)
        End Set
    End Property

    ''' <summary>
    ''' 関節を設定取得する
    ''' </summary>
    <DefaultValue(False)> _
    <Browsable(False)> _
    Public Property IsJoint() As Boolean
        Get
            ' The joint flag is read and written only through the check box, whatever the focus
            ' state.
            Return Me.chkJoint.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.chkJoint.Checked = Value
        End Set
    End Property

    ''' <summary>
    ''' 大きさを設定取得する
    ''' </summary>
    <DefaultValue(1.0F)> _
    <Browsable(False)> _
    Public Property Ratio() As Single
        Get
            ' With focus the editor value is converted to Single. Without focus the label's stored
            ' word is converted back to a Single.
            If Me.IsFocus Then
                Return CType(Me.numRatio.Value, Single)
            Else
                Return DataConvert.DoubleWord2Single(Me.lblRatio._Data.Value)
            End If
        End Get
        Set(ByVal Value As Single)
            Me.numRatio.Value = Value
            ' The label stores the Single as a double word through Single2DoubleWord, and the
            ' getter reverses it with DoubleWord2Single. The two conversions must stay paired.
            Me.lblRatio._Data.Value = DataConvert.Single2DoubleWord(Value)
        End Set
    End Property

    ''' <summary>
    ''' 大きさを設定取得する
    ''' </summary>
    <Browsable(False)> _
    <DefaultValue(1.0F)> _
    Public Property ArmRatio() As Single
        Get
            If Me.IsFocus Then
                Return CType(Me.numArmRatio.Value, Single)
            Else
                Return DataConvert.DoubleWord2Single(Me.lblArmRatio._Data.Value)
            End If
        End Get
        Set(ByVal Value As Single)
            Me.numArmRatio.Value = Value
            Me.lblArmRatio._Data.Value = DataConvert.Single2DoubleWord(Value)
        End Set
    End Property

    ''' <summary>
    ''' 位置を設定取得する
    ''' </summary>
    <DefaultValue(200)> _
    <Browsable(False)> _
    Public Property X() As Integer
        Get
            If Me.IsFocus Then
                Return CType(Me.numX.Value, Integer)
            Else
                ' X is an Integer and is stored in the label as is, with none of the word
                ' conversion the Single properties use.
                Return Me.lblX._Data.Value
            End If
        End Get
        Set(ByVal Value As Integer)
            Me.numX.Value = Value
            Me.lblX._Data.Value = Value
        End Set
    End Property

    ''' <summary>
    ''' 位置を設定取得する
    ''' </summary>
    <DefaultValue(200)> _
    <Browsable(False)> _
    Public Property Y() As Integer
        Get
            If Me.IsFocus Then
                Return CType(Me.numY.Value, Integer)
            Else
                ' Y is stored as is, like X.
                Return Me.lblY._Data.Value
            End If
        End Get
        Set(ByVal Value As Integer)
            Me.numY.Value = Value
            Me.lblY._Data.Value = Value
        End Set
    End Property

    ''' <summary>
    ''' 肩のオフセットを設定取得する
    ''' </summary>
    <Browsable(False)> _
    <DefaultValue(0.0F)> _
    Public Property Arm2Offset() As Single
        Get
            If Me.IsFocus Then
                Return CType(Me.numArm2Offset.Value, Single)
            Else
                ' Arm2Offset follows the Single pattern: editor value with focus, decoded label
                ' word without.
                Return DataConvert.DoubleWord2Single(Me.lblArm2Offset._Data.Value)
            End If
        End Get
        Set(ByVal Value As Single)
            Me.numArm2Offset.Value = Value
            Me.lblArm2Offset._Data.Value = DataConvert.Single2DoubleWord(Value)
        End Set
    End Property

    ''' <summary>
    ''' アーム幅を設定取得する
    ''' </summary>
    <DefaultValue(50.0F)> _
    <Browsable(False)> _
    Public Property HArmWidth() As Single
        Get
            If Me.IsFocus Then
                Return CType(Me.numHArmWidth.Value, Single)
            Else
                ' The arm width is decoded from the label word when the control has no focus.
                Return DataConvert.DoubleWord2Single(Me.lblHArmWidth._Data.Value)
            End If
        End Get
        Set(ByVal Value As Single)
            Me.numHArmWidth.Value = Value
            Me.lblHArmWidth._Data.Value = DataConvert.Single2DoubleWord(Value)
        End Set
    End Property

    ''' <summary>
    ''' アーム長を設定取得する
    ''' </summary>
    <DefaultValue(70.0F)> _
    <Browsable(False)> _
    Public Property HArmLength() As Single
        Get
            If Me.IsFocus Then
                Return CType(Me.numHArmLength.Value, Single)
            Else
                ' The arm length follows the same focus rule as the other Single properties.
                Return DataConvert.DoubleWord2Single(Me.lblHArmLength._Data.Value)
            End If
        End Get
        Set(ByVal Value As Single)
            Me.numHArmLength.Value = Value
            Me.lblHArmLength._Data.Value = DataConvert.Single2DoubleWord(Value)
        End Set
    End Property

    ''' <summary>
    ''' 胴体部分の色を取得します
    ''' </summary>
    <Browsable(False)> _
    <DefaultValue(GetType(Color), "Silver")> _
    Public Property BodyColor() As Color
        Get
            ' Colours are held only in the label's BackColor, so focus does not affect what is
            ' returned.
            Return Me.lblBodyColor.BackColor
        End Get
        Set(ByVal Value As Color)
            Me.lblBodyColor.BackColor = Value
        End Set
    End Property

    ''' <summary>
    ''' アーム部分の色を取得します
    ''' </summary>
    <Browsable(False)> _
    <DefaultValue(GetType(Color), "Silver")> _
    Public Property ArmColor() As Color
        Get
            ' The arm colour has a single source, the label's BackColor.
            Return Me.lblArmColor.BackColor
        End Get
        Set(ByVal Value As Color)
            Me.lblArmColor.BackColor = Value
        End Set
    End Property

    ''' <summary>
    ''' 手部分の色を取得します
    ''' </summary>
    <Browsable(False)> _
    <DefaultValue(GetType(Color), "LightYellow")> _
    Public Property Hand1Color() As Color
        Get
            Return Me.lblHand1Color.BackColor
        End Get
        Set(ByVal Value As Color)
            Me.lblHand1Color.BackColor = Value
        End Set
    End Property

    ''' <summary>
    ''' 手部分の色を取得します
    ''' </summary>
    <DefaultValue(GetType(Color), "LightSteelBlue")> _
    <Browsable(False)> _
    Public Property Hand2Color() As Color
        Get
            ' The second hand colour follows the same single-source rule as the other colours.
            Return Me.lblHand2Color.BackColor
        End Get
        Set(ByVal Value As Color)
            Me.lblHand2Color.BackColor = Value
        End Set
    End Property
#End Region

#Region "Property Work"
    ''' <summary>
    ''' ワークの種類を設定取得する
    ''' </summary>
    <Browsable(False)> _
    <DefaultValue(GetType(RobotData.WorkShape), "Round")> _
    Public Property WorkType() As RobotData.WorkShape
        Get
            Dim Index As Integer
            Dim Maxitem As Integer

            ' This mirrors the Type getter: the source is chosen by focus, and an index outside
            ' the list falls back to Round.
            If Me.IsFocus Then
                Index = Me.cmbWorkType.SelectedIndex
                Maxitem = Me.cmbWorkType.Items.Count
            Else
                Index = Me.lblWorkType._SelectedIndex
                Maxitem = Me.lblWorkType._Item.Length
            End If

            If Index < 0 OrElse Maxitem < 1 OrElse Index >= Maxitem Then
                Return RobotData.WorkShape.Round
            Else
                Return CType(Index, RobotData.WorkShape)
            End If
        End Get
        Set(ByVal Value As RobotData.WorkShape)
            ' The WorkShape integer value is used as the index in both sources.
            Me.cmbWorkType.SelectedIndex = CType(Value, Integer)
            Me.lblWorkType._SelectedIndex = CType(Value, Integer)
        End Set
    End Property

    ''' <summary>
    ''' ワークの径を設定取得する
    ''' </summary>
    <DefaultValue(20.0F)> _
    <Browsable(False)> _
    Public Property WorkRadius() As Single
        Get
            ' IsFocus() is the same member the other getters call as Me.IsFocus.
            If IsFocus() Then
                Return CType(Me.numWorkRadius.Value, Single)
            Else
                Return DataConvert.DoubleWord2Single(Me.lblWorkRadius._Data.Value)
            End If
        End Get
        Set(ByVal Value As Single)
            Me.numWorkRadius.Value = Value
            Me.lblWorkRadius._Data.Value = DataConvert.Single2DoubleWord(Value)
        End Set
    End Property

    ''' <summary>
    ''' R1を設定取得する
    ''' </summary>
    <DefaultValue(0.0F)> _
    <Browsable(False)> _
    Public Property R1() As Single
        Get
            ' R1 reads the editor with focus and the decoded label word otherwise.
            If Me.IsFocus Then
                Return CType(Me.numR1.Value, Single)
            Else
                Return DataConvert.DoubleWord2Single(Me.lblR1._Data.Value)
            End If
        End Get
        Set(ByVal Value As Single)
            Me.numR1.Value = Value
            Me.lblR1._Data.Value = DataConvert.Single2DoubleWord(Value)
        End Set
    End Property

    ''' <summary>
    ''' R2を設定取得する
    ''' </summary>
    <Browsable(False)> _
    <DefaultValue(0.0F)> _
    Public Property R2() As Single
        Get
            If Me.IsFocus Then
                Return CType(Me.numR2.Value, Single)
            Else
                Return DataConvert.DoubleWord2Single(Me.lblR2._Data.Value)
            End If
        End Get
        Set(ByVal Value As Single)
            Me.numR2.Value = Value
            Me.lblR2._Data.Value = DataConvert.Single2DoubleWord(Value)
        End Set
    End Property

    ''' <summary>
    ''' Tを設定取得する
    ''' </summary>
    <Browsable(False)> _
    <DefaultValue(0.0F)> _
    Public Property T() As Single
        Get
            ' T follows the same paired-source rule as R1 and R2.
            If Me.IsFocus Then
                Return CType(Me.numT.Value, Single)
            Else
                Return DataConvert.DoubleWord2Single(Me.lblT._Data.Value)
            End If
        End Get
        Set(ByVal Value As Single)
            Me.numT.Value = Value
            Me.lblT._Data.Value = DataConvert.Single2DoubleWord(Value)
        End Set
    End Property

    ''' <summary>
    ''' オフセット(X)を取得します
    ''' </summary>
    <DefaultValue(0.0F)> _
    <Browsable(False)> _
    Public Property XOffset() As Single
        Get
            ' XOffset and YOffset use the same editor and label pair, with the Single stored as a
            ' double word.
            If Me.IsFocus Then
                Return CType(Me.numXOfs.Value, Single)
            Else
                Return DataConvert.DoubleWord2Single(Me.lblXOfs._Data.Value)
            End If
        End Get
        Set(ByVal Value As Single)
            Me.numXOfs.Value = Value
            Me.lblXOfs._Data.Value = DataConvert.Single2DoubleWord(Value)
        End Set
    End Property

    ''' <summary>
    ''' オフセット(Y)を取得します
    ''' </summary>
    <DefaultValue(0.0F)> _
    <Browsable(False)> _
    Public Property YOffset() As Single
        Get
            If Me.IsFocus Then
                Return CType(Me.numYOfs.Value, Single)
            Else
                Return DataConvert.DoubleWord2Single(Me.lblYOfs._Data.Value)
            End If
        End Get
        Set(ByVal Value As Single)
            Me.numYOfs.Value = Value
            Me.lblYOfs._Data.Value = DataConvert.Single2DoubleWord(Value)
        End Set
    End Property
#End Region

#End Region

#Region "Method"

    ''' <summary>
    ''' 全規格内か判断します
    ''' </summary>
    Public Function IsInputOK(Optional ByVal fNoDeviceOK As Boolean = False) As Boolean
        ' The check depends only on ucInfo, with fNoDeviceOK passed through unchanged. None of
        ' this control's own editors is tested, so the result is False exactly when ucInfo rejects
        ' its input.
        If Not Me.ucInfo.IsInputOK(fNoDeviceOK) Then
            Return False
        End If
        Return True
    End Function
#End Region

End Class
