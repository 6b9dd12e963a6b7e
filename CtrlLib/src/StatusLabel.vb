' A WinForms label that shows the state of one device. The Status object _Sts supplies the
' background color, foreground color and text, either pushed in through its ConditionChanged event
' or pulled by _UpdateStateCondition. A ValueCompare view condition sets Visible from its Compare
' result whenever it changes. Tooltip text, device names and device sizes combine the status and
' view settings, ShouldSerialize/Reset pairs let the designer skip defaults, and the nested
' designer hides the appearance properties the control sets itself.
Imports System.Drawing.Design
Imports System.ComponentModel

<DefaultProperty("_StateCondition")> _
<Description("単一デバイスのステータス表示用ラベルコントロールです。(Labelの継承クラス)")> _
<ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
<Designer(GetType(StatusLabel.StatusLabelDesigner))> _
Public Class StatusLabel
    Inherits Label
    Implements ICommonMember

#Region "Member"
    Private _CtrlIndex As Integer 'コントロールIndex

    ''' <summary>
    ''' Because the field is WithEvents, replacing the object through the setter or
    ''' Reset_StateCondition moves State_ConditionChanged to the new instance; the label's look is
    ''' not refreshed until the next change or an _UpdateStateCondition call.
    ''' </summary>
    Private WithEvents _Sts As New Status               'ステータス状態
    Private WithEvents _View As New ValueCompare        '表示条件
    Private _UserData As New UserData                   'ユーザー定義値
#End Region

    '[コンストラクタ]
    Public Sub New()
        ' Fixed size, a 3D border and centered text give the status look; the designer hides
        ' BorderStyle and TextAlign, so they keep the values set here.
        Me.AutoSize = False
        Me.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
        Me.TextAlign = Drawing.ContentAlignment.MiddleCenter
        Me.AutoSize = False
    End Sub

#Region "Property"
    <Category("カスタム")> _
    <DefaultValue(0)> _
    <Description("コントロールの各種設定時に必要に応じてIndex値を指定します。")> _
    Public Property _ControlIndex() As Integer Implements ICommonMember._ControlIndex
        Get
            Return _CtrlIndex
        End Get
        Set(ByVal Value As Integer)
            _CtrlIndex = Value
        End Set
    End Property

    <Category("カスタム")> _
    <DesignerSerializationVisibility( _
              DesignerSerializationVisibility.Content)> _
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    <Editor(GetType(StatusEditor), GetType(UITypeEditor))> _
    <Description("コントロールの表示状態設定を示します。")> _
    Public Overloads Property _StateCondition() As Status
        Get
            Return _Sts
        End Get
        Set(ByVal Value As Status)
            _Sts = Value
        End Set
    End Property

    <Category("カスタム")> _
    <DesignerSerializationVisibility( _
              DesignerSerializationVisibility.Content)> _
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    <Editor(GetType(ValueCompareEditor), GetType(UITypeEditor))> _
    <Description("コントロールの表示条件を示します。")> _
    Public Property _ViewCondition() As ValueCompare Implements ICommonMember._ViewCondition
        Get
            Return _View
        End Get
        Set(ByVal Value As ValueCompare)
            _View = Value
        End Set
    End Property

    <Category("カスタム")> _
    <DesignerSerializationVisibility( _
              DesignerSerializationVisibility.Content)> _
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    <Description("オブジェクトに関連付けられた、ユーザ定義の値です。")> _
    Public Property _User() As UserData Implements ICommonMember._User
        Get
            Return _UserData
        End Get
        Set(ByVal Value As UserData)
            _UserData = Value
        End Set
    End Property
#End Region

#Region "Method"
    '//////////////////////////////////////////////////////////////////////////
    'ステータス状態更新処理()
    '引数:なし
    '   _Sts(ステータス)プロパティを使用し状態(色/テキスト)を決定し設定する
    '//////////////////////////////////////////////////////////////////////////
    Public Sub _UpdateStateCondition()
        ' The locals shadow the control's own BackColor, ForeColor and Text names, which is why
        ' the assignments below go through Me.
        Dim BackColor As Color, ForeColor As Color
        Dim Text As String = ""

        ' The three locals are handed to GetStateInfomation, and their contents afterwards become
        ' the label's colors and text.
        _Sts.GetStateInfomation(BackColor, ForeColor, Text)
        Me.BackColor = BackColor
        Me.ForeColor = ForeColor
        Me.Text = Text
    End Sub

    '//////////////////////////////////////////////////////////////////////////
    'ステータス状態更新処理(ステータスプロパティ設定イベントハンドラ)
    '引数: sender (イベントソース)
    '     e      (ステータス状態イベント変数)
    '   ステータス状態の変更通知時にコントロールの状態を更新するためのメソッド
    '//////////////////////////////////////////////////////////////////////////
    Private Sub State_ConditionChanged(ByVal sender As Object, ByVal e As Status.StateInfoEventArgs) _
        Handles _Sts.ConditionChanged
        ' Push path: the event arguments already carry the new colors and text, so they are
        ' applied without calling back into _Sts.
        Me.BackColor = e.BackColor      '背景色設定
        Me.ForeColor = e.ForeColor      '前景色設定
        Me.Text = e.StatusText          'テキスト設定
    End Sub

    '表示条件更新処理()
    '引数:なし
    '   _View(表示条件)プロパティを使用しコントロールの表示を更新する
    Public Sub _UpdateViewCondition() Implements ICommonMember._UpdateViewCondition
        ' Visible follows the view condition's Compare result; this runs on every ConditionChanged
        ' from _View and may also be called directly.
        Me.Visible = _View.Compare()
    End Sub

    '//////////////////////////////////////////////////////////////////////////
    '表示条件初期化処理(表示条件プロパティ設定イベントハンドラ)
    '引数: sender (イベントソース)
    '     e      (イベント変数)
    '   表示条件の変更通知時にコントロールの状態を更新するためのメソッド
    '//////////////////////////////////////////////////////////////////////////
    Private Sub View_ConditionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _View.ConditionChanged
        _UpdateViewCondition()
    End Sub

    '//////////////////////////////////////////////////////////////////////////
    'ツールチップ用情報取得処理()
    '   戻り値: ツールチップに表示する情報(Text)
    '   コントロールのプロパティ設定値の情報を取得する
    '//////////////////////////////////////////////////////////////////////////
    Public Function _GetToolTipInfo() As String Implements ICommonMember._GetToolTipInfo
        Dim Info As New Text.StringBuilder(256)

        With _Sts
            ' When Use is False the status device is left out of the tooltip, although the
            ' judgement count below can still appear.
            If .Use = True Then
                Info.AppendLine("ステータス: " & .Device)
            End If
            ' The judgement count is shown only from two entries up, so zero or one entry adds no
            ' line.
            If .JudgeInfo.Count > 1 Then
                Info.AppendLine("判定数: " & .JudgeInfo.Count.ToString)
            End If
        End With

        With _View
            If .Use = True Then
                Info.AppendLine("表示条件: " & .Device)
            End If
        End With

        Return Info.ToString
    End Function

    '//////////////////////////////////////////////////////////////////////////
    'デバイス名取得処理(パラメータ設定値)
    '   true  = 使用項目のみ取得する
    '   false = すべての項目を取得する
    '   戻り値: 対象デバイス名
    '   コントロールで使用している全てのデバイス(又はマクロ)名を取得する。
    '//////////////////////////////////////////////////////////////////////////
    Public Function _GetDeviceName(ByVal fOnlyUse As Boolean) As String Implements ICommonMember._GetDeviceName
        Dim DeviceName As New Text.StringBuilder(512)
        Dim dName As String

        With _Sts
            ' Status names come first; view names are added after a line feed only when both parts
            ' are non-empty, so an empty status part gives no leading separator.
            DeviceName.Append(.GetDeviceName(fOnlyUse))
        End With
        dName = _View.GetDeviceName(fOnlyUse)
        If dName <> "" Then
            If DeviceName.Length > 0 Then
                DeviceName.Append(vbLf)
            End If
            DeviceName.Append(dName)
        End If

        Return DeviceName.ToString
    End Function

    '//////////////////////////////////////////////////////////////////////////
    '使用デバイスサイズ取得()
    '   戻り値: デバイスが使用するサイズ (Word数)
    '   コントロールが使用するデバイスのサイズの合計を返す
    '//////////////////////////////////////////////////////////////////////////
    Public Function _GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer Implements ICommonMember._GetDeviceSize
        Dim Size As Integer

        ' Plain assignment starts the total from the status size, then the view size is added; for
        ' example, 2 from the status and 1 from the view give 3.
        Size = _Sts.GetDeviceSize(fOnlyUse)
        Size += _View.GetDeviceSize(fOnlyUse)

        Return Size
    End Function
#End Region

#Region "IcommonMember メンバ"
    ''' <summary>
    ''' The status counts as default only with Use False, an empty Device, ValueType INT16, no
    ''' JudgeInfo entries, Value 0, the system Control and ControlText colors and empty Text; any
    ''' other value makes the designer write it.
    ''' </summary>
    Private Function ShouldSerialize_StateCondition() As Boolean
        With _Sts
            If .Use <> False OrElse _
               .Device <> "" OrElse _
               .ValueType <> ValueCompare.DataType.INT16 OrElse _
               .JudgeInfo.Count <> 0 OrElse _
               .Value <> 0 OrElse _
               .BackColor.Equals(SystemColors.Control) = False OrElse _
               .ForeColor.Equals(SystemColors.ControlText) = False OrElse _
               .Text <> "" Then
                Return True
            End If
        End With

        Return False
    End Function

    Private Sub Reset_StateCondition()
        ' A fresh Status restores the defaults tested above and is rehooked through WithEvents,
        ' but the label keeps its current colors and text until the next update.
        _Sts = New Status
    End Sub

    ''' <summary>
    ''' Applies the same default test used for view conditions elsewhere: Use, Device, JudgeValue,
    ''' JudgeType, ValueType and Value.
    ''' </summary>
    Private Function ShouldSerialize_ViewCondition() As Boolean Implements ICommonMember.ShouldSerialize_ViewCondition
        With _View
            If .Use <> False OrElse _
               .Device <> "" OrElse _
               .JudgeValue <> 0 OrElse _
               .JudgeType <> ValueCompare.Matching.Equal OrElse _
               .ValueType <> ValueCompare.DataType.INT16 OrElse _
               .Value <> 0 Then
                Return True
            End If
        End With

        Return False
    End Function

    Private Sub Reset_ViewCondition() Implements ICommonMember.Reset_ViewCondition
        _View = New ValueCompare
    End Sub

    ''' <summary>
    ''' User data counts as set when any of Value0 to Value3 is non-zero or Tag holds an object.
    ''' </summary>
    Private Function ShouldSerialize_User() As Boolean Implements ICommonMember.ShouldSerialize_User
        With _UserData
            If .Value0 <> 0 OrElse _
               .Value1 <> 0 OrElse _
               .Value2 <> 0 OrElse _
               .Value3 <> 0 OrElse _
               .Tag IsNot Nothing Then
                Return True
            End If
        End With

        Return False
    End Function

    Public Sub Reset_User() Implements ICommonMember.Reset_User
        ' A fresh UserData returns all four values to their defaults, so ShouldSerialize_User
        ' reports False afterwards unless the constructor sets Tag.
        _UserData = New UserData
    End Sub
#End Region

    'デザイナクラス
    Friend Class StatusLabelDesigner
        Inherits System.Windows.Forms.Design.ControlDesigner

        Protected Overrides Sub PostFilterProperties(ByVal properties As System.Collections.IDictionary)
            ' BackColor, ForeColor and Text are driven by _Sts, and BorderStyle and TextAlign are
            ' set in the constructor, so all five are removed from the design-time property list
            ' after the base filter runs.
            MyBase.PostFilterProperties(properties)
            '使用プロパティの抹消
            properties.Remove("BackColor")       '背景色
            properties.Remove("BorderStyle")     '境界線スタイル
            properties.Remove("ForeColor")       '文字色
            properties.Remove("Text")
            properties.Remove("TextAlign")       'テキストの位置
        End Sub
    End Class

End Class
