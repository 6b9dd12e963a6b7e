'//////////////////////////////////////////////////////////////////////////
'動作ありコントロール用インタフェース
'//////////////////////////////////////////////////////////////////////////
Public Interface ICommonAction
    Inherits ICommonMember
    'コントロール動作条件を設定します。
    Property _ActCondition() As ValueCompare
    'コントロール動作条件とEnabledプロパティを連動します。
    Property _ActWithEnabled() As Boolean

    'コントロール動作条件を更新します。
    Sub _UpdateActCondition()
    ''' <summary>
    ''' Designer naming pair for _ActCondition: the first decides whether the condition is written
    ''' to designer code, and the second restores its default.
    ''' </summary>
    Function ShouldSerialize_ActCondition() As Boolean
    Sub Reset_ActCondition()
End Interface
