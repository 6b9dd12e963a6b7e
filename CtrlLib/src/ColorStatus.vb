''' <summary>
''' ColorStatusによるデータ設定クラス
''' </summary>
<System.Serializable(), _
System.ComponentModel.DefaultProperty("JudgeInfo")> _
Public Class ColorStatus
    Implements ICloneable
    '
    'Member---------------------------------------------------------------------------
    Private _Info As New List(Of CompareColorInfo)
    '
    Private _Back As Color = SystemColors.Control       '通常背景色
    ''' <summary>
    ''' The normal colours are used whenever no enabled rule matches.
    ''' </summary>
    Private _Fore As Color = SystemColors.ControlText   '通常文字色
    '
    'Event----------------------------------------------------------------------------
    <System.Serializable()> _
    Public Class StateInfoEventArgs
        Inherits EventArgs
        '
        'ColorStatusの状態を提供します。
        '
        Public BackColor As Color       'Backgroung Color
        ''' <summary>
        ''' The event carries only the resolved pair of colours: a rule's colours when one matches,
        ''' otherwise the normal colours.
        ''' </summary>
        Public ForeColor As Color       'forground color
    End Class
    '
    Public Delegate Sub ChangedEventHandler(ByVal sender As Object, ByVal e As StateInfoEventArgs)
    '
    Private _Event As ChangedEventHandler
    '
    '一致判定の状態・条件が変更された場合に発生します。
    <System.ComponentModel.Description("一致判定の状態・条件が変更された場合に発生します。")> _
    Public Custom Event ConditionChanged As ChangedEventHandler
        AddHandler(ByVal value As ChangedEventHandler)
            _Event = CType([Delegate].Combine(_Event, value), ChangedEventHandler)
        End AddHandler
        RemoveHandler(ByVal value As ChangedEventHandler)
            ' Removing the last handler leaves _Event as Nothing, which the raise block checks
            ' before walking the list.
            _Event = CType([Delegate].Remove(_Event, value), ChangedEventHandler)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As StateInfoEventArgs)
            If _Event IsNot Nothing Then
                ' Handlers run one at a time in the order they were added. An exception from one
                ' handler skips the rest and reaches whoever set the property or called
                ' CheckDeviceValue.
                For Each handler As ChangedEventHandler In _Event.GetInvocationList()
                    handler.Invoke(sender, e)
                Next
            End If
        End RaiseEvent
    End Event
    '
    'ConditionChangedイベントのArgument情報
    Private _ArgInfo As New StateInfoEventArgs
    'Constructor----------------------------------------------------------------------------
    '
    'デフォルトコンストラクタ
    '
    Public Sub New()
        MyBase.New()
        '
        _ArgInfo.BackColor = Color.Empty
        ' Starting from Color.Empty makes the first evaluation always count as a change. With no
        ' rules it resolves Control and ControlText, both differ from Empty, so fChange is True
        ' and ConditionChanged fires once.
        _ArgInfo.ForeColor = Color.Empty
    End Sub
    'Properties----------------------------------------------------------------------------
    '
    '判定条件コレクションを取得・設定します。
    '初期値はEmptyです。
    '
    '使用可能なデバイスは複合ワードデバイスです。
    '
    <System.ComponentModel.Category("ステータス判定"), _
     System.ComponentModel.Description("ColorStatus判定情報です。"), _
     System.ComponentModel.Editor(GetType(CompareColorInfoEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property JudgeInfo() As List(Of CompareColorInfo)
        Get
            ' The live list is returned, so rules added or edited through it take effect only at
            ' the next CheckStatus or CheckDeviceValue.
            Return _Info
        End Get
        Set(ByVal Value As List(Of CompareColorInfo))
            ' The list reference is stored, not copied, so later edits to the caller's list change
            ' the rules without raising an event.
            _Info = Value
            ' CheckStatus both stores the resolved colours in _ArgInfo and reports whether they
            ' differ from the last stored pair, so the event fires only on a real change.
            If CheckStatus() Then
                OnConditionChanged(_ArgInfo)
            End If
        End Set
    End Property
    '
    '
    '通常状態の背景色を設定・取得します。
    '
    <System.ComponentModel.Category("ステータス判定"), _
     System.ComponentModel.DefaultValue(GetType(Color), "Control"), _
     System.ComponentModel.Description("通常時(一致判定なし)の背景色を示します。")> _
    Public Property BackColor() As Color
        Get
            Return _Back
        End Get
        Set(ByVal Value As Color)
            ' Setting the same colour again does nothing. A new colour raises the event only if it
            ' changes the resolved result.
            If _Back <> Value Then
                _Back = Value
                If CheckStatus() Then
                    OnConditionChanged(_ArgInfo)
                End If
            End If
        End Set
    End Property
    '
    '
    '通常状態の文字色を設定・取得します。
    '
    <System.ComponentModel.Category("ステータス判定"), _
     System.ComponentModel.DefaultValue(GetType(Color), "ControlText"), _
     System.ComponentModel.Description("通常時(一致判定なし)の文字色を示します。")> _
    Public Property ForeColor() As Color
        Get
            Return _Fore
        End Get
        Set(ByVal Value As Color)
            If _Fore <> Value Then
                _Fore = Value
                If CheckStatus() Then
                    OnConditionChanged(_ArgInfo)
                End If
            End If
        End Set
    End Property
    '
    'Method----------------------------------------------------------------------------
    'ステータスのチェック
    '
    Private Function CheckStatus() As Boolean
        '
        'デフォルトは通常色
        Dim BackColor As Color = _Back
        Dim ForeColor As Color = _Fore
        ' Resolution starts from the normal colours and is replaced as a whole by the first
        ' matching rule, so a rule always sets both colours together.
        Dim fChange As Boolean = False
        '
        If _Info IsNot Nothing Then
            '判定
            For Each itm As CompareColorInfo In _Info
                ' Rules are checked in list order and disabled rules are skipped. The first match
                ' wins, so list order sets priority.
                If itm.Use Then
                    If itm.Compare() Then
                        BackColor = itm.BackColor
                        ForeColor = itm.ForeColor
                        '
                        '最初のひとつが一致したらFinish
                        Exit For
                    End If
                End If
            Next
        End If
        '
        If _ArgInfo IsNot Nothing Then
            'Update
            If Not _ArgInfo.BackColor.Equals(BackColor) Then
                ' Color.Equals compares the name and known-colour state as well as ARGB. So
                ' Color.Red and FromArgb(255, 255, 0, 0) count as different even though they draw
                ' the same.
                fChange = True
            End If
            If Not _ArgInfo.ForeColor.Equals(ForeColor) Then
                fChange = True
            End If
            '
            _ArgInfo.BackColor = BackColor
            ' The new pair is stored even when nothing changed, so the next call compares against
            ' what was just resolved.
            _ArgInfo.ForeColor = ForeColor
        End If
        '
        Return fChange
    End Function
    '
    '現在のBackColor,ForeColorの情報を取得します。
    '
    Public Sub GetStateInfomation(ByRef BackColor As Color, ByRef ForeColor As Color)
        ' Re-evaluates the rules before reading the colours, but never raises ConditionChanged.
        CheckStatus()
        '
        BackColor = _ArgInfo.BackColor
        ' Because CheckStatus stores the new colours here, a following CheckDeviceValue sees no
        ' difference and raises nothing for a change first seen by this method.
        ForeColor = _ArgInfo.ForeColor
    End Sub
    '
    'Controlとして保持するValue情報からColorStatusのチェック・更新を行います。
    '
    Public Sub CheckDeviceValue()
        '
        'デフォルトは通常色
        Dim BackColor As Color = _Back
        Dim ForeColor As Color = _Fore
        ' The resolution must stay the same as in CheckStatus so that both methods agree on the
        ' current colours. Here the event is raised directly instead of through a return value.
        Dim fChange As Boolean = False
        '
        '判定
        If _Info IsNot Nothing Then
        For Each itm As CompareColorInfo In _Info
            If itm.Use Then
                If itm.Compare() Then
                    BackColor = itm.BackColor
                    ForeColor = itm.ForeColor
                    '
                    '最初のひとつが一致したらFinish
                    Exit For
                End If
            End If
        Next
        End If
        '
        '設定
        If Not _ArgInfo.BackColor.Equals(BackColor) Then
            ' A difference in either colour is enough. When a rule changes only the back colour,
            ' handlers still receive both colours.
            fChange = True
        End If
        If Not _ArgInfo.ForeColor.Equals(ForeColor) Then
            fChange = True
        End If
        '
        If fChange = True Then
            'Value設定
            _ArgInfo.BackColor = BackColor
            ' _ArgInfo is written only when something changed, and the event follows the write, so
            ' handlers read the new pair.
            _ArgInfo.ForeColor = ForeColor
            '
            OnConditionChanged(_ArgInfo)
        End If
    End Sub
    '
    '判定状態が変更された場合のイベントを発生させます。
    '
    Protected Overridable Sub OnConditionChanged(ByVal e As StateInfoEventArgs)
        ' The same _ArgInfo instance is passed on every raise, so a handler that keeps e sees
        ' later values too.
        RaiseEvent ConditionChanged(Me, e)
    End Sub
    '
    '使用デバイスを取得します。
    '改行コードで区切られた各デバイス名を返します。
    '
    Public Function GetDeviceName(ByVal fOnlyUse As Boolean) As String
        Dim fFirst As Boolean
        Dim strb As New System.Text.StringBuilder(512)
        '
        fFirst = True
        If Not (_Info Is Nothing) Then
            For Each itm As CompareColorInfo In _Info
                ' When fOnlyUse is False, disabled rules are listed too, so the names match
                ' GetDeviceSize with the same flag.
                If itm.Use OrElse fOnlyUse = False Then
                    If fFirst Then
                        fFirst = False
                        strb.Append(itm.Device)
                    Else
                        strb.Append(vbLf + itm.Device)
                    End If
                    '2Byte
                    If itm.ValueType >= ValueCompare.DataType.INT32 Then
                        ' Value types ordered at or after INT32 take a second, following device.
                        ' For an enabled INT16 rule on A and an enabled INT32 rule on B, the
                        ' result is A, B and RebuildDevice(B, 1), separated by line feeds.
                        strb.Append(vbLf + PLCDev.RebuildDevice(itm.Device, 1))
                    End If
                End If
            Next
        End If
        '
        Return strb.ToString
    End Function
    '
    '必要デバイスサイズを取得します。
    '
    Public Function GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer
        Dim sz As Integer = 0
        '
        If Not (_Info Is Nothing) Then
            For Each itm As CompareColorInfo In _Info
                If itm.Use OrElse fOnlyUse = False Then
                    ' Must use the same one-word or two-word split as GetDeviceName so that sizes
                    ' and names line up.
                    If itm.ValueType < ValueCompare.DataType.INT32 Then
                        sz += 1
                    Else
                        ' For one enabled INT16 rule, one enabled INT32 rule and one disabled
                        ' INT32 rule, fOnlyUse True gives 1 + 2 = 3, and False gives 5.
                        sz += 2
                    End If
                End If
            Next
        End If
        '
        Return sz
    End Function
    'ICloneable-----------------------------------------------------------------------------------
    '
    '複製を作成します.
    '
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' Rules are cloned one by one, so the copy does not share rule objects with this instance.
        Dim cln As New ColorStatus
        '
        With cln
            ' The new instance starts with its own empty list, so the cloned rules are simply
            ' appended in the same order, which keeps the same match priority.
            For i As Integer = 0 To _Info.Count - 1
                ._Info.Add(CType(_Info(i).Clone, CompareColorInfo))
            Next
            '
            ._Back = _Back
            ._Fore = _Fore
            '
            ._ArgInfo.BackColor = _ArgInfo.BackColor
            ' The resolved colours are copied as well, so the clone's first check raises an event
            ' only if its result differs from this instance's last result.
            ._ArgInfo.ForeColor = _ArgInfo.ForeColor
        End With
        '
        Return cln
    End Function
    '
    '複製を作成します.
    '
    Public Sub CoptyTo(ByVal dest As ColorStatus)
        With dest
            ' The list is cleared first so that dest ends with exactly this rule set. dest keeps
            ' its own list object and handlers, and no event is raised.
            ._Info.Clear()
            For i As Integer = 0 To _Info.Count - 1
                ._Info.Add(CType(_Info(i).Clone, CompareColorInfo))
            Next
            '
            ._Back = _Back
            ._Fore = _Fore
            '
            ._ArgInfo.BackColor = _ArgInfo.BackColor
            ._ArgInfo.ForeColor = _ArgInfo.ForeColor
        End With
    End Sub
    '
    '設定情報を文字列にして返します.
    '
    Public Overrides Function ToString() As String
        Dim strb As New System.Text.StringBuilder(512)
        '
        If Not (_Info Is Nothing) Then
            ' The count includes disabled rules.
            strb.Append("JudgeInfo(" + _Info.Count.ToString + "), ")
        Else
            strb.Append("JudgeInfo(0), ")
        End If
        '
        If _Back.IsKnownColor = True Then
            strb.Append("Back=" + _Back.Name + ", ")
        Else
            ' A known colour is shown by name, for example Red. Any other colour is shown as eight
            ' ARGB hex digits, so FromArgb(255, 255, 0, 0) gives FFFF0000.
            strb.Append("Back=" + _Back.ToArgb.ToString("X8") + ", ")
        End If
        '
        If _Fore.IsKnownColor = True Then
            strb.Append("Fore=" + _Fore.Name + ", ")
        Else
            strb.Append("Fore=" + _Fore.ToArgb.ToString("X8") + ", ")
        End If
        '
        Return strb.ToString
    End Function
    '
    'シリアライズが必要な場合にTrueを返します。
    '
    Private Function ShouldSerializeJudgeInfo() As Boolean
        ' The designer skips an empty list. A Nothing list still returns True.
        If Not (_Info Is Nothing) Then
            If _Info.Count = 0 Then
                ' An empty list matches the state that ResetJudgeInfo creates, so it is not
                ' written out.
                Return False
            End If
        End If
        '
        Return True
    End Function
    '
    '初期化したデータを設定します。
    '
    Private Sub ResetJudgeInfo()
        ' Used by the designer's Reset. It replaces the list and raises no event.
        _Info = New List(Of CompareColorInfo)
    End Sub

End Class
