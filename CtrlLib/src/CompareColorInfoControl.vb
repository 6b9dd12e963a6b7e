' Lets a user build and edit an ordered list of CompareColorInfo rules, each holding a use flag, a
' device, a data type, a comparison kind, a judge value and back/fore colours. _Info is the
' backing list, and lstInfo shows one row per entry in the same order; the add, copy, remove and
' move handlers change both together. Selecting a row loads that entry into the editor controls
' through ViewItems, and UpdateItem writes the editors back after IsItemOK accepts them.
' SetInputStyle switches between an editing mode (combo and text boxes) and a display mode
' (labels), and btnUp._IsSelectable is read throughout as the flag that says which set to read.
' The host calls IsInputOK as the final check, and Enter/Escape on the inner controls raise
' KeyDownOK/KeyDownCancel.
Option Strict On
Option Explicit On

Imports System.Text

''' <summary>
''' CompareColorInfoクラスを表示・設定するインタフェース機能を提供します。
''' </summary>
''' <remarks></remarks>
Public Class CompareColorInfoControl

#Region "定数"
    ' データ型のデフォルト
    Private Const DEFAULT_TYPE As String = "符号付2Byte整数"
    ''' <summary>
    ''' Fallback data-type index used by btnDevice_Click and the type-change handlers when the shown
    ''' type text is not a key in _TypeDic.
    ''' </summary>
    Private Const DEFAULT_TYPE_VALUE As Integer = 1

#End Region '定数

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しはコンパイラで必要です。
        InitializeComponent()

        ' 起動時の読込み処理をここに追加します。
        ' 初期化

        ' 比較条件文字列配列を取得
        Dim ms As String() = ValueCompare.GetMatchStringTable()
        ' データ型文字列配列を取得
        Dim ts As String() = ValueCompare.GetDataTypeStringTable()
        ' The labels get the same string tables as the combo boxes, so both modes show identical
        ' text and the same dictionaries can resolve either one.
        lblMatch._Item = ms
        lblType._Item = ts

        cmbMatch.Items.Clear()
        cmbMatch.Items.AddRange(ms)
        cmbType.Items.Clear()
        cmbType.Items.AddRange(ts)

        ' Maps each comparison string to its table position, and UpdateItem casts that position
        ' straight to ValueCompare.Matching, so the table order is treated as the enum numbering;
        ' a repeated string in the table would make Dictionary.Add throw here.
        _MatchDic = New Dictionary(Of String, Integer)
        For i As Integer = 0 To ms.Length - 1
            _MatchDic.Add(ms(i), i)
        Next i

        ' Same text-to-index mapping for data types; the index is cast to ValueCompare.DataType
        ' wherever it is used.
        _TypeDic = New Dictionary(Of String, Integer)
        For i As Integer = 0 To ts.Length - 1
            _TypeDic.Add(ts(i), i)
        Next i
        ' Created once here and never replaced; the AllData setter copies into this same list
        ' instead of assigning a new one.
        _Info = New List(Of CompareColorInfo)

    End Sub
#End Region 'コンストラクタ

