''' <summary>
''' Edits one status-matching entry as a user control: a use flag, a device name, a comparison data
''' type, judge information held by the embedded ucInfo control, and the colors and text shown when
''' nothing matches. AllData reads all of these from the child controls into a Status and writes a
''' Status back onto them, so the controls are the storage and only _Value lives in a field.
''' SetInputStyle switches between edit and display mode, and chkUse._IsSelectable is read back as
''' the mode flag, which decides whether the data type comes from the combo box or the label. A type
''' change in either one pushes the new type into ucInfo. Enter and Escape from the child controls
''' or from ucInfo leave as KeyDownOK and KeyDownCancel. IsInputOK validates the entry and, once
''' every check passes, rewrites the device text into its rebuilt form.
''' </summary>
Public Class StatusControl

#Region " 変数 "
    'コンボボックスに表示するデフォルトの文字列
    Private Const DEFAULT_TYPE As String = "符号付2Byte整数"
    'デフォルトのデータ型の設定値
    Private Const DEFAULT_TYPE_VALUE As Integer = 1
    ''' <summary>フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。</summary>
    ''' <remarks></remarks>
    <ComponentModel.Description("フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。")> _
    Public Event KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。</summary>
    ''' <remarks></remarks>
    <ComponentModel.Description("フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。")> _
    Public Event KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs)
    'クラスの内容を表す変数群
    Private _TypeDic As Dictionary(Of String, Integer)
    ''' <summary>
    ''' Copied from the Status given to AllData into the Status it returns; no child control shows
    ''' or edits it.
    ''' </summary>
    Private _Value As Integer 'データ型判定用
#End Region

#Region " コンストラクタ "
    ''' <summary>
    ''' The combo box and the label's item list get the same data-type names, and _TypeDic maps each
    ''' name to its position in that table. ValueType treats that position as the DataType value,
    ''' both when reading and when writing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        'データ型コンボボックス設定
        Dim names As String() = ValueCompare.GetDataTypeStringTable()
        lblType._Item = names
        cmbType.Items.Clear()
        cmbType.Items.AddRange(names)

        '文字列と数値の変換テーブル作成
        _TypeDic = New Dictionary(Of String, Integer)
        ' Add throws on a repeated name, so the names must be unique; for example, a name at index
        ' 3 maps to 3, and ValueType returns DataType 3 while that name is shown.
        For i As Integer = 0 To names.Length - 1
            _TypeDic.Add(names(i), i)
        Next
    End Sub
#End Region

