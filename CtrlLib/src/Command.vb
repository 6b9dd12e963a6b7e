' Holds the settings a PLC-linked control uses to send commands and to pick colours and text from
' device values. Command keeps two ordered lists of CmdAct actions, described as the MouseDown and
' MouseUp commands, plus a confirmation-dialog flag and message. Its send methods walk the lists
' in order and stop at the first failed SendToPLC, and Send2ndCommand also sends the release
' (False) of every BitOnOff action in the first list, which Has2ndCommand mirrors.
' CompareColorInfo and CompareDrawInfo each pair a device name, a judge value, a comparison type
' and a data type with the colours, and for CompareDrawInfo the text settings, that apply on a
' match. Compare(value) stores a device reading and reports whether it satisfies the configured
' comparison, while Compare() re-evaluates the last stored reading. Each class offers Clone for a
' fresh deep copy and CoptyTo for overwriting an existing instance in place.
Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports System.Text

''' <summary>
''' コマンド通信を実行するコントロール用コマンドデータクラス
''' </summary>
''' <remarks></remarks>
<System.Serializable()> _
Public Class Command
    Implements ICloneable

#Region "クラス変数"
    ''' <summary>コマンド1(MouseDown)</summary>
    Private _Cmd As New List(Of CmdAct)
    ''' <summary>コマンド2(MouseUp)</summary>
    Private _Cmd2 As New List(Of CmdAct)
    ''' <summary>ダイアログメッセージの使用有無</summary>
    Private _fUseDialog As Boolean = False
    ''' <summary>ダイアログメッセージアイテム</summary>
    Private _DialogMsg As String = ""
#End Region