#Region "プロパティ"
    ''' <summary>
    ''' CompareColorInfoクラスのコレクションを指定します。
    ''' </summary>
    ''' <value>CompareColorInfoクラスのコレクション</value>
    ''' <returns>現在のCompareColorInfoクラスのコレクション</returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Category("ステータス判定")> _
    <System.ComponentModel.Description("CompareColorInfoクラスのコレクションを指定します。")> _
    Public Property AllData() As List(Of CompareColorInfo)
        Get
            ' Returns the live list, so changes made through it by a caller are not reflected in
            ' lstInfo until AllData is set again.
            Return _Info
        End Get
        Set(ByVal value As List(Of CompareColorInfo))
            ' When the caller assigns the list back to itself, Clear below would also empty the
            ' source, so a copy is taken first to keep the contents.
            If value Is _Info Then value = New List(Of CompareColorInfo)(value)
            ' 内容をクリア
            _Info.Clear()
            ' 内容をコピー
            If value IsNot Nothing Then
                ' A Nothing value leaves the list empty instead of throwing.
                _Info.AddRange(value.ToArray())
            End If
            ' 内容をListBoxに反映
            Me.ViewToListBox(_Info)
            ' 項目があれば最初の項目を選択
            If _Info.Count > 0 Then
                ' Setting the index raises SelectedIndexChanged, which loads the first entry into
                ' the editors.
                lstInfo.SelectedIndex = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' 内容をListBoxに反映します。
    ''' </summary>
    ''' <param name="info">CompareColorInfoクラスのコレクション</param>
    ''' <remarks></remarks>
    Private Sub ViewToListBox(ByVal info As List(Of CompareColorInfo))

        ' Rebuilds every row from scratch; BeginUpdate/EndUpdate stop the list from repainting
        ' once per added row.
        Dim ci As CompareColorInfo
        With lstInfo
            ' 表示更新一時停止
            .BeginUpdate()
            ' 全てクリア
            With .Items
                .Clear()
                ' Rows are added in list order, so a row index always equals the _Info index,
                ' which every handler below relies on.
                For Each ci In info
                    ' 項目一つ分追加
                    .Add(MakeViewItemString(ci))
                Next ci
            End With
            ' 表示更新再開
            .EndUpdate()
        End With
    End Sub

    ''' <summary>
    ''' CompareColorInfoクラスのコレクションからListBoxに表示する項目の文字列を作成します。
    ''' </summary>
    ''' <returns>項目の文字列</returns>
    ''' <remarks></remarks>
    Private Function MakeViewItemString(ByVal ci As CompareColorInfo) As String
        ' Builds the row text as use tag, device, operator symbol and value with no separators
        ' after the tag; for example Use=True, Device "dev", JudgeType LessThan, ValueType INT16,
        ' JudgeValue 5 gives "Use, dev<5".
        Dim sb As New StringBuilder(64)
        With ci
            If .Use Then
                sb.Append("Use, ")
            Else
                sb.Append("N/U, ")
            End If
            sb.Append(.Device)
            ' 判定タイプ
            Select Case .JudgeType
                Case ValueCompare.Matching.Equal
                    sb.Append("=")
                Case ValueCompare.Matching.NotEqual
                    sb.Append("<>")
                Case ValueCompare.Matching.LessThan
                    sb.Append("<")
                Case ValueCompare.Matching.Below
                    sb.Append("<=")
                Case ValueCompare.Matching.MoreThan
                    sb.Append(">")
                Case ValueCompare.Matching.Above
                    sb.Append(">=")
            End Select
            ' 判定値
            Select Case .ValueType
                ' For BIT, zero shows as "Off" and any other value as "On".
                Case ValueCompare.DataType.BIT
                    If .JudgeValue = 0 Then
                        sb.Append("Off")
                    Else
                        sb.Append("On")
                    End If
                ' The two 16-bit types and INT32 print the stored integer unchanged.
                Case ValueCompare.DataType.INT16, ValueCompare.DataType.UINT16, ValueCompare.DataType.INT32
                    sb.Append(.JudgeValue.ToString())
                ' UINT32 and FLT values are stored in the same integer field, so they pass through
                ' DataConvert.S2U or DataConvert.DoubleWord2Single before being formatted.
                Case ValueCompare.DataType.UINT32
                    sb.Append(DataConvert.S2U(.JudgeValue).ToString())
                Case ValueCompare.DataType.FLT
                    sb.Append(DataConvert.DoubleWord2Single(.JudgeValue).ToString())
            End Select
        End With
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' デバイス、判定タイプ、判定値などの項目を表示します。
    ''' </summary>
    ''' <param name="ci">表示するCompareColorInfoクラスオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub ViewItems(ByVal ci As CompareColorInfo)
        ' ステータス使用フラグをセット
        chkUse.Checked = ci.Use
        ' デバイスをセット
        txtDevice.Text = ci.Device

        'データ型をセット
        For Each kvp As KeyValuePair(Of String, Integer) In _TypeDic
            ' Reverse lookup by value; if no key matches, the combo box and label keep their
            ' previous text. The type is set before the judge value because changing the type text
            ' can run the type-change handlers, which reset lblJudgeValue._Data's type and range.
            If kvp.Value = CInt(ci.ValueType) Then
                cmbType.Text = kvp.Key
                lblType.Text = kvp.Key
            End If
        Next kvp
        ' 判定条件をセット
        For Each kvp As KeyValuePair(Of String, Integer) In _MatchDic
            ' Same reverse lookup for the comparison kind; an unmatched JudgeType leaves the old
            ' text shown.
            If kvp.Value = CInt(ci.JudgeType) Then
                cmbMatch.Text = kvp.Key
                lblMatch.Text = kvp.Key
            End If
        Next kvp
        ' 判定値をセット
        Me.lblJudgeValue._Data.Value = ci.JudgeValue
        ' The value is pushed into the label's data first, so the text box receives the label's
        ' formatted text rather than the raw integer.
        Me.txtJudgeValue.Text = Me.lblJudgeValue.Text
        ' 背景色、文字色をセット
        lblView.BackColor = ci.BackColor
        lblView.ForeColor = ci.ForeColor
    End Sub

    ''' <summary>
    ''' データ型に応じた入力項目の制限を行います。
    ''' </summary>
    ''' <param name="typ">データ型</param>
    ''' <remarks></remarks>
    Private Sub SetupControlByDataTypeChanged(ByVal typ As ValueCompare.DataType)
        ' Sets the value type and the allowed range that IsItemOK later checks the judge value
        ' against; BIT is stored as INT16 but limited to 0..1.
        With lblJudgeValue._Data
            Select Case typ
                Case ValueCompare.DataType.BIT
                    .DataType = DevData.DatType.INT16
                    .Minimum = 0
                    .Maximum = 1
                Case ValueCompare.DataType.INT16
                    .DataType = DevData.DatType.INT16
                    .Minimum = Int16.MinValue
                    .Maximum = Int16.MaxValue
                Case ValueCompare.DataType.UINT16
                    .DataType = DevData.DatType.UINT16
                    .Minimum = UInt16.MinValue
                    .Maximum = UInt16.MaxValue
                Case ValueCompare.DataType.INT32
                    .DataType = DevData.DatType.INT32
                    .Minimum = Int32.MinValue
                    .Maximum = Int32.MaxValue
                Case ValueCompare.DataType.UINT32
                    .DataType = DevData.DatType.UINT32
                    .Minimum = UInt32.MinValue
                    .Maximum = UInt32.MaxValue
                Case ValueCompare.DataType.FLT
                    .DataType = DevData.DatType.FLT
                    ' Single.MinValue is the most negative finite Single, so this range covers
                    ' every finite float.
                    .Minimum = Single.MinValue
                    .Maximum = Single.MaxValue
                ' Any unrecognised type is treated as signed 16-bit.
                Case Else
                    .DataType = DevData.DatType.INT16
                    .Minimum = Int16.MinValue
                    .Maximum = Int16.MaxValue
            End Select
        End With
    End Sub

    ''' <summary>
    ''' 入力された内容が正当かチェックします。
    ''' </summary>
    ''' <param name="fNoDeviceOK">デバイス情報未設定を許可するか</param>
    ''' <returns>Trueならば問題なし</returns>
    ''' <remarks></remarks>
    Public Function IsInputOK(Optional ByVal fNoDeviceOK As Boolean = False) As Boolean
        Dim fEnd As Boolean

        ' If the editors differ from the selected entry, the edits are applied when valid, but
        ' False is still returned, so the caller has to call again; on the second call the editors
        ' match and the list-wide checks run. An invalid edit shows IsItemOK's message and changes
        ' nothing.
        If _Info.Count > 0 AndAlso Not IsSameItem() Then
            If IsItemOK(fNoDeviceOK) Then
                UpdateItem(fNoDeviceOK)
            End If
            Return False
        End If

        ' 既に入力されている中で同じ内容の物がないかチェックする
        For i As Integer = 0 To _Info.Count - 2
            For j As Integer = i + 1 To _Info.Count - 1
                If _Info(i).Equals(_Info(j)) Then
                    MessageBox.Show(Me, (i + 1).ToString() & "番目と" & (j + 1).ToString() & "番目が同じ設定値です。", _
                                    "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            Next j
        Next i
        ' データが設定された範囲内であるかチェック
        Dim vmax As Double
        Dim vmin As Double

        ' Re-checks every stored entry against the same per-type bounds that
        ' SetupControlByDataTypeChanged uses, with the bounds held as Double so UINT32 and Single
        ' limits fit.
        For i As Integer = 0 To _Info.Count - 1
            fEnd = False
            With _Info(i)
                Select Case .ValueType
                    Case ValueCompare.DataType.BIT
                        vmin = 0
                        vmax = 1
                    Case ValueCompare.DataType.INT16
                        vmin = Int16.MinValue
                        vmax = Int16.MaxValue
                    Case ValueCompare.DataType.UINT16
                        vmin = UInt16.MinValue
                        vmax = UInt16.MaxValue
                    Case ValueCompare.DataType.INT32
                        vmin = Int32.MinValue
                        vmax = Int32.MaxValue
                    Case ValueCompare.DataType.UINT32
                        vmin = UInt32.MinValue
                        vmax = UInt32.MaxValue
                    Case ValueCompare.DataType.FLT
                        vmin = Single.MinValue
                        vmax = Single.MaxValue
                    Case Else
                        vmin = Int16.MinValue
                        vmax = Int16.MaxValue
                End Select
                ' UINT32 and FLT values are converted from their stored integer form before
                ' comparison; all other types compare the stored integer directly.
                Select Case .ValueType
                    Case ValueCompare.DataType.UINT32
                        If DataConvert.S2U(.Value) < vmin OrElse DataConvert.S2U(.Value) > vmax Then
                            fEnd = True
                        End If
                    Case ValueCompare.DataType.FLT
                        If DataConvert.DoubleWord2Single(.Value) < vmin OrElse DataConvert.DoubleWord2Single(.Value) > vmax Then
                            fEnd = True
                        End If
                    Case Else
                        If .Value < vmin OrElse .Value > vmax Then
                            fEnd = True
                        End If
                End Select
                If fEnd Then
                    ' Reports the position and total count; for example, the third of five entries
                    ' gives "[3/5]". Checking stops at the first entry that is out of range.
                    MessageBox.Show(Me, "[" & (i + 1).ToString() & "/" & _Info.Count.ToString() & "] データが範囲外です。", _
                           "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End With
        Next i
        Return True
    End Function

    ''' <summary>
    ''' 入力状態を設定します。
    ''' </summary>
    ''' <param name="fFocus">入力中ならばtrue、表示中ならばfalse</param>
    ''' <remarks></remarks>
    Public Sub SetInputStyle(ByVal fFocus As Boolean)
        ' コントロールの操作可否をまとめてセット
        btnUp._IsSelectable = fFocus
        ' These _IsSelectable flags, btnUp's in particular, are what UpdateItem, IsItemOK,
        ' IsSameItem, btnDevice_Click and the type handlers read to decide which mode is active,
        ' so they must be set together with the visibility changes below.
        btnDown._IsSelectable = fFocus
        btnAdd._IsSelectable = fFocus
        btnCopy._IsSelectable = fFocus
        btnRemove._IsSelectable = fFocus
        chkUse._IsSelectable = fFocus
        btnDevice._IsSelectable = fFocus
        ' データ型
        cmbType.Visible = fFocus
        lblType.Visible = Not fFocus
        ' 比較条件
        cmbMatch.Visible = fFocus
        lblMatch.Visible = Not fFocus
        ' 判定値
        txtJudgeValue.Visible = fFocus
        lblJudgeValue.Visible = Not fFocus
        ' The value-entry button exists only in editing mode; in display mode only the label shows
        ' the value.
        btnJudgeValue.Visible = fFocus
        ' 背景色・文字色
        btnBack._IsSelectable = fFocus
        btnFore._IsSelectable = fFocus
        ' 適用ボタン
        btnApply._IsSelectable = fFocus
    End Sub

    ''' <summary>
    ''' 項目を更新します。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateItem(Optional ByVal fNoDeviceOK As Boolean = False)
        ' Needs a selected row; without one the editors are not written anywhere.
        Dim sidx As Integer = lstInfo.SelectedIndex
        If sidx < 0 Then
            Exit Sub
        End If

        ' 入力されたデータが有効かチェック
        If Not IsItemOK(fNoDeviceOK) Then
            Exit Sub
        End If

        Dim ci As CompareColorInfo = _Info(sidx)
        With ci
            ' ステータス判定を使用するか
            .Use = chkUse.Checked
            ' デバイス
            .Device = txtDevice.Text
            If btnUp._IsSelectable Then
                ' The text is used as a dictionary key, and its index is cast to the enum; text
                ' that is not in the table would make the indexer throw.
                .ValueType = CType(_TypeDic(cmbType.Text), ValueCompare.DataType)
                .JudgeType = CType(_MatchDic(cmbMatch.Text), ValueCompare.Matching)
            Else
                .ValueType = CType(_TypeDic(lblType.Text), ValueCompare.DataType)
                .JudgeType = CType(_MatchDic(lblMatch.Text), ValueCompare.Matching)
            End If
            ' In editing mode IsItemOK has just parsed txtJudgeValue into this DevData, so the
            ' typed value is what is stored here.
            .JudgeValue = Me.lblJudgeValue._Data.Value
            ' 背景色・文字色
            .BackColor = lblView.BackColor
            .ForeColor = lblView.ForeColor
        End With
        ' 指定位置の項目を更新
        lstInfo.Items(sidx) = MakeViewItemString(_Info(sidx))
    End Sub

    ''' <summary>
    ''' 更新、追加するデータの入力が有効な範囲であるか判断します。
    ''' </summary>
    ''' <param name="fNoDeviceOK">デバイス情報未設定を許可するか</param>
    ''' <returns>trueならデータは有効</returns>
    ''' <remarks></remarks>
    Private Function IsItemOK(Optional ByVal fNoDeviceOK As Boolean = False) As Boolean

        ' Validates the editors in three stages (required fields, device name for the chosen type,
        ' judge value range) and shows a message box at the first failure.
        Dim fEnd As Boolean = False
        Dim dictype As Integer
        Dim devstr As String
        ' Editing mode requires a selection in both combo boxes and non-empty value text; display
        ' mode requires all three label texts to be non-empty.
        If btnUp._IsSelectable Then
            ' データ型
            If cmbType.SelectedIndex >= 0 AndAlso cmbMatch.SelectedIndex >= 0 AndAlso _
               txtJudgeValue.Text IsNot Nothing AndAlso txtJudgeValue.Text <> "" Then
            Else
                fEnd = True
            End If
            ' The resolved type index decides below whether a bit device or a word device is
            ' required.
            If Not _TypeDic.TryGetValue(cmbType.Text, dictype) Then
                fEnd = True
            End If
        Else
            ' データ型
            If lblType.Text IsNot Nothing AndAlso lblType.Text <> "" AndAlso _
               lblMatch.Text IsNot Nothing AndAlso lblMatch.Text <> "" AndAlso _
               lblJudgeValue.Text IsNot Nothing AndAlso lblJudgeValue.Text <> "" Then
            Else
                fEnd = True
            End If
            If Not _TypeDic.TryGetValue(lblType.Text, dictype) Then
                fEnd = True
            End If
        End If
        If fEnd Then
            MessageBox.Show(Me, "未入力項目があります。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        ' The device text is normalised with PLCDev.RebuildDevice, and the normalised form is
        ' written back to txtDevice only after every check passes.
        devstr = PLCDev.RebuildDevice(txtDevice.Text, 0)
        ' デバイスは有効なデバイス名か（ビット/ワードデバイス）
        If dictype = CInt(ValueCompare.DataType.BIT) Then
            If Not PLCDev.IsBitDev(devstr) Then
                If Not fNoDeviceOK AndAlso chkUse.Checked AndAlso txtDevice.Text IsNot Nothing AndAlso txtDevice.Text <> "" Then
                    MessageBox.Show(Me, "認識できないビットデバイスです。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If
        Else
            If Not PLCDev.IsWordAvailable(devstr) Then
                If Not fNoDeviceOK AndAlso chkUse.Checked AndAlso txtDevice.Text IsNot Nothing AndAlso txtDevice.Text <> "" Then
                    MessageBox.Show(Me, "認識できないデバイスです。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If
        End If
        ' 判定値が範囲内か
        Dim dat As DevData = lblJudgeValue._Data
        ' In editing mode the typed text is parsed into the label's data before the range test; in
        ' display mode the value already held there is tested.
        If btnUp._IsSelectable Then
            dat.SetValue(txtJudgeValue.Text)
        End If
        fEnd = False
        With dat
            ' Minimum and Maximum come from SetupControlByDataTypeChanged, so they match the type
            ' last selected in whichever control drives the current mode.
            Select Case .DataType
                Case DevData.DatType.UINT32
                    If DataConvert.S2U(.Value) < .Minimum OrElse DataConvert.S2U(.Value) > .Maximum Then
                        fEnd = True
                    End If
                Case DevData.DatType.FLT
                    If DataConvert.DoubleWord2Single(.Value) < .Minimum OrElse DataConvert.DoubleWord2Single(.Value) > .Maximum Then
                        fEnd = True
                    End If
                Case Else
                    If .Value < .Minimum OrElse .Value > .Maximum Then
                        fEnd = True
                    End If
            End Select
            If fEnd Then
                MessageBox.Show(Me, "データが範囲外です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' デバイス名を書き換え
            txtDevice.Text = devstr
        End With
        Return True
    End Function

    ''' <summary>
    ''' 現在表示している内容と同じデータを選択しているかチェックします。
    ''' </summary>
    ''' <returns>同じ内容ならtrue、違えばfalse</returns>
    ''' <remarks></remarks>
    Private Function IsSameItem() As Boolean
        ' Compares the editors with the selected entry field by field and returns False at the
        ' first difference, when nothing is selected, or when the type or comparison text is
        ' unknown.
        Dim sidx As Integer = lstInfo.SelectedIndex
        If sidx < 0 Then
            Return False
        End If

        Dim dictype As Integer
        Dim dictype2 As Integer
        With _Info(sidx)
            If btnUp._IsSelectable Then
                If Not _TypeDic.TryGetValue(cmbType.Text, dictype) Then
                    Return False
                End If
                If Not _MatchDic.TryGetValue(cmbMatch.Text, dictype2) Then
                    Return False
                End If
                ' Side effect: in editing mode the typed value is parsed into lblJudgeValue._Data
                ' even if the result is False, so callers see the parsed value afterwards.
                Me.lblJudgeValue._Data.SetValue(txtJudgeValue.Text)
            Else
                If Not _TypeDic.TryGetValue(lblType.Text, dictype) Then
                    Return False
                End If
                If Not _MatchDic.TryGetValue(lblMatch.Text, dictype2) Then
                    Return False
                End If
            End If
            ' The device is compared after RebuildDevice normalisation, so any text that
            ' normalises to the stored device counts as the same; colours are compared with
            ' Equals.
            If .Use <> chkUse.Checked Then
                Return False
            End If
            ' デバイスが異なる
            If .Device <> PLCDev.RebuildDevice(txtDevice.Text, 0) Then
                Return False
            End If
            ' データタイプが異なる
            If CInt(.ValueType) <> dictype Then
                Return False
            End If
            ' 判定方法が異なる
            If CInt(.JudgeType) <> dictype2 Then
                Return False
            End If
            ' 判定値が異なる
            If .JudgeValue <> Me.lblJudgeValue._Data.Value Then
                Return False
            End If
            ' 背景色が異なる
            If Not .BackColor.Equals(lblView.BackColor) Then
                Return False
            End If
            ' 文字色が異なる
            If Not .ForeColor.Equals(lblView.ForeColor) Then
                Return False
            End If
        End With
        Return True
    End Function

    ''' <summary>
    ''' 色を選択します。
    ''' </summary>
    ''' <param name="fback">背景色ならtrue、文字色ならfalse</param>
    ''' <remarks></remarks>
    Private Sub SelectColor(ByVal fback As Boolean)

        ' ダイアログオブジェクトを取得
        Dim fcnd As Boolean = False
        ' fcnd is True when the configured selection type is Normal, and fshd is True while Shift
        ' or Ctrl is held; equal flags open frmSelectColor and unequal flags open the standard
        ' ColorDialog. For example, Normal with no modifier gives True/False, so the ColorDialog
        ' opens, and Normal with Shift held opens frmSelectColor.
        Dim fshd As Boolean = False
        If EditStyle.ColorSelType = EditStyle.ColorSelection.Normal Then
            fcnd = True
        End If
        If KeyState.IsShift() OrElse KeyState.IsCtrl() Then
            fshd = True
        End If
        ' ダイアログ表示
        If fcnd = fshd Then
            'SingleColor
            Dim ifrm As frmSelectColor
            If fback Then
                ' The dialog starts from the current colour and receives the mode flag.
                ifrm = New frmSelectColor(lblView.BackColor, btnUp._IsSelectable)
                ifrm.Text = "背景色の選択"
                If ifrm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    lblView.BackColor = ifrm.Color
                    ' UpdateItem stores the new colour together with every other editor value
                    ' right away; if validation fails, the colour stays only on lblView.
                    Me.UpdateItem()
                End If
            Else
                ifrm = New frmSelectColor(lblView.ForeColor, btnUp._IsSelectable)
                ifrm.Text = "文字色の選択"
                If ifrm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    lblView.ForeColor = ifrm.Color
                    Me.UpdateItem()
                End If
            End If
            ' The frmSelectColor created in either branch above is disposed after its dialog
            ' closes.
            ifrm.Dispose()
        Else
            'Normal
            Dim ifd As System.Windows.Forms.ColorDialog = EditStyle.GetColorDialog()
            '' セットされている色を選択
            If fback Then
                ' The current colour is preselected so that cancelling leaves nothing changed.
                ifd.Color = lblView.BackColor
                If ifd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ' 色が選択されていればラベルに反映＆項目保存
                    lblView.BackColor = ifd.Color
                    Me.UpdateItem()
                End If
            Else
                ifd.Color = lblView.ForeColor
                If ifd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ' 色が選択されていればラベルに反映＆項目保存
                    lblView.ForeColor = ifd.Color
                    Me.UpdateItem()
                End If
            End If
        End If
    End Sub
#End Region

#Region "イベント"
    ''' <summary>
    ''' フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。
    ''' </summary>
    ''' <param name="sender">イベントの発生源</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    <System.ComponentModel.Description("フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。")> _
    Public Event KeyDownOK As KeyDownOKEventHandler

    ''' <summary>
    ''' フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。
    ''' </summary>
    ''' <param name="sender">イベントの発生源</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Public Delegate Sub KeyDownOKEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。
    ''' </summary>
    ''' <param name="sender">イベントの発生源</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    <System.ComponentModel.Description("フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。")> _
    Public Event KeyDownCancel As KeyDownCancelEventHandler

    ''' <summary>
    ''' フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。
    ''' </summary>
    ''' <param name="sender">イベントの発生源</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Public Delegate Sub KeyDownCancelEventHandler(ByVal sender As Object, ByVal e As EventArgs)

#End Region 'イベント

#Region "protectedなメソッド"
    ''' <summary>
    ''' KeyDownOKイベントを発生させます。
    ''' </summary>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Protected Overridable Sub OnKeyDownOK(ByVal e As EventArgs)
        ' Overridable so a derived control can act before or instead of raising the event.
        RaiseEvent KeyDownOK(Me, e)
    End Sub

    ''' <summary>
    ''' KeyDownCancelイベントを発生させます。
    ''' </summary>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Protected Overridable Sub OnKeyDownCancel(ByVal e As EventArgs)
        RaiseEvent KeyDownCancel(Me, e)
    End Sub

#End Region

#Region "private変数宣言"
    ' ディクショナリ
    Private _MatchDic As Dictionary(Of String, Integer)
    ''' <summary>
    ''' The text-change handlers test this for Nothing because they can run during
    ''' InitializeComponent, before the constructor creates the dictionaries.
    ''' </summary>
    Private _TypeDic As Dictionary(Of String, Integer)
    ' その他
    Private _Value As Integer
    ' 内容保持
    Private _Info As List(Of CompareColorInfo)
#End Region

#Region "イベント処理"

#Region "ListBox操作イベント"

    '' 項目をクリックした時の処理
    Private Sub lstCmd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstInfo.SelectedIndexChanged
        ' With no selection the editors are disabled, so nothing can be edited without a target
        ' entry.
        If lstInfo.SelectedIndex < 0 Then
            chkUse.Enabled = False
            grpInfo.Enabled = False
            Exit Sub
        End If
        ' 選択された項目をコントロールにセット
        chkUse.Enabled = True
        ' The editor group's enabled state follows the entry's Use flag after it has been loaded.
        Me.ViewItems(_Info(lstInfo.SelectedIndex))
        grpInfo.Enabled = chkUse.Checked
    End Sub

    ' 押された項目を上に移動
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        ' 選択されていなければ何もしない
        Dim sidx As Integer = lstInfo.SelectedIndex
        ' sidx < 1 covers both no selection and the top row, which cannot move up.
        If sidx < 1 Then
            Exit Sub
        End If
        ' 内部処理
        Dim ci As CompareColorInfo = CType(_Info(sidx).Clone(), CompareColorInfo)
        ' A clone replaces the original one place higher, and the existing row string is moved
        ' rather than rebuilt, which keeps row and list indexes aligned.
        _Info.RemoveAt(sidx)
        _Info.Insert(sidx - 1, ci)
        ' 見た目処理
        Dim itm As String = CType(lstInfo.Items(sidx), String)
        lstInfo.Items.RemoveAt(sidx)
        lstInfo.Items.Insert(sidx - 1, itm)
        ' 選択処理
        lstInfo.SelectedIndex = sidx - 1
    End Sub

    ''' <summary>
    ''' Mirror of btnUp_Click, with a separate guard because the last row cannot move down.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        ' 選択されていなければ何もしない
        Dim sidx As Integer = lstInfo.SelectedIndex
        If sidx < 0 Then
            Exit Sub
        End If
        If sidx = _Info.Count - 1 Then
            Exit Sub
        End If

        ' 内部処理
        Dim ci As CompareColorInfo = CType(_Info(sidx).Clone(), CompareColorInfo)
        ' The clone is reinserted one place lower, and the row text is moved the same way.
        _Info.RemoveAt(sidx)
        _Info.Insert(sidx + 1, ci)
        ' 見た目処理
        Dim itm As String = CType(lstInfo.Items(sidx), String)
        lstInfo.Items.RemoveAt(sidx)
        lstInfo.Items.Insert(sidx + 1, itm)
        ' 選択処理
        lstInfo.SelectedIndex = sidx + 1
    End Sub
#End Region

#Region "ステータス"
    ' 追加
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' ステータスを追加する
        Dim inf As New CompareColorInfo()
        ' A new entry starts as a BIT rule with judge value 1 on the default bit device; its other
        ' fields keep CompareColorInfo's defaults, and it is added at the end and selected.
        inf.Device = PLCDev.DefaultBitDevice(-1)
        inf.ValueType = ValueCompare.DataType.BIT
        inf.JudgeValue = 1
        ' 内容に追加
        _Info.Add(inf)
        ' 見た目追加
        lstInfo.Items.Add(MakeViewItemString(inf))
        ' 選択処理
        lstInfo.SelectedIndex = _Info.Count - 1
    End Sub

    ' コピー
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click

        ' The copy is appended at the end, not after its source, and becomes the selected row.
        If lstInfo.Items.Count < 1 Then
            Exit Sub
        End If
        ' 選択されていなければ何もしない
        If lstInfo.SelectedIndex < 0 Then
            Exit Sub
        End If
        ' ステータスをコピーする(クローンを追加)
        Dim info As CompareColorInfo = CType(_Info(lstInfo.SelectedIndex).Clone(), CompareColorInfo)
        ' 内容に追加
        _Info.Add(info)
        ' 見た目追加
        lstInfo.Items.Add(MakeViewItemString(info))
        ' 選択処理
        lstInfo.SelectedIndex = _Info.Count - 1
    End Sub

    ' 削除
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        ' After a removal the selection stays at the same index, or moves back one place when the
        ' last row was removed; removing the only entry sets -1, which disables the editors.
        Dim sidx As Integer = lstInfo.SelectedIndex
        If sidx < 0 Then
            Exit Sub
        End If
        ' 内容から削除
        _Info.RemoveAt(sidx)
        ' 見た目から削除
        lstInfo.Items.RemoveAt(sidx)
        ' 選択処理
        If sidx > _Info.Count - 1 Then
            sidx = sidx - 1
        End If
        lstInfo.SelectedIndex = sidx
    End Sub
#End Region

#Region "ステータス設定/グループボックス内項目"

    ' ステータス使用チェックを更新
    Private Sub chkUse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUse.CheckedChanged
        ' Only enables or disables the editors; the Use flag reaches the entry only when
        ' UpdateItem runs.
        grpInfo.Enabled = chkUse.Checked
    End Sub

    ' デバイス
    Private Sub btnDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDevice.Click
        ' The device dialog is limited to bit devices for the BIT type and to word devices
        ' otherwise, with unknown type text falling back to DEFAULT_TYPE_VALUE.
        Dim flst As DeviceControl.LimitType
        Dim dtype As Integer
        If btnUp._IsSelectable Then
            If Not _TypeDic.TryGetValue(cmbType.Text, dtype) Then
                dtype = DEFAULT_TYPE_VALUE
            End If
        Else
            If Not _TypeDic.TryGetValue(lblType.Text, dtype) Then
                dtype = DEFAULT_TYPE_VALUE
            End If
        End If
        If dtype = CInt(ValueCompare.DataType.BIT) Then
            flst = DeviceControl.LimitType.OnlyBit
        Else
            flst = DeviceControl.LimitType.OnlyWord
        End If
        Dim ifrm As New frmDeviceDialog(txtDevice.Text, btnDevice._IsSelectable, flst)
        If ifrm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Only the text box changes here; the entry picks up the device on the next
            ' UpdateItem.
            txtDevice.Text = ifrm._Ctrl.Device
        End If
        ifrm.Dispose()
    End Sub

    ' ラベル表示:デバイス値にフォーカスした時「判定を表示」ラベルが変更に合わせて更新されたら
    Private Sub lblType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblType.TextChanged
        ' Acts only in display mode, while cmbType_SelectedIndexChanged acts only in editing mode,
        ' so the control visible in each mode drives the value type and range.
        If btnUp._IsSelectable Then
            Exit Sub
        End If
        If _TypeDic Is Nothing Then
            Exit Sub
        End If
        If lblType.Text IsNot Nothing AndAlso lblType.Text <> "" Then
            Dim dtype As Integer
            If Not _TypeDic.TryGetValue(lblType.Text, dtype) Then
                dtype = DEFAULT_TYPE_VALUE
            End If
            Me.SetupControlByDataTypeChanged(CType(dtype, ValueCompare.DataType))
        Else
            Exit Sub
        End If
    End Sub

    ' その他の入力で「判定を表示」のコンボボックスが変更されたら
    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        ' The editing-mode counterpart of lblType_TextChanged; it ignores the cleared selection
        ' (-1).
        If Not btnUp._IsSelectable Then
            Exit Sub
        End If
        If _TypeDic Is Nothing Then
            Exit Sub
        End If
        If cmbType.SelectedIndex < 0 Then
            Exit Sub
        End If
        ' データ型を判定
        Dim dtype As Integer
        If Not _TypeDic.TryGetValue(cmbType.Text, dtype) Then
            dtype = DEFAULT_TYPE_VALUE
        End If
        Me.SetupControlByDataTypeChanged(CType(dtype, ValueCompare.DataType))
    End Sub

    ' 判定値
    Private Sub btnJudgeValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJudgeValue.Click
        ' Parses the typed text into the label's data, then opens the value entry through
        ' InputValueAndWriteToPLC; only when that returns True is the label's formatted text
        ' copied back.
        Dim lbl As DataLabel = lblJudgeValue

        lbl._Data.SetValue(txtJudgeValue.Text)
        If lbl._Data.InputValueAndWriteToPLC(Me) Then
            txtJudgeValue.Text = lbl.Text
        End If
    End Sub

    '色関連
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click, btnFore.Click
        ' 色を選択
        Dim btnName As String = CType(sender, Button).Name
        ' One handler serves both buttons, choosing by the sender's Name, so a name containing
        ' "Back" selects the background colour; renaming the buttons changes this choice.
        Me.SelectColor(btnName.Contains("Back"))
    End Sub

    ' 適用
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' 適用処理を実行
        Me.UpdateItem()
    End Sub

#End Region
#End Region

#Region "virtualメソッド"
#Region "KeyDown"
    ' 入力系共通KeyDown処理
    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles btnAdd.KeyDown, btnApply.KeyDown, btnBack.KeyDown, btnCopy.KeyDown, btnDevice.KeyDown, btnDown.KeyDown, _
                btnFore.KeyDown, btnJudgeValue.KeyDown, btnRemove.KeyDown, btnUp.KeyDown, chkUse.KeyDown, cmbMatch.KeyDown, _
                cmbType.KeyDown, lstInfo.KeyDown, txtDevice.KeyDown, txtJudgeValue.KeyDown

        ' At most one of these casts succeeds, and it decides how Enter is treated for the control
        ' that raised the event.
        Dim btn As Button = TryCast(sender, Button)
        Dim cmb As ComboBox = TryCast(sender, ComboBox)
        Dim txt As TextBox = TryCast(sender, TextBox)
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter while a combo box's list is open is left to the combo box to choose the
                ' item.
                If cmb IsNot Nothing AndAlso cmb.DroppedDown = True Then
                    Exit Sub
                End If
                ' Buttons handle Enter through their own click.
                If btn IsNot Nothing Then
                    ' ボタン操作の場合はボタン処理に任せる
                    Exit Sub
                End If
                ' In a combo box or text box with pending edits, the first Enter applies them and
                ' stops; the next Enter, with nothing pending, raises KeyDownOK. The list box and
                ' check box go straight to KeyDownOK.
                If cmb IsNot Nothing OrElse txt IsNot Nothing Then
                    ' データが異なるならば、「適用」を行う
                    If Not IsSameItem() Then
                        UpdateItem()
                        e.Handled = True
                        Exit Sub
                    End If
                End If
                OnKeyDownOK(New EventArgs())
                e.Handled = True
            ' Escape raises KeyDownCancel without undoing anything in the editors or the list.
            Case Keys.Escape
                OnKeyDownCancel(New EventArgs())
                e.Handled = True
        End Select
    End Sub
#End Region
#End Region

#Region "DesignerSerializationVisibility"
    ''' <summary>
    ''' AllData プロパティをシリアル化する必要があるかを返します。
    ''' プロパティリセットオブジェクトは Shared にしないでください。
    ''' </summary>
    ''' <returns>シリアル化する場合はTrue</returns>
    Private Function ShouldSerializeAllData() As Boolean
        ' The designer writes AllData only when the list has entries.
        If Me.AllData.Count = 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' AllData プロパティを初期化します。
    ''' プロパティリセットオブジェクトは Shared にしないでください。
    ''' </summary>
    Private Sub ResetAllData()
        ' Goes through the setter, so the list and lstInfo are both cleared.
        Me.AllData = New List(Of CompareColorInfo)
    End Sub
#End Region 'DesignerSerializationVisibility

End Class