#Region " プロパティ(データ群) "
    ''' <summary>MatchInformationControlクラス(ユーザーコントロール)のプロパティにアクセスします。</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.Description("MatchInformationControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As MatchInformationControl
        Get
            Return ucInfo
        End Get
    End Property

    ''' <summary>Statusクラスを指定します。</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.Category("ステータス判定"), ComponentModel.Description("Statusクラスを指定します。"), System.ComponentModel.Browsable(False)> _
    Public Property AllData() As Status
        Get
            ' Builds a new Status on each read from the current child controls and _Value.
            Dim ans As New Status
            With ans
                .Use = Use
                .Device = Device
                .ValueType = ValueType
                .JudgeInfo = ucInfo.AllData
                .Value = _Value
                .BackColor = NormalBackColor
                .ForeColor = NormalForeColor
                .Text = NormalText
            End With
            Return ans
        End Get
        Set(ByVal value As Status)
            With value
                Use = .Use
                Device = .Device
                ' ValueType is applied before JudgeInfo. Setting the type changes the combo and
                ' label text, and their change handlers can push a type into ucInfo, so assigning
                ' ucInfo.AllData afterwards makes the judge data given here the last write.
                ValueType = .ValueType
                ucInfo.AllData = .JudgeInfo
                _Value = .Value
                NormalBackColor = .BackColor
                NormalForeColor = .ForeColor
                NormalText = .Text
            End With
        End Set
    End Property

    ''' <summary>デバイス値によるStatus一致判断の使用、未使用を示します。</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.Description("デバイス値によるStatus一致判断の使用、未使用を示します。"), ComponentModel.Category("ステータス判定"), ComponentModel.DefaultValue(False)> _
    Public Property Use() As Boolean
        Get
            Return chkUse.Checked
        End Get
        Set(ByVal value As Boolean)
            chkUse.Checked = value
        End Set
    End Property

    ''' <summary>Status判定のデバイス名です。</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.Description("Status判定のデバイス名です。"), ComponentModel.Category("ステータス判定"), ComponentModel.DefaultValue(""), _
    System.ComponentModel.Editor(GetType(DeviceEditor), GetType(Drawing.Design.UITypeEditor))> _
    Public Property Device() As String
        Get
            Return txtDevice.Text
        End Get
        Set(ByVal value As String)
            txtDevice.Text = value
        End Set
    End Property

    ''' <summary>比較するデータ型です。</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.Description("比較するデータ型です。"), ComponentModel.Category("ステータス判定"), ComponentModel.DefaultValue(GetType(ValueCompare.DataType), "INT16")> _
    Public Property ValueType() As ValueCompare.DataType
        Get
            ' Reads the combo box in edit mode and the label in display mode, the one that is
            ' visible. Text matching no name, such as an empty label, yields DEFAULT_TYPE_VALUE,
            ' that is 1.
            Dim ans As Integer
            If chkUse._IsSelectable Then
                If Not _TypeDic.TryGetValue(cmbType.Text, ans) Then
                    ans = DEFAULT_TYPE_VALUE
                End If
            Else
                If Not _TypeDic.TryGetValue(lblType.Text, ans) Then
                    ans = DEFAULT_TYPE_VALUE
                End If
            End If
            Return ans
        End Get
        Set(ByVal value As ValueCompare.DataType)
            '対応する文字列を探して更新
            For Each it As KeyValuePair(Of String, Integer) In _TypeDic
                ' Linear search by value, updating both combo and label so a later mode switch
                ' shows the same type; a value with no entry shows DEFAULT_TYPE in both.
                If it.Value = value Then
                    cmbType.Text = it.Key
                    lblType.Text = it.Key
                    Exit Property
                End If
            Next
            'みつからなかったらデフォルト(禁止)表示
            cmbType.Text = DEFAULT_TYPE
            lblType.Text = DEFAULT_TYPE
        End Set
    End Property

    ''' <summary>通常時(一致判定なし)の背景色を示します。</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>制御メソッド用</remarks>
    <ComponentModel.Description("通常時(一致判定なし)の背景色を示します。"), ComponentModel.Category("ステータス判定"), ComponentModel.DefaultValue(GetType(Color), "Control")> _
    Public Property NormalBackColor() As Color
        Get
            Return lblView.BackColor
        End Get
        Set(ByVal value As Color)
            lblView.BackColor = value
        End Set
    End Property

    ''' <summary>通常時(一致判定なし)の文字色を示します。</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.Description("通常時(一致判定なし)の文字色を示します。"), ComponentModel.Category("ステータス判定"), ComponentModel.DefaultValue(GetType(Color), "ControlText")> _
    Public Property NormalForeColor() As Color
        Get
            Return lblView.ForeColor
        End Get
        Set(ByVal value As Color)
            lblView.ForeColor = value
        End Set
    End Property

    ''' <summary>通常時(一致判定なし)の表示文字列を示します。</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.Description("通常時(一致判定なし)の表示文字列を示します。"), ComponentModel.Category("ステータス判定"), ComponentModel.DefaultValue("")> _
    Public Property NormalText() As String
        Get
            Return txtText.Text
        End Get
        Set(ByVal value As String)
            txtText.Text = value
        End Set
    End Property
#End Region

