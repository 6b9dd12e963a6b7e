'//////////////////////////////////////////////////////////////////////////
'基本機能インタフェース
'//////////////////////////////////////////////////////////////////////////
Public Interface ICommonMember
    'コントロール識別用番号を設定します。
    Property _ControlIndex() As Integer
    'コントロール表示条件を設定します。
    Property _ViewCondition() As ValueCompare
    'コントロール表示条件を更新します。
    Sub _UpdateViewCondition()
    'ユーザー定義値を設定します。
    Property _User() As UserData

    'ツールチップに表示する情報を取得します。
    Function _GetToolTipInfo() As String
    'コントロールが使用するデバイス名を取得します。
    Function _GetDeviceName(ByVal fOnlyUse As Boolean) As String
    'コントロールが使用するデバイス数を取得します。
    Function _GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer


    ''' <summary>
    ''' Designer naming pair for _ViewCondition: the first reports whether the condition differs
    ''' from its default and must be written, and the second restores that default.
    ''' </summary>
    Function ShouldSerialize_ViewCondition() As Boolean
    Sub Reset_ViewCondition()

    ''' <summary>
    ''' Same pair for _User, so user data left at its default is not written to designer code.
    ''' </summary>
    Function ShouldSerialize_User() As Boolean
    Sub Reset_User()
End Interface
