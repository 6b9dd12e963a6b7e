' Shows a device value held in a DevData object as label text. It handles events from four helper
' objects to keep the label in step: DevData changes set the text, or raise CustomValueChanged
' when DataType is negative; the two ValueCompare objects drive Enabled and Visible; ColorStatus
' drives BackColor and ForeColor. A left click or a double click writes a value through DevData or
' raises CustomValueWriting, and a flag shared by every DataLabel picks which gesture does it. The
' remaining members report devices for tooltips and counts, and tell the designer when each helper
' differs from its default state.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports System.Drawing.Design

''' <summary>
''' The designer class at the end of this control hides the colour, border and alignment properties,
''' so the constructor and the ColorStatus object set them instead of the property grid.
''' </summary>
<DescriptionAttribute("数値データのステータス表示用ラベルコントロールです。(Labelの継承クラス)"),
 ToolboxBitmap(GetType(Label)),
 DefaultProperty("_Data")> _
<Designer(GetType(DataLabel.DataLabelDesigner))> _
Public Class DataLabel
    Inherits Label
    Implements ICommonAction    ' デバイスデータを持つ
    ' -- 必ず実装すべきMember --

    ' [必須]標準の入力・表示形式
    Private WithEvents _Dat As New DevData
    ' [必須]コントロールの動作条件(書込・クリック動作)
    Private WithEvents _Act As New ValueCompare
    ' [必須]コントロールの配色状態
    Private WithEvents _Sts As New ColorStatus
    ' [必須]コントロールの表示条件
    Private WithEvents _View As New ValueCompare
    ' [必須]ユーザ定義データ
    Private _UserData As New UserData
    ' -----------------------------

    ' カスタム情報保持クラス
    <Serializable()> _
    Public Class CustomValueEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' Filled from DevData.ValueEventArgs only when DataType is negative, which is the
        ''' custom-format path.
        ''' </summary>
        Public Value As Object          ' PLCデータ
        Public ValueType As Type        ' Valueの変数型
    End Class
    ' カスタム情報保持変数
    Private _ArgInfo As New CustomValueEventArgs

    ' [必須]データ入力の方法をダブルクリックにする
    Private Shared _IsDoubleClick As Boolean = False
    ''' <summary>
    ''' Shared, so setting it on one DataLabel switches every instance: True moves the write trigger
    ''' from OnMouseClick to OnMouseDoubleClick.
    ''' </summary>
    <Browsable(False), DefaultValue(False), Category("カスタム"), _
     Description("書込可能時の入力ダイアログをダブルクリックで表示するかを示します。")> _
    Public Shared Property _IsInputDoubleClick() As Boolean
        Get
            Return _IsDoubleClick
        End Get
        Set(ByVal Value As Boolean)
            _IsDoubleClick = Value
        End Set
    End Property
    ' [必須]書込を無効にする
    Private Shared _IsInvalid As Boolean = False
    ''' <summary>
    ''' Also shared by every instance; while True, the click handlers still write for labels whose
    ''' _Data.Device is empty, because the test there is "Not invalid OrElse Device empty".
    ''' </summary>
    <Browsable(False), DefaultValue(False), Category("カスタム"), _
     Description("書込可能時の入力処理を無効化するかを示します。")> _
    Public Shared Property _IsInputInvalid() As Boolean
        Get
            Return _IsInvalid
        End Get
        Set(ByVal Value As Boolean)
            _IsInvalid = Value
        End Set
    End Property
    ' [必須]カスタムイベント
    Public Delegate Sub CustomValueEventHandler(ByVal sender As Object, ByVal e As CustomValueEventArgs)
    ''' <summary>
    ''' Backing delegate for the custom event; it is Nothing until a handler is added, and the
    ''' RaiseEvent block checks for that before invoking.
    ''' </summary>
    Private _Event As CustomValueEventHandler
    <Description("カスタム形式設定時にデータ値が変更された場合に発生します。")> _
    Public Custom Event CustomValueChanged As CustomValueEventHandler
        AddHandler(ByVal value As CustomValueEventHandler)
            ' Delegate.Combine appends the handler, so adding the same handler twice makes it run
            ' twice per raise; Delegate.Remove drops only its last occurrence.
            _Event = CType([Delegate].Combine(_Event, value), CustomValueEventHandler)
        End AddHandler
        RemoveHandler(ByVal value As CustomValueEventHandler)
            _Event = CType([Delegate].Remove(_Event, value), CustomValueEventHandler)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CustomValueEventArgs)
            If _Event IsNot Nothing Then
                Dim handler As CustomValueEventHandler
                Dim i As Integer
                ' Handlers are called one at a time in subscription order; an exception in one
                ' stops the later ones and propagates to whoever raised the event.
                Dim list As [Delegate]() = _Event.GetInvocationList()
                For i = 0 To list.Length - 1
                    handler = CType(list(i), CustomValueEventHandler)
                    handler.Invoke(sender, e)
                Next
            End If
        End RaiseEvent
    End Event
    Private _EvtWR As EventHandler
    <Description("カスタム形式設定時にデータの書込要求がある場合に発生します。")> _
    Public Custom Event CustomValueWriting As EventHandler
        AddHandler(ByVal value As EventHandler)
            _EvtWR = CType([Delegate].Combine(_EvtWR, value), EventHandler)
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            _EvtWR = CType([Delegate].Remove(_EvtWR, value), EventHandler)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            ' Same pattern as CustomValueChanged: nothing happens with no subscribers, otherwise
            ' each handler is invoked in subscription order.
            If _EvtWR IsNot Nothing Then
                Dim handler As EventHandler
                Dim i As Integer
                Dim list As [Delegate]() = _EvtWR.GetInvocationList()
                For i = 0 To list.Length - 1
                    handler = CType(list(i), EventHandler)
                    handler.Invoke(sender, e)
                Next
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Fixed size, sunken border and centred text are set here because those properties are removed
    ''' from the designer's grid for this control.
    ''' </summary>
    Public Sub New()
        ' [必須]起動時基本表示状態にする
        Me.AutoSize = False
        Me.BorderStyle = BorderStyle.Fixed3D
        Me.TextAlign = Drawing.ContentAlignment.MiddleCenter
    End Sub

    ' [必須]コントロールのIDを設定する(プロパティ)
    Private _CtrlIndex As Integer
    ''' <summary>
    ''' Index kept for callers; the control itself never reads it.
    ''' </summary>
    <DefaultValue(0), Category("カスタム"), _
     Description("コントロールの各種設定時に必要に応じてIndex値を指定します。")> _
    Public Property _ControlIndex() As Integer Implements ICommonMember._ControlIndex
        Get
            Return _CtrlIndex
        End Get
        Set(ByVal Value As Integer)
            _CtrlIndex = Value
        End Set
    End Property

    ' [必須]標準の入力・表示形式(プロパティ)
    <TypeConverter(GetType(ExpandableObjectConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
     Category("カスタム"), Description("デバイスデータの型・表示形式等を示します。"), _
     Editor(GetType(DevDataEditor), GetType(UITypeEditor))> _
    Public Property _Data() As DevData
        Get
            Return _Dat
        End Get
        Set(ByVal Value As DevData)
            ' Replacing the object does not refresh Text or the cursor; call _UpdateData
            ' afterwards. Because _Dat is WithEvents, the ValueChanged and SettableChanged
            ' handlers move to the new object.
            _Dat = Value
        End Set
    End Property
    ' [必須]入力・表示設定によるデータ表示をする
    Public Sub _UpdateData()
        ' Passing Nothing and EventArgs.Empty reuses the SettableChanged handler, so the cursor
        ' matches IsSettable before the text is rewritten.
        Call Data_SettableChanged(Nothing, EventArgs.Empty)

        ' 数値データ更新
        Me.Text = _Dat.GetDataString()
    End Sub
    ' [必須]標準の入力･表示をする(関連イベント)
    Private Sub Data_ValueChanged(ByVal sender As Object, ByVal e As DevData.ValueEventArgs) Handles _Dat.ValueChanged
        ' A non-negative DataType is a standard format, and DevData supplies the formatted text. A
        ' negative one hands the raw value to CustomValueChanged handlers and leaves Text
        ' unchanged.
        If _Dat.DataType >= 0 Then
            ' 標準形式
            Me.Text = e.DataText
        Else
            ' カスタム形式
            _ArgInfo.Value = e.Value
            ' The same _ArgInfo instance is reused for every raise, so a handler that keeps a
            ' reference will see it overwritten on the next change.
            _ArgInfo.ValueType = e.ValueType
            OnCustomValueChanged(_ArgInfo)
        End If
    End Sub
    ' [必須]標準の入力・表示イベント
    Protected Overridable Sub OnCustomValueChanged(ByVal e As CustomValueEventArgs)
        RaiseEvent CustomValueChanged(Me, e)
    End Sub
    ' [必須]書込可否に応じてカーソルを変更する
    Private Sub Data_SettableChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _Dat.SettableChanged
        ' The hand cursor reflects IsSettable only; the action condition is checked separately at
        ' click time.
        If _Dat.IsSettable Then
            Me.Cursor = Cursors.Hand
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ' [必須]コントロールの動作条件(プロパティ)
    <TypeConverter(GetType(ExpandableObjectConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
     Category("カスタム"), Description("コントロールの動作可能条件を示します。"), _
     Editor(GetType(ValueCompareEditor), GetType(UITypeEditor))> _
    Public Property _ActCondition() As ValueCompare Implements ICommonAction._ActCondition
        Get
            Return _Act
        End Get
        Set(ByVal Value As ValueCompare)
            ' Assigning a new ValueCompare does not re-evaluate Enabled; call _UpdateActCondition
            ' if the state must change at once.
            _Act = Value
        End Set
    End Property
    ' [必須]
    Private _ActEna As Boolean = False
    <DefaultValue(False), Category("カスタム"), _
     Description("コントロールの動作可能条件とEnabledプロパティを連動します。")> _
    Public Property _ActWithEnabled() As Boolean Implements ICommonAction._ActWithEnabled
        Get
            Return _ActEna
        End Get
        Set(ByVal Value As Boolean)
            _ActEna = Value
        End Set
    End Property
    ' [必須]コントロールの動作可能状態を更新する
    Public Sub _UpdateActCondition() Implements ICommonAction._UpdateActCondition
        ' With the link off, every call forces Enabled to True and overrides any value set
        ' elsewhere; with it on, Enabled follows _Act.Compare().
        If _ActEna Then
            ' Enabled設定
            Me.Enabled = _Act.Compare()
        Else
            ' コントロール動作可能
            Me.Enabled = True
        End If
    End Sub
    ' [必須]コントロールの動作可能状態を変更する
    Private Sub Act_ConditionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _Act.ConditionChanged
        ' 条件の変更を検査して設定する
        Call _UpdateActCondition()
    End Sub

    ' [必須]コントロールの配色状態(プロパティ)
    <TypeConverter(GetType(ExpandableObjectConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
     Category("カスタム"), Description("コントロールの表示色設定を示します。"), _
     Editor(GetType(ColorStatusEditor), GetType(UITypeEditor))> _
    Public Property _StateCondition() As ColorStatus
        Get
            Return _Sts
        End Get
        Set(ByVal Value As ColorStatus)
            _Sts = Value
            ' Applying the colours at once keeps the label in step when the designer or code
            ' assigns a whole new ColorStatus.
            Call _UpdateStateCondition()
        End Set
    End Property
    ' [必須]コントロールの配色状態を更新する
    Public Sub _UpdateStateCondition()
        Dim bc, fc As Color
        ' bc and fc are filled by GetStateInfomation through its arguments and then copied to the
        ' label.
        _Sts.GetStateInfomation(bc, fc)        ' 前後景色取得
        Me.BackColor = bc               ' 背景色設定
        Me.ForeColor = fc               ' 前景色設定
    End Sub
    ' [必須]コントロールの配色状態を変更する
    Private Sub State_ConditionChanged(ByVal sender As Object, ByVal e As ColorStatus.StateInfoEventArgs) Handles _Sts.ConditionChanged
        ' Uses the colours carried by the event instead of querying _Sts again.
        Me.BackColor = e.BackColor
        Me.ForeColor = e.ForeColor
    End Sub

    ' [必須]コントロールの表示状態(プロパティ)
    <TypeConverter(GetType(ExpandableObjectConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
     Category("カスタム"), Description("コントロールの表示条件を示します。"), _
     Editor(GetType(ValueCompareEditor), GetType(UITypeEditor))> _
    Public Property _ViewCondition() As ValueCompare Implements ICommonMember._ViewCondition
        Get
            Return _View
        End Get
        Set(ByVal Value As ValueCompare)
            ' As with _ActCondition, the new object is not evaluated until _UpdateViewCondition
            ' runs or the object raises ConditionChanged.
            _View = Value
        End Set
    End Property
    ' [必須]コントロールの表示状態を更新する
    Public Sub _UpdateViewCondition() Implements ICommonMember._UpdateViewCondition
        ' コントロールの表示可能状態取得・設定
        Me.Visible = _View.Compare()
    End Sub
    ' [必須]コントロールの表示状態を変更する
    Private Sub View_ConditionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _View.ConditionChanged
        ' 条件の変更を検査して設定する
        Call _UpdateViewCondition()
    End Sub

    ' [必須]ユーザ定義データ(プロパティ)
    <TypeConverter(GetType(ExpandableObjectConverter)), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
     Category("カスタム"), Description("オブジェクトに関連付けられた、ユーザ定義の値です。")> _
    Public Property _User() As UserData Implements ICommonMember._User
        Get
            Return _UserData
        End Get
        Set(ByVal Value As UserData)
            _UserData = Value
        End Set
    End Property

    ' [必須]ユーザプロパティ設定部のツールチップ情報を取得する
    Public Function _GetToolTipInfo() As String Implements ICommonMember._GetToolTipInfo
        ' Builds a multi-line tooltip in this order: data device, write state with the action
        ' device, up to four status devices, then the view device.
        Dim sb As New Text.StringBuilder(256)
        Dim int As Integer

        ' データボックス
        sb.AppendLine("データ: " & _Dat.Device)
        ' [高度]書込可能時
        If _Dat.IsSettable Then
            sb.AppendLine("書込有効")
            With _Act
                If .Use Then
                    ' The action device is listed only when writing is possible and the condition
                    ' is in use, the same pair the click path consults.
                    sb.AppendLine("動作条件: " & .Device)
                End If
            End With
        End If
        ' [高度]状態条件設定時
        int = 0
        ' Lists the first four status devices and then the total. With six entries A to F the line
        ' reads "ステータス: A, B, C, D... (6)". With exactly four entries the loop ends before a fifth
        ' is seen, so no count is appended.
        For Each compinfo As CompareColorInfo In _Sts.JudgeInfo
            If int = 0 Then
                sb.Append("ステータス: " & compinfo.Device)
            ElseIf int = 4 Then
                sb.Append("... (" & _Sts.JudgeInfo.Count.ToString & ")")
                Exit For
            Else
                sb.Append(", " & compinfo.Device)
            End If
            int += 1
        Next
        ' Ends the status line only if something was appended; with no entries no blank line is
        ' added.
        If int > 0 Then sb.AppendLine("")
        ' [必須]表示可能条件
        With _View
            If .Use Then
                sb.AppendLine("表示条件: " & .Device)
            End If
        End With

        Return sb.ToString
    End Function

    ' [必須]デバイス情報を取得するメソッド
    Public Function _GetDeviceName(ByVal fOnlyUse As Boolean) As String Implements ICommonMember._GetDeviceName
        Dim sb As New Text.StringBuilder(512)

        ' 情報を追記
        sb.Append(_Dat.GetDeviceName())
        Dim devstr As String

        ' 有効条件追加
        devstr = _Act.GetDeviceName(fOnlyUse)
        ' Parts are joined with line feeds. A separator is added only when text already exists, so
        ' an empty data part gives no leading line feed, and empty parts are skipped.
        If devstr <> "" Then
            If sb.Length > 0 Then sb.Append(vbLf)
            sb.Append(devstr)
        End If

        ' 状態条件追加
        devstr = _Sts.GetDeviceName(fOnlyUse)
        If devstr <> "" Then
            If sb.Length > 0 Then sb.Append(vbLf)
            sb.Append(devstr)
        End If

        ' 表示条件追加
        devstr = _View.GetDeviceName(fOnlyUse)
        If devstr <> "" Then
            If sb.Length > 0 Then sb.Append(vbLf)
            sb.Append(devstr)
        End If

        Return sb.ToString()
    End Function
    ' [必須]デバイス使用数を取得するメソッド
    Public Function _GetDeviceSize(ByVal fOnlyUse As Boolean) As Integer Implements ICommonMember._GetDeviceSize
        ' Sums the device counts of all four parts; fOnlyUse goes to the three conditions but not
        ' to DevData.GetDeviceSize, which takes no flag.
        Dim int As Integer = 0

        ' 数値データ総和
        int += _Dat.GetDeviceSize()
        ' 有効条件&状態条件&表示条件総和
        int += _Act.GetDeviceSize(fOnlyUse)
        int += _Sts.GetDeviceSize(fOnlyUse)
        int += _View.GetDeviceSize(fOnlyUse)

        Return int
    End Function

    ' データの編集・初期化メソッド
    Private Function ShouldSerialize_Data() As Boolean
        ' 初期化検査
        With _Dat
            ' The Windows Forms designer finds ShouldSerialize_Data and Reset_Data by name for the
            ' _Data property. False means every field equals the default listed here, so nothing
            ' is written to designer code; if DevData's defaults change, this list must change
            ' with them.
            If .DataType = DevData.DatType.INT16 AndAlso .Device = "" AndAlso .DeviceSub = "" AndAlso _
               .Value = 0 AndAlso .ValueSub = 0 AndAlso .IsHexPrefix AndAlso .DigitNumber = 0 AndAlso _
                Not .IsExponential AndAlso Not .IsSettable AndAlso .Minimum = 0 AndAlso .Maximum = 32767 AndAlso _
               .Title = "" AndAlso .CalculationType = DevData.CalcType.None AndAlso _
               .CalculationSign1 = DevData.CalcSign.Addition AndAlso .CalculationSign2 = DevData.CalcSign.Addition AndAlso _
               .CalculationValueA = 0 AndAlso .CalculationValueB = 0 Then Return False
        End With
        Return True
    End Function
    Private Sub Reset_Data()
        ' A fresh object rewires the WithEvents handlers, but Text is not refreshed here.
        _Dat = New DevData
    End Sub
    ' 動作条件の編集・初期化メソッド
    Private Function ShouldSerialize_ActCondition() As Boolean Implements ICommonAction.ShouldSerialize_ActCondition
        ' 初期化検査
        With _Act
            ' Same default test as for _ViewCondition; any difference, such as Use being True,
            ' makes the designer serialize the whole object.
            If Not .Use AndAlso .Device = "" AndAlso .JudgeValue = 0 AndAlso .JudgeType = ValueCompare.Matching.Equal AndAlso _
               .ValueType = ValueCompare.DataType.INT16 AndAlso .Value = 0 Then Return False
        End With
        Return True
    End Function
    Private Sub Reset_ActCondition() Implements ICommonAction.Reset_ActCondition
        _Act = New ValueCompare
    End Sub
    ' 状態条件の編集・初期化メソッド
    Private Function ShouldSerialize_StateCondition() As Boolean
        ' 初期化検査
        With _Sts
            If .JudgeInfo.Count = 0 Then
                ' A ColorStatus counts as default only with no judge entries and the system
                ' control colours together.
                If .BackColor.Equals(SystemColors.Control) AndAlso .ForeColor.Equals(SystemColors.ControlText) Then Return False
            End If
        End With
        Return True
    End Function
    Private Sub Reset_StateCondition()
        _Sts = New ColorStatus
    End Sub
    ' 表示条件の編集・初期化メソッド
    Private Function ShouldSerialize_ViewCondition() As Boolean Implements ICommonMember.ShouldSerialize_ViewCondition
        ' 初期化検査
        With _View
            If Not .Use AndAlso .Device = "" AndAlso .JudgeValue = 0 AndAlso .JudgeType = ValueCompare.Matching.Equal AndAlso _
               .ValueType = ValueCompare.DataType.INT16 AndAlso .Value = 0 Then Return False
        End With
        Return True
    End Function
    Private Sub Reset_ViewCondition() Implements ICommonMember.Reset_ViewCondition
        _View = New ValueCompare
    End Sub
    ' [必須]ユーザ定義プロパティの編集・初期化メソッド
    Private Function ShouldSerialize_User() As Boolean _
     Implements ICommonMember.ShouldSerialize_User
        ' 初期化検査
        With _UserData
            ' A non-Nothing Tag keeps the user data serialized even when all four values are zero.
            If .Value0 = 0 AndAlso .Value1 = 0 AndAlso .Value2 = 0 AndAlso _
               .Value3 = 0 AndAlso .Tag Is Nothing Then Return False
        End With
        Return True
    End Function
    Public Sub Reset_User() Implements ICommonMember.Reset_User
        _UserData = New UserData
    End Sub

    ' マウスクリック時にデータの書き込みを行う
    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
        ' The base call comes first so MouseClick subscribers run before any write. A single left
        ' click writes only if double-click mode is off and _Act.Compare() is True.
        MyBase.OnMouseClick(e)

        ' パネル上の書込エラーを表示するのか
        If Not _IsInvalid OrElse _Data.Device = "" Then
            ' 以下標準的な書込み（ただし、書込条件を満たさない場合は無効）
            If Not _IsDoubleClick AndAlso _Act.Compare() AndAlso e.Button = System.Windows.Forms.MouseButtons.Left Then
                WriteValue()
            End If
        End If
    End Sub
    ' マウスダブルクリック時にデータの書き込みを行う
    Protected Overrides Sub OnMouseDoubleClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Mirror of OnMouseClick that requires double-click mode. Since a double click also
        ' produces clicks, only one of the two handlers can write for a given setting of the
        ' shared flag.
        MyBase.OnMouseDoubleClick(e)

        ' パネル上の書込エラーを表示するのか
        If Not _IsInvalid OrElse _Data.Device = "" Then
            ' 以下標準的な書込み（ただし、書込条件を満たさない場合は無効）
            If _IsDoubleClick AndAlso _Act.Compare() AndAlso e.Button = System.Windows.Forms.MouseButtons.Left Then
                WriteValue()
            End If
        End If
    End Sub
    ' [必須]実際の書込処理
    Private Sub WriteValue()
        ' 通常 or カスタム設定は?
        If _Dat.DataType >= 0 Then
            ' 標準
            ' 書込み成功
            If _Dat.InputValueAndWriteToPLC(Me) Then
                ' データ表示更新　※カスタムは表示更新無し
                If Me.Text = "" Then
                    ' After a successful standard write, the text is rebuilt here only if it is
                    ' empty; otherwise it waits for DevData's ValueChanged.
                    _UpdateData()
                End If
            End If
        Else
            ' カスタム
            OnCustomValueWriting(New EventArgs)
        End If
    End Sub
    ' カスタム設定の書込み要求
    Protected Overridable Sub OnCustomValueWriting(ByVal e As EventArgs)
        ' Custom formats leave input and writing to CustomValueWriting handlers, and no text
        ' refresh follows.
        RaiseEvent CustomValueWriting(Me, e)
    End Sub

    ' デザイナ用設定
    Friend Class DataLabelDesigner
        Inherits ControlDesigner
        ''' <summary>
        ''' Removing these entries only hides them from the property grid; code can still set the
        ''' properties.
        ''' </summary>
        Protected Overrides Sub PostFilterProperties(ByVal properties As IDictionary)
            ' おかしな設定項目を消す
            MyBase.PostFilterProperties(properties)
            properties.Remove("BackColor")
            properties.Remove("BorderStyle")
            properties.Remove("ForeColor")
            properties.Remove("TextAlign")
        End Sub
    End Class
End Class
