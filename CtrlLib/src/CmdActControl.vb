' Provides an editor control for an ordered list of CmdAct commands, each holding an action type,
' a device and a value. The list is shown in lstCmd, and the selected entry is edited in grpAct.
' Editing has two modes chosen by SetInputStyle: focus controls (cmbType, txtData), or display
' labels (lblType, lblData). Edits go back to the list through UpdateItem, which first calls
' IsItemOK to validate them and normalise the device. IsInputOK then checks the whole list before
' a caller takes AllData. Action names come from the Description attributes on CmdAct.ActType, and
' _TypeDic maps each name to its position.
Imports System.Collections.Generic
Imports System.ComponentModel

Public Class CmdActControl

#Region "定数"
    Private Const DEFAULT_TYPE As String = "動作なし"
    ''' <summary>
    ''' Index 0 is treated as "no action": IsItemOK skips device and data checks for it, and
    ''' btnDevice_Click falls back to it when the type text cannot be resolved.
    ''' </summary>
    Private Const DEFAULT_TYPE_VALUE As Integer = 0
#End Region

#Region "イベント"
    ''' <summary>
    ''' Raised by FocusControl_KeyDown only when Enter has no pending edit to apply; buttons and an
    ''' open combo dropdown never raise it.
    ''' </summary>
    <Description("フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。")> _
    Public Event KeyDownOK(ByVal sender As Object, ByVal e As EventArgs)
    <Description("フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。")> _
    Public Event KeyDownCancel(ByVal sender As Object, ByVal e As EventArgs)
#End Region

#Region "メンバー変数"
    ''' <summary>
    ''' Maps each action description to its position in the attribute scan. ViewItems and UpdateItem
    ''' treat that position as the ActType value, so the field order and numbering of ActType must
    ''' agree.
    ''' </summary>
    Private _TypeDic As Dictionary(Of String, Integer)
    ''' <summary>
    ''' Owned by this control and handed out directly by AllData, so outside changes to it bypass
    ''' lstCmd until AllData is set again.
    ''' </summary>
    Private _Cmd As List(Of CmdAct)
#End Region

#Region "コンストラクタ"
    Public Sub New()
        Dim lstTyp As New List(Of String)
        Dim attr() As Object
        Dim i As Integer

        '初期化とメンバー変数値設定
        Call Me.InitializeComponent()

        '動作一覧取得
        For Each fld As Reflection.FieldInfo In GetType(CmdAct.ActType).GetFields
            ' Enum GetFields also returns the special value__ instance field, which has no
            ' Description attribute; the Length = 1 test skips it and any undescribed member.
            attr = fld.GetCustomAttributes(GetType(System.ComponentModel.DescriptionAttribute), False)
            If attr.Length = 1 Then
                lstTyp.Add(CType(attr(0), System.ComponentModel.DescriptionAttribute).Description)
            End If
        Next

        '設定
        Me.lblType._Item = lstTyp.ToArray

        '動作一覧設定
        Me.cmbType.Items.Clear()
        ' The combo box, lblType._Item and _TypeDic are all filled from the same list, so a combo
        ' index and a dictionary value refer to the same action.
        Me.cmbType.Items.AddRange(lstTyp.ToArray)

        Me._TypeDic = New Dictionary(Of String, Integer)
        For i = 0 To lstTyp.Count - 1
            Me._TypeDic.Add(lstTyp.Item(i), i)
        Next i

        ' Created after InitializeComponent, so handlers fired during initialisation must tolerate
        ' Nothing here, as the type-change handlers do for _TypeDic.
        Me._Cmd = New List(Of CmdAct)

    End Sub

#End Region

#Region "公開プロパティ"
    ''' <summary>
    ''' CmdActクラスのコレクションを指定します。
    ''' </summary>
    <Description("CmdActクラスのコレクションを指定します。")> _
    <Browsable(False)> _
    <Category("データ設定")> _
    Public Property AllData() As List(Of CmdAct)
        Get
            ' Returns the live list rather than a copy.
            Return Me._Cmd
        End Get
        Set(ByVal value As List(Of CmdAct))
            ' Assigning the control's own list back would otherwise be emptied by Clear before
            ' AddRange reads it, so it is copied first.
            If value Is Me._Cmd Then value = New List(Of CmdAct)(value)
            Me._Cmd.Clear()
            If value IsNot Nothing Then
                Me._Cmd.AddRange(value.ToArray)
            End If
            ' The list box is rebuilt in full, and the first entry is selected so that grpAct
            ' shows it; with an empty list the previous selection state is left as it is.
            Me.ViewToListBox(Me._Cmd)
            If 0 < Me._Cmd.Count Then
                Me.lstCmd.SelectedIndex = 0
            End If
        End Set
    End Property