#Region "プロパティ"
    ''' <summary>1stコマンドの取得・設定を示します</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>動作タイプ及びビット操作のオフ時に送信されます</remarks>
    <Description("MouseDown時のコマンド動作を示します。"), _
     Editor(GetType(CmdActEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Content), _
     Category("コマンド動作")> _
    Public Property Command1() As List(Of CmdAct)
        Get
            ' Returns the live list rather than a copy, so a caller that adds or removes actions
            ' through this getter changes this Command directly.
            Return _Cmd
        End Get
        Set(ByVal value As List(Of CmdAct))
            ' Stores the caller's list without copying, so the caller and this Command share it
            ' afterwards; Nothing is stored as given, and the send, Has, Clone and ToString
            ' members then fail when they read it.
            _Cmd = value
        End Set
    End Property
    ''' <summary>
    ''' Follows the ShouldSerialize/Reset naming pattern that the designer and PropertyGrid find by
    ''' reflection; returns False only when the list exists and is empty, so a Nothing list still
    ''' reports True.
    ''' </summary>
    Private Function ShouldSerializeCommand1() As Boolean
        If Not _Cmd Is Nothing Then
            If _Cmd.Count = 0 Then Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Reset puts back an empty list rather than Nothing, so every member that iterates _Cmd keeps
    ''' working after a reset in the designer.
    ''' </summary>
    Private Sub ResetCommand1()
        _Cmd = New List(Of CmdAct)
    End Sub

    ''' <summary>2ndコマンドの取得・設定を示します</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>MouseUp時</remarks>
    <Description("MouseUp時のコマンド動作を示します。"), _
    DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Content), _
    Editor(GetType(CmdActEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     Category("コマンド動作")> _
    Public Property Command2() As List(Of CmdAct)
        Get
            ' Same sharing rule as Command1: the caller receives the list this Command itself
            ' uses.
            Return _Cmd2
        End Get
        Set(ByVal value As List(Of CmdAct))
            _Cmd2 = value
        End Set
    End Property
    ''' <summary>
    ''' Same rule as ShouldSerializeCommand1, applied to the second list.
    ''' </summary>
    Private Function ShouldSerializeCommand2() As Boolean
        If Not _Cmd2 Is Nothing Then
            If _Cmd2.Count = 0 Then Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Leaves an empty list, never Nothing, for the same reason as ResetCommand1.
    ''' </summary>
    Private Sub ResetCommand2()
        _Cmd2 = New List(Of CmdAct)
    End Sub

    ''' <summary>メッセージボックスを表示し、確認するかの取得/設定</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue(False), _
     Category("コマンド動作"), _
     Description("コントロールの操作時にダイアログメッセージで確認をします。")> _
     Public Property UseDialog() As Boolean
        Get
            ' The flag and Message are only stored here; this class copies them in Clone and
            ' CoptyTo, and ToString reports the flag but not the message.
            Return _fUseDialog
        End Get
        Set(ByVal value As Boolean)
            _fUseDialog = value
        End Set
    End Property

    ''' <summary>ダイアログメッセージの処理</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue(""), _
     Category("コマンド動作"), _
     Description("コントロールの操作時にダイアログを使用する場合のメッセージを指定します。")> _
     Public Property Message() As String
        Get
            Return _DialogMsg
        End Get
        Set(ByVal value As String)
            _DialogMsg = value
        End Set
    End Property

#End Region

    ''' <summary>1stコマンドを実行します</summary>
    ''' <returns>False=実行エラー</returns>
    ''' <remarks></remarks>
    Public Function Send1stCommand() As Boolean
        ' Each action is sent with True in list order; the first failure returns False at once,
        ' and actions already sent are not undone. An empty list returns True. NOP actions are
        ' still passed to SendToPLC here, even though Has1stCommand ignores them.
        For Each act As CmdAct In _Cmd
            If act.SendToPLC(True) = False Then Return False
        Next
        Return True
    End Function

    ''' <summary>2ndコマンドを実行します</summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' 1stCommand内のコマンド操作を使用している場合も押下時(Off操作時)の
    ''' Offを実行します
    ''' </remarks>
    Public Function Send2ndCommand() As Boolean

        '1stにOff操作があるかを判定し実行
        For Each act As CmdAct In _Cmd
            ' Only BitOnOff actions of the first list are sent again, now with False. For example,
            ' with Command1 = [BitOnOff A, other B] and Command2 = [C], the calls are A(False) and
            ' then C(False); B is not touched.
            If act.Action = CmdAct.ActType.BitOnOff Then
                If act.SendToPLC(False) = False Then Return False
            End If
        Next
        '2ndの実行
        For Each act As CmdAct In _Cmd2
            ' The second list is always sent with False, whatever each action's type. It is
            ' reached only when every BitOnOff release above has succeeded, so a failed release
            ' means the second list is not sent at all.
            If act.SendToPLC(False) = False Then Return False
        Next
        Return True
    End Function

    ''' <summary>1stコマンドの存在を示します</summary>
    ''' <returns>True=存在</returns>
    ''' <remarks>コマンドタイプがNOPの場合、該当なしと判定</remarks>
    Public Function Has1stCommand() As Boolean
        ' Returns True at the first action that is not NOP; an empty list or one holding only NOP
        ' actions gives False.
        For Each act As CmdAct In _Cmd
            If act.Action <> CmdAct.ActType.NOP Then Return True
        Next
        Return False
    End Function

    ''' <summary>2ndコマンドの存在を示します</summary>
    ''' <returns>True=存在</returns>
    ''' <remarks>Off操作指定がある場合も含みます</remarks>
    Public Function Has2ndCommand() As Boolean
        ' Second-list actions count only when they are not NOP, the same test Has1stCommand uses.
        For Each act As CmdAct In _Cmd2
            If act.Action <> CmdAct.ActType.NOP Then Return True
        Next

        ' Mirrors Send2ndCommand: a BitOnOff in the first list means there is release work even
        ' when the second list is empty or all NOP.
        For Each act As CmdAct In _Cmd
            If act.Action = CmdAct.ActType.BitOnOff Then Return True
        Next
        Return False
    End Function


#Region "ICloneable"
    ''' <summary>
    ''' Deep copy: each CmdAct is cloned, so editing the copy's actions never changes this instance.
    ''' Both lists of this instance must be non-Nothing, because Count is read on them.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim obj As New Command
        With obj
            Dim idx As Integer
            For idx = 0 To _Cmd.Count - 1
                ._Cmd.Add(CType(_Cmd(idx).Clone(), CmdAct))
            Next
            For idx = 0 To _Cmd2.Count - 1
                ._Cmd2.Add(CType(_Cmd2(idx).Clone(), CmdAct))
            Next
            ._fUseDialog = _fUseDialog
            ._DialogMsg = _DialogMsg
        End With
        Return obj
    End Function

    ''' <summary>
    ''' Overwrites dest in place. Dest's existing list objects are cleared and refilled, so code
    ''' already holding dest.Command1 or dest.Command2 sees the new contents; a Nothing list on dest
    ''' is replaced by a new empty one first. Every action is cloned, so dest shares no CmdAct with
    ''' this instance.
    ''' </summary>
    Public Sub CoptyTo(ByVal dest As Command)

        With dest
            Dim idx As Integer
            If ._Cmd Is Nothing Then
                ._Cmd = New List(Of CmdAct)
            Else
                ._Cmd.Clear()
            End If
            For idx = 0 To _Cmd.Count - 1
                ._Cmd.Add(CType(_Cmd(idx).Clone(), CmdAct))
            Next
            If ._Cmd2 Is Nothing Then
                ._Cmd2 = New List(Of CmdAct)
            Else
                ._Cmd2.Clear()
            End If
            For idx = 0 To _Cmd2.Count - 1
                ._Cmd2.Add(CType(_Cmd2(idx).Clone(), CmdAct))
            Next
            ._fUseDialog = _fUseDialog
            ._DialogMsg = _DialogMsg
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Gives counts only, never the actions. For example, two first actions, an empty second list
    ''' and UseDialog True produce "Cmd1(2), Cmd2(0), Dialog Use".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim txt As New StringBuilder(512)
        txt.Append("Cmd1(" & _Cmd.Count.ToString & "), ")
        txt.Append("Cmd2(" & _Cmd2.Count.ToString & "), ")

        If _fUseDialog = True Then
            txt.Append("Dialog Use")
        Else
            txt.Append("Dialog NotUse")
        End If

        Return txt.ToString
    End Function

End Class

''' <summary>
''' ステータス色情報クラス
''' </summary>
''' <remarks></remarks>
<DefaultProperty("Device")> _
Public Class CompareColorInfo
    Implements ICloneable

#Region "クラス変数"
    ''' <summary>
    ''' When False, Compare returns False without looking at any value.
    ''' </summary>
    Private _fUse As Boolean = True
    Private _Device As String = ""
    ''' <summary>
    ''' _JudgeValue and _Value are both raw 32-bit integers; CompareByInternalValue and ToString
    ''' decide how they are read from _ValueType.
    ''' </summary>
    Private _JudgeValue As Integer = 0
    Private _JudgeType As ValueCompare.Matching = ValueCompare.Matching.Equal
    Private _ValueType As ValueCompare.DataType = ValueCompare.DataType.INT16
    Private _Value As Integer = 0
    ''' <summary>
    ''' These starting colours match the DefaultValue attributes on BackColor and ForeColor, so the
    ''' designer writes no colour while they are unchanged.
    ''' </summary>
    Private _Back As Color = Color.Lime
    Private _Fore As Color = SystemColors.ControlText
