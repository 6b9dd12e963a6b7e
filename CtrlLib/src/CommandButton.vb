' A Windows Forms button that sends up to two configured commands and takes its enabled state,
' colours, text and visibility from three condition objects. Without a confirmation dialog, a left
' press sends the first command and marks the second as pending, and the matching left release
' sends the second. With a dialog, a click asks OK/Cancel, sends the first command and starts a
' timer whose tick sends the second after the shared interval. The condition objects raise change
' events that reapply their results to the control. Their device lists feed the tooltip,
' device-name and device-size helpers.
Option Strict On

''' <summary>コマンド出力ボタン「CommandButton Class」クラスの定義を提供します</summary>
<System.ComponentModel.Description("コマンド出力用のボタンコントロールです。(Buttonの継承クラス)"), _
System.ComponentModel.DefaultProperty("_Command"), _
System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
<System.ComponentModel.Designer(GetType(CommandButton.CommandButtonDesigner))> _
Public Class CommandButton
    Inherits System.Windows.Forms.Button
    Implements ICommonAction

#Region "内部定数定義"
    ''' <summary>
    ''' Default for the shared command interval, in milliseconds as Windows.Forms.Timer measures it,
    ''' so 1000 gives a one-second gap between the first and second command on the dialog path.
    ''' </summary>
    Public Const DEFAULT_CMD_INTERVAL As Integer = 1000
#End Region

#Region "内部変数定義"
    Private _CtrlIndex As Integer                           'Ctrl用Index番号

    Private _Cmd As Command
    Private WithEvents _Act As ValueCompare                 'Activres='0'または"----"で動作可否を制御
    ''' <summary>
    ''' When False, _UpdateActCondition forces Enabled to True whatever the action condition says.
    ''' </summary>
    Private _ActEna As Boolean
    Private WithEvents _Sts As Status                       'Statusに応じてモード表示色およびテキストを切替え
    Private WithEvents _View As ValueCompare                '表示条件 Visiblit='0'または"----"で表示可否を制御
    Private _UserData As UserData                           'アプリケーションにて特定の用途で使用するデータを設定するポイント

    Private WithEvents _CmdTimer As System.Windows.Forms.Timer  'コマンド発行の間隔確保用タイマー
    ''' <summary>
    ''' Set only when the first command went out (or none is configured) and a second command
    ''' exists. Mouse release, the timer tick and WriteCommandData2 clear it, and IsWait2ndCommand
    ''' reports it.
    ''' </summary>
    Private _fWaitCmd2Exec As Boolean                       '_Timerが有効であるか記憶するFlag
#End Region

    Public Sub New()
        ' Turned off by default so pressing the button does not take focus from other controls;
        ' _IsSelectable can turn it back on.
        Me.SetStyle(ControlStyles.Selectable, False)             'フォーカス取得を無効化
        Me.Cursor = Cursors.Hand

        _Cmd = New Command
        _Act = New ValueCompare
        _ActEna = False
        _Sts = New Status
        _View = New ValueCompare
        _UserData = New UserData

        _CmdTimer = New System.Windows.Forms.Timer
        ' The shared interval is captured here, but OnClick sets it again before every Start, so
        ' later changes to _CommandInterval still apply.
        _CmdTimer.Interval = _CmdIntvl
        _fWaitCmd2Exec = False
    End Sub

    ''' <summary>コマンド出力ボタン操作を無効化します。</summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DefaultValue(False), _
    System.ComponentModel.Category("カスタム"), _
    System.ComponentModel.Description("コマンド処理を無効化するかを示します。")> _
    Public Shared Property _IsCommandInvalid() As Boolean
        Get
            ' Shared by every CommandButton in the process: while True, the mouse and click
            ' handlers send nothing, but WriteCommandData1 and WriteCommandData2 do not check it.
            Return _IsInvalid
        End Get
        Set(ByVal value As Boolean)
            _IsInvalid = value
        End Set
    End Property
    Private Shared _IsInvalid As Boolean = False

    ''' <summary>コマンドの処理間隔を設定します。</summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DefaultValue(DEFAULT_CMD_INTERVAL), _
    System.ComponentModel.Category("カスタム"), _
    System.ComponentModel.Description("ダイアログ使用時のコマンド処理の実行間隔(_AfterCmd実行までのDelay)を示します。")> _
    Public Shared Property _CommandInterval() As Integer
        Get
            Return _CmdIntvl
        End Get
        Set(ByVal value As Integer)
            ' Nothing is checked here; the value reaches the timer only in the constructor and in
            ' OnClick, and Windows.Forms.Timer rejects intervals below 1 at that point.
            _CmdIntvl = value
        End Set
    End Property
    Private Shared _CmdIntvl As Integer = DEFAULT_CMD_INTERVAL

    ''' <summary>コントロールのフォーカス取得可・不可を取得または設定します。</summary>
    <System.ComponentModel.DefaultValue(False), _
    System.ComponentModel.Category("カスタム"), _
    System.ComponentModel.Description("コントロールのフォーカス取得の可・不可を指定します。")> _
    Public Property _IsSelectable() As Boolean
        Get
            ' No backing field; the control style itself is the stored value.
            Return MyBase.GetStyle(ControlStyles.Selectable)
        End Get

        Set(ByVal value As Boolean)
            MyBase.SetStyle(ControlStyles.Selectable, value)
        End Set
    End Property

    ''' <summary>マウスのダブルクリック動作型定義を取得または設定します。</summary>
    <System.ComponentModel.DefaultValue(False), _
    System.ComponentModel.Category("カスタム"), _
    System.ComponentModel.Description("DoubleClick イベントが発生するかどうかを指定します。")> _
    Public Property _DoubleClickEnabled() As Boolean
        Get
            ' The getter reports only the double-click style, while the setter switches
            ' StandardClick and StandardDoubleClick together so the two always match.
            Return MyBase.GetStyle(ControlStyles.StandardDoubleClick)
        End Get
        Set(ByVal value As Boolean)
            MyBase.SetStyle(ControlStyles.StandardClick, value)
            MyBase.SetStyle(ControlStyles.StandardDoubleClick, value)
        End Set
    End Property

    ''' <summary>アプリケーションにて、各コントロールを識別するためのIndex値を取得または設定します。</summary>
    <System.ComponentModel.DefaultValue(0), _
    System.ComponentModel.Category("カスタム"), _
    System.ComponentModel.Description("コントロールの各種設定時に必要に応じてIndex値を指定します。")> _
    Public Property _ControlIndex() As Integer Implements ICommonMember._ControlIndex
        Get
            Return _CtrlIndex
        End Get
        Set(ByVal value As Integer)
            _CtrlIndex = value
        End Set
    End Property


    ''' <summary>コマンド発行情報を取得または設定します。</summary>
    <System.ComponentModel.Category("カスタム"), _
    System.ComponentModel.Description("コマンド動作を示します。"), _
    System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint), _
    System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter)), _
    System.ComponentModel.Editor(GetType(CommandEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property _Command() As Command
        Get
            Return _Cmd
        End Get
        Set(ByVal value As Command)
            _Cmd = value
        End Set
    End Property

    ''' <summary>動作条件を取得または設定します。</summary>
    <System.ComponentModel.Description("コントロールの動作可能条件を示します。"), _
    System.ComponentModel.Category("カスタム"), _
    System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter)), _
    System.ComponentModel.Editor(GetType(ValueCompareEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property _ActCondition() As ValueCompare Implements ICommonAction._ActCondition
        Get
            Return _Act
        End Get
        Set(ByVal value As ValueCompare)
            ' _Act is WithEvents, so assigning a new object here moves the ConditionChanged
            ' handler to it automatically. The same holds for _Sts and _View, but not for _Cmd.
            _Act = value
        End Set
    End Property
    ''' <summary>動作条件とEnabledプロパティを連動させるか取得または設定します</summary>
    <System.ComponentModel.Category("カスタム"), _
    System.ComponentModel.DefaultValue(False), _
    System.ComponentModel.Description("コントロールの動作可能条件とEnabledプロパティを連動します。")> _
    Public Property _ActWithEnabled() As Boolean Implements ICommonAction._ActWithEnabled
        Get
            Return _ActEna
        End Get
        Set(ByVal value As Boolean)
            _ActEna = value
        End Set
    End Property
    ''' <summary>文字列などの条件値Keyに対しての現在値を取得し、コントロールへの反映を行います。</summary>
    Public Sub _UpdateActCondition() Implements ICommonAction._UpdateActCondition
        ' Example: with linkage off and Compare returning False, the button still looks enabled.
        ' The mouse and click handlers check Compare again, though, so pressing it sends nothing.
        If _ActEna = True Then
            Me.Enabled = _Act.Compare()
        Else
            Me.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Re-evaluates whenever the action condition reports a change, so Enabled follows the
    ''' condition without polling.
    ''' </summary>
    Private Sub Act_ConditionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _Act.ConditionChanged
        _UpdateActCondition()
    End Sub

    ''' <summary>状態条件を取得または設定します。</summary>
    <System.ComponentModel.Category("カスタム"), _
    System.ComponentModel.Description("コントロールの表示状態設定を示します。"), _
    System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter)), _
    System.ComponentModel.Editor(GetType(StatusEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property _StateCondition() As Status
        Get
            Return _Sts
        End Get
        Set(ByVal value As Status)
            _Sts = value
        End Set
    End Property
    ''' <summary>文字列などの条件値Keyに対しての現在値を取得し、コントロールへの反映を行います。</summary>
    Public Sub _UpdateStateCondition()
        Dim backColor As Color
        Dim foreColor As Color
        Dim statusText As String = ""

        ' The status object supplies the colours and text, which are copied straight onto the
        ' button. The designer hides these three properties, so the status is their only source.
        _Sts.GetStateInfomation(backColor, foreColor, statusText)
        Me.BackColor = backColor
        Me.ForeColor = foreColor
        Me.Text = statusText
    End Sub
    ''' <summary>
    ''' The event path takes the values from the event arguments instead of calling
    ''' _UpdateStateCondition, so it does not query the status object again.
    ''' </summary>
    Private Sub State_ConditionChanged(ByVal sender As Object, ByVal e As Status.StateInfoEventArgs) Handles _Sts.ConditionChanged
        Me.BackColor = e.BackColor
        Me.ForeColor = e.ForeColor
        Me.Text = e.StatusText
    End Sub

    ''' <summary>表示条件を取得または設定します。</summary>
    <System.ComponentModel.Category("カスタム"), _
    System.ComponentModel.Description("コントロールの表示条件を示します。"), _
    System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter)), _
    System.ComponentModel.Editor(GetType(ValueCompareEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property _ViewCondition() As ValueCompare Implements ICommonMember._ViewCondition
        Get
            Return _View
        End Get
        Set(ByVal value As ValueCompare)
            _View = value
        End Set
    End Property
    ''' <summary>文字列などの条件値Keyに対しての現在値を取得し、コントロールへの反映を行います。</summary>
    Public Sub _UpdateViewCondition() Implements ICommonMember._UpdateViewCondition
        ' Unlike the action condition, visibility has no linkage flag: the comparison result
        ' always becomes Visible.
        Me.Visible = _View.Compare()
    End Sub
    Private Sub View_ConditionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _View.ConditionChanged
        _UpdateViewCondition()
    End Sub

    ''' <summary>アプリケーションにて、各コントロールを識別し、扱うためのユーザ判別情報を取得または設定します。</summary>
    <System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter)), _
    System.ComponentModel.Description("オブジェクトに関連付けられた、ユーザ定義の値です。"), _
    System.ComponentModel.Category("カスタム"), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property _User() As UserData Implements ICommonMember._User
        Get
            Return _UserData
        End Get
        Set(ByVal value As UserData)
            _UserData = value
        End Set
    End Property

    ''' <summary>コマンド発行情報を取得します</summary>
    Public Function _GetToolTipInfo() As String Implements ICommonMember._GetToolTipInfo     'Byte値の型は未テスト BYTE型で76HEXに設定し、UINT32型で読みだしたとき1960896になることを確認 2013/04/07
        ' Builds a multi-line summary: one line for each command list, then optional lines for the
        ' dialog, status, action and view devices.
        Dim strTemp As New System.Text.StringBuilder(256)
        Dim lCount1st As Integer = 0
        Dim indexCmd As Integer

        With Me._Command
            '■ コマンド１の処理
            If .Command1.Count > 0 Then
                strTemp.Append("コマンド1: ")
                For indexCmd = 0 To .Command1.Count - 1
                    ' NOP entries produce nothing. Example: entries M10 BitSet, a NOP, then D100
                    ' DataINT16 with Value 5 give "コマンド1: M10=SET, D100=5".
                    If .Command1(indexCmd).Action <> CmdAct.ActType.NOP Then             '動作開始
                        ' lCount1st counts items already written, so a comma goes only between
                        ' written items. A list holding only NOPs leaves "コマンド1: " followed by a
                        ' line break.
                        If lCount1st <> 0 Then strTemp.Append(", ")      '先行項目があればカンマ挿入

                        strTemp.Append(.Command1(indexCmd).Device)   'デバイスNo設定

                        ' Action types not listed here still print the device, just without a
                        ' suffix.
                        Select Case .Command1(indexCmd).Action
                            Case CmdAct.ActType.BitOnOff : strTemp.Append("=OnOff")
                            Case CmdAct.ActType.BitSet : strTemp.Append("=SET")
                            Case CmdAct.ActType.BitReset : strTemp.Append("=RST")
                            Case CmdAct.ActType.BitReverse : strTemp.Append("=REV")
                            Case CmdAct.ActType.DataINT16, CmdAct.ActType.DataUINT16, CmdAct.ActType.DataINT32 : strTemp.Append("=" & .Command1(indexCmd).Value.ToString)
                            ' Unlike the other data types, which print Value as stored, UINT32
                            ' values pass through DataConvert.S2U before printing.
                            Case CmdAct.ActType.DataUINT32 : strTemp.Append("=" & DataConvert.S2U(.Command1(indexCmd).Value).ToString)
                        End Select
                        lCount1st += 1

                    End If              '動作であるなら
                Next     'インデックス

                strTemp.Append(vbCrLf)

            Else    'データ1が0件なら
                strTemp.AppendLine("コマンド1: ---")
            End If

            '■ コマンド２の処理
            lCount1st = 0
            ' The counter was reset just above, so the comma logic for the second list starts
            ' fresh.
            If .Command2.Count > 0 Then
                strTemp.Append("コマンド2: ")

                For indexCmd = 0 To .Command2.Count - 1
                    If .Command2(indexCmd).Action <> CmdAct.ActType.NOP Then            '動作開始
                        If lCount1st <> 0 Then strTemp.Append(", ")      '先行項目があればカンマ挿入

                        strTemp.Append(.Command2(indexCmd).Device)   'デバイスNo設定

                        Select Case .Command2(indexCmd).Action
                            Case CmdAct.ActType.BitOnOff : strTemp.Append("=OnOff")
                            Case CmdAct.ActType.BitSet : strTemp.Append("=SET")
                            Case CmdAct.ActType.BitReset : strTemp.Append("=RST")
                            Case CmdAct.ActType.BitReverse : strTemp.Append("=REV")
                            Case CmdAct.ActType.DataINT16, CmdAct.ActType.DataUINT16, CmdAct.ActType.DataINT32 : strTemp.Append("=" & .Command2(indexCmd).Value.ToString)
                            Case CmdAct.ActType.DataUINT32 : strTemp.Append("=" & DataConvert.S2U(.Command2(indexCmd).Value).ToString)
                        End Select
                        lCount1st += 1
                    End If              '動作であるなら
                Next     'インデックス

                strTemp.Append(vbCrLf)

            Else    'データ2が0件なら
                strTemp.AppendLine("コマンド2: ---")
            End If

            'コマンド発行時にDialog表示の有無
            If .UseDialog Then strTemp.AppendLine("操作時ダイアログ確認有")

        End With

        '===================================================================


        With Me._StateCondition
            ' Each condition adds its device line only when its Use flag is set.
            If .Use Then strTemp.AppendLine("ステータス: " & .Device)
        End With

        '動作条件デバイス情報
        With Me._ActCondition
            If .Use Then strTemp.AppendLine("動作条件: " & .Device)
        End With

        '表示情報デバイス情報
        With Me._ViewCondition
            If .Use Then strTemp.AppendLine("表示条件: " & .Device)
        End With

        Return strTemp.ToString

    End Function
    ''' <summary>定義されているデバイス情報を取得します</summary>
    ''' <param name="fOnlyUse">有効として設定されているデバイスのみ取得する場合のみTrue</param>
    Public Function _GetDeviceName(ByVal fOnlyUse As Boolean) As String Implements ICommonMember._GetDeviceName
        Dim strTemp As New System.Text.StringBuilder(512)
        Dim actKey As String

        ' The status part is appended even when empty; since the length then stays 0, the next
        ' part gets no leading separator.
        strTemp.Append(_Sts.GetDeviceName(fOnlyUse))

        actKey = _Act.GetDeviceName(fOnlyUse)
        ' Empty parts are skipped, and parts are joined with vbLf, so the result never contains
        ' blank lines. Example: status "A", action "", view "B" gives "A" vbLf "B".
        If actKey <> "" Then
            If strTemp.Length > 0 Then strTemp.Append(vbLf)
            strTemp.Append(actKey)
        End If

        actKey = _View.GetDeviceName(fOnlyUse)
        If actKey <> "" Then
            If strTemp.Length > 0 Then strTemp.Append(vbLf)
            strTemp.Append(actKey)
        End If

        Return strTemp.ToString
    End Function

    ''' <summary>登録されている制御データの概算サイズをバイト単位で取得します</summary>
    ''' <returns>計算されたサイズをbyte単位で返します</returns>
    Public Function _GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer Implements ICommonMember._GetDeviceSize
        Dim sum As Integer

        ' Only the three condition objects are counted; the devices in the command lists add
        ' nothing to the size.
        sum = _Sts.GetDeviceSize(fOnlyUse)
        sum += _Act.GetDeviceSize(fOnlyUse)
        sum += _View.GetDeviceSize(fOnlyUse)

        Return sum
    End Function


#Region "LoadからControl生成時、または各プロパティセット時、必要な初期化"
    ''' <summary>プロパティウィンドウで変更された場合にシリアライズに追加するか判断します</summary>
    Private Function ShouldSerialize_Command() As Boolean
        ' These are the designer's ShouldSerialize/Reset methods, matched to the property by name.
        ' The command is left out only when both lists are Nothing or empty, no dialog is used and
        ' the message is Nothing or empty; any one difference makes it serialize.
        With Me._Command
            If .Command1 Is Nothing OrElse .Command1.Count = 0 Then
                If .Command2 Is Nothing OrElse .Command2.Count = 0 Then
                    If .UseDialog = False Then
                        If .Message Is Nothing OrElse .Message = "" Then
                            Return False
                        End If
                    End If
                End If
            End If
        End With

        Return True
    End Function
    Private Sub Reset_Command()
        ' Resetting replaces the whole Command object rather than clearing the existing one.
        _Cmd = New Command
    End Sub
    ''' <summary>プロパティウィンドウで変更された場合にシリアライズに追加するか判断します</summary>
    Private Function ShouldSerialize_ActCondition() As Boolean Implements ICommonAction.ShouldSerialize_ActCondition
        With Me._ActCondition
            ' Returns False only when every listed field equals the value shown; one differing
            ' field is enough to serialize the condition.
            If .Use = False AndAlso .Device = "" AndAlso .JudgeValue = 0 AndAlso .JudgeType = ValueCompare.Matching.Equal _
            AndAlso .ValueType = ValueCompare.DataType.INT16 AndAlso .Value = 0 Then Return False
        End With

        Return True
    End Function
    Private Sub Reset_ActCondition() Implements ICommonAction.Reset_ActCondition
        _Act = New ValueCompare
    End Sub
    ''' <summary>プロパティウィンドウで変更された場合にシリアライズに追加するか判断します</summary>
    Private Function ShouldSerialize_StateCondition() As Boolean
        With Me._StateCondition
            ' The status also has to have no judge entries, the system control colours and empty
            ' text before it is treated as unchanged.
            If .Use = False AndAlso .Device = "" AndAlso .ValueType = ValueCompare.DataType.INT16 AndAlso _
            .JudgeInfo.Count = 0 AndAlso .Value = 0 Then
                If .BackColor.Equals(SystemColors.Control) Then
                    If .ForeColor.Equals(SystemColors.ControlText) AndAlso .Text = "" Then
                        Return False
                    End If
                End If
            End If
        End With

        Return True
    End Function
    Private Sub Reset_StateCondition()
        _Sts = New Status
    End Sub
    ''' <summary>プロパティウィンドウで変更された場合にシリアライズに追加するか判断します</summary>
    Private Function ShouldSerialize_ViewCondition() As Boolean Implements ICommonMember.ShouldSerialize_ViewCondition
        With Me._ViewCondition
            If .Use = False AndAlso .Device = "" AndAlso .JudgeValue = 0 AndAlso .JudgeType = ValueCompare.Matching.Equal _
            AndAlso .ValueType = ValueCompare.DataType.INT16 AndAlso .Value = 0 Then Return False
        End With

        Return True
    End Function
    Private Sub Reset_ViewCondition() Implements ICommonMember.Reset_ViewCondition
        _View = New ValueCompare
    End Sub
    ''' <summary>プロパティウィンドウで変更された場合にシリアライズに追加するか判断します</summary>
    Private Function ShouldSerialize_User() As Boolean Implements ICommonMember.ShouldSerialize_User
        With _UserData
            ' All four numbers must be zero and Tag must be Nothing for the user data to be
            ' skipped.
            If .Value0 = 0 AndAlso .Value1 = 0 AndAlso .Value2 = 0 AndAlso .Value3 = 0 AndAlso .Tag Is Nothing Then
                Return False
            End If
        End With

        Return True
    End Function
    Public Sub Reset_User() Implements ICommonMember.Reset_User
        _UserData = New UserData
    End Sub
#End Region

#Region "コマンドパラメータを転送する部分"
    Protected Overrides Sub OnMouseDown(ByVal mevent As System.Windows.Forms.MouseEventArgs)
        ' The base handler runs first, so normal button behaviour and MouseDown subscribers come
        ' before the command is sent.
        MyBase.OnMouseDown(mevent)
        Dim fRunCommand As Boolean

        With Me._Command
            ' Only the non-dialog path is handled here. When UseDialog is True, OnClick does the
            ' work, so each button uses exactly one of the two paths.
            If _IsInvalid = False AndAlso .UseDialog = False AndAlso Me._ActCondition.Compare = True Then        '無効処理と発生させるべき条件でない場合には処理を行わない
                If mevent.Button = Windows.Forms.MouseButtons.Left Then 'マウスの左ボタンの場合

                    '3日目の変更: 第一コマンドを即実行するよう変更 2014/02/17
                    If .Has1stCommand = True Then
                        ' The result decides whether the second command is armed. If
                        ' Send1stCommand returns False, release sends nothing; if there is no
                        ' first command, the second is armed at once.
                        fRunCommand = .Send1stCommand
                    Else
                        fRunCommand = True
                    End If

                    If fRunCommand = True Then
                        If .Has2ndCommand = True Then
                            _fWaitCmd2Exec = True
                        End If
                    End If
                End If
            End If
        End With
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal mevent As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(mevent)
        With Me._Command
            ' The condition is checked again at release. If it turned False during the press, this
            ' block is skipped and the pending flag stays set, which IsWait2ndCommand will report.
            If _IsInvalid = False AndAlso .UseDialog = False AndAlso Me._ActCondition.Compare = True Then        '無効処理と発生させるべき条件でない場合には処理を行わない
                If mevent.Button = Windows.Forms.MouseButtons.Left Then 'マウスの左ボタンの場合
                    If Me._fWaitCmd2Exec = True Then
                        .Send2ndCommand()
                    End If

                    ' Cleared on every left release that passes the checks, so the next press
                    ' starts with no pending command.
                    _fWaitCmd2Exec = False
                End If
            End If
        End With
    End Sub

    ''' <summary>マウス無効の場合メッセージボックス表示確認を行い、コマンドを発行します。</summary>
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)
        Dim fRunCommand As Boolean
        With Me._Command
            ' OK leads on to sending; Cancel, or a failing condition, does nothing and leaves the
            ' pending flag unchanged.
            If _IsInvalid = False AndAlso .UseDialog = True AndAlso Me._ActCondition.Compare = True Then        '無効処理と発生させるべき条件でない場合には処理を行わない
                '確認ダイアログ表示フラグが有効になっている場合
                If MessageBox.Show(Me, .Message, "確認", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then

                    '3日目の変更: 第一コマンドを即実行するよう変更 2014/02/17
                    If .Has1stCommand = True Then
                        fRunCommand = .Send1stCommand
                    Else
                        fRunCommand = True
                    End If

                    If fRunCommand = True Then
                        If .Has2ndCommand = True Then
                            _fWaitCmd2Exec = True
                            ' The shared interval is read again on each click, so the delay always
                            ' matches the current _CommandInterval.
                            _CmdTimer.Interval = _CmdIntvl
                            _CmdTimer.Start()
                        End If
                    End If
                End If

            End If
        End With
    End Sub
    Private Sub _CmdTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _CmdTimer.Tick
        ' Stopped first so the timer fires only once per click. The tick does not check _IsInvalid
        ' or the action condition again.
        _CmdTimer.Stop()

        _Cmd.Send2ndCommand()
        _fWaitCmd2Exec = False
    End Sub

    ''' <summary>コマンド1を発行します。コマンド1が未設定の場合動作は行いません</summary>
    Public Function WriteCommandData1() As Boolean
        Dim fResult As Boolean

        '3日目の修正: 呼び出しWrapperを呼出し
        fResult = _Cmd.Send1stCommand

        Return fResult
    End Function
    ''' <summary>コマンド2を発行します。コマンド2が未設定の場合動作は行いません</summary>
    Public Sub WriteCommandData2(Optional ByVal fForcedRun As Boolean = False)
        ' Sends only while a second command is pending or when forced, and clears the flag in both
        ' cases. It does not stop _CmdTimer, so a tick already scheduled on the dialog path still
        ' sends.
        If _fWaitCmd2Exec = True OrElse fForcedRun = True Then
            '3日目の修正: 呼び出しWrapperを呼出し
            _Cmd.Send2ndCommand()
        End If
        _fWaitCmd2Exec = False
    End Sub
    ''' <summary>第二コマンドが発行待機中か取得します。</summary>
    ''' <remarks>戻り値は第二コマンド待機中を示すフラグです。⇒「True='有効を示す」「False='無効・待機解除中を示す」</remarks>
    Public Function IsWait2ndCommand() As Boolean
        Return _fWaitCmd2Exec
    End Function

#End Region

#Region "CommandButton設定ダイアログボックスの表示部分"
    ''' <summary>
    ''' Hides BackColor, Cursor, ForeColor and Text from the property grid, because the constructor
    ''' and the status condition set them in code.
    ''' </summary>
    Friend Class CommandButtonDesigner
        Inherits System.Windows.Forms.Design.ControlDesigner

        Protected Overrides Sub PostFilterProperties(ByVal properties As System.Collections.IDictionary)
            ' The removals run after the base filter, so they apply to the final property set that
            ' the grid shows.
            MyBase.PostFilterProperties(properties)

            properties.Remove("BackColor")              '一旦BackColor表示を削除
            properties.Remove("Cursor")                  'Cursor表示を削除
            properties.Remove("ForeColor")
            properties.Remove("Text")                   'プロパティウィンドウから「Text」の表示を削除
        End Sub
    End Class
#End Region
End Class