#End Region

#Region "公開メソッド"
    ''' <summary>
    ''' 全コマンドの入力値をチェックします。
    ''' </summary>
    ''' <param name="fBitOnOff">BitOnOff動作の有無</param>
    Public Function IsInputOK(ByRef fBitOnOff As Boolean) As Boolean
        ' Returns False whenever the edit fields differ from the selected command, even after
        ' applying them. A caller therefore only gets True once every edit has been committed and
        ' the whole list passes.
        Dim i As Integer
        Dim isOutOfRange As Boolean

        '編集中アイテムの反映
        If 0 < Me._Cmd.Count AndAlso Not Me.IsSameItem Then
            ' IsItemOK shows its own message on failure, so the only message here comes from the
            ' per-command checks below.
            If Me.IsItemOK Then
                Call Me.UpdateItem()
            End If
            Return False
        End If

        ' ByRef output: set True when at least one command uses BitOnOff; it is cleared here even
        ' if validation fails later.
        fBitOnOff = False
        For i = 0 To Me._Cmd.Count - 1
            With Me._Cmd.Item(i)
                If .Action <> CmdAct.ActType.NOP Then
                    If .Action = CmdAct.ActType.BitOnOff Then
                        fBitOnOff = True
                    End If
                    'デバイス
                    Select Case .Action
                        Case CmdAct.ActType.BitOnOff, CmdAct.ActType.BitSet, _
                            CmdAct.ActType.BitReset, CmdAct.ActType.BitReverse
                            If Not PLCDev.IsBitDev(.Device) Then
                                ' Messages give a one-based position and the total; the third of
                                ' five commands shows "[3/5]".
                                MessageBox.Show(Me, "[" & (i + 1).ToString & "/" & Me._Cmd.Count.ToString & "] 認識できないビットデバイスです。", _
                                    "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Return False
                            End If
                        Case Else
                            ' Every non-NOP action that is not one of the four bit actions must
                            ' name a word device, including actions not listed in the data checks
                            ' below.
                            If Not PLCDev.IsWordAvailable(.Device) Then
                                MessageBox.Show(Me, "[" & (i + 1).ToString & "/" & Me._Cmd.Count.ToString & "] 認識できないワードデバイスです。", _
                                    "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Return False
                            End If
                    End Select
                    'データ
                    isOutOfRange = False
                    ' Only the four Data actions get a range check; other actions pass with
                    ' isOutOfRange left False.
                    Select Case .Action
                        Case CmdAct.ActType.DataINT16
                            If .Value < -32768 OrElse .Value > 32767 Then
                                isOutOfRange = True
                            End If
                        Case CmdAct.ActType.DataUINT16
                            If .Value < 0 OrElse .Value > 65535 Then
                                isOutOfRange = True
                            End If
                        Case CmdAct.ActType.DataINT32
                            If .Value < Integer.MinValue OrElse .Value > Integer.MaxValue Then
                                isOutOfRange = True
                            End If
                        Case CmdAct.ActType.DataUINT32
                            ' UINT32 values are stored in signed form and compared after
                            ' DataConvert.S2U, matching how MakeViewItemString and IsItemOK read
                            ' them.
                            If DataConvert.S2U(.Value) < 0UI OrElse DataConvert.S2U(.Value) > UInt32.MaxValue Then
                                isOutOfRange = True
                            End If
                    End Select
                    If isOutOfRange Then
                        MessageBox.Show(Me, "[" & (i + 1).ToString & "/" & Me._Cmd.Count.ToString & "] データが範囲外です。", _
                            "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
            End With
        Next i

        'デバイス更新
        For i = 0 To Me._Cmd.Count - 1
            If Me._Cmd.Item(i).Action <> CmdAct.ActType.NOP Then
                ' Devices are stored in the form PLCDev.RebuildDevice produces with argument 0,
                ' the same form IsSameItem and IsItemOK compare against; this runs only after
                ' every command has passed.
                Me._Cmd.Item(i).Device = PLCDev.RebuildDevice(Me._Cmd.Item(i).Device, 0)
            End If
        Next i
        Return True
    End Function

    ''' <summary>
    ''' 入力スタイルを設定します。
    ''' </summary>
    ''' <param name="fFocus">フォーカス有コントロールで入力する場合はTrue</param>
    Public Sub SetInputStyle(ByVal fFocus As Boolean)
        ' btnUp._IsSelectable also serves as the mode flag read by UpdateItem, IsItemOK and
        ' IsSameItem, so it must stay in step with which type and data controls are visible.
        Me.btnUp._IsSelectable = fFocus
        Me.btnDown._IsSelectable = fFocus
        Me.btnAdd._IsSelectable = fFocus
        Me.btnRemove._IsSelectable = fFocus
        ' Focus mode edits through cmbType, txtData and btnData; label mode shows lblType and
        ' lblData instead and keeps btnData hidden.
        Me.cmbType.Visible = fFocus
        Me.lblType.Visible = Not fFocus
        Me.btnDevice._IsSelectable = fFocus
        Me.txtData.Visible = fFocus
        Me.lblData.Visible = Not fFocus
        Me.btnData.Visible = fFocus
        Me.btnApply._IsSelectable = fFocus
    End Sub
#End Region

#Region "プライベートメソッド"
    ''' <summary>
    ''' コマンドリストの設定をコントロールに反映します。
    ''' </summary>
    Private Sub ViewToListBox(ByVal cmd As List(Of CmdAct))
        With Me.lstCmd
            ' BeginUpdate/EndUpdate keep the list box from repainting once per added row.
            .BeginUpdate()
            With .Items
                .Clear()
                For Each act As CmdAct In cmd
                    .Add(Me.MakeViewItemString(act))
                Next act
            End With
            .EndUpdate()
        End With
    End Sub

    ''' <summary>
    ''' 表示用文字列を作成します。
    ''' </summary>
    Private Function MakeViewItemString(ByVal act As CmdAct) As String
        ' Builds "ActionName,Device, Value" using the enum member name, not the Description shown
        ' in the type selector.
        Dim str As New System.Text.StringBuilder(64)
        With act
            str.Append(.Action.ToString & ",")
            str.Append(.Device & ", ")
            If .Action <> CmdAct.ActType.DataUINT32 Then
                str.Append(.Value.ToString)
            Else
                ' DataUINT32 values go through DataConvert.S2U so the row shows the unsigned
                ' reading of the stored signed value.
                str.Append(DataConvert.S2U(.Value).ToString)
            End If
        End With
        Return str.ToString
    End Function

    ''' <summary>
    ''' 選択中のコマンドリストのアイテムの設定をコントロールに反映します。
    ''' </summary>
    ''' <param name="act">設定する、CmdActクラス</param>
    Private Sub ViewItems(ByVal act As CmdAct)
        ' Finds the description whose index equals the action value and writes it to both cmbType
        ' and lblType; the text change can raise the type handlers, which reset lblData's data
        ' type.
        For Each kvp As KeyValuePair(Of String, Integer) In Me._TypeDic
            If kvp.Value = act.Action Then
                Me.cmbType.Text = kvp.Key
                Me.lblType.Text = kvp.Key
            End If
        Next
        Me.txtDevice.Text = act.Device
        ' The value is set after the type text, so it goes into lblData with the data type chosen
        ' for this action; txtData then copies lblData's formatted text.
        Me.lblData._Data.Value = act.Value
        Me.txtData.Text = Me.lblData.Text
    End Sub

    ''' <summary>
    ''' データタイプ変更時のデータ入力コントロールの設定
    ''' </summary>
    Private Sub SetupControlByDataTypeChanged(ByVal typ As CmdAct.ActType)
        ' Sets the data type and limits that IsItemOK checks against and that lblData uses for
        ' input.
        With Me.lblData._Data
            Select Case typ
                Case CmdAct.ActType.DataINT16
                    .DataType = DevData.DatType.INT16
                    .Minimum = -32768
                    .Maximum = 32767
                Case CmdAct.ActType.DataUINT16
                    .DataType = DevData.DatType.UINT16
                    .Minimum = 0
                    .Maximum = 65535
                Case CmdAct.ActType.DataUINT32
                    .DataType = DevData.DatType.UINT32
                    .Minimum = 0
                    .Maximum = UInt32.MaxValue
                ' NOP and the bit actions also land here and get the INT32 setup.
                Case Else   'DataINT32
                    .DataType = DevData.DatType.INT32
                    .Minimum = Int32.MinValue
                    .Maximum = Int32.MaxValue
            End Select
        End With
    End Sub

    ''' <summary>
    ''' 変更時に選択中のコマンドリストのアイテムを更新します。
    ''' </summary>
    Private Sub UpdateItem()
        Dim cmdIdx As Integer = Me.lstCmd.SelectedIndex

        ' Nothing is written when no row is selected.
        If cmdIdx < 0 Then Exit Sub
        '入力値項目チェック メッセージ
        If Me.IsItemOK = False Then Exit Sub

        With Me._Cmd.Item(cmdIdx)
            If Me.btnUp._IsSelectable Then
                ' The dictionary lookup cannot fail here, because IsItemOK has already resolved
                ' the same text.
                .Action = Me._TypeDic(Me.cmbType.Text)
            Else
                .Action = Me._TypeDic(Me.lblType.Text)
            End If
            .Device = Me.txtDevice.Text
            ' The value comes from lblData._Data, which IsItemOK (focus mode) or btnData_Click has
            ' already loaded from the input.
            .Value = Me.lblData._Data.Value
        End With

        ' Only the edited row's text is replaced, which keeps the selection and the other rows
        ' unchanged.
        Me.lstCmd.Items.Item(cmdIdx) = Me.MakeViewItemString(Me._Cmd.Item(cmdIdx))
    End Sub

    ''' <summary>
    ''' 入力項目チェック
    ''' </summary>
    Private Function IsItemOK() As Boolean
        Dim isNonInput As Boolean = False
        Dim inputDev As String
        Dim i As Integer
        With Me
            ' Focus mode also requires data text and a combo selection; label mode only requires
            ' type text and a device, since the data is held in lblData.
            If Me.btnUp._IsSelectable Then
                If .cmbType.SelectedIndex < 0 OrElse .txtDevice.Text Is Nothing OrElse _
                    .txtDevice.Text = "" OrElse .txtData.Text Is Nothing OrElse .txtData.Text = "" Then
                    isNonInput = True
                End If
                ' On success i receives the action index used by the device and data checks; if
                ' the lookup fails, the method returns through the "未入力" message before i is used.
                If Not ._TypeDic.TryGetValue(.cmbType.Text, i) Then
                    isNonInput = True
                End If
            Else
                If .lblType.Text Is Nothing OrElse .lblType.Text = "" OrElse .txtDevice.Text Is Nothing OrElse .txtDevice.Text = "" Then
                    isNonInput = True
                End If
                If Not ._TypeDic.TryGetValue(.lblType.Text, i) Then
                    isNonInput = True
                End If
            End If
        End With
        If isNonInput Then
            MessageBox.Show(Me, "未入力項目があります。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        '
        'デバイス
        '
        inputDev = PLCDev.RebuildDevice(Me.txtDevice.Text, 0)
        ' Indices 1 to 4 are checked as bit devices and higher ones as word devices with a data
        ' range check; index 0 skips both.
        If i <> DEFAULT_TYPE_VALUE Then
            '動作
            If i <= 4 Then
                'ビット
                If Not PLCDev.IsBitDev(inputDev) Then
                    MessageBox.Show(Me, "認識できないビットデバイスです。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            Else
                'ワード
                If Not PLCDev.IsWordAvailable(inputDev) Then
                    MessageBox.Show(Me, "認識できないワードデバイスです。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
                'データ
                With Me.lblData._Data
                    If Me.btnUp._IsSelectable Then
                        ' In focus mode the typed text is parsed into lblData._Data here, so the
                        ' range check and a following UpdateItem see the typed value.
                        .SetValue(Me.txtData.Text)
                    End If
                    If Not i = CmdAct.ActType.DataUINT32 Then
                        If .Value < .Minimum OrElse .Value > .Maximum Then
                            MessageBox.Show(Me, "データが範囲外です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return False
                        End If
                    Else
                        ' For UINT32 the stored signed value is converted with S2U before
                        ' comparing, so a large unsigned value stored as a negative number is
                        ' tested in its unsigned form.
                        If DataConvert.S2U(.Value) < .Minimum OrElse DataConvert.S2U(.Value) > .Maximum Then
                            MessageBox.Show(Me, "データが範囲外です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return False
                        End If
                    End If
                End With
            End If
        End If
        '入力デバイス更新
        Me.txtDevice.Text = inputDev
        Return True
    End Function

    ''' <summary>
    ''' 変更前後で選択中のコマンドリストのアイテムが同じ設定かチェックします。
    ''' </summary>
    Private Function IsSameItem() As Boolean
        Dim i As Integer
        ' Compares the edit fields with the stored command; any unresolved type text or missing
        ' selection counts as "different".
        Dim cmdIdx As Integer = Me.lstCmd.SelectedIndex

        If cmdIdx < 0 Then Return False

        With Me._Cmd.Item(cmdIdx)
            If Me.btnUp._IsSelectable Then
                If Not Me._TypeDic.TryGetValue(Me.cmbType.Text, i) Then
                    Return False
                Else
                    ' This also loads txtData into lblData._Data, so the value comparison below
                    ' and a following UpdateItem use the typed text.
                    Me.lblData._Data.SetValue(Me.txtData.Text)
                End If
            Else
                If Not Me._TypeDic.TryGetValue(Me.lblType.Text, i) Then
                    Return False
                End If
            End If
            If Not .Action = i Then Return False
            ' The device text is normalised before comparing, because stored devices are already
            ' in RebuildDevice form.
            If .Device <> PLCDev.RebuildDevice(Me.txtDevice.Text, 0) Then Return False
            If .Value <> Me.lblData._Data.Value Then Return False
        End With
        Return True
    End Function
#End Region

#Region "オーバーライドメソッド"
    Protected Overridable Sub OnKeyDownOK(ByVal e As System.EventArgs)
        RaiseEvent KeyDownOK(Me, e)
    End Sub

    Protected Overridable Sub OnKeyDownCancel(ByVal e As System.EventArgs)
        RaiseEvent KeyDownCancel(Me, e)
    End Sub
#End Region

#Region "コントロールイベント"
    ''' <summary>
    ''' lstCmd.SelectedIndexChanged > Me.grpActの設定
    ''' </summary>
    Private Sub lstCmd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles lstCmd.SelectedIndexChanged
        'グループ設定
        If Me.lstCmd.SelectedIndex < 0 Then
            ' With no selection the edit group is disabled, so its controls cannot edit a missing
            ' command.
            Me.grpAct.Enabled = False
            Exit Sub
        End If
        ' The edit controls are refreshed from the stored command; any unapplied edit to the
        ' previous row is discarded.
        Call Me.ViewItems(Me._Cmd.Item(Me.lstCmd.SelectedIndex))
        Me.grpAct.Enabled = True
    End Sub

    ''' <summary>
    ''' ボタン;btnUp > コマンドリストのアイテムの順を上に上げます。
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim act As CmdAct
        Dim strList As String
        Dim cmdIdx As Integer = Me.lstCmd.SelectedIndex

        ' Index 0 cannot move up and -1 means no selection.
        If cmdIdx < 1 Then Exit Sub
        '一つ上へ
        act = CType(Me._Cmd.Item(cmdIdx).Clone, CmdAct)
        Me._Cmd.RemoveAt(cmdIdx)
        Me._Cmd.Insert(cmdIdx - 1, act)
        '
        strList = CStr(Me.lstCmd.Items.Item(cmdIdx))
        Me.lstCmd.Items.RemoveAt(cmdIdx)
        Me.lstCmd.Items.Insert(cmdIdx - 1, strList)
        Me.lstCmd.SelectedIndex = cmdIdx - 1
    End Sub

    ''' <summary>
    ''' ボタン;btnDown > コマンドリストのアイテムの順を下に下げます。
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Dim act As CmdAct
        Dim strList As String
        Dim cmdIdx As Integer = Me.lstCmd.SelectedIndex

        If cmdIdx < 0 Then Exit Sub
        ' The last entry cannot move down.
        If cmdIdx = Me._Cmd.Count - 1 Then Exit Sub
        '一つ下へ
        act = CType(Me._Cmd.Item(cmdIdx).Clone, CmdAct)
        Me._Cmd.RemoveAt(cmdIdx)
        Me._Cmd.Insert(cmdIdx + 1, act)
        '
        strList = CStr(Me.lstCmd.Items.Item(cmdIdx))
        Me.lstCmd.Items.RemoveAt(cmdIdx)
        Me.lstCmd.Items.Insert(cmdIdx + 1, strList)
        Me.lstCmd.SelectedIndex = cmdIdx + 1
    End Sub

    ''' <summary>
    ''' ボタン;btnAdd > コマンドリストのアイテムを追加します。
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim act As New CmdAct

        ' A default CmdAct is appended, and selecting it makes lstCmd_SelectedIndexChanged load it
        ' into the edit controls.
        Me._Cmd.Add(act)
        Me.lstCmd.Items.Add(Me.MakeViewItemString(act))
        Me.lstCmd.SelectedIndex = Me._Cmd.Count - 1
    End Sub

    ''' <summary>
    ''' ボタン;btnRemove > コマンドリストの選択中アイテムを削除します。
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim cmdIdx As Integer = Me.lstCmd.SelectedIndex

        If cmdIdx < 0 Then Exit Sub
        Me._Cmd.RemoveAt(cmdIdx)
        Me.lstCmd.Items.RemoveAt(cmdIdx)
        ' After removing the last row the selection moves to the new last row; removing index 2 of
        ' three selects index 1. When the list becomes empty the index becomes -1 and nothing is
        ' selected.
        If cmdIdx > Me._Cmd.Count - 1 Then
            cmdIdx = cmdIdx - 1
        End If
        Me.lstCmd.SelectedIndex = cmdIdx
    End Sub

    ''' <summary>
    ''' cmbType.SelectedIndexChanged > Me.lblData.Dataの設定
    ''' </summary>
    Private Sub cmbType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles cmbType.SelectedIndexChanged
        Dim act As Integer

        ' Guards against the event firing before the constructor has created _TypeDic.
        If Me._TypeDic Is Nothing Then Exit Sub
        If Me.cmbType.SelectedIndex < 0 Then Exit Sub
        If Me._TypeDic.TryGetValue(Me.cmbType.Text, act) Then
            'データ入力変更タイプに設定
            Call Me.SetupControlByDataTypeChanged(act)
        End If
    End Sub

    ''' <summary>
    ''' lblType.TextChanged > Me.lblData.Dataの設定
    ''' </summary>
    Private Sub lblType_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblType.TextChanged
        Dim act As Integer

        If Me._TypeDic Is Nothing Then Exit Sub
        ' Type changes with no valid label selection are ignored.
        If Me.lblType._SelectedIndex < 0 Then Exit Sub
        If Me._TypeDic.TryGetValue(Me.lblType.Text, act) Then
            'データ入力変更タイプに設定
            Call Me.SetupControlByDataTypeChanged(act)
        End If
    End Sub

    ''' <summary>
    ''' ボタン;btnDevice > デバイス入力フォームを表示します。
    ''' </summary>
    Private Sub btnDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDevice.Click
        Dim f As frmDeviceDialog
        Dim act As Integer

        If Me.btnDevice._IsSelectable Then
            ' The mode flag picks which type control to read; unknown text falls back to
            ' DEFAULT_TYPE_VALUE, and the dialog then gets LimitType.None.
            If Not Me._TypeDic.TryGetValue(Me.cmbType.Text, act) Then
                act = DEFAULT_TYPE_VALUE
            End If
        Else
            If Not Me._TypeDic.TryGetValue(Me.lblType.Text, act) Then
                act = DEFAULT_TYPE_VALUE
            End If
        End If
        ' The dialog's device list is restricted to bit or word devices to match the selected
        ' action.
        Select Case act
            Case CmdAct.ActType.BitOnOff, CmdAct.ActType.BitReset, _
                CmdAct.ActType.BitReverse, CmdAct.ActType.BitSet
                f = New frmDeviceDialog(Me.txtDevice.Text, Me.btnDevice._IsSelectable, DeviceControl.LimitType.OnlyBit)
            Case CmdAct.ActType.DataINT16, CmdAct.ActType.DataINT32, CmdAct.ActType.DataUINT16, CmdAct.ActType.DataUINT32
                f = New frmDeviceDialog(Me.txtDevice.Text, Me.btnDevice._IsSelectable, DeviceControl.LimitType.OnlyWord)
            Case Else
                f = New frmDeviceDialog(Me.txtDevice.Text, Me.btnDevice._IsSelectable, DeviceControl.LimitType.None)
        End Select
        If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.txtDevice.Text = f._Ctrl.Device
        End If
        ' The modal form is disposed here because ShowDialog does not dispose it on close.
        f.Dispose()
        f = Nothing
    End Sub

    ''' <summary>
    ''' ボタン;btnData > テンキー入力画面を表示します。
    ''' </summary>
    Private Sub btnData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnData.Click
        With Me.lblData
            ' The current text is loaded first so the input screen starts from it; the box is
            ' updated only when InputValueAndWriteToPLC returns True.
            ._Data.SetValue(Me.txtData.Text)
            If ._Data.InputValueAndWriteToPLC(Me) Then
                Me.txtData.Text = .Text
            End If
        End With
    End Sub

    ''' <summary>
    ''' btnApply > Me.lstCmd.Itemの更新
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' Applies the edit fields to the selected command, with IsItemOK's messages on invalid
        ' input.
        Call Me.UpdateItem()
    End Sub

    ''' <summary>
    ''' コントロール;各 > KeyDownOK/KeyDownCancel イベントを発生する為の処理
    ''' </summary>
    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        btnUp.KeyDown, btnDown.KeyDown, btnData.KeyDown, btnDevice.KeyDown, btnAdd.KeyDown, btnRemove.KeyDown, _
        cmbType.KeyDown, txtDevice.KeyDown, txtData.KeyDown, btnApply.KeyDown, lstCmd.KeyDown
        Dim btn As Button = TryCast(sender, Button)
        Dim cmbBox As ComboBox = TryCast(sender, ComboBox)
        Dim txtBox As TextBox = TryCast(sender, TextBox)

        Select Case e.KeyCode
            Case Keys.Enter
                'コンボボックスがドロップダウンの場合
                If cmbBox IsNot Nothing AndAlso cmbBox.DroppedDown Then Exit Sub
                'ボタンの場合はClickイベントとする
                If btn IsNot Nothing Then Exit Sub
                ' Enter in a combo or text box with a pending edit applies it instead of raising
                ' KeyDownOK; a second Enter, now with nothing pending, raises it.
                If (cmbBox IsNot Nothing Or txtBox IsNot Nothing) AndAlso Not Me.IsSameItem Then
                    Call Me.UpdateItem()
                    e.Handled = True
                    Exit Sub
                End If
                Call Me.OnKeyDownOK(New System.EventArgs)
                e.Handled = True
            Case Keys.Escape
                ' Escape raises KeyDownCancel from every hooked control, including buttons and an
                ' open combo box.
                Call Me.OnKeyDownCancel(New System.EventArgs)
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' テキストボックスの入力キーチェック
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtDevice.KeyPress, txtData.KeyPress
        Dim ctl As TextBox = CType(sender, TextBox)

        ' Filtering is chosen by the control's Name string, so renaming txtDevice would move it to
        ' the numeric filter.
        Select Case ctl.Name
            Case "txtDevice"
                If Not KeyLimit.IsAscii(e.KeyChar) Then
                    e.Handled = True
                End If
            Case Else
                ' txtData accepts only KeyLimit.IsNumber characters, unless Ctrl is held.
                If Not KeyLimit.IsNumber(e.KeyChar) AndAlso Not KeyState.IsCtrl Then
                    e.Handled = True
                End If
        End Select
    End Sub
#End Region

#Region "シリアライズ"
    ''' <summary>
    ''' Found by name by the Windows Forms designer: an empty list is not written to designer code.
    ''' </summary>
    Private Function ShouldSerializeAllData() As Boolean
        If Me.AllData.Count = 0 Then Return False
        Return True
    End Function

    Private Sub ResetAllData()
        ' Used by the designer's reset command; AllData's setter clears the list and refreshes
        ' lstCmd.
        Me.AllData = New List(Of CmdAct)
    End Sub
#End Region

End Class