#End Region

#Region "プロパティ"

    ''' <summary>デバイスによるステータス判定を使用/未使用を示します</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("デバイス値による比較判断の使用、未使用を示します。"), _
     DefaultValue(True), _
     Category("ステータス判定")> _
    Public Property Use() As Boolean
        Get
            Return _fUse
        End Get
        Set(ByVal Value As Boolean)
            ' The inequality check has the same result as a plain assignment: no change notice is
            ' raised either way.
            If _fUse <> Value Then
                _fUse = Value
            End If
        End Set
    End Property

    ''' <summary>判定デバイス名を取得・設定します</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("比較判断のデバイス名です。"), _
    DefaultValue(""), _
    Category("ステータス判定"), _
    Editor(GetType(DeviceEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property Device() As String
        Get
            ' Only stored and copied here; the comparison never reads the device name, so the
            ' caller must read that device and pass its value to Compare.
            Return _Device
        End Get
        Set(ByVal Value As String)
            _Device = Value
        End Set
    End Property

    ''' <summary>判定の実数値を取得・設定します</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("比較の判定値です。"), _
     DefaultValue(0), _
     Category("ステータス判定")> _
    Public Property JudgeValue() As Integer
        Get
            Return _JudgeValue
        End Get
        Set(ByVal Value As Integer)
            ' JudgeValue takes no range check, even for BIT or 16-bit types; out-of-range values
            ' are handled only by the conversions in CompareByInternalValue.
            If _JudgeValue <> Value Then
                _JudgeValue = Value
            End If
        End Set
    End Property

    ''' <summary>判定条件を取得・設定します</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("比較の条件(以上、未満等)です。"), _
     DefaultValue(GetType(ValueCompare.Matching), "Equal"), _
     Category("ステータス判定")> _
    Public Property JudgeType() As ValueCompare.Matching
        Get
            Return _JudgeType
        End Get
        Set(ByVal Value As ValueCompare.Matching)
            If _JudgeType <> Value Then
                _JudgeType = Value
            End If
        End Set
    End Property

    ''' <summary>値の型を取得・設定します</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("比較するデータ型です。"), _
     DefaultValue(GetType(ValueCompare.DataType), "INT16"), _
     Category("ステータス判定")> _
    Public Property ValueType() As ValueCompare.DataType
        Get
            Return _ValueType
        End Get
        Set(ByVal Value As ValueCompare.DataType)
            If _ValueType <> Value Then
                _ValueType = Value
            End If
        End Set
    End Property

    ''' <summary>デバイスの実数を取得・設定します</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("比較対象のデバイス値です。"), _
         DefaultValue(0), _
         Category("ステータス判定")> _
    Public Property Value() As Integer
        Get
            ' Holds the last reading given to Compare(value) or set here; Compare() uses it as it
            ' stands.
            Return _Value
        End Get
        Set(ByVal Value As Integer)
            If _Value <> Value Then
                _Value = Value
            End If
        End Set
    End Property

    ''' <summary>一致時の背景色の取得/設定を行います</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("一致判断時の背景色を示します。"), _
     Category("ステータス判定"), _
     DefaultValue(GetType(System.Drawing.Color), "Lime")> _
    Public Property BackColor() As Color
        Get
            Return _Back
        End Get
        Set(ByVal Value As Color)
            ' Applied by whatever uses this object when Compare returns True; nothing in this
            ' class reads it except copy, equality and ToString.
            _Back = Value
        End Set
    End Property

    ''' <summary>一致時の文字色の取得/設定を行います</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("一致判断時の文字色を示します。"), _
     DefaultValue(GetType(System.Drawing.Color), "ControlText"), _
     Category("ステータス判定")> _
    Public Property ForeColor() As Color
        Get
            Return _Fore
        End Get
        Set(ByVal Value As Color)
            _Fore = Value
        End Set
    End Property


#End Region

    ''' <summary>デバイス値の比較を行います</summary>
    ''' <returns>
    ''' True(一致)/False(不一致)/Value設定が省略されました
    ''' </returns>
    ''' <remarks>デバイス値の登録データのチェックは行われません</remarks>
    Public Function Compare() As Boolean
        ' A False Use gives False whatever the values, so "not in use" cannot be told apart from
        ' "no match" by the result alone.
        If _fUse = False Then Return False
        Return CompareByInternalValue()
    End Function

    ''' <summary>デバイス値の比較を行います</summary>
    ''' <param name="value">比較対象データ</param>
    ''' <returns>
    ''' True(一致)/False(不一致)/Value設定が省略されました
    ''' </returns>
    ''' <remarks>
    ''' デバイスの読み込み値を設定してください。
    ''' </remarks>
    Public Function Compare(ByVal value As Integer) As Boolean
        ' The reading is stored before Use is checked, so it is kept even when Use is False and
        ' later shows in Compare(), EqualsValue and Clone.
        _Value = value
        If _fUse = False Then Return False
        Return CompareByInternalValue()
    End Function

    ''' <summary>デバイス値の比較を行います</summary>
    ''' <returns>True=一致/False=不一致</returns>
    ''' <remarks></remarks>
    Private Function CompareByInternalValue() As Boolean
        ' Picks how the two raw integers are read before comparing; types not handled below fall
        ' through to the final False.
        Select Case _ValueType
            Case ValueCompare.DataType.BIT
                '=/<>の関係のみのため特別な処理をする
                '(BIT値は一般的にOn=1とならないと思われるため)
                If _JudgeType = ValueCompare.Matching.Equal Then
                    ' BIT supports only equality tests: Equal checks equality, and every other
                    ' JudgeType, including LessThan or Above, is treated as not-equal. For
                    ' example, JudgeValue 1, Value 1 and JudgeType MoreThan give False, because
                    ' the values are equal.
                    If Me.JudgeValue = Me.Value Then Return True
                Else
                    If Me.JudgeValue <> Me.Value Then Return True
                End If
            Case ValueCompare.DataType.INT16
                ' INT16 passes the full 32-bit Integer values, exactly as INT32 does, so no upper
                ' bits are dropped here as they are in the UINT16 case.
                Return ValueCompare.CompareValue(Me.Value, Me.JudgeValue, Me.JudgeType)
            Case ValueCompare.DataType.UINT16
                ' JudgeValue and Value go through the same DoubleWord2Word split and the same S2U
                ' conversion, so whatever the split discards from one it also discards from the
                ' other. The second output, ws, is overwritten by the second call and never used.
                Dim d1 As Short
                Dim w As Short, ws As Short
                '一度比較対象値をWORD型に変換し、
                DataConvert.DoubleWord2Word(Me.JudgeValue, w, ws)
                '比較データは16ビットデータのため上位ビットを消した値に変換します
                DataConvert.DoubleWord2Word(Me.Value, d1, ws)
                'その値をデバイス値同様に符号なし数値(UINT16型)に変換します
                '同じ処理をするためあらかじめ符号なし数値に変換した処理を行う
                '関数を呼び出します
                Return ValueCompare.CompareValue(DataConvert.S2U(d1), DataConvert.S2U(w), Me.JudgeType)
            Case ValueCompare.DataType.INT32
                Return ValueCompare.CompareValue( _
                Me.Value, Me.JudgeValue, Me.JudgeType)
            ' Both values pass through S2U before comparing, so ordering tests here follow the
            ' unsigned reading instead of the signed order the INT32 case uses.
            Case ValueCompare.DataType.UINT32
                '符号なし32ビット整数の場合
                Return ValueCompare.CompareValue( _
                DataConvert.S2U(Me.Value), DataConvert.S2U(Me.JudgeValue), Me.JudgeType)
            Case ValueCompare.DataType.FLT
                ' JudgeValue goes through the same DoubleWord2Single conversion as the reading, so
                ' it must be entered in the same raw 32-bit form the device value arrives in.
                Return ValueCompare.CompareValue( _
                DataConvert.DoubleWord2Single(Me.Value), _
                DataConvert.DoubleWord2Single(Me.JudgeValue), Me.JudgeType)
            ' Unhandled types, and a BIT test that fails, both end at the final return False.
            Case Else
        End Select
        Return False
    End Function

#Region "ICloneable"
    ''' <summary>
    ''' Copies all eight fields. Strings are immutable and Color is a value type, so the clone
    ''' shares nothing that either object can change.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim obj As New CompareColorInfo
        With obj
            ._fUse = Me._fUse
            ._Device = Me._Device
            ._JudgeValue = Me._JudgeValue
            ._JudgeType = Me._JudgeType
            ._ValueType = Me._ValueType
            ._Value = Me._Value
            ._Back = Me._Back
            ._Fore = Me._Fore
        End With
        Return obj
    End Function

    ''' <summary>
    ''' Overwrites every field of dest, including the last reading Value; dest must not be Nothing.
    ''' </summary>
    Public Sub CoptyTo(ByVal dest As CompareColorInfo)
        With dest
            ._fUse = _fUse
            ._Device = _Device
            ._JudgeValue = _JudgeValue
            ._JudgeType = _JudgeType
            ._ValueType = _ValueType
            ._Value = _Value
            ._Back = _Back
            ._Fore = _Fore
        End With
    End Sub

    ''' <summary>
    ''' Memberwise equality that also includes the last reading, so two identical settings with
    ''' different readings are unequal. Color.Equals also compares whether a colour is named, so
    ''' Color.Lime and an unnamed colour with the same ARGB are unequal. The argument must not be
    ''' Nothing.
    ''' </summary>
    Public Overloads Function EqualsValue(ByVal value As CompareColorInfo) As Boolean
        With value
            If ._fUse = _fUse AndAlso _
            ._Device = _Device AndAlso _
            ._JudgeValue = _JudgeValue AndAlso _
            ._JudgeType = _JudgeType AndAlso _
            ._ValueType = _ValueType AndAlso _
            ._Value = _Value AndAlso _
            ._Back.Equals(_Back) AndAlso _
            ._Fore.Equals(_Fore) Then
                Return True
            End If
        End With
        Return False
    End Function

#End Region

    ''' <summary>
    ''' When Use is True, the device name is followed straight by the operator with no space. For
    ''' example, device "X", Equal, INT16 and JudgeValue 5 give "Use, X=5, Back=Lime,
    ''' Fore=ControlText, ".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim txt As New StringBuilder(512)
        If _fUse = True Then
            '使用
            txt.Append("Use, ")
            txt.Append(Me._Device)
            '比較演算子
            Select Case _JudgeType
                ' A Matching value outside these six adds no operator text.
                Case ValueCompare.Matching.Equal : txt.Append("=")
                Case ValueCompare.Matching.NotEqual : txt.Append("<>")
                Case ValueCompare.Matching.LessThan : txt.Append("<")
                Case ValueCompare.Matching.Below : txt.Append("<=")
                Case ValueCompare.Matching.MoreThan : txt.Append(">")
                Case ValueCompare.Matching.Above : txt.Append(">=")
            End Select
            '対象値
            Select Case _ValueType
                ' BIT shows Off only for 0; any other judge value, such as 1 or -1, shows On.
                Case ValueCompare.DataType.BIT
                    If _JudgeValue = 0 Then
                        txt.Append("Off, ")
                    Else
                        txt.Append("On, ")
                    End If
                ' UINT16 shows the raw signed integer, not the unsigned value that
                ' CompareByInternalValue actually compares.
                Case ValueCompare.DataType.INT16, ValueCompare.DataType.UINT16, ValueCompare.DataType.INT32
                    txt.Append(_JudgeValue.ToString & ", ")
                Case ValueCompare.DataType.UINT32
                    txt.Append(DataConvert.S2U(_JudgeValue).ToString & ", ")
                Case ValueCompare.DataType.FLT
                    txt.Append(DataConvert.DoubleWord2Single(_JudgeValue).ToString & ", ")
            End Select
        Else
            txt.Append("Not use, ")
        End If

        '背景色
        If _Back.IsKnownColor = True Then
            ' Known colours print by name, for example "Back=Lime, "; other colours print eight
            ' hex digits of ToArgb, so Color.FromArgb(255, 16, 32, 48) prints "Back=FF102030, ".
            txt.Append("Back=" & _Back.Name & ", ")
        Else
            txt.Append("Back=" & _Back.ToArgb.ToString("X8") & ", ")
        End If

        '文字色
        If _Fore.IsKnownColor = True Then
            txt.Append("Fore=" & _Fore.Name & ", ")
        Else
            txt.Append("Fore=" & _Fore.ToArgb.ToString("X8") & ", ")
        End If

        ' The text always ends with ", " after the Fore entry.
        Return txt.ToString
    End Function


End Class

''' <summary>
''' ステータス色情報クラス
''' </summary>
''' <remarks></remarks>
<DefaultProperty("Device")> _
Public Class CompareDrawInfo
    Implements ICloneable

#Region "クラス変数"
    ''' <summary>
    ''' Uses the same comparison model as CompareColorInfo. The differences are a Black default
    ''' foreground and the extra _Text settings, which this instance owns alone.
    ''' </summary>
    Private _fUse As Boolean = True
    Private _Device As String = ""
    Private _JudgeValue As Integer = 0
    Private _JudgeType As ValueCompare.Matching = ValueCompare.Matching.Equal
    Private _ValueType As ValueCompare.DataType = ValueCompare.DataType.INT16
    Private _Value As Integer = 0
    Private _Back As Color = Color.Lime
    Private _Fore As Color = Color.Black
    ''' <summary>
    ''' Starts as a new DrawTextData. The Text setter and Clone store copies, so no other object
    ''' shares this instance through them.
    ''' </summary>
    Private _Text As New DrawTextData
#End Region

#Region "プロパティ"

    ''' <summary>デバイスによるステータス判定を使用/未使用を示します</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("デバイス値による比較判断の使用、未使用を示します。"), _
     DefaultValue(True), _
     Category("ステータス判定")> _
    Public Property Use() As Boolean
        Get
            Return _fUse
        End Get
        Set(ByVal Value As Boolean)
            If _fUse <> Value Then
                _fUse = Value
            End If
        End Set
    End Property

    ''' <summary>判定デバイス名を取得・設定します</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("比較判断のデバイス名です。"), _
    DefaultValue(""), _
    Category("ステータス判定"), _
    Editor(GetType(DeviceEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property Device() As String
        Get
            Return _Device
        End Get
        Set(ByVal Value As String)
            _Device = Value
        End Set
    End Property

    ''' <summary>判定の実数値を取得・設定します</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("比較の判定値です。"), _
     DefaultValue(0), _
     Category("ステータス判定")> _
    Public Property JudgeValue() As Integer
        Get
            Return _JudgeValue
        End Get
        Set(ByVal Value As Integer)
            If _JudgeValue <> Value Then
                _JudgeValue = Value
            End If
        End Set
    End Property

    ''' <summary>判定条件を取得・設定します</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("比較の条件(以上、未満等)です。"), _
     DefaultValue(GetType(ValueCompare.Matching), "Equal"), _
     Category("ステータス判定")> _
    Public Property JudgeType() As ValueCompare.Matching
        Get
            Return _JudgeType
        End Get
        Set(ByVal Value As ValueCompare.Matching)
            If _JudgeType <> Value Then
                _JudgeType = Value
            End If
        End Set
    End Property

    ''' <summary>値の型を取得・設定します</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("比較するデータ型です。"), _
     DefaultValue(GetType(ValueCompare.DataType), "INT16"), _
     Category("ステータス判定")> _
    Public Property ValueType() As ValueCompare.DataType
        Get
            Return _ValueType
        End Get
        Set(ByVal Value As ValueCompare.DataType)
            If _ValueType <> Value Then
                _ValueType = Value
            End If
        End Set
    End Property

    ''' <summary>デバイスの実数を取得・設定します</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("比較対象のデバイス値です。"), _
         DefaultValue(0), _
         Category("ステータス判定")> _
    Public Property Value() As Integer
        Get
            Return _Value
        End Get
        Set(ByVal Value As Integer)
            If _Value <> Value Then
                _Value = Value
            End If
        End Set
    End Property

    ''' <summary>一致時の背景色の取得/設定を行います</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("一致判断時の塗りつぶし色を示します。"), _
     Category("ステータス判定"), _
     DefaultValue(GetType(System.Drawing.Color), "Lime")> _
    Public Property BackColor() As Color
        Get
            Return _Back
        End Get
        Set(ByVal Value As Color)
            _Back = Value
        End Set
    End Property

    ''' <summary>一致時の文字色の取得/設定を行います</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("一致判断時の文字色を示します。"), _
     DefaultValue(GetType(System.Drawing.Color), "Black"), _
     Category("ステータス判定")> _
    Public Property ForeColor() As Color
        Get
            Return _Fore
        End Get
        Set(ByVal Value As Color)
            _Fore = Value
        End Set
    End Property

    ''' <summary>一致時の文字表示設定の管理クラスを取得/設定します</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("一致判断時の表示文字データを示します。"), _
     Category("ステータス判定"), _
     Editor(GetType(DrawTextDataEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter)), _
    DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property Text() As DrawTextData
        Get
            ' The getter returns the owned instance itself, so property-grid edits through Text
            ' change this object directly.
            Return _Text
        End Get
        Set(ByVal Value As DrawTextData)
            ' The setter stores a clone, so later changes to the caller's object do not reach this
            ' one; passing Nothing raises an exception, because Clone is called on it.
            _Text = CType(Value.Clone(), DrawTextData)
        End Set
    End Property
    ''' <summary>
    ''' Returns False only when all six checked properties hold these values at once; any difference
    ''' makes the designer write the Text content.
    ''' </summary>
    Private Function ShouldSerializeText() As Boolean
        With _Text
            If .TextType = DrawTextData.TxtType.Fixed AndAlso .Text = "" AndAlso _
            .Device = "" AndAlso .DataType = DrawTextData.DatType.INT16 AndAlso _
            .DataOption = DrawTextData.DatOption.None AndAlso .Value = 0 Then
                Return False
            End If
        End With
        Return True
    End Function
    ''' <summary>
    ''' Replaces the text settings with a new instance instead of clearing fields on the old one, so
    ''' any outside reference to the old object no longer affects this one.
    ''' </summary>
    Private Sub ResetText()
        _Text = New DrawTextData
    End Sub


#End Region

    ''' <summary>デバイス値の比較を行います</summary>
    ''' <returns>
    ''' True(一致)/False(不一致)/Value設定が省略されました
    ''' </returns>
    ''' <remarks>デバイス値の登録データのチェックは行われません</remarks>
    Public Function Compare() As Boolean
        ' Same rule as CompareColorInfo.Compare: Use False gives False without evaluating.
        If _fUse = False Then Return False
        Return CompareByInternalValue()
    End Function

    ''' <summary>デバイス値の比較を行います</summary>
    ''' <param name="value">比較対象データ</param>
    ''' <returns>
    ''' True(一致)/False(不一致)/Value設定が省略されました
    ''' </returns>
    ''' <remarks>デバイスの読み込み値を設定してください。</remarks>
    Public Function Compare(ByVal value As Integer) As Boolean
        ' The reading is stored before Use is checked, as in CompareColorInfo.
        _Value = value
        If _fUse = False Then Return False
        Return CompareByInternalValue()
    End Function

    ''' <summary>デバイス値の比較を行います</summary>
    ''' <returns>True=一致/False=不一致</returns>
    ''' <remarks></remarks>
    Private Function CompareByInternalValue() As Boolean
        ' Repeats CompareColorInfo.CompareByInternalValue line for line; a change to either type
        ' handling must be made in both classes to keep them consistent.
        Select Case _ValueType
            Case ValueCompare.DataType.BIT
                '=/<>の関係のみのため特別な処理をする
                '(BIT値は一般的にOn=1とならないと思われるため)
                If _JudgeType = ValueCompare.Matching.Equal Then
                    ' BIT: Equal checks equality, and every other JudgeType is treated as
                    ' not-equal.
                    If Me.JudgeValue = Me.Value Then Return True
                Else
                    If Me.JudgeValue <> Me.Value Then Return True
                End If
            Case ValueCompare.DataType.INT16
                Return ValueCompare.CompareValue(Me.Value, Me.JudgeValue, Me.JudgeType)
            Case ValueCompare.DataType.UINT16
                Dim d1 As Short
                Dim w As Short, ws As Short
                '一度比較対象値をWORD型に変換し、
                DataConvert.DoubleWord2Word(Me.JudgeValue, w, ws)
                '比較データは16ビットデータのため上位ビットを消した値に変換します
                DataConvert.DoubleWord2Word(Me.Value, d1, ws)
                'その値をデバイス値同様に符号なし数値(UINT16型)に変換します
                '同じ処理をするためあらかじめ符号なし数値に変換した処理を行う
                '関数を呼び出します
                Return ValueCompare.CompareValue(DataConvert.S2U(d1), DataConvert.S2U(w), Me.JudgeType)
            Case ValueCompare.DataType.INT32
                Return ValueCompare.CompareValue( _
                Me.Value, Me.JudgeValue, Me.JudgeType)
            Case ValueCompare.DataType.UINT32
                '符号なし32ビット整数の場合
                Return ValueCompare.CompareValue( _
                DataConvert.S2U(Me.Value), DataConvert.S2U(Me.JudgeValue), Me.JudgeType)
            Case ValueCompare.DataType.FLT
                Return ValueCompare.CompareValue( _
                DataConvert.DoubleWord2Single(Me.Value), _
                DataConvert.DoubleWord2Single(Me.JudgeValue), Me.JudgeType)
            Case Else
        End Select
        Return False
    End Function

#Region "ICloneable"
    ''' <summary>
    ''' Same as CompareColorInfo.Clone, plus a cloned _Text, so the copy's text settings are
    ''' independent.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim obj As New CompareDrawInfo
        With obj
            ._fUse = Me._fUse
            ._Device = Me._Device
            ._JudgeValue = Me._JudgeValue
            ._JudgeType = Me._JudgeType
            ._ValueType = Me._ValueType
            ._Value = Me._Value
            ._Back = Me._Back
            ._Fore = Me._Fore
            ._Text = CType(Me._Text.Clone(), DrawTextData)
        End With
        Return obj
    End Function

    ''' <summary>
    ''' Dest keeps its own DrawTextData instance, which _Text.CoptyTo fills; references to dest.Text
    ''' stay valid and show the new settings.
    ''' </summary>
    Public Sub CoptyTo(ByVal dest As CompareDrawInfo)
        With dest
            ._fUse = _fUse
            ._Device = _Device
            ._JudgeValue = _JudgeValue
            ._JudgeType = _JudgeType
            ._ValueType = _ValueType
            ._Value = _Value
            ._Back = _Back
            ._Fore = _Fore
            _Text.CoptyTo(._Text)
        End With
    End Sub

    ''' <summary>
    ''' Adds DrawTextData.EqualsValue on the text settings to the same memberwise test as
    ''' CompareColorInfo.
    ''' </summary>
    Public Overloads Function EqualsValue(ByVal value As CompareDrawInfo) As Boolean
        With value
            If ._fUse = _fUse AndAlso _
            ._Device = _Device AndAlso _
            ._JudgeValue = _JudgeValue AndAlso _
            ._JudgeType = _JudgeType AndAlso _
            ._ValueType = _ValueType AndAlso _
            ._Value = _Value AndAlso _
            ._Back.Equals(_Back) AndAlso _
            ._Fore.Equals(_Fore) AndAlso _
            ._Text.EqualsValue(_Text) Then
                Return True
            End If
        End With
        Return False
    End Function

#End Region

    ''' <summary>
    ''' Produces the same text as CompareColorInfo.ToString, then appends "Text=" and the text
    ''' settings' own ToString after the Fore entry's trailing ", ".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim txt As New StringBuilder(512)
        If _fUse = True Then
            '使用
            txt.Append("Use, ")
            txt.Append(Me._Device)
            '比較演算子
            Select Case _JudgeType
                Case ValueCompare.Matching.Equal : txt.Append("=")
                Case ValueCompare.Matching.NotEqual : txt.Append("<>")
                Case ValueCompare.Matching.LessThan : txt.Append("<")
                Case ValueCompare.Matching.Below : txt.Append("<=")
                Case ValueCompare.Matching.MoreThan : txt.Append(">")
                Case ValueCompare.Matching.Above : txt.Append(">=")
            End Select
            '対象値
            Select Case _ValueType
                Case ValueCompare.DataType.BIT
                    If _JudgeValue = 0 Then
                        txt.Append("Off, ")
                    Else
                        txt.Append("On, ")
                    End If
                Case ValueCompare.DataType.INT16, ValueCompare.DataType.UINT16, ValueCompare.DataType.INT32
                    txt.Append(_JudgeValue.ToString & ", ")
                Case ValueCompare.DataType.UINT32
                    txt.Append(DataConvert.S2U(_JudgeValue).ToString & ", ")
                Case ValueCompare.DataType.FLT
                    txt.Append(DataConvert.DoubleWord2Single(_JudgeValue).ToString & ", ")
            End Select
        Else
            txt.Append("Not use, ")
        End If

        '背景色
        If _Back.IsKnownColor = True Then
            txt.Append("Back=" & _Back.Name & ", ")
        Else
            txt.Append("Back=" & _Back.ToArgb.ToString("X8") & ", ")
        End If

        '文字色
        If _Fore.IsKnownColor = True Then
            txt.Append("Fore=" & _Fore.Name & ", ")
        Else
            txt.Append("Fore=" & _Fore.ToArgb.ToString("X8") & ", ")
        End If
        '文字設定
        txt.Append("Text=" & _Text.ToString)

        Return txt.ToString
    End Function


End Class
