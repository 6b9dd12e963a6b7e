' A WinForms button that asks for a page switch: a click raises PageChanging carrying _PageNumber,
' but only while the action condition compares true. Two ValueCompare objects are watched through
' WithEvents fields. When the view condition changes, Visible is set from its Compare result. When
' the action condition changes, Enabled is set from its Compare result if _ActWithEnabled is on,
' and forced back to True if it is off. Tooltip text, device names and device sizes are built from
' both conditions, and ShouldSerialize/Reset pairs let the designer omit and restore default
' condition and user-data values.
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Windows.Forms.Design

''' <summary>
''' The Designer attribute attaches the nested PageButtonDesigner, which hides Cursor at design
''' time.
''' </summary>
<Description("画面切替用のボタンコントロールです。(Buttonの継承クラス)")> _
<ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
<DefaultProperty("_PageNumber")> _
<Designer(GetType(PageButton.PageButtonDesigner))> _
Public Class PageButton
    Inherits Button
    Implements ICommonAction

#Region "Member"
    Private _CtrlIndex As Integer 'コントロールIndex

    ''' <summary>
    ''' Because the field is WithEvents, assigning a new object through the setter or
    ''' Reset_ActCondition moves Act_ConditionChanged to that object; the old instance no longer
    ''' reaches this control.
    ''' </summary>
    Private WithEvents _Act As New ValueCompare             '動作条件
    ''' <summary>
    ''' Read only when _Act raises ConditionChanged, so changing this flag alone leaves Enabled as
    ''' it is until the next condition change or an explicit _UpdateActCondition call.
    ''' </summary>
    Private _ActEna As Boolean = False                      '動作条件とEnabledの連動
    Private WithEvents _View As New ValueCompare            '表示条件
    Private _UserData As New UserData                       'ユーザー定義値

    ''' <summary>
    ''' Only copied into PageEventArgs.Page on click and shown in the tooltip; no range is checked
    ''' here, so any Integer passes through.
    ''' </summary>
    Private _PageNum As Integer                             'Page値

    ''' <summary>
    ''' Backing delegate chain for the custom PageChanging event; it is Nothing while no handler is
    ''' attached.
    ''' </summary>
    Private _Event As PageChangingEventHandler
    <Description("ページ変更の要求時に発生します。")> _
    Public Custom Event PageChanging As PageChangingEventHandler
        AddHandler(ByVal value As PageChangingEventHandler)
            ' Combine with a Nothing chain returns value itself, so the first subscription starts
            ' the chain.
            _Event = DirectCast([Delegate].Combine(_Event, value), PageChangingEventHandler)
        End AddHandler
        RemoveHandler(ByVal value As PageChangingEventHandler)
            ' Remove yields Nothing once the last handler is gone, which is why the raise block
            ' tests for Nothing first.
            _Event = DirectCast([Delegate].Remove(_Event, value), PageChangingEventHandler)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As PageEventArgs)
            If _Event IsNot Nothing Then
                Dim Handler As PageChangingEventHandler
                Dim Index As Integer
                ' Each handler is called in subscription order with the same PageEventArgs object,
                ' so a later handler sees any change an earlier one made to Page.
                Dim List() As [Delegate] = _Event.GetInvocationList()
                For Index = 0 To List.Length - 1
                    Handler = DirectCast(List(Index), PageChangingEventHandler)
                    Handler.Invoke(sender, e)
                Next
            End If
        End RaiseEvent
    End Event
#End Region

    '[コンストラクタ]
    Public Sub New()
        ' With Selectable off the button does not take focus; _IsSelectable can switch it back on.
        Me.SetStyle(ControlStyles.Selectable, False)        'Selectableの無効化(非選択時に黒枠が表示されるため)v2.0.0.1
        Me.Cursor = Cursors.Hand                            '規定のCursorを「ハンド」に設定
    End Sub

#Region "Propertyの定義"
    <Category("カスタム")> _
    <DefaultValue(False)> _
    <Description("コントロールのフォーカス取得の可・不可を指定します。")> _
    Public Shadows Property _IsSelectable() As Boolean
        Get
            ' Reads the live style bit, so the constructor's setting matches DefaultValue(False)
            ' and the property is not written unless changed.
            Return MyBase.GetStyle(ControlStyles.Selectable)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetStyle(ControlStyles.Selectable, Value)
        End Set
    End Property

    <Category("カスタム")> _
    <DefaultValue(False)> _
    <Description("DoubleClick イベントが発生するかどうかを指定します。")> _
    Public Property _DoubleClickEnabled() As Boolean
        Get
            Return MyBase.GetStyle(ControlStyles.StandardDoubleClick)
        End Get
        Set(ByVal Value As Boolean)
            ' StandardClick is set together with StandardDoubleClick because the framework honours
            ' the double-click style only when the click style is also on; the getter reads only
            ' the double-click bit.
            MyBase.SetStyle(ControlStyles.StandardClick, Value)
            MyBase.SetStyle(ControlStyles.StandardDoubleClick, Value)
        End Set
    End Property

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


    <DefaultValue(0)> _
    <Description("画面切替のPage値を指定します。")> _
    <Category("カスタム")> _
    Public Property _PageNumber() As Integer
        Get
            Return _PageNum
        End Get
        Set(ByVal Value As Integer)
            _PageNum = Value
        End Set
    End Property

    <Category("カスタム")> _
    <DesignerSerializationVisibility( _
              DesignerSerializationVisibility.Content)> _
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    <Editor(GetType(ValueCompareEditor), GetType(UITypeEditor))> _
    <Description("コントロールの動作可能条件を示します。")> _
    Public Property _ActCondition() As ValueCompare Implements ICommonAction._ActCondition
        Get
            Return _Act
        End Get
        Set(ByVal Value As ValueCompare)
            _Act = Value
        End Set
    End Property

    <Category("カスタム")> _
    <DefaultValue(False)> _
    <Description("コントロールの動作可能条件とEnabledプロパティを連動します。")> _
    Public Property _ActWithEnabled() As Boolean Implements ICommonAction._ActWithEnabled
        Get
            Return _ActEna
        End Get
        Set(ByVal Value As Boolean)
            _ActEna = Value
        End Set
    End Property

    '//////////////////////////////////////////////////////////////////////////
    '動作条件更新処理()
    '引数:なし
    '   _Act(動作条件)プロパティを使用しコントロールの動作可能を更新する
    '   ※戻り値がFalse時に動作可能条件の状態によりEnabledなどを更新する。
    '//////////////////////////////////////////////////////////////////////////
    Public Sub _UpdateActCondition() Implements ICommonAction._UpdateActCondition
        ' Sets Enabled directly from Compare whatever _ActEna holds; Act_ConditionChanged calls
        ' this only when _ActEna is True.
        Me.Enabled = _Act.Compare()
    End Sub

    '//////////////////////////////////////////////////////////////////////////
    '動作条件初期化処理(動作条件プロパティ設定イベントハンドラ)
    '引数: sender (イベントソース)
    '     e      (イベント変数)
    '   動作条件の変更通知時にコントロールの状態を更新するためのメソッド
    '//////////////////////////////////////////////////////////////////////////
    Private Sub Act_ConditionChanged(sender As Object, e As EventArgs) Handles _Act.ConditionChanged
        ' Example: with _ActEna True, a change that makes Compare False disables the button; with
        ' _ActEna False, the same change leaves the button enabled.
        If _ActEna = True Then
            _UpdateActCondition()       '「動作条件から自動でEnabledを設定する」がTrue時に動作条件変更に伴いEnabledを設定する
        Else
            Me.Enabled = True           'Trueがデフォルト
        End If
    End Sub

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

    '//////////////////////////////////////////////////////////////////////////
    '表示条件更新処理()
    '   引数:なし
    '   _View(表示条件)プロパティを使用しコントロールの表示を更新する
    '//////////////////////////////////////////////////////////////////////////
    Public Sub _UpdateViewCondition() Implements ICommonMember._UpdateViewCondition
        ' Visible follows Compare on every view-condition change; unlike the action condition,
        ' there is no flag that turns this link off.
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

#Region "Methodの定義"
    '//////////////////////////////////////////////////////////////////////////
    'ツールチップ用情報取得処理()
    '   戻り値: ツールチップに表示する情報(Text)
    '   コントロールのプロパティ設定値の情報を取得する
    '//////////////////////////////////////////////////////////////////////////
    Public Function _GetToolTipInfo() As String Implements ICommonMember._GetToolTipInfo
        Dim Info As New Text.StringBuilder(256)

        ' The page line is always present, so the result is never empty, and AppendLine ends every
        ' line with a newline. Example: page 2 plus an action condition in use on D10 gives the
        ' lines "切替Page: 2" and "動作条件: D10".
        Info.AppendLine("切替Page: " & _PageNum.ToString)

        With _Act
            ' A condition whose Use is False is left out of the tooltip even if a Device is filled
            ' in.
            If .Use = True Then
                Info.AppendLine("動作条件: " & .Device)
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

        ' The action condition's names are appended exactly as returned, and the view condition's
        ' names follow.
        DeviceName.Append(_Act.GetDeviceName(fOnlyUse))

        dName = _View.GetDeviceName(fOnlyUse)
        ' The line-feed separator is added only when both parts are non-empty: an empty action
        ' part with view D200 gives "D200", with no leading line feed.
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

        ' Size starts at 0 and adds both conditions' sizes; for example, 1 from the action
        ' condition and 1 from the view condition give 2.
        Size += _Act.GetDeviceSize(fOnlyUse)
        Size += _View.GetDeviceSize(fOnlyUse)

        Return Size
    End Function
#End Region

#Region "ICommonMember メンバ"
    ''' <summary>
    ''' Returns True when any field differs from the values treated as default (Use False, empty
    ''' Device, JudgeValue 0, JudgeType Equal, ValueType INT16, Value 0); otherwise _ActCondition is
    ''' left out of designer code.
    ''' </summary>
    Private Function ShouldSerialize_ActCondition() As Boolean Implements ICommonAction.ShouldSerialize_ActCondition
        With _Act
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

    Private Sub Reset_ActCondition() Implements ICommonAction.Reset_ActCondition
        ' A fresh instance restores those defaults, and WithEvents moves the handler to it;
        ' Enabled is not recomputed by the reset itself.
        _Act = New ValueCompare
    End Sub

    ''' <summary>
    ''' Applies the same default test as ShouldSerialize_ActCondition, here to the view condition.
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
        ' The fresh instance is hooked through WithEvents, but Visible is not re-evaluated by the
        ' reset.
        _View = New ValueCompare
    End Sub

    ''' <summary>
    ''' User data counts as set when any of the four numeric values is non-zero or Tag holds an
    ''' object.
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
        _UserData = New UserData
    End Sub
#End Region

#Region "イベントの定義"
    ''' <summary>
    ''' The base OnClick runs first, so ordinary Click handlers fire before PageChanging, and they
    ''' fire even when the condition blocks the page change.
    ''' </summary>
    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)

        ' Compare is checked at click time, apart from Enabled, so with _ActWithEnabled False the
        ' button stays clickable but raises nothing while the condition is false.
        If _Act.Compare = True Then
            Dim pe As New PageEventArgs

            With pe
                ' Example: with _PageNumber 3, every PageChanging handler receives e.Page = 3.
                .Page = _PageNum
            End With
            RaiseEvent PageChanging(Me, pe)
        End If
    End Sub

    'ページ情報クラス
    <Serializable()> _
    Public Class PageEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' A public field set once per click from _PageNum; handlers read it to choose the page to
        ''' show.
        ''' </summary>
        Public Page As Integer
    End Class

    Public Delegate Sub PageChangingEventHandler(ByVal sender As Object, ByVal e As PageEventArgs)
#End Region

    'デザイナクラス
    Friend Class PageButtonDesigner
        Inherits System.Windows.Forms.Design.ControlDesigner

        ''' <summary>
        ''' The base filter runs first, then Cursor is removed from the design-time property list,
        ''' so the Hand cursor set in the constructor is not edited there.
        ''' </summary>
        Protected Overrides Sub PostFilterProperties(ByVal properties As System.Collections.IDictionary)
            MyBase.PostFilterProperties(properties)
            '使用プロパティの抹消
            properties.Remove("Cursor")
        End Sub
    End Class
End Class
