' A Windows Forms user control that edits a list of CompareInformation entries, each holding a use
' flag, a device, a data type, a match condition, a judge value, a display text and two colours.
' AllData loads entries into the shared _Info list, and ViewToListBox renders them through
' MakeViewItemString. Selecting a row calls ViewItems to load the editors, and UpdateItem writes
' them back after IsItemOK passes. SetInputStyle switches between combo and text-box input and
' read-only labels, and every other method reads that mode back from btnUp._IsSelectable. _TypeDic
' and _MatchDic turn display strings into table positions, which are cast straight to the
' ValueCompare enums.
Imports System.Text

Public Class CompareInformationControl

    Private Const DEFAULT_TYPE As String = "符号付2Byte整数"
    ''' <summary>
    ''' Fallback type index, used when the type text is not a key of _TypeDic; elsewhere index 0 is
    ''' the one treated as the bit type.
    ''' </summary>
    Private Const DEFAULT_TYPE_VALUE As Integer = 1

    ''' <summary>フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。</summary>
    <System.ComponentModel.Description("フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。")> _
    Public Event KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。</summary>
    <System.ComponentModel.Description("フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。")> _
    Public Event KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>比較条件の文字列とインデックス値の関係</summary>
    Private _MatchDic As Dictionary(Of String, Integer)
    ''' <summary>比較に用いるデータ型種類の文字列とインデックス値の関係</summary>
    Private _TypeDic As Dictionary(Of String, Integer)
    ''' <summary>判定値</summary>
    Private _Value As Integer
    ''' <summary>比較検査情報</summary>
    Private _Info As List(Of CompareInformation)

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        InitializeComponent()

        ' この呼び出しは、Windows フォーム デザイナで必要です。

        '組み込みアイテムをコレクションに設定
        Dim matchs() As String = ValueCompare.GetMatchStringTable()
        ' Each string's position in these tables is later cast directly to ValueCompare.DataType
        ' or ValueCompare.Matching, so the table order must match the enum values.
        Dim types() As String = ValueCompare.GetDataTypeStringTable()

        ' The labels get the same tables as the combos, so display mode and input mode use
        ' identical strings.
        lblMatch._Item = matchs
        lblType._Item = types

        cmbMatch.Items.Clear()
        cmbMatch.Items.AddRange(matchs)
        cmbType.Items.Clear()
        cmbType.Items.AddRange(types)


        ' Dictionary.Add throws on a repeated key, so each table must hold unique strings.
        _MatchDic = New Dictionary(Of String, Integer)
        For i As Integer = 0 To matchs.Length - 1
            _MatchDic.Add(matchs(i), i)
        Next
        _TypeDic = New Dictionary(Of String, Integer)
        For i As Integer = 0 To types.Length - 1
            _TypeDic.Add(types(i), i)
        Next

        ' This one list instance lives for the whole control; the AllData getter hands it out and
        ' the setter refills it rather than replacing it.
        _Info = New List(Of CompareInformation)
    End Sub

    <System.ComponentModel.Category("ステータス判定"), _
    System.ComponentModel.Browsable(False), _
    System.ComponentModel.Description("CompareInformationクラスのコレクションを指定します。")> _
    Public Property AllData() As List(Of CompareInformation)
        Get
            ' Returns the live internal list, so a caller that edits it changes the data but not
            ' the list box until AllData is set again.
            Return _Info
        End Get
        Set(ByVal value As List(Of CompareInformation))
            ' The getter returns this same list, so that list is copied before Clear empties it.
            If value Is _Info Then value = New List(Of CompareInformation)(value)
            ' Clearing and refilling keeps the same list instance that the getter returned
            ' earlier; a Nothing value leaves it empty.
            _Info.Clear()

            If value IsNot Nothing Then
                _Info.AddRange(value.ToArray)
            End If

            ' Rebuilds every row from scratch, so the rows stay index-aligned with _Info.
            ViewToListBox(_Info)

            If _Info.Count > 0 Then
                ' Selecting row 0 fires lstCmd_SelectedIndexChanged, which loads the first entry
                ' into the editors.
                lstInfo.SelectedIndex = 0
            End If
        End Set
    End Property


    Private Sub ViewToListBox( _
                        ByVal info As List(Of CompareInformation))

        'ListBox再描画
        With lstInfo
            ' BeginUpdate and EndUpdate hold back repainting until every row has been added.
            .BeginUpdate()
            With .Items
                .Clear()
                For Each ci As CompareInformation In info
                    .Add(MakeViewItemString(ci))
                Next
            End With
            .EndUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Builds the row text: for example, Use True, Device "D100", Equal, INT16, judge value 5 and
    ''' text "abc" give "Use, D100=5, abc".
    ''' </summary>
    Private Function MakeViewItemString(ByVal ci As CompareInformation) As String
        Dim result As New StringBuilder(64)
        With ci
            If .Use Then
                result.Append("Use, ")
            Else
                result.Append("N/U, ")
            End If

            result.Append(.Device)

            '選択された判定条件
            Select Case .JudgeType
                ' An unlisted JudgeType appends nothing, so the device runs straight into the
                ' value.
                Case ValueCompare.Matching.Equal
                    result.Append("=")
                Case ValueCompare.Matching.NotEqual
                    result.Append("<>")
                Case ValueCompare.Matching.LessThan
                    result.Append("<")
                Case ValueCompare.Matching.Below
                    result.Append("<=")
                Case ValueCompare.Matching.MoreThan
                    result.Append(">")
                Case ValueCompare.Matching.Above
                    result.Append(">=")
            End Select

            Select Case .ValueType
                Case ValueCompare.DataType.BIT
                    ' For BIT, 0 shows "Off" and any other value shows "On".
                    If .JudgeValue = 0 Then
                        result.Append("Off")
                    Else
                        result.Append("On")
                    End If
                Case ValueCompare.DataType.INT16, _
                     ValueCompare.DataType.UINT16, _
                     ValueCompare.DataType.INT32
                    result.Append(.JudgeValue.ToString)
                Case ValueCompare.DataType.UINT32
                    ' UINT32 and FLT values are held in an Integer and pass through the
                    ' DataConvert helpers before formatting.
                    result.Append(DataConvert.S2U(.JudgeValue).ToString)
                Case ValueCompare.DataType.FLT
                    result.Append(DataConvert.DoubleWord2Single(.JudgeValue).ToString)
            End Select
            result.Append(", " + .Text)
        End With
        Return result.ToString
    End Function


    'データをコントロールに表示
    Private Sub ViewItems(ByVal ci As CompareInformation)
        chkUse.Checked = ci.Use
        txtDevice.Text = ci.Device

        'データ型 辞書はTypeがKey,インデックスがValue
        For Each kvp As KeyValuePair(Of String, Integer) In _TypeDic
            ' Searches the dictionary by value; if no entry matches, the combo and label keep
            ' their previous text.
            If kvp.Value = ci.ValueType Then
                ' Changing this text can fire cmbType_SelectedIndexChanged in input mode, and
                ' lblType_TextChanged in display mode, which reset the judge value's type and
                ' range before the value is set below.
                cmbType.Text = kvp.Key
                lblType.Text = kvp.Key
            End If
        Next

        '比較条件 辞書はTypeがKey,インデックスがValue
        For Each kvp As KeyValuePair(Of String, Integer) In _MatchDic
            If kvp.Value = ci.JudgeType Then
                cmbMatch.Text = kvp.Key
                lblMatch.Text = kvp.Key
            End If
        Next

        '判定値
        lblJudgeValue._Data.Value = ci.JudgeValue
        ' The text box copies the label's rendering of the new value, so both show the same text.
        txtJudgeValue.Text = lblJudgeValue.Text

        '色
        lblView.BackColor = ci.BackColor
        ' lblView holds the colours between edits; UpdateItem and IsSameItem read them back from
        ' here.
        lblView.ForeColor = ci.ForeColor

        'コメント
        txtText.Text = ci.Text
    End Sub


    'データタイプ変更によるコントロール書き換え
    ' 判定値のDevDataオブジェクトを書き換える
    Private Sub SetupControlByDataTypeChanged(ByVal typ As ValueCompare.DataType)
        ' Sets the judge value's storage type and allowed range, which IsItemOK later checks
        ' against Minimum and Maximum.
        With lblJudgeValue._Data
            Select Case typ
                Case ValueCompare.DataType.BIT
                    ' BIT is stored as INT16 but limited to 0 through 1.
                    .DataType = DevData.DatType.INT16
                    .Minimum = 0
                    .Maximum = 1
                Case ValueCompare.DataType.INT16
                    .DataType = DevData.DatType.INT16
                    .Minimum = Int16.MinValue
                    .Maximum = Int16.MaxValue
                Case ValueCompare.DataType.UINT16
                    .DataType = DevData.DatType.UINT16
                    .Minimum = 0
                    .Maximum = UInt16.MaxValue
                Case ValueCompare.DataType.INT32
                    .DataType = DevData.DatType.INT32
                    .Minimum = Int32.MinValue
                    .Maximum = Int32.MaxValue
                Case ValueCompare.DataType.UINT32
                    .DataType = DevData.DatType.UINT32
                    .Minimum = 0
                    .Maximum = UInt32.MaxValue
                Case ValueCompare.DataType.FLT
                    .DataType = DevData.DatType.FLT
                    ' Single.MinValue is the most negative Single, so this range spans negative
                    ' and positive values.
                    .Minimum = Single.MinValue
                    .Maximum = Single.MaxValue
                Case Else
                    ' Any unlisted type falls back to the full INT16 range.
                    .DataType = DevData.DatType.INT16
                    .Minimum = Int16.MinValue
                    .Maximum = Int16.MaxValue
            End Select
        End With
    End Sub


    '再利用できるように公開メソッド化　外部オブジェクトが入力チェックに用いる
    Public Function IsInputOK( _
                Optional ByVal fNoDeviceOK As Boolean = False _
                ) As Boolean
        '選択中データと設定値が異なれば、比較される単一データが現在のコントロールの入力内容と異なるため
        '入力値チェックすると現在のコントロールの入力内容に対してチェックが行われてしまう。
        If _Info.Count > 0 AndAlso IsSameItem() = False Then
            ' When the editors differ from the selected entry, the edit is validated and written
            ' back, but False is still returned, so the caller must check again. IsItemOK shows
            ' its own message when it rejects the edit.
            If IsItemOK(fNoDeviceOK) Then
                UpdateItem(fNoDeviceOK)
            End If
            Return False
        End If

        '重複した情報が有ればエラー
        For i As Integer = 0 To _Info.Count - 2
            For j As Integer = i + 1 To _Info.Count - 1
                If _Info(i).Equals(_Info(j)) Then
                    ' Positions are shown 1-based: a clash between indexes 0 and 2 reads
                    ' "1番目と3番目".
                    MessageBox.Show(Me, (i + 1).ToString() + _
                        "番目と" + (j + 1).ToString() + "番目が同じ設定値です。", _
                        "入力値チェック", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Exclamation _
                        )
                    Return False
                End If
            Next
        Next


        '入力値がデータタイプによって決まる範囲にあるかをチェック
        Dim fOutSide As Boolean
        ' Checks each stored entry against its type's range; only the first entry out of range is
        ' reported.
        For i As Integer = 0 To _Info.Count - 1
            fOutSide = False

            With _Info(i)
                ' The bounds are Doubles so that UInt32.MaxValue and the Single range both fit.
                Dim max, min As Double
                Select Case .ValueType
                    Case ValueCompare.DataType.BIT
                        min = 0
                        max = 1
                    Case ValueCompare.DataType.INT16
                        min = Int16.MinValue
                        max = Int16.MaxValue
                    Case ValueCompare.DataType.UINT16
                        min = UInt16.MinValue
                        max = UInt16.MaxValue
                    Case ValueCompare.DataType.INT32
                        min = Int32.MinValue
                        max = Int32.MaxValue
                    Case ValueCompare.DataType.UINT32
                        min = UInt32.MinValue
                        max = UInt32.MaxValue
                    Case ValueCompare.DataType.FLT
                        min = Single.MinValue
                        max = Single.MaxValue
                    Case Else
                        min = Int16.MinValue
                        max = Int16.MaxValue
                End Select

                Select Case .ValueType
                    Case ValueCompare.DataType.UINT32
                        ' UINT32 and FLT values are converted before comparing, since their
                        ' Integer form would not compare correctly against these bounds.
                        If DataConvert.S2U(.Value) < min OrElse _
                           DataConvert.S2U(.Value) > max Then
                            fOutSide = True
                        End If
                    Case ValueCompare.DataType.FLT
                        If DataConvert.DoubleWord2Single(.Value) < min OrElse _
                           DataConvert.DoubleWord2Single(.Value) > max Then
                            fOutSide = True
                        End If
                    Case Else
                        If .Value < min OrElse _
                           .Value > max Then
                            fOutSide = True
                        End If
                End Select

                If fOutSide Then
                    ' Reports the position and total, for example "[2/5]" for the second of five
                    ' entries.
                    MessageBox.Show(Me, "[" + (i + 1).ToString + "/" + _
                        _Info.Count.ToString + "] データが範囲外です。", _
                        "入力値チェック", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Exclamation _
                        )
                    Return False
                End If
            End With

        Next
        Return True
    End Function


    ''' <summary>
    ''' 入力コントロールの表示内容を切り替える(入力時/表示時)
    ''' </summary>
    ''' <param name="fFocus"></param>
    ''' <remarks></remarks>
    Public Sub SetInputStyle(ByVal fFocus As Boolean)

        ' btnUp's flag doubles as the mode switch that UpdateItem, IsItemOK, IsSameItem and the
        ' type handlers read, so it must stay in step with the visibility settings below.
        btnUp._IsSelectable = fFocus
        btnDown._IsSelectable = fFocus
        btnAdd._IsSelectable = fFocus
        btnCopy._IsSelectable = fFocus
        btnRemove._IsSelectable = fFocus

        chkUse._IsSelectable = fFocus

        btnDevice._IsSelectable = fFocus
        cmbType.Visible = fFocus
        lblType.Visible = Not fFocus
        cmbMatch.Visible = fFocus
        lblMatch.Visible = Not fFocus
        txtJudgeValue.Visible = fFocus
        lblJudgeValue.Visible = Not fFocus
        btnJudgeValue.Visible = fFocus
        If fFocus Then
            ' btnText is shown only in display mode, where the text box is narrower.
            txtText.Width = 156
        Else
            txtText.Width = 136
        End If
        btnText._IsSelectable = fFocus
        ' Unlike the other controls, btnText is visible only when not in input mode.
        btnText.Visible = Not fFocus
        btnBack._IsSelectable = fFocus
        btnFore._IsSelectable = fFocus
        btnApply._IsSelectable = fFocus
    End Sub


    'データを更新
    Private Sub UpdateItem(Optional ByVal fNoDeviceOK As Boolean = False)
        'データ変更時
        Dim idx As Integer = lstInfo.SelectedIndex

        ' With no row selected, or when validation fails, nothing is written.
        If idx < 0 Then Exit Sub
        If IsItemOK(fNoDeviceOK) = False Then Exit Sub

        With _Info(idx)
            .Use = chkUse.Checked
            .Device = txtDevice.Text
            '入力タイプ選択中の場合は入力値、表示タイプの場合は
            'ラベルに保持している値をデータとして使用する。
            'コントロールの表示内容は更新されるタイミングで異なる値を保持しているので、
            '保持している値に合わせる。
            If btnUp._IsSelectable Then
                ' The dictionary indexer throws if the text is not a key, so the validation above
                ' must have passed first.
                .ValueType = CType(_TypeDic(cmbType.Text), ValueCompare.DataType)
                .JudgeType = CType(_MatchDic(cmbMatch.Text), ValueCompare.Matching)
            Else
                .ValueType = CType(_TypeDic(lblType.Text), ValueCompare.DataType)
                .JudgeType = CType(_MatchDic(lblMatch.Text), ValueCompare.Matching)
            End If
            ' The judge value comes from the label's data object, not from the text box.
            .JudgeValue = lblJudgeValue._Data.Value
            .Text = txtText.Text
            .BackColor = lblView.BackColor
            .ForeColor = lblView.ForeColor
        End With

        ' Only this row's text is regenerated; the other rows stay as they are.
        lstInfo.Items(idx) = MakeViewItemString(_Info(idx))
    End Sub

    '入力チェック
    Private Function IsItemOK( _
                Optional ByVal fNoDeviceOK As Boolean = False _
                ) As Boolean
        ' tidx receives the type index, which decides below between the bit device check and the
        ' word device check.
        Dim bErr As Boolean = False
        Dim tidx As Integer

        'データ型と比較条件と判定値のチェック
        If btnUp._IsSelectable Then
            ' In input mode both combos need a selection and the judge value text must not be
            ' empty.
            If cmbType.SelectedIndex < 0 _
                OrElse cmbMatch.SelectedIndex < 0 _
                OrElse txtJudgeValue.Text Is Nothing OrElse txtJudgeValue.Text = "" Then
                bErr = True
            End If
            If _TypeDic.TryGetValue(cmbType.Text, tidx) = False Then
                bErr = True
            End If
        Else
            ' In display mode the three labels must have non-empty text.
            If lblType.Text Is Nothing OrElse lblType.Text = "" _
                OrElse lblMatch.Text Is Nothing OrElse lblMatch.Text = "" _
                OrElse lblJudgeValue.Text Is Nothing OrElse lblJudgeValue.Text = "" Then
                bErr = True
            End If
            If _TypeDic.TryGetValue(lblType.Text, tidx) = False Then
                bErr = True
            End If
        End If

        If bErr Then
            MessageBox.Show( _
                Me, _
                "未入力項目があります。", _
                "入力値チェック", _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation _
            )
            Return False
        End If


        '-----------------------------
        'デバイス
        '-----------------------------

        Dim dev As String = PLCDev.RebuildDevice(txtDevice.Text, 0)
        ' Index 0 is treated as the bit type, so the device must be a bit device; other types need
        ' a word device.
        If tidx = 0 Then
            'ビットデバイス
            If PLCDev.IsBitDev(dev) = False Then
                ' A device that is not recognised is accepted when fNoDeviceOK is set, when the
                ' entry is unused, or when the device text is empty; only a non-empty unrecognised
                ' device with Use checked is rejected.
                If fNoDeviceOK Then

                ElseIf chkUse.Checked Then
                    If txtDevice.Text Is Nothing OrElse _
                       txtDevice.Text = "" Then
                    Else
                        MessageBox.Show( _
                        Me, _
                        "認識できないビットデバイスです。", _
                        "入力値チェック", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Exclamation _
                        )
                        Return False
                    End If
                Else

                End If
            End If
        Else
            If PLCDev.IsWordAvailable(dev) = False Then
                If fNoDeviceOK Then
                Else
                    If chkUse.Checked Then
                        If txtDevice.Text Is Nothing OrElse _
                           txtDevice.Text = "" Then
                        Else
                            MessageBox.Show( _
                            Me, _
                            "認識できないデバイスです。", _
                            "入力値チェック", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation _
                            )
                            Return False
                        End If
                    End If
                End If
            End If
        End If


        '-----------------------------
        '判定値
        '-----------------------------
        With lblJudgeValue._Data
            ' In input mode the typed value is parsed into the data object; in display mode the
            ' value already held by the label is checked.
            If btnUp._IsSelectable Then
                '判定値をコントロールから読み込み
                .SetValue(txtJudgeValue.Text)
            End If

            '判定値のデータ範囲チェック
            bErr = False
            ' The range comes from SetupControlByDataTypeChanged, so a type change must have
            ' reached it before this check.
            Select Case .DataType
                Case DevData.DatType.UINT32
                    If DataConvert.S2U(.Value) < .Minimum OrElse _
                       DataConvert.S2U(.Value) > .Maximum Then
                        bErr = True
                    End If
                Case DevData.DatType.FLT
                    If DataConvert.DoubleWord2Single(.Value) < .Minimum OrElse _
                       DataConvert.DoubleWord2Single(.Value) > .Maximum Then
                        bErr = True
                    End If
                Case Else
                    If .Value < .Minimum OrElse _
                       .Value > .Maximum Then
                        bErr = True
                    End If
            End Select
            If bErr Then
                MessageBox.Show( _
                    Me, _
                    "データが範囲外です。", _
                    "入力値チェック", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Exclamation _
                    )
                Return False
            End If
        End With

        ' On success the device text is replaced with its rebuilt form, which is the same form
        ' IsSameItem compares against.
        txtDevice.Text = dev
        Return True
    End Function

    ''' <summary>ホストに保存されている選択中の検査条件とコントロールの入力内容が同じかチェック</summary>
    Private Function IsSameItem() As Boolean

        ' With no selection this reports a difference, so IsInputOK returns False.
        Dim idx As Integer = lstInfo.SelectedIndex
        If idx < 0 Then Return False
        Dim typ, mtch As Integer

        With _Info(idx)
            If btnUp._IsSelectable Then
                'Updateボタンが選択可能なら入力用コントロールが表示されているという判断
                If _TypeDic.TryGetValue(cmbType.Text, typ) = False Then Return False
                If _MatchDic.TryGetValue(cmbMatch.Text, mtch) = False Then Return False
                ' Loads the typed value into the label's data object so that the comparison below
                ' uses the parsed value.
                lblJudgeValue._Data.SetValue(txtJudgeValue.Text)
            Else
                If _TypeDic.TryGetValue(lblType.Text, typ) = False Then Return False
                If _MatchDic.TryGetValue(lblMatch.Text, mtch) = False Then Return False
            End If

            If .Use <> chkUse.Checked Then Return False
            ' The typed device is rebuilt before comparing, so an entry whose text differs only in
            ' form from the stored device still counts as the same.
            If .Device <> PLCDev.RebuildDevice(txtDevice.Text, 0) Then Return False
            If .ValueType <> CType(typ, ValueCompare.DataType) Then Return False
            If .JudgeType <> CType(mtch, ValueCompare.Matching) Then Return False
            If .JudgeValue <> lblJudgeValue._Data.Value Then Return False
            If .Text <> txtText.Text Then Return False
            ' Colours are compared with Equals on the values held in lblView.
            If .BackColor.Equals(lblView.BackColor) = False Then Return False
            If .ForeColor.Equals(lblView.ForeColor) = False Then Return False
        End With

        Return True
    End Function

    Private Sub SelectColor(ByVal fback As Boolean)

        Dim fStyle As Boolean = False
        Dim fKey As Boolean = False
        ' fStyle is True for the Normal colour selection style and fKey is True while Shift or
        ' Ctrl is held.
        If EditStyle.ColorSelType = EditStyle.ColorSelection.Normal Then
            fStyle = True
        End If
        If KeyState.IsShift OrElse KeyState.IsCtrl() Then fKey = True

        ' Shift or Ctrl swaps the dialog. With the Normal style and Shift or Ctrl held, or any other
        ' style with no key held, frmSelectColor is shown; otherwise the shared colour
        ' dialog from EditStyle is shown.
        If fStyle = fKey Then
            Dim f As frmSelectColor
            If fback Then
                ' The dialog gets the current colour and the input mode flag.
                f = New frmSelectColor(lblView.BackColor, btnUp._IsSelectable)
                f.Text = "背景色の選択"
                If f.ShowDialog(Me) = DialogResult.OK Then
                    lblView.BackColor = f.Color
                    ' UpdateItem writes every editor field, not just the colour, and validates
                    ' first, so a rejected edit leaves the new colour only on lblView.
                    UpdateItem()
                End If
            Else
                f = New frmSelectColor(lblView.ForeColor, btnUp._IsSelectable)
                f.Text = "文字色の選択"
                If f.ShowDialog(Me) = DialogResult.OK Then
                    lblView.ForeColor = f.Color
                    UpdateItem()
                End If
            End If
            ' The dialog is disposed here after either branch.
            f.Dispose()
        Else
            ' The dialog comes from EditStyle.GetColorDialog and is not disposed here.
            With EditStyle.GetColorDialog
                If fback Then
                    .Color = lblView.BackColor
                    If .ShowDialog(Me) = DialogResult.OK Then
                        lblView.BackColor = .Color
                        UpdateItem()
                    End If
                Else
                    .Color = lblView.ForeColor
                    If .ShowDialog(Me) = DialogResult.OK Then
                        lblView.ForeColor = .Color
                        UpdateItem()
                    End If
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Overridable raisers let a derived control handle Enter and Escape before or instead of the
    ''' events.
    ''' </summary>
    Protected Overridable Sub OnKeyDownOK(ByVal e As EventArgs)
        RaiseEvent KeyDownOK(Me, e)
    End Sub
    Protected Overridable Sub OnKeyDownCancel(ByVal e As EventArgs)
        RaiseEvent KeyDownCancel(Me, e)
    End Sub

    'リストで選択中の項目番号が変化した場合・・・コントロールの項目を入れ替える
    Private Sub lstCmd_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstInfo.SelectedIndexChanged

        ' With no selection the Use box and the detail group are disabled.
        If lstInfo.SelectedIndex < 0 Then
            chkUse.Enabled = False
            grpInfo.Enabled = False
        Else
            chkUse.Enabled = True
            ViewItems(_Info(lstInfo.SelectedIndex))
            ' ViewItems has already set chkUse.Checked, so the group's enabled state follows the
            ' loaded entry.
            grpInfo.Enabled = chkUse.Checked
        End If
    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim idx As Integer = lstInfo.SelectedIndex
        ' idx < 1 covers both no selection and the top row.
        If idx < 1 Then Exit Sub

        ' The list now holds a clone rather than the original object, so an outside reference to
        ' the old entry is no longer in the list.
        Dim temp As CompareInformation = CType(_Info(idx).Clone, CompareInformation)
        _Info.RemoveAt(idx)
        _Info.Insert(idx - 1, temp)

        ' The row text is moved as it is rather than rebuilt, which keeps the rows aligned with
        ' _Info.
        Dim txt As String = CType(lstInfo.Items(idx), String)
        lstInfo.Items.RemoveAt(idx)
        lstInfo.Items.Insert(idx - 1, txt)
        ' Reselecting the moved row reloads the editors through SelectedIndexChanged.
        lstInfo.SelectedIndex = idx - 1
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Dim idx As Integer = lstInfo.SelectedIndex
        If idx < 0 Then Exit Sub
        ' The last row cannot move down.
        If idx = _Info.Count - 1 Then Exit Sub

        Dim temp As CompareInformation = CType(_Info(idx).Clone, CompareInformation)
        _Info.RemoveAt(idx)
        _Info.Insert(idx + 1, temp)

        Dim txt As String = CType(lstInfo.Items(idx), String)
        lstInfo.Items.RemoveAt(idx)
        lstInfo.Items.Insert(idx + 1, txt)
        lstInfo.SelectedIndex = idx + 1
    End Sub

    'データ追加
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        'データ追加
        Dim ci As New CompareInformation
        ' A new entry starts as a bit comparison with judge value 1 on the default bit device; its
        ' other fields keep the CompareInformation defaults.
        ci.Device = PLCDev.DefaultBitDevice(-1)
        ci.ValueType = ValueCompare.DataType.BIT
        ci.JudgeValue = 1

        _Info.Add(ci)
        lstInfo.Items.Add(MakeViewItemString(ci))
        ' Selecting the new row loads it into the editors.
        lstInfo.SelectedIndex = _Info.Count - 1
    End Sub

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        If lstInfo.Items.Count < 1 Then
            Exit Sub
        End If
        If lstInfo.SelectedIndex < 0 Then
            Exit Sub
        End If

        ' The copy is appended at the end, not inserted after the source row.
        Dim ci As CompareInformation = CType(_Info(lstInfo.SelectedIndex).Clone, CompareInformation)
        _Info.Add(ci)
        lstInfo.Items.Add(MakeViewItemString(ci))
        lstInfo.SelectedIndex = _Info.Count - 1
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        Dim idx As Integer = lstInfo.SelectedIndex
        If idx < 0 Then Exit Sub

        'データ削除
        _Info.RemoveAt(idx)
        lstInfo.Items.RemoveAt(idx)

        ' Removing the last row selects the one before it; for example, removing index 2 of 3
        ' selects index 1, and removing the only row gives -1, which disables the editors.
        If idx > _Info.Count - 1 Then
            idx -= 1
        End If
        lstInfo.SelectedIndex = idx

    End Sub

    '使用状況によって有効・無効を切り替え
    Private Sub chkUse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUse.CheckedChanged
        ' Unchecking Use disables the detail inputs.
        grpInfo.Enabled = chkUse.Checked
    End Sub

    'デバイス入力
    Private Sub btnDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDevice.Click
        'デバイスコントロールのデータタイプを限定
        Dim tidx As Integer
        ' Reads the type from whichever control the current mode shows, falling back to
        ' DEFAULT_TYPE_VALUE.
        If btnUp._IsSelectable Then
            If _TypeDic.TryGetValue(cmbType.Text, tidx) = False Then
                tidx = DEFAULT_TYPE_VALUE
            End If
        Else
            If _TypeDic.TryGetValue(lblType.Text, tidx) = False Then
                tidx = DEFAULT_TYPE_VALUE
            End If
        End If

        Dim dlg As frmDeviceDialog
        ' Type index 0 limits the dialog to bit devices; every other type limits it to word
        ' devices.
        If tidx = 0 Then
            dlg = New frmDeviceDialog(txtDevice.Text, btnDevice._IsSelectable, DeviceControl.LimitType.OnlyBit)
        Else
            dlg = New frmDeviceDialog(txtDevice.Text, btnDevice._IsSelectable, DeviceControl.LimitType.OnlyWord)
        End If
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Only the text box changes here; the entry is updated later by UpdateItem.
            txtDevice.Text = dlg._Ctrl.Device
        End If
        dlg.Dispose()
    End Sub


    'ラベル型入力でテキスト更新時にDevDataオブジェクトを再設定
    Private Sub lblType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblType.TextChanged
        ' Only acts in display mode; in input mode cmbType_SelectedIndexChanged does this job.
        If btnUp._IsSelectable = False Then

            ' InitializeComponent runs before the dictionaries are built, so text changes made
            ' during construction can arrive here first.
            If _TypeDic Is Nothing Then Exit Sub
            If lblType.Text Is Nothing OrElse lblType.Text = "" Then Exit Sub

            Dim dt As Integer
            If _TypeDic.TryGetValue(lblType.Text, dt) = False Then
                dt = DEFAULT_TYPE_VALUE
            End If
            SetupControlByDataTypeChanged(CType(dt, ValueCompare.DataType))
        End If
    End Sub
    'コンボボックス選択項目が変化した場合・・・判定値入力用DevDataオブジェクトを再設定
    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        ' Only acts in input mode, matching lblType_TextChanged for display mode.
        If btnUp._IsSelectable = True Then

            If _TypeDic Is Nothing Then Exit Sub
            If cmbType.SelectedIndex < 0 Then Exit Sub

            Dim dt As Integer
            If _TypeDic.TryGetValue(cmbType.Text, dt) = False Then
                dt = DEFAULT_TYPE_VALUE
            End If
            SetupControlByDataTypeChanged(CType(dt, ValueCompare.DataType))
        End If
    End Sub


    'データタイプに応じた判定値の入力
    Private Sub btnJudgeValue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnJudgeValue.Click
        With lblJudgeValue
            ' Passes the typed text to the data object first, so the input dialog starts from what
            ' is shown.
            ._Data.SetValue(txtJudgeValue.Text)
            If ._Data.InputValueAndWriteToPLC(Me) Then
                ' When the dialog succeeds, the text box takes the label's new text.
                txtJudgeValue.Text = .Text
            End If
        End With
    End Sub

    '表示テキスト
    Private Sub btnText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnText.Click
        ' Passing MaxLength gives the dialog the same length limit as the text box.
        Dim fm As New frmInputText2("表示文字列入力", txtText.Text, txtText.MaxLength)
        If fm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            txtText.Text = fm.ResultText
        End If
        ' Close then Dispose releases the dialog after either result.
        fm.Close()
        fm.Dispose()
    End Sub

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click, btnFore.Click
        Dim btn As Button = CType(sender, Button)
        ' The button is chosen by name: btnBack gives True and btnFore gives False, so renaming
        ' the buttons changes this.
        SelectColor(btn.Name.Contains("Back"))
    End Sub

    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnApply.Click
        '更新
        UpdateItem()
    End Sub

    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles lstInfo.KeyDown, chkUse.KeyDown, cmbType.KeyDown, cmbMatch.KeyDown, txtJudgeValue.KeyDown, _
            txtText.KeyDown, btnUp.KeyDown, btnDown.KeyDown, btnAdd.KeyDown, _
            btnDevice.KeyDown, btnJudgeValue.KeyDown, txtDevice.KeyDown, _
            btnText.KeyDown, btnBack.KeyDown, btnFore.KeyDown, btnApply.KeyDown, btnRemove.KeyDown, btnCopy.KeyDown
        ' TryCast leaves Nothing for other control kinds, which is how the Enter handling below
        ' tells them apart.
        Dim bt As Button = TryCast(sender, Button)
        Dim cb As ComboBox = TryCast(sender, ComboBox)
        Dim tb As TextBox = TryCast(sender, TextBox)

        Select Case e.KeyCode
            Case Keys.Enter
                '全体に影響のあるコントロールの場合は一度リストで選択している項目をアップデートしてから可否判断する
                If cb IsNot Nothing AndAlso cb.DroppedDown Then Exit Sub
                ' Enter on a button is left to the button itself, so no OK event is raised.
                If bt IsNot Nothing Then Exit Sub

                '選択中の内容と変化している場合はまずOK扱いにする
                If cb IsNot Nothing OrElse tb IsNot Nothing Then
                    ' In a text box or combo, the first Enter applies unsaved edits instead of
                    ' raising OK; a second Enter with nothing changed raises KeyDownOK. The list
                    ' box and the Use box go straight to OK.
                    If IsSameItem() = False Then
                        UpdateItem()
                        e.Handled = True
                        Exit Sub
                    End If
                End If
                OnKeyDownOK(New EventArgs)
                ' Marking the key handled keeps it from reaching the controls further on.
                e.Handled = True
            Case Keys.Escape
                OnKeyDownCancel(New EventArgs)
                e.Handled = True
        End Select

    End Sub

    ''' <summary> プロパティの シリアル化 </summary>
    Private Function ShouldSerializeAllData() As Boolean
        ' The designer finds ShouldSerializeAllData and ResetAllData by name; an empty list is not
        ' written to the designer code.
        With AllData
            If .Count = 0 Then
                Return False
            End If
        End With
        Return True
    End Function
    ''' <summary> プロパティの 初期化 </summary>
    Private Sub ResetAllData()
        ' Resets through the setter, so the list box and the editors are cleared as well.
        AllData = New List(Of CompareInformation)
    End Sub

End Class
