''' <summary>
''' A WinForms user control for editing an ordered list of RobotPosition conditions. Each condition
''' has a device, data type, comparison, judge value, R1/R2/T values and X/Y offsets. The list box
''' shows a one-line summary of each item; selecting one loads it into the editor controls, and
''' Apply, Enter or IsInputOK writes the editor back into _Info. The control has two input styles
''' set by SetInputStyle: editable combos, text box and numeric controls, or read-only DataLabels
''' with value-entry buttons. Every method that reads the editor first checks btnUp._IsSelectable
''' (IsFocus) to decide which set of controls holds the current values.
''' </summary>
Public Class RobotPositionControl

    Private Const DEFAULT_TYPE As String = "符号付2Byte整数"
    Private Const DEFAULT_TYPE_VALUE As Integer = ValueCompare.DataType.INT16

    Public Delegate Sub KeyDownOKEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub KeyDownCancelEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Me.InitializeComponent()

        ' The same two string tables fill the display labels, the combo boxes and the lookup
        ' dictionaries, so a string's position in its table is the number stored as the DataType
        ' or Matching value.
        Dim list() As String = ValueCompare.GetMatchStringTable
        Dim listType() As String = ValueCompare.GetDataTypeStringTable

        ' Filling the controls here can raise lblType.TextChanged and cmbType.SelectedIndexChanged
        ' before the dictionaries below exist, which is why those handlers check _TypeDic for
        ' Nothing.
        lblMatch._Item = list
        lblType._Item = listType
        cmbMatch.Items.Clear()
        cmbMatch.Items.AddRange(list)
        cmbType.Items.Clear()
        cmbType.Items.AddRange(listType)

        ' Maps each display string to its table index; Dictionary.Add throws if a table has a
        ' duplicate string.
        _MatchDic = New Dictionary(Of String, Integer)
        For i = 0 To list.Length - 1
            _MatchDic.Add(list(i), i)
        Next
        _TypeDic = New Dictionary(Of String, Integer)
        For i = 0 To listType.Length - 1
            _TypeDic.Add(listType(i), i)
        Next
        _Info = New List(Of RobotPosition)
    End Sub

    <System.ComponentModel.Category("ロボット位置判定"), System.ComponentModel.Description("RobotPositionクラスのコレクションを指定します。"), System.ComponentModel.Browsable(False)> _
    Public Property AllData() As List(Of RobotPosition)
        Get
            Return _Info
        End Get
        Set(ByVal value As List(Of RobotPosition))
            ' When the caller passes back the list returned by the getter, copying it first stops
            ' _Info.Clear from emptying the source before AddRange reads it.
            If value Is _Info Then value = New List(Of RobotPosition)(value)
            _Info.Clear()
            ' Nothing is treated as an empty list, leaving the control with no items.
            If value IsNot Nothing Then _Info.AddRange(value.ToArray)
            ViewToListBox(_Info)
            If _Info.Count > 0 Then
                ' Setting the index raises SelectedIndexChanged, which loads item 0 into the
                ' editor; an empty list leaves the selection and the editor as they were after the
                ' rebuild.
                lstInfo.SelectedIndex = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds every list box line from the given list, so list box index i always matches
    ''' _Info(i); BeginUpdate/EndUpdate stop the box redrawing once per added item.
    ''' </summary>
    Private Sub ViewToListBox(ByVal info As List(Of RobotPosition))

        With lstInfo
            .BeginUpdate()
            With .Items
                .Clear()
                For Each cmd In info
                    .Add(MakeViewItemString(cmd))
                Next
            End With
            .EndUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Builds the summary line, for example "Use, &lt;device&gt;&gt;=On, 1.000/2.000/90.0" for an
    ''' item in use with Above, BIT and a judge value of 1. A JudgeType outside the six cases adds
    ''' no operator, and an unknown ValueType adds no value.
    ''' </summary>
    Private Function MakeViewItemString(ByVal rp As RobotPosition) As String

        Dim str As New Text.StringBuilder(64)

        With rp
            If .Use Then
                str.Append("Use, ")
            Else
                str.Append("N/U, ")
            End If
            str.Append(.Device)
            Select Case .JudgeType
                Case ValueCompare.Matching.Equal
                    str.Append("=")
                Case ValueCompare.Matching.NotEqual
                    str.Append("<>")
                Case ValueCompare.Matching.LessThan
                    str.Append("<")
                Case ValueCompare.Matching.Below
                    str.Append("<=")
                Case ValueCompare.Matching.MoreThan
                    str.Append(">")
                Case ValueCompare.Matching.Above
                    str.Append(">=")
            End Select
            Select Case .ValueType
                Case ValueCompare.DataType.BIT
                    ' For BIT any non-zero judge value is shown as On.
                    If .JudgeValue = 0 Then
                        str.Append("Off")
                    Else
                        str.Append("On")
                    End If
                Case ValueCompare.DataType.INT16, ValueCompare.DataType.UINT16, ValueCompare.DataType.INT32
                    str.Append(.JudgeValue.ToString)
                Case ValueCompare.DataType.UINT32
                    ' UINT32 and FLT judge values are held in the same Integer field, so they pass
                    ' through DataConvert before being shown.
                    Dim val As UInteger = DataConvert.S2U(.JudgeValue)
                    str.Append(val.ToString)
                Case ValueCompare.DataType.FLT
                    Dim val As Single = DataConvert.DoubleWord2Single(.JudgeValue)
                    str.Append(val.ToString)
            End Select
            ' Only R1, R2 (three decimals) and T (one decimal) are shown; the X and Y offsets are
            ' not part of the line.
            str.Append(", " + .R1.ToString("F3") + "/" + .R2.ToString("F3") + "/" + .T.ToString("F1"))
        End With
        Return str.ToString
    End Function

    ''' <summary>
    ''' Copies one item into both the editable controls and the labels, so the editor shows the same
    ''' values in either input style.
    ''' </summary>
    Private Sub ViewItems(ByVal rp As RobotPosition)

        chkUse.Checked = rp.Use
        txtDevice.Text = rp.Device
        ' Reverse lookup: finds the display string whose index equals the stored number. If none
        ' matches, the combo and label keep their previous text.
        For Each data As KeyValuePair(Of String, Integer) In _TypeDic
            If data.Value = rp.ValueType Then
                cmbType.Text = data.Key
                lblType.Text = data.Key
            End If
        Next
        For Each data As KeyValuePair(Of String, Integer) In _MatchDic
            If data.Value = rp.JudgeType Then
                cmbMatch.Text = data.Key
                lblMatch.Text = data.Key
            End If
        Next
        ' The judge value goes through the label's data first, and the text box takes the label's
        ' formatted text, so both show the value the same way.
        lblJudgeValue._Data.Value = rp.JudgeValue
        txtJudgeValue.Text = lblJudgeValue.Text
        ' NumericUpDown.Value throws if the converted value is outside that control's
        ' Minimum/Maximum.
        numR1.Value = CType(rp.R1, Decimal)
        ' The labels keep the float values in Integer form via Single2DoubleWord; UpdateItem and
        ' IsSameItem convert back with DoubleWord2Single.
        lblR1._Data.Value = DataConvert.Single2DoubleWord(rp.R1)
        numR2.Value = CType(rp.R2, Decimal)
        lblR2._Data.Value = DataConvert.Single2DoubleWord(rp.R2)
        numT.Value = CType(rp.T, Decimal)
        lblT._Data.Value = DataConvert.Single2DoubleWord(rp.T)
        numX.Value = CType(rp.XOffset, Decimal)
        lblX._Data.Value = DataConvert.Single2DoubleWord(rp.XOffset)
        numY.Value = CType(rp.YOffset, Decimal)
        lblY._Data.Value = DataConvert.Single2DoubleWord(rp.YOffset)
    End Sub

    ''' <summary>
    ''' Sets the parse type and allowed range of the judge-value label for the chosen data type.
    ''' IsItemOK later checks the entered value against this range. BIT is stored as INT16 limited
    ''' to 0..1, and unknown types fall back to the INT16 range.
    ''' </summary>
    Private Sub SetupControlByDataTypeChanged(ByVal typ As ValueCompare.DataType)

        With lblJudgeValue._Data
            Select Case typ
                Case ValueCompare.DataType.BIT
                    .DataType = DevData.DatType.INT16
                    .Minimum = 0
                    .Maximum = 1
                Case ValueCompare.DataType.INT16
                    .DataType = DevData.DatType.INT16
                    .Minimum = -32768
                    .Maximum = 32767
                Case ValueCompare.DataType.UINT16
                    .DataType = DevData.DatType.UINT16
                    .Minimum = 0
                    .Maximum = 65535
                Case ValueCompare.DataType.INT32
                    .DataType = DevData.DatType.INT32
                    .Minimum = -2147483648.0#
                    .Maximum = 2147483647.0#
                Case ValueCompare.DataType.UINT32
                    .DataType = DevData.DatType.UINT32
                    .Minimum = 0
                    .Maximum = 4294967295
                Case ValueCompare.DataType.FLT
                    .DataType = DevData.DatType.FLT
                    .Minimum = -3.4028234663852886e38
                    .Maximum = 3.4028234663852886e38
                Case Else
                    .DataType = DevData.DatType.INT16
                    .Minimum = -32768
                    .Maximum = 32767
            End Select
        End With
    End Sub

    ' データ入力が可能かどうかのチェック
    Public Function IsInputOK(Optional ByVal fNoDeviceOK As Boolean = False) As Boolean

        ' If the editor differs from the selected item, it is validated and applied, and False is
        ' still returned, so the caller must call again to confirm the whole list.
        If _Info.Count > 0 Then
            Dim fIgnore As Boolean = IsSameItem()
            If Not fIgnore Then
                If IsItemOK(fNoDeviceOK) Then
                    UpdateItem(fNoDeviceOK)
                End If
                Return False
            End If
        End If

        ' Compares every pair once (i < j) with Equals; the message gives 1-based positions, so
        ' items 0 and 2 are reported as 1 and 3.
        For idxA = 0 To _Info.Count - 2
            For idxB = idxA + 1 To _Info.Count - 1
                If _Info(idxA).Equals(_Info(idxB)) Then
                    MessageBox.Show(Me, (idxA + 1).ToString + "番目と" + (idxB + 1).ToString + "番目が同じ設定値です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            Next
        Next
        ' The range table matches SetupControlByDataTypeChanged but checks each item's Value, so
        ' items never loaded into the editor are checked too.
        For idx = 0 To _Info.Count - 1
            Dim fErr As Boolean = False
            Dim dMax As Double
            Dim dMin As Double
            With _Info(idx)
                Select Case .ValueType
                    Case ValueCompare.DataType.BIT
                        dMin = 0
                        dMax = 1
                    Case ValueCompare.DataType.INT16
                        dMin = -32768
                        dMax = 32767
                    Case ValueCompare.DataType.UINT16
                        dMin = 0
                        dMax = 65535
                    Case ValueCompare.DataType.INT32
                        dMin = -2147483648.0#
                        dMax = 2147483647.0#
                    Case ValueCompare.DataType.UINT32
                        dMin = 0
                        dMax = 4294967295
                    Case ValueCompare.DataType.FLT
                        dMin = -3.4028234663852886e38
                        dMax = 3.4028234663852886e38
                    Case Else
                        dMin = -32768
                        dMax = 32767
                End Select
                Select Case .ValueType
                    Case ValueCompare.DataType.UINT32
                        ' UINT32 and FLT values are converted out of their Integer form before
                        ' comparing; for example a UINT32 value stored as -1 is converted by S2U
                        ' and then checked against 0..4294967295.
                        If DataConvert.S2U(.Value) < dMin OrElse DataConvert.S2U(.Value) > dMax Then
                            fErr = True
                        End If
                    Case ValueCompare.DataType.FLT
                        If DataConvert.DoubleWord2Single(.Value) < dMin OrElse _
                           DataConvert.DoubleWord2Single(.Value) > dMax Then
                            fErr = True
                        End If
                    Case Else
                        If .Value < dMin OrElse .Value > dMax Then
                            fErr = True
                        End If
                End Select
                If fErr Then
                    ' Only the first item out of range is reported, as "[position/count]".
                    MessageBox.Show(Me, "[" + (idx + 1).ToString + "/" + _Info.Count.ToString + "] データが範囲外です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            End With
        Next
        Return True
    End Function

    ' 入力スタイルの設定
    Public Sub SetInputStyle(ByVal fFocus As Boolean)

        ' ボタンの選択許可
        btnUp._IsSelectable = fFocus
        ' The _IsSelectable flag on btnUp also records the current style; IsFocus and the type
        ' handlers read it back.
        btnDown._IsSelectable = fFocus
        btnAdd._IsSelectable = fFocus
        btnCopy._IsSelectable = fFocus
        btnRemove._IsSelectable = fFocus
        chkUse._IsSelectable = fFocus
        btnDevice._IsSelectable = fFocus

        ' 項目の表示
        cmbType.Visible = fFocus
        ' Each editable control is paired with a label shown only when the editable one is hidden,
        ' so only one of each pair is visible at a time.
        lblType.Visible = Not fFocus
        cmbMatch.Visible = fFocus
        lblMatch.Visible = Not fFocus
        txtJudgeValue.Visible = fFocus
        lblJudgeValue.Visible = Not fFocus
        btnJudgeValue.Visible = fFocus
        numR1.Visible = fFocus
        lblR1.Visible = Not fFocus
        btnR1.Visible = fFocus
        numR2.Visible = fFocus
        lblR2.Visible = Not fFocus
        btnR2.Visible = fFocus
        numT.Visible = fFocus
        lblT.Visible = Not fFocus
        btnT.Visible = fFocus
        numX.Visible = fFocus
        lblX.Visible = Not fFocus
        btnX.Visible = fFocus
        numY.Visible = fFocus
        lblY.Visible = Not fFocus
        btnY.Visible = fFocus

        btnApply._IsSelectable = fFocus
    End Sub

    ' フォーカスのある入力スタイル設定かどうかを取得
    Private Function IsFocus() As Boolean
        ' True in the editable style and False in the label style; it decides which controls
        ' UpdateItem, IsItemOK and IsSameItem read.
        Return btnUp._IsSelectable
    End Function

    ' 対象のコマンドにパラメータを設定
    Private Sub UpdateItem(Optional ByVal fNoDeviceOK As Boolean = False)

        ' With no selection there is no target item and nothing changes.
        Dim idx As Integer = lstInfo.SelectedIndex
        If idx < 0 Then
            Return
        End If
        ' IsItemOK also parses the judge text into lblJudgeValue and rewrites txtDevice in its
        ' normalized form, so the lines below store the parsed value and the rebuilt device name.
        If Not IsItemOK(fNoDeviceOK) Then
            Return
        End If
        With _Info(idx)
            .Use = chkUse.Checked
            .Device = txtDevice.Text
            If IsFocus() Then
                ' The dictionary indexer throws on text not in the table. IsItemOK confirms the
                ' type text first, but does not look up the match text.
                .ValueType = CType(_TypeDic(cmbType.Text), ValueCompare.DataType)
                .JudgeType = CType(_MatchDic(cmbMatch.Text), ValueCompare.Matching)
            Else
                .ValueType = CType(_TypeDic(lblType.Text), ValueCompare.DataType)
                .JudgeType = CType(_MatchDic(lblMatch.Text), ValueCompare.Matching)
            End If
            .JudgeValue = lblJudgeValue._Data.Value
            If IsFocus() Then
                ' In the editable style the numeric controls are the source; in the label style
                ' the DataLabel values are converted back from Integer form.
                .R1 = Convert.ToSingle(numR1.Value)
                .R2 = Convert.ToSingle(numR2.Value)
                .T = Convert.ToSingle(numT.Value)
                .XOffset = Convert.ToSingle(numX.Value)
                .YOffset = Convert.ToSingle(numY.Value)
            Else
                .R1 = DataConvert.DoubleWord2Single(lblR1._Data.Value)
                .R2 = DataConvert.DoubleWord2Single(lblR2._Data.Value)
                .T = DataConvert.DoubleWord2Single(lblT._Data.Value)
                .XOffset = DataConvert.DoubleWord2Single(lblX._Data.Value)
                .YOffset = DataConvert.DoubleWord2Single(lblY._Data.Value)
            End If
        End With
        ' Only this one list line is rebuilt, which keeps list box and _Info indexes aligned.
        lstInfo.Items(idx) = MakeViewItemString(_Info(idx))
    End Sub

    ''' <summary>
    ''' Checks the editor before it is stored, showing one warning and returning False at the first
    ''' failure. It looks for empty fields, an unknown device for the chosen type, and a judge value
    ''' outside the label's range.
    ''' </summary>
    Private Function IsItemOK(Optional ByVal fNoDeviceOK As Boolean = False) As Boolean

        Dim fEmpty As Boolean = False
        Dim valtyp As Integer
        If IsFocus() Then
            If cmbType.SelectedIndex >= 0 AndAlso cmbMatch.SelectedIndex >= 0 AndAlso txtJudgeValue.Text IsNot Nothing AndAlso txtJudgeValue.Text <> "" Then
            Else
                fEmpty = True
            End If
            ' valtyp receives the type number here; it decides below whether a bit or a word
            ' device is needed.
            If Not _TypeDic.TryGetValue(cmbType.Text, valtyp) Then
                fEmpty = True
            End If
        Else
            If lblType.Text IsNot Nothing AndAlso lblType.Text <> "" AndAlso lblMatch.Text IsNot Nothing AndAlso lblMatch.Text <> "" AndAlso lblJudgeValue.Text IsNot Nothing AndAlso lblJudgeValue.Text <> "" Then
            Else
                fEmpty = True
            End If
            If Not _TypeDic.TryGetValue(lblType.Text, valtyp) Then
                fEmpty = True
            End If
        End If
        If fEmpty Then
            MessageBox.Show(Me, "未入力項目があります。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        ' The device text is normalized once and used for both the check and the final write to
        ' txtDevice.
        Dim strDev As String = PLCDev.RebuildDevice(txtDevice.Text, 0)
        If valtyp = ValueCompare.DataType.BIT Then
            If Not PLCDev.IsBitDev(strDev) Then
                ' An unrecognized device is rejected only when fNoDeviceOK is False, the item is
                ' in use and the device text is not empty; otherwise it passes.
                If Not fNoDeviceOK AndAlso chkUse.Checked AndAlso (txtDevice.Text IsNot Nothing AndAlso txtDevice.Text <> "") Then
                    MessageBox.Show(Me, "認識できないビットデバイスです。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            End If
        Else
            If Not PLCDev.IsWordAvailable(strDev) Then
                If Not fNoDeviceOK AndAlso chkUse.Checked AndAlso (txtDevice.Text IsNot Nothing AndAlso txtDevice.Text <> "") Then
                    MessageBox.Show(Me, "認識できないデバイスです。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            End If
        End If

        With lblJudgeValue._Data
            If IsFocus() Then
                ' Only the editable style takes the judge value from the text box; in the label
                ' style the label already holds the value.
                .SetValue(txtJudgeValue.Text)
            End If
            Dim fErr As Boolean = False
            ' The range was set by SetupControlByDataTypeChanged when the type changed, so this
            ' check follows the current type selection.
            Select Case .DataType
                Case DevData.DatType.UINT32
                    If DataConvert.S2U(.Value) < .Minimum OrElse DataConvert.S2U(.Value) > .Maximum Then
                        fErr = True
                    End If
                Case DevData.DatType.FLT
                    If DataConvert.DoubleWord2Single(.Value) < .Minimum OrElse DataConvert.DoubleWord2Single(.Value) > .Maximum Then
                        fErr = True
                    End If
                Case Else
                    If .Value < .Minimum OrElse .Value > .Maximum Then
                        fErr = True
                    End If
            End Select
            If fErr Then
                MessageBox.Show(Me, "データが範囲外です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        End With

        ' Runs only after every check passes, so a rejected entry leaves the text the user typed.
        txtDevice.Text = strDev

        Return True
    End Function

    ''' <summary>
    ''' Returns True only when every editor value equals the selected item, so callers can skip
    ''' updating. With no selection, or type or match text not in the tables, it returns False,
    ''' which counts as changed.
    ''' </summary>
    Private Function IsSameItem() As Boolean

        Dim idx As Integer = lstInfo.SelectedIndex
        If idx < 0 Then
            Return False
        End If
        With _Info(idx)
            Dim valtype As Integer
            Dim mode As Integer
            If IsFocus() Then
                If Not _TypeDic.TryGetValue(cmbType.Text, valtype) Then
                    Return False
                End If
                If Not _MatchDic.TryGetValue(cmbMatch.Text, mode) Then
                    Return False
                End If
                ' In the editable style this parses the text box into lblJudgeValue, so the
                ' comparison below uses the typed value, which also stays in the label.
                lblJudgeValue._Data.SetValue(txtJudgeValue.Text)
            Else
                If Not _TypeDic.TryGetValue(lblType.Text, valtype) Then
                    Return False
                End If
                If Not _MatchDic.TryGetValue(lblMatch.Text, mode) Then
                    Return False
                End If
            End If
            If .Use <> chkUse.Checked Then
                Return False
            End If
            ' The device is compared after RebuildDevice, so two spellings that normalize to the
            ' same name count as equal.
            If .Device <> PLCDev.RebuildDevice(txtDevice.Text, 0) Then
                Return False
            End If
            If .ValueType <> valtype Then
                Return False
            End If
            If .JudgeType <> mode Then
                Return False
            End If
            If .JudgeValue <> lblJudgeValue._Data.Value Then
                Return False
            End If
            If IsFocus() Then
                ' Float comparisons are exact, after the same conversions UpdateItem uses, so a
                ' value that round-trips unchanged compares equal.
                If .R1 <> Convert.ToSingle(numR1.Value) Then
                    Return False
                End If
                If .R2 <> Convert.ToSingle(numR2.Value) Then
                    Return False
                End If
                If .T <> Convert.ToSingle(numT.Value) Then
                    Return False
                End If
                If .XOffset <> Convert.ToSingle(numX.Value) Then
                    Return False
                End If
                If .YOffset <> Convert.ToSingle(numY.Value) Then
                    Return False
                End If
            Else
                If .R1 <> DataConvert.DoubleWord2Single(lblR1._Data.Value) Then
                    Return False
                End If
                If .R2 <> DataConvert.DoubleWord2Single(lblR2._Data.Value) Then
                    Return False
                End If
                If .T <> DataConvert.DoubleWord2Single(lblT._Data.Value) Then
                    Return False
                End If
                If .XOffset <> DataConvert.DoubleWord2Single(lblX._Data.Value) Then
                    Return False
                End If
                If .YOffset <> DataConvert.DoubleWord2Single(lblY._Data.Value) Then
                    Return False
                End If
            End If
        End With

        Return True
    End Function

    <System.ComponentModel.Description("フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。")> _
    Public Event KeyDownOK As KeyDownOKEventHandler
    <System.ComponentModel.Description("フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。")> _
    Public Event KeyDownCancel As KeyDownCancelEventHandler

    ''' <summary>
    ''' Overridable raise methods: FocusControl_KeyDown calls these on Enter and Escape.
    ''' </summary>
    Protected Overridable Sub OnKeyDownOK(ByVal e As System.EventArgs)
        RaiseEvent KeyDownOK(Me, e)
    End Sub
    Protected Overridable Sub OnKeyDownCancel(ByVal e As System.EventArgs)
        RaiseEvent KeyDownCancel(Me, e)
    End Sub

    Private Sub lstCmd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstInfo.SelectedIndexChanged

        ' With no selection, both the Use check box and the detail group are disabled. Otherwise
        ' the group is enabled only for items in use.
        If lstInfo.SelectedIndex < 0 Then
            chkUse.Enabled = False
            grpInfo.Enabled = False
        Else
            chkUse.Enabled = True
            ' Loading the item overwrites the editor, so edits not yet applied to the previous
            ' item are not kept.
            ViewItems(_Info(lstInfo.SelectedIndex))
            grpInfo.Enabled = chkUse.Checked
        End If
    End Sub
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim idx As Integer = lstInfo.SelectedIndex
        ' idx < 1 covers both no selection and the first item, which cannot move up.
        If idx < 1 Then
            Return
        End If
        ' A clone is inserted so the list holds a new instance; _Info and the list box are changed
        ' in the same way to keep their indexes aligned. For example, idx 2 moves to 1.
        Dim info = CType(_Info(idx).Clone, RobotPosition)
        _Info.RemoveAt(idx)
        _Info.Insert(idx - 1, info)
        Dim str As String = CType(lstInfo.Items(idx), String)
        lstInfo.Items.RemoveAt(idx)
        lstInfo.Items.Insert(idx - 1, str)
        ' Changing the selection reloads the moved item into the editor through
        ' SelectedIndexChanged.
        lstInfo.SelectedIndex = idx - 1
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Dim idx As Integer = lstInfo.SelectedIndex
        If idx < 0 Then
            Return
        End If
        ' The last item cannot move down.
        If idx = _Info.Count - 1 Then
            Return
        End If
        Dim info = CType(_Info(idx).Clone, RobotPosition)
        _Info.RemoveAt(idx)
        _Info.Insert(idx + 1, info)
        Dim str As String = CType(lstInfo.Items(idx), String)
        lstInfo.Items.RemoveAt(idx)
        lstInfo.Items.Insert(idx + 1, str)
        lstInfo.SelectedIndex = idx + 1
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim info As New RobotPosition
        ' New items default to a bit device from PLCDev, data type BIT and judge value 1 (On), and
        ' are added at the end and selected.
        info.Device = PLCDev.DefaultBitDevice(-1)
        info.ValueType = ValueCompare.DataType.BIT
        info.JudgeValue = 1
        _Info.Add(info)
        lstInfo.Items.Add(MakeViewItemString(info))
        lstInfo.SelectedIndex = _Info.Count - 1
    End Sub

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        If lstInfo.Items.Count < 1 Then
            Return
        End If
        If lstInfo.SelectedIndex < 0 Then
            Return
        End If
        ' The copy is a clone of the selected item added at the end of the list, not next to the
        ' original.
        Dim info = CType(_Info(lstInfo.SelectedIndex).Clone, RobotPosition)
        _Info.Add(info)
        lstInfo.Items.Add(MakeViewItemString(info))
        lstInfo.SelectedIndex = _Info.Count - 1
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click

        Dim idx As Integer = lstInfo.SelectedIndex
        If idx < 0 Then
            Return
        End If
        _Info.RemoveAt(idx)
        lstInfo.Items.RemoveAt(idx)
        ' If the removed item was last, the selection moves back one. Removing the only item gives
        ' -1, which clears the selection and disables the editor.
        If idx > _Info.Count - 1 Then
            idx = idx - 1
        End If
        lstInfo.SelectedIndex = idx
    End Sub

    Private Sub chkUse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUse.CheckedChanged

        ' The detail group is usable only while the item is marked in use.
        grpInfo.Enabled = chkUse.Checked
    End Sub

    ' デバイス
    Private Sub btnDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDevice.Click
        Dim typeval As Integer
        ' The current type decides whether the device dialog accepts only bit or only word
        ' devices; text not in the table falls back to the default type, which is not BIT, so the
        ' dialog offers word devices.
        If btnUp._IsSelectable Then
            If Not _TypeDic.TryGetValue(cmbType.Text, typeval) Then
                typeval = DEFAULT_TYPE_VALUE
            End If
        Else
            If Not _TypeDic.TryGetValue(lblType.Text, typeval) Then
                typeval = DEFAULT_TYPE_VALUE
            End If
        End If
        Dim dlg As frmDeviceDialog
        If typeval = ValueCompare.DataType.BIT Then
            dlg = New frmDeviceDialog(Me.txtDevice.Text, btnDevice._IsSelectable, DeviceControl.LimitType.OnlyBit)
        Else
            dlg = New frmDeviceDialog(Me.txtDevice.Text, btnDevice._IsSelectable, DeviceControl.LimitType.OnlyWord)
        End If

        ' The device text changes only on OK; the dialog is disposed in every case.
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            Me.txtDevice.Text = dlg._Ctrl.Device
        End If
        dlg.Dispose()
    End Sub

    Private Sub lblType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblType.TextChanged
        ' Handles type changes in the label style only; cmbType_SelectedIndexChanged handles the
        ' editable style.
        If btnUp._IsSelectable Then
            Return
        End If
        If _TypeDic Is Nothing Then
            Return
        End If
        ' Empty label text is skipped so clearing the label does not reset the judge-value range.
        If lblType.Text Is Nothing OrElse lblType.Text = "" Then
            Return
        End If
        Dim typeval As Integer
        If Not _TypeDic.TryGetValue(lblType.Text, typeval) Then
            typeval = DEFAULT_TYPE_VALUE
        End If
        SetupControlByDataTypeChanged(typeval)
    End Sub

    Private Sub cmbType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        If Not btnUp._IsSelectable Then
            Return
        End If
        If _TypeDic Is Nothing Then
            Return
        End If
        ' SelectedIndex < 0 means nothing is chosen, so the judge-value range stays as it was.
        If cmbType.SelectedIndex < 0 Then
            Return
        End If
        Dim typeval As Integer
        If Not _TypeDic.TryGetValue(cmbType.Text, typeval) Then
            typeval = DEFAULT_TYPE_VALUE
        End If
        SetupControlByDataTypeChanged(typeval)
    End Sub

    Private Sub btnJudgeValue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJudgeValue.Click
        With lblJudgeValue
            ' The text box value is loaded into the label before the input dialog so it starts
            ' from what was typed; the text box takes the label's text only when
            ' InputValueAndWriteToPLC returns True.
            ._Data.SetValue(txtJudgeValue.Text)
            If ._Data.InputValueAndWriteToPLC(Me) Then
                txtJudgeValue.Text = .Text
            End If
        End With
    End Sub

    ''' <summary>
    ''' One handler for the five value buttons; the sender's Name picks the label and numeric pair,
    ''' and any other name does nothing.
    ''' </summary>
    Private Sub btnR1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnR1.Click, _
                                                                                         btnR2.Click, _
                                                                                         btnT.Click, _
                                                                                         btnX.Click, _
                                                                                         btnY.Click
        Dim _lbl As DataLabel
        Dim _num As NumericUpDown
        Select Case CType(sender, UnselectButton).Name
            Case "btnR1"
                _lbl = lblR1
                _num = numR1
            Case "btnR2"
                _lbl = lblR2
                _num = numR2
            Case "btnT"
                _lbl = lblT
                _num = numT
            Case "btnX"
                _lbl = lblX
                _num = numX
            Case "btnY"
                _lbl = lblY
                _num = numY
            Case Else
                Return
        End Select
        With _lbl
            ._Data.SetValue(_num.Text)
            If ._Data.InputValueAndWriteToPLC(Me) Then
                ' The numeric control is updated from the label's data, converted back to a
                ' Single, only when the input returns True.
                _num.Value = CDec(DataConvert.DoubleWord2Single(._Data.Value))
            End If
        End With
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' Apply ignores fNoDeviceOK, so an unknown device on an item in use is always rejected
        ' here.
        UpdateItem()
    End Sub

    ''' <summary>
    ''' Enter and Escape from any input control in the editor are turned into the KeyDownOK and
    ''' KeyDownCancel events.
    ''' </summary>
    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnUp.KeyDown, _
                                                                                                                   btnDown.KeyDown, _
                                                                                                                   btnAdd.KeyDown, _
                                                                                                                   btnCopy.KeyDown, _
                                                                                                                   btnRemove.KeyDown, _
                                                                                                                   cmbMatch.KeyDown, _
                                                                                                                   lstInfo.KeyDown, _
                                                                                                                   btnJudgeValue.KeyDown, _
                                                                                                                   chkUse.KeyDown, _
                                                                                                                   txtDevice.KeyDown, _
                                                                                                                   btnDevice.KeyDown, _
                                                                                                                   cmbType.KeyDown, _
                                                                                                                   txtJudgeValue.KeyDown, _
                                                                                                                   btnApply.KeyDown, _
                                                                                                                   btnR1.KeyDown, _
                                                                                                                   btnR2.KeyDown, _
                                                                                                                   btnT.KeyDown, _
                                                                                                                   btnX.KeyDown, _
                                                                                                                   btnY.KeyDown, _
                                                                                                                   numR1.KeyDown, _
                                                                                                                   numR2.KeyDown, _
                                                                                                                   numT.KeyDown, _
                                                                                                                   numX.KeyDown, _
                                                                                                                   numY.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter on an open drop-down is left to the combo box so it can close the list.
                Dim box As ComboBox = TryCast(sender, ComboBox)
                If box IsNot Nothing Then
                    If box.DroppedDown Then
                        Return
                    End If
                End If
                ' Button Enter presses raise no event here.
                Dim btn As Button = TryCast(sender, Button)
                If btn IsNot Nothing Then
                    Return
                End If
                ' For combo boxes and text boxes with unapplied changes, the first Enter applies
                ' them, and a second Enter raises KeyDownOK. Other senders, such as the numeric
                ' controls, raise KeyDownOK at once without applying.
                If box IsNot Nothing OrElse TryCast(sender, TextBox) IsNot Nothing Then
                    If Not IsSameItem() Then
                        UpdateItem()
                        e.Handled = True
                        Exit Select
                    End If
                End If
                OnKeyDownOK(EventArgs.Empty)
                e.Handled = True
            Case Keys.Escape
                OnKeyDownCancel(EventArgs.Empty)
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' ShouldSerialize/Reset pair for AllData following the designer naming convention: the data is
    ''' serialized only when the list has items, and reset empties it through the setter.
    ''' </summary>
    Private Function ShouldSerializeAllData() As Boolean
        Dim data = Me.AllData
        If data.Count = 0 Then
            Return False
        End If
        data = Nothing
        Return True
    End Function
    Private Sub ResetAllData()
        Me.AllData = New List(Of RobotPosition)
    End Sub

    ''' <summary>
    ''' Display string to index lookups built in the constructor. They are used in both directions
    ''' between the stored numbers and the combo and label text.
    ''' </summary>
    Private _MatchDic As Dictionary(Of String, Integer)
    Private _TypeDic As Dictionary(Of String, Integer)
    Private _Value As Integer
    ''' <summary>
    ''' The working list returned by AllData. Its order always matches the list box rows, and edits
    ''' are written into its items in place.
    ''' </summary>
    Private _Info As List(Of RobotPosition)
End Class
