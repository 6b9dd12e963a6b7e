' Chooses the colours and text to show for a device value. When Use is on, the first
' MatchInformation whose Value equals the current Value supplies them; otherwise the default
' BackColor, ForeColor and Text do. Setters that can alter the result call CheckStatus, which
' recomputes the choice into one cached StateInfoEventArgs and reports whether it differs from the
' cached one; only then is ConditionChanged raised, passing that same cached object.
' GetStateInfomation forces a recheck and reads the cache. Clone and CoptyTo copy the settings,
' the cache and deep copies of the match list, but no event handlers.
Imports System
Imports System.ComponentModel
Imports System.Text

''' <summary>デバイス値によるステータスを制御するクラスです。</summary>
<Serializable> _
<DefaultProperty("Device"), DefaultEvent("ConditionChanged")> _
Public Class Status
    Implements ICloneable

    ''' <summary>
    ''' Handlers receive the shared cached StateInfoEventArgs of the instance, not a new object for
    ''' each raise.
    ''' </summary>
    Public Delegate Sub ChangedEventHandler(ByVal sender As Object, ByVal e As StateInfoEventArgs)

    ''' <summary>
    ''' Holds the combined handler chain; it is Nothing while no handler is attached, which the
    ''' raise step tests before walking the list.
    ''' </summary>
    Private _Event As ChangedEventHandler
    <Description("一致判定の状態・条件が変更された場合に発生します。")> _
    Public Custom Event ConditionChanged As ChangedEventHandler
        AddHandler(ByVal value As ChangedEventHandler)
            _Event = CType([Delegate].Combine(_Event, value), ChangedEventHandler)
        End AddHandler
        RemoveHandler(ByVal value As ChangedEventHandler)
            _Event = CType([Delegate].Remove(_Event, value), ChangedEventHandler)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As StateInfoEventArgs)
            If _Event IsNot Nothing Then
                ' Handlers run one after another in the order they were attached, with the same
                ' sender and arguments; an exception from one stops the rest.
                For Each handler As ChangedEventHandler In _Event.GetInvocationList()
                    handler.Invoke(sender, e)
                Next
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Carries the colours and text chosen by CheckStatus; each Status owns one instance and reuses
    ''' it for every raise.
    ''' </summary>
    <Serializable> _
    Public Class StateInfoEventArgs
        Inherits EventArgs
        Public BackColor As Drawing.Color
        Public ForeColor As Drawing.Color
        Public StatusText As String
    End Class

    ''' <summary>プロパティを初期化してインスタンスを生成します。</summary>
    Public Sub New()
        _fUse = False
        _Device = ""

        _ValueType = ValueCompare.DataType.INT16
        _Info = New List(Of MatchInformation)      '要素を持つコレクション

        _Value = 0
        _Back = System.Drawing.SystemColors.Control
        _Fore = System.Drawing.SystemColors.ControlText
        _Text = ""

        ' Starting the cache at Color.Empty makes the first CheckStatus see a change, because the
        ' default colours Control and ControlText differ from Empty, so the first relevant setter
        ' raises ConditionChanged.
        _ArgInfo = New StateInfoEventArgs
        _ArgInfo.BackColor = Drawing.Color.Empty
        _ArgInfo.ForeColor = Drawing.Color.Empty
        _ArgInfo.StatusText = ""
    End Sub

    Private _fUse As Boolean
    ''' <summary>デバイス値によるStatus一致判断の使用、未使用を示します。</summary>
    <Description("デバイス値によるStatus一致判断の使用、未使用を示します。"), _
    Category("ステータス判定"), DefaultValue(False)> _
    Public Property Use() As Boolean
        Get
            Return _fUse
        End Get
        Set(ByVal value As Boolean)
            If _fUse <> value Then
                _fUse = value
                ' Rechecked in both directions, without testing Use, because turning Use off sends
                ' the display back to the defaults, which is also a reportable change.
                If CheckStatus() Then OnConditionChanged(_ArgInfo)
            End If
        End Set
    End Property

    Private _Device As String
    ''' <summary>Status判定のデバイス名です。</summary>
    <Category("ステータス判定"), DefaultValue(""), _
    Description("Status判定のデバイス名です。"), _
    Editor(GetType(DeviceEditor), GetType(Drawing.Design.UITypeEditor))> _
    Public Property Device() As String
        Get
            Return _Device
        End Get
        Set(ByVal value As String)
            _Device = value
            '名称は表示に関係がないので、再判定しない
        End Set
    End Property

    Private _Info As List(Of MatchInformation)
    ''' <summary>Status判定情報です。</summary>
    <Description("Status判定情報です。"), Category("ステータス判定"), _
    Editor(GetType(MatchInformationEditor), GetType(Drawing.Design.UITypeEditor)), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property JudgeInfo() As List(Of MatchInformation)
        Get
            Return _Info
        End Get
        Set(ByVal value As List(Of MatchInformation))
            _Info = value
            ' A new list is rechecked only while Use is on, since with Use off the list cannot
            ' affect the result; editing the existing list in place runs no setter and raises
            ' nothing.
            If _fUse AndAlso CheckStatus() Then OnConditionChanged(_ArgInfo)
        End Set
    End Property

    Private _ValueType As ValueCompare.DataType
    ''' <summary>比較するデータ型です。</summary>
    <Description("比較するデータ型です。"), Category("ステータス判定"), _
    DefaultValue(GetType(ValueCompare.DataType), "INT16")> _
    Public Property ValueType() As ValueCompare.DataType
        Get
            Return _ValueType
        End Get
        Set(ByVal value As ValueCompare.DataType)
            If _ValueType <> value Then
                _ValueType = value
                ' CheckStatus does not read the data type, so this raises only if the cached
                ' result was out of date; the type matters to GetDeviceName and GetDeviceSize.
                If _fUse AndAlso CheckStatus() Then OnConditionChanged(_ArgInfo)
            End If
        End Set
    End Property

    '実体
    Private _Value As Integer
    ''' <summary>比較対象のデバイス値です。</summary>
    <Description("比較対象のデバイス値です。"), Category("ステータス判定"), _
    DefaultValue(0)> _
    Public Property Value() As Integer
        Get
            Return _Value
        End Get
        Set(ByVal value As Integer)
            If _Value <> value Then
                _Value = value
                ' Example: with Use on and entries for 1 (red) and 2 (green), changing Value from
                ' 1 to 2 turns the cache green and raises; changing it to 5 reverts to the
                ' defaults and also raises.
                If _fUse AndAlso CheckStatus() Then OnConditionChanged(_ArgInfo)
            End If
        End Set
    End Property
    Private _Back As Drawing.Color
    ''' <summary>通常時(一致判定なし)の背景色を示します。</summary>
    <DefaultValue(GetType(Drawing.Color), "Control"), Category("ステータス判定"), _
    Description("通常時(一致判定なし)の背景色を示します。")> _
    Public Property BackColor() As Drawing.Color
        Get
            Return _Back
        End Get
        Set(ByVal value As Drawing.Color)
            If _Back <> value Then
                _Back = value
                ' The default colours and text are shown whenever no entry matches, including when
                ' Use is off, so this setter and the ForeColor and Text setters recheck without
                ' testing Use.
                If CheckStatus() Then OnConditionChanged(_ArgInfo)
            End If
        End Set
    End Property
    Private _Fore As Drawing.Color
    ''' <summary>通常時(一致判定なし)の文字色を示します。</summary>
    <Category("ステータス判定"), DefaultValue(GetType(Drawing.Color), "ControlText"), _
    Description("通常時(一致判定なし)の文字色を示します。")> _
    Public Property ForeColor() As Drawing.Color
        Get
            Return _Fore
        End Get
        Set(ByVal value As Drawing.Color)
            If _Fore <> value Then
                _Fore = value
                If CheckStatus Then OnConditionChanged(_ArgInfo)
            End If
        End Set
    End Property
    Private _Text As String
    ''' <summary>通常時(一致判定なし)の表示文字列を示します。</summary>
    <DefaultValue(""), Category("ステータス判定"), _
    Description("通常時(一致判定なし)の表示文字列を示します。")> _
    Public Property Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal value As String)
            If _Text <> value Then
                _Text = value
                If CheckStatus() Then OnConditionChanged(_ArgInfo)
            End If
        End Set
    End Property

    Private _ArgInfo As StateInfoEventArgs
    ''' <summary>現在の内部設定されている情報とフィールドから取得した値を比較してStatus判定を行ないます。</summary>
    ''' <return>内部設定が変わった場合に true を返します。</return>
    Private Function CheckStatus() As Boolean
        ' Starts from the defaults, which stand unless a matching entry is found below.
        Dim Back As Drawing.Color = _Back, Fore As Drawing.Color = _Fore, Text As String = _Text
        Dim fChange As Boolean = False

        ' Only exact equality with Value is tested, and the first match in list order wins: for
        ' Value 3 and entries 1, 3, 3 the second entry is taken. Matching and DataType settings
        ' play no part here.
        If _fUse AndAlso _Info IsNot Nothing Then
            For Each MI As MatchInformation In _Info
                If MI.Value = _Value Then
                    Back = MI.BackColor
                    Fore = MI.ForeColor
                    Text = MI.Text
                    Exit For
                End If
            Next
        End If

        ' Each of the three parts is compared separately so that a change in any one is reported.
        ' The cache is then overwritten in place, which also changes any StateInfoEventArgs a
        ' handler kept from an earlier raise.
        If _ArgInfo IsNot Nothing Then
            If _ArgInfo.BackColor.Equals(Back) = False Then fChange = True
            If _ArgInfo.ForeColor.Equals(Fore) = False Then fChange = True
            If _ArgInfo.StatusText <> Text Then fChange = True
            _ArgInfo.BackColor = Back : _ArgInfo.ForeColor = Fore : _ArgInfo.StatusText = Text
        End If

        Return fChange
    End Function
    ''' <summary>最新の値で状態情報を取得します。</summary>
    ''' <param name="BackColor">背景色</param>
    ''' <param name="ForeColor">文字色</param>
    ''' <param name="StateName">状態名</param>
    Public Sub GetStateInfomation(ByRef BackColor As Drawing.Color, ByRef ForeColor As Drawing.Color, ByRef StateName As String)
        ' The recheck brings the cache up to date, but its result is discarded, so this never
        ' raises ConditionChanged.
        Call CheckStatus()
        BackColor = _ArgInfo.BackColor
        ForeColor = _ArgInfo.ForeColor
        StateName = _ArgInfo.StatusText
    End Sub
    ''' <summary>状態情報を取得します。</summary>
    ''' <param name="value">特定の値</param>
    ''' <param name="BackColor">背景色</param>
    ''' <param name="ForeColor">文字色</param>
    ''' <param name="StateName">状態名</param>
    Public Sub GetStateInfomation(ByVal value As Integer, ByRef BackColor As Drawing.Color, ByRef ForeColor As Drawing.Color, ByRef StateName As String)
        ' Value is written straight to the field, bypassing the setter, so no event fires; a later
        ' assignment of the same number to Value then counts as no change.
        _Value = value
        Call CheckStatus()
        BackColor = _ArgInfo.BackColor
        ForeColor = _ArgInfo.ForeColor
        StateName = _ArgInfo.StatusText
    End Sub

    ''' <summary>一致判定の状況が変化したときに発生するイベントを発生します。</summary>
    Protected Overridable Sub OnConditionChanged(ByVal e As StateInfoEventArgs)
        RaiseEvent ConditionChanged(Me, e)
    End Sub
    ''' <summary>フィールドから取得したデバイス名称・番号を表す文字列を取り出します。</summary>
    ''' <param name="fOnlyUse">未使用のデバイス情報を含めない場合は true を指定します。</param>
    ''' <return>デバイス番号を表す文字列を返します。</return>
    Public Function GetDeviceName(ByVal fOnlyUse As Boolean) As String
        Dim sb As New StringBuilder(512)

        ' Passing fOnlyUse True leaves out a Status whose Use is off; passing False always
        ' includes it.
        If _fUse OrElse fOnlyUse = False Then
            sb.Append(_Device)
            ' INT32, UINT32 and FLT (enum values 3 and above) span two devices, so the name
            ' returned by PLCDev.RebuildDevice with argument 1 is added after a line feed.
            If _ValueType >= ValueCompare.DataType.INT32 Then
                sb.Append(vbLf + PLCDev.RebuildDevice(_Device, 1))
            End If
        End If

        Return sb.ToString
    End Function
    ''' <summary>フィールドから取得したデバイス数を取り出します。</summary>
    ''' <param name="fOnlyUse">未使用のデバイス情報を含めない場合は true を指定します。</param>
    ''' <return>デバイス数を返します。</return>
    Public Function GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer
        Dim size As Integer = 0

        If _fUse OrElse fOnlyUse = False Then
            ' Counts follow the same split as GetDeviceName: 1 for BIT, INT16 and UINT16, 2 for
            ' the wider types. For example, FLT with Use off gives 0 when fOnlyUse is True and 2
            ' when it is False.
            If _ValueType < ValueCompare.DataType.INT32 Then
                size += 1
            Else
                size += 2
            End If
        End If

        Return size
    End Function

    ''' <summary>この Status の複製を作成します。</summary>
    ''' <return>この Status の複製。</return>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' The constructor gives the copy its own empty list and cache object, so only their
        ' contents are filled in below; handlers attached to this instance are not carried over.
        Dim tmp As New Status

        'メンバーフィールドをコピーする
        With tmp
            ._fUse = _fUse
            ._Device = _Device

            ._ValueType = _ValueType
            ' Each entry is cloned, so editing the copy's list or its entries leaves this Status
            ' untouched.
            For i As Integer = 0 To _Info.Count - 1
                ._Info.Add(CType(_Info(i).Clone, MatchInformation))
            Next

            ._Value = _Value
            ._Back = _Back
            ._Fore = _Fore
            ._Text = _Text

            ' Copying the cache stops the copy's next CheckStatus from reporting a change that
            ' this instance has already reported.
            ._ArgInfo.BackColor = _ArgInfo.BackColor
            ._ArgInfo.ForeColor = _ArgInfo.ForeColor
            ._ArgInfo.StatusText = _ArgInfo.StatusText
        End With

        Return tmp
    End Function
    ''' <summary>この Status のフィールドを指定した先にコピーします。</summary>
    ''' <param name="dest">複製先の Status。</param>
    Public Sub CoptyTo(ByVal dest As Status)
        ' Fields are written directly, so the destination raises no ConditionChanged and keeps its
        ' own handlers.
        With dest
            ._fUse = _fUse
            ._Device = _Device

            ._ValueType = _ValueType
            ' An existing list object on the destination is kept and cleared rather than replaced,
            ' so anyone holding that list sees the new entries.
            If ._Info Is Nothing Then
                ._Info = New List(Of MatchInformation)
            Else
                ._Info.Clear()
            End If
            For i As Integer = 0 To _Info.Count - 1
                ._Info.Add(CType(_Info(i).Clone, MatchInformation))
            Next

            ._Value = _Value
            ._Back = _Back
            ._Fore = _Fore
            ._Text = _Text

            ._ArgInfo.BackColor = _ArgInfo.BackColor
            ._ArgInfo.ForeColor = _ArgInfo.ForeColor
            ._ArgInfo.StatusText = _ArgInfo.StatusText
        End With
    End Sub
    ''' <summary>この Status を文字列で表現します。</summary>
    ''' <return>文字列を返します。</return>
    Public Overrides Function ToString() As String
        Dim sb As New StringBuilder(512)

        If _fUse Then
            sb.Append("Use, ")
            sb.Append(_Device + ", ")
            If _Info IsNot Nothing Then
                sb.Append("JudgeInfo(" + _Info.Count.ToString + "), ")
            Else
                sb.Append("JudgeInfo(0), ")
            End If
        Else
            sb.Append("Not use, ")
        End If
        ' Known colours print by name and others as eight hex ARGB digits: Color.FromArgb(255, 0,
        ' 128, 0) prints FF008000, because FromArgb does not mark a colour as known.
        If _Back.IsKnownColor Then
            sb.Append("Back=" + _Back.Name + ", ")
        Else
            sb.Append("Back=" + _Back.ToArgb.ToString("X8") + ", ")
        End If
        If _Fore.IsKnownColor Then
            sb.Append("Fore=" + _Fore.Name + ", ")
        Else
            sb.Append("Fore=" + _Fore.ToArgb.ToString("X8") + ", ")
        End If
        sb.Append("Text=" + _Text)

        Return sb.ToString
    End Function
    ''' <summary>
    ''' The designer finds this method by its name. An empty list is left out of generated code,
    ''' while a list that is Nothing still reports True.
    ''' </summary>
    Private Function ShouldSerializeJudgeInfo() As Boolean
        If _Info IsNot Nothing AndAlso _Info.Count = 0 Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Designer reset target for JudgeInfo; it replaces the list without rechecking and without
    ''' raising an event.
    ''' </summary>
    Private Sub ResetJudgeInfo()
        _Info = New List(Of MatchInformation)
    End Sub
End Class