#Region " メソッド(処理群) "
    ''' <summary>
    ''' コントロール表示内容の必要部分が入力されているか判断します。
    ''' </summary>
    ''' <param name="fNoDeviceOK">未入力デバイスを許可するとき=True</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows Function IsInputOK(Optional ByVal fNoDeviceOK As Boolean = False) As Boolean
        ' An unused entry is not checked at all, so it always passes and its device text stays as
        ' typed.
        If chkUse.Checked Then
            '使用
            'デバイス確認
            Dim dev As String = PLCDev.RebuildDevice(txtDevice.Text, 0)
            Dim ng As Boolean = False
            If ValueType = ValueCompare.DataType.BIT Then
                ng = Not PLCDev.IsBitDev(dev) 'ビットデバイスか
            Else
                ng = Not PLCDev.IsWordAvailable(dev) 'ワードデバイスか
            End If
            If ng Then
                ' An unrecognized device is rejected unless fNoDeviceOK is True and the box is
                ' empty. Example: with fNoDeviceOK=True, empty text passes on, but non-empty text
                ' that fails the check still shows the message.
                If Not fNoDeviceOK OrElse (txtDevice.Text IsNot Nothing AndAlso txtDevice.Text <> "") Then
                    MessageBox.Show(Me, "認識できないデバイスです。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If

            '明らかに入力されていないとき
            ng = False
            ' In edit mode a combo with no selected item counts as missing; in display mode an
            ' empty label does.
            If chkUse._IsSelectable Then
                If cmbType.SelectedIndex < 0 Then ng = True
            Else
                If lblType.Text Is Nothing OrElse lblType.Text = "" Then ng = True
            End If

            If ng Then
                MessageBox.Show(Me, "未入力項目があります。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' When ucInfo's own check fails this returns False without a message here. The rebuilt
            ' device text is written back only after all checks, including ucInfo's, have passed.
            If Not ucInfo.IsInputOK(True) Then Return False

            '必要な編集をして終了
            txtDevice.Text = dev
        End If
        Return True
    End Function

    ''' <summary>
    ''' コントロールの表示モードを変更します。
    ''' </summary>
    ''' <param name="fFocus">True=編集モード , False=表示モード</param>
    ''' <remarks></remarks>
    Public Shadows Sub SetInputStyle(ByVal fFocus As Boolean)
        ' fFocus True is edit mode: the text box is 140 wide. In display mode it is 120 wide and
        ' btnText is visible.
        If fFocus Then
            txtText.Width = 140
        Else
            txtText.Width = 120
        End If

        btnText._IsSelectable = fFocus
        btnText.Visible = Not fFocus
        btnBack._IsSelectable = fFocus
        btnFore._IsSelectable = fFocus
        ' chkUse._IsSelectable is the mode flag read by ValueType, IsInputOK, SelectColor and the
        ' type-change handlers, so it must follow fFocus.
        chkUse._IsSelectable = fFocus
        btnDevice._IsSelectable = fFocus
        ' Only one of combo and label is visible at a time, matching the one ValueType reads.
        cmbType.Visible = fFocus
        lblType.Visible = Not fFocus

        ' ucInfo switches mode together with this control.
        ucInfo.SetInputStyle(fFocus)
    End Sub

    ''' <summary>
    ''' 色選択画面を起動します。
    ''' </summary>
    ''' <param name="fback">背景色=True</param>
    ''' <remarks></remarks>
    Private Sub SelectColor(ByVal fback As Boolean)
        '標準の設定値を読み込み
        Dim isNormal As Boolean = False
        Dim isShort As Boolean = False

        If EditStyle.ColorSelType = EditStyle.ColorSelection.Normal Then isNormal = True
        If KeyState.IsShift OrElse KeyState.IsCtrl Then isShort = True

        ' Shift or Ctrl swaps the dialog. frmSelectColor opens for the Normal style with Shift or
        ' Ctrl held, or for the other style without a modifier key.
        If isNormal = isShort Then
            'コンストラクタを使いたいので記述が多少長くなる
            Dim frm As frmSelectColor
            ' Both dialogs start from the current lblView color and write back only on OK, so
            ' cancelling leaves NormalBackColor or NormalForeColor unchanged; frmSelectColor also
            ' receives the edit-mode flag.
            If fback Then
                frm = New frmSelectColor(lblView.BackColor, chkUse._IsSelectable)
                frm.Text = "背景色の選択"
                If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    lblView.BackColor = frm.Color
                End If
            Else
                frm = New frmSelectColor(lblView.ForeColor, chkUse._IsSelectable)
                frm.Text = "文字色の選択"
                If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    lblView.ForeColor = frm.Color
                End If
            End If
            frm.Dispose()
        Else
            ' The ColorDialog comes from EditStyle.GetColorDialog and is seeded with the current
            ' color before it is shown.
            Dim dlg As ColorDialog = EditStyle.GetColorDialog
            If fback Then
                dlg.Color = lblView.BackColor
                If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    lblView.BackColor = dlg.Color
                End If
            Else
                dlg.Color = lblView.ForeColor
                If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    lblView.ForeColor = dlg.Color
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' KeyDownOKイベントを発行します。
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub OnKeyDownOK(ByVal e As EventArgs)
        RaiseEvent KeyDownOK(Me, e)
    End Sub
    ''' <summary>
    ''' KeyDownCancelイベントを発行します。
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub OnKeyDownCancel(ByVal e As EventArgs)
        RaiseEvent KeyDownCancel(Me, e)
    End Sub
#End Region

#Region " イベント処理 "
    ''' <summary>
    ''' 文字列入力画面を起動します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnText.Click
        ' The dialog receives the current text and the text box's MaxLength; the text changes only
        ' on OK.
        Dim frm As New frmInputText2("通常時表示文字列入力", txtText.Text, txtText.MaxLength)
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            txtText.Text = frm.ResultText
        End If
        frm.Close()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' 色選択画面を起動します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFore.Click, btnBack.Click
        ' One handler serves both color buttons. A button whose name contains "Back" edits the
        ' background, and any other button (btnFore) edits the text color, so renaming the buttons
        ' changes which color is edited.
        Dim bname As String = CType(sender, Button).Name
        SelectColor(bname.Contains("Back"))
    End Sub

    ''' <summary>
    ''' 使用時のみステータス設定項目をユーザー操作可能にします。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkUse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUse.CheckedChanged
        ' Disabling grpStatus blocks the status settings while the entry is unused; their values
        ' are kept.
        grpStatus.Enabled = chkUse.Checked
    End Sub

    ''' <summary>
    ''' デバイス指定ボタンからデバイスパネル画面を起動します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDevice.Click
        ' The device dialog is limited to bit devices for BIT and to word devices otherwise, the
        ' same split IsInputOK checks. The edit-mode flag is passed as btnDevice._IsSelectable,
        ' and only OK copies the chosen device back.
        Dim frm As frmDeviceDialog
        If ValueType = ValueCompare.DataType.BIT Then
            frm = New frmDeviceDialog(txtDevice.Text, btnDevice._IsSelectable, DeviceControl.LimitType.OnlyBit)
        Else
            frm = New frmDeviceDialog(txtDevice.Text, btnDevice._IsSelectable, DeviceControl.LimitType.OnlyWord)
        End If
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            txtDevice.Text = frm._Ctrl.Device
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' 編集モードでコンボボックスのデータ型を変更すると、それに合わせた範囲の選択ボタンの設定にします。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmbType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        ' Acts only in edit mode; lblType_TextChanged covers display mode.
        If Not chkUse._IsSelectable Then Exit Sub
        ' _TypeDic is built after InitializeComponent, so a change raised before then finds it
        ' Nothing and is ignored.
        If _TypeDic Is Nothing Then Exit Sub 'イニシャライズ対策
        If cmbType.SelectedIndex < 0 Then Exit Sub 'デフォルト(最初の文字列がセットされているとき)
        ' ValueType reads cmbType.Text here, so ucInfo receives the newly selected type.
        ucInfo.ValueType = ValueType
    End Sub

    ''' <summary>
    ''' 表示モードでラベルのデータ型を変更すると、それに合わせた範囲の最小値最大値の表示にします。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lblType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblType.TextChanged
        ' Mirror of the combo handler for display mode. An empty label is skipped instead of being
        ' sent on as the default type.
        If chkUse._IsSelectable Then Exit Sub
        If _TypeDic Is Nothing Then Exit Sub 'イニシャライズ対策
        If lblType.Text Is Nothing OrElse lblType.Text = "" Then Exit Sub 'デフォルト(文字列が与えられていないとき)
        ucInfo.ValueType = ValueType
    End Sub

    ''' <summary>
    ''' フォーカス所持コントロールのKeydown=Enterを親に伝えます。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FocusControl_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles txtDevice.KeyDown, btnDevice.KeyDown, cmbType.KeyDown, _
    btnText.KeyDown, btnBack.KeyDown, btnFore.KeyDown, chkUse.KeyDown, txtText.KeyDown
        ' Enter is left to the control when a combo's list is dropped down, so it picks the item,
        ' and when the sender is a button, so it presses it; otherwise it raises KeyDownOK. Escape
        ' always raises KeyDownCancel. Handled is set only when an event is raised.
        Dim cbtn As Button = TryCast(sender, Button)
        Dim ccmb As ComboBox = TryCast(sender, ComboBox)
        Select Case e.KeyCode
            Case Keys.Enter
                If ccmb IsNot Nothing AndAlso ccmb.DroppedDown Then Exit Select
                If cbtn IsNot Nothing Then Exit Select
                OnKeyDownOK(New EventArgs)
                e.Handled = True

            Case Keys.Escape
                OnKeyDownCancel(New EventArgs)
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' 入力制限をかけます。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txtDevice.KeyPress
        ' Only txtDevice is wired here. Characters KeyLimit.IsAscii rejects are dropped by setting
        ' Handled; any other sender name would pass unlimited.
        Dim txt As TextBox = CType(sender, TextBox)
        Select Case txt.Name
            Case "txtDevice"
                If Not KeyLimit.IsAscii(e.KeyChar) Then
                    e.Handled = True
                    Exit Select
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Relays ucInfo's Enter as this control's KeyDownOK, with this control as sender and a new
    ''' EventArgs.
    ''' </summary>
    Private Sub UserControlOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucInfo.KeyDownOK
        OnKeyDownOK(New System.EventArgs)
    End Sub
    ''' <summary>
    ''' Same relay for Escape, raised as KeyDownCancel.
    ''' </summary>
    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucInfo.KeyDownCancel
        OnKeyDownCancel(New System.EventArgs)
    End Sub
#End Region

#Region " シリアライズ "
    ''' <summary>
    ''' Designer serialization hook for AllData. It returns True as soon as any part differs from
    ''' the empty state (unused, no device, INT16, no judge entries, Value 0, Control and
    ''' ControlText colors, empty text), and False only when all match.
    ''' </summary>
    Private Function ShouldSerializeAllData() As Boolean
        Dim st As Status = AllData
        'デバイスの使用
        If st.Use Then Return True
        'デバイスの有無
        If st.Device <> "" Then Return True
        'デバイスの型
        If st.ValueType <> ValueCompare.DataType.INT16 Then Return True
        '判定情報
        If st.JudgeInfo.Count <> 0 Then Return True
        '判定用データ(何なのか不明だけど、あると困る?)
        If st.Value <> 0 Then Return True

        '一致していない時の背景色、文字色、文字列
        With st
            ' Color.Equals also compares known-color identity, so a color with the same ARGB as
            ' SystemColors.Control, built from numbers, still counts as changed.
            If Not .BackColor.Equals(SystemColors.Control) Then Return True
            If Not .ForeColor.Equals(SystemColors.ControlText) Then Return True
            If .Text <> "" Then Return True
        End With

        Return False
    End Function
    ''' <summary>
    ''' Designer reset hook paired with ShouldSerializeAllData. It assigns a new Status through the
    ''' AllData setter, so the controls take whatever values a new Status starts with.
    ''' </summary>
    Private Sub ResetAllData()
        AllData = New Status
    End Sub
#End Region

End Class
