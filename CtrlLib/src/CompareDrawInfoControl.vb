' Provides a list editor for CompareDrawInfo entries, each pairing a device, a data type, a
' comparison and a judge value with display text and colours. The list box and _Info are kept
' parallel, index for index. Selecting a row copies that entry into the edit controls through
' ViewItems. UpdateItem validates the controls with IsItemOK and writes them back into the
' selected entry. SetInputStyle switches between an editable mode (combo boxes and text box) and a
' display mode (labels). Every read of the edit fields therefore branches on IsFocus. IsInputOK is
' the final check a host calls before accepting AllData.
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing


Public Class CompareDrawInfoControl

    Private Const DEFAULT_TYPE As String = "符号付2Byte整数"
    ''' <summary>
    ''' Fallback index into the data-type table, used when the type text is not found. It is
    ''' nonzero, so callers that test typ = 0 take the word-device path.
    ''' </summary>
    Private Const DEFAULT_TYPE_VALUE As Integer = 1

    '-----------------------------------------------------------------------------
    '   初期化
    '-----------------------------------------------------------------------------
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' 初期値の設定

        Dim matchstr As String() = ValueCompare.GetMatchStringTable()
        ' The same two string tables feed both the display labels and the combo boxes, so a
        ' position in either control matches a position in the table.
        Dim typestr As String() = ValueCompare.GetDataTypeStringTable()

        lblMatch._Item = matchstr
        lblType._Item = typestr

        cmbMatch.Items.Clear()
        cmbMatch.Items.AddRange(matchstr)
        cmbType.Items.Clear()
        cmbType.Items.AddRange(typestr)

        ' Reverse lookup from displayed text to table position. Dictionary.Add throws on a
        ' repeated key, so each table must hold distinct strings.
        _MatchDic = New Dictionary(Of String, Integer)
        For i As Integer = 0 To matchstr.Length - 1
            _MatchDic.Add(matchstr(i), i)
        Next
        _TypeDic = New Dictionary(Of String, Integer)
        For i As Integer = 0 To typestr.Length - 1
            _TypeDic.Add(typestr(i), i)
        Next

        ' These are created after InitializeComponent. Event handlers that can fire during
        ' designer setup must therefore allow _TypeDic to be Nothing.
        _Info = New List(Of CompareDrawInfo)
        _DefText = New DrawTextData
        _SelText = New DrawTextData
    End Sub

    ''' <summary>
    ''' Text-to-index maps for the data-type and match tables. ViewItems compares these indices
    ''' directly with the ValueType and JudgeType enum values.
    ''' </summary>
    Private _MatchDic As Dictionary(Of String, Integer)
    Private _TypeDic As Dictionary(Of String, Integer)
    Private _Value As Integer
    ''' <summary>
    ''' Backing list for AllData. Entry i is shown as lstInfo.Items(i), and every add, move or
    ''' remove below updates both in step.
    ''' </summary>
    Private _Info As List(Of CompareDrawInfo)

    ''' <summary>
    ''' Template copied into each new entry by btnAdd; set through DefaultText.
    ''' </summary>
    Private _DefText As DrawTextData
    ''' <summary>
    ''' Working copy of the selected entry's text. Edits go here first and reach the entry only when
    ''' UpdateItem stores a clone of it.
    ''' </summary>
    Private _SelText As DrawTextData


    '内部データを含めたすべてのデータにアクセスする
    <Browsable(False)> _
<Category("ステータス判定")> _
<Description("CompareDrawInfoクラスのコレクションを指定します。")> _
    Public Property AllData() As List(Of CompareDrawInfo)
        Get
            ' Returns the live list, so a caller changing it bypasses the list box refresh done by
            ' the setter.
            Return Me._Info
        End Get
        Set(ByVal value As List(Of CompareDrawInfo))
            ' Assigning the list to itself would otherwise be emptied by the Clear below before it
            ' is copied back, so a snapshot is taken first.
            If value Is Me._Info Then value = New List(Of CompareDrawInfo)(value)
            Me._Info.Clear()
            ' A Nothing value leaves the list empty rather than failing.
            If value IsNot Nothing Then
                Me._Info.AddRange(value.ToArray)
            End If
            ViewToListBox(Me._Info)
            If Me._Info.Count > 0 Then
                ' Selecting the first row raises SelectedIndexChanged, which loads that entry into
                ' the edit controls.
                Me.lstInfo.SelectedIndex = 0
            End If
        End Set
    End Property

    <Browsable(False)> _
<Category("ステータス判定")> _
<Description("Addで使用される既定のDrawTextDataクラスを指定します。")> _
    Public WriteOnly Property DefaultText() As DrawTextData
        Set(ByVal value As DrawTextData)
            ' Copies into the existing _DefText instead of keeping the caller's object. A Nothing
            ' value fails here.
            value.CoptyTo(Me._DefText)
        End Set
    End Property

    Private Sub ViewToListBox(ByVal info As List(Of CompareDrawInfo))

        With Me.lstInfo
            ' BeginUpdate/EndUpdate suppress redrawing while the whole list is rebuilt.
            .BeginUpdate()
            With .Items
                .Clear()
                For Each ci As CompareDrawInfo In info
                    .Add(MakeViewItemString(ci))
                Next
            End With
            .EndUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Builds one list line as "Use/N/U, device, operator, value, text". For example, an enabled
    ''' entry with device D100, Equal, INT16 and JudgeValue 5 with text "Run" gives "Use, D100=5,
    ''' Run".
    ''' </summary>
    Private Function MakeViewItemString(ByVal ci As CompareDrawInfo) As String

        Dim sb As New System.Text.StringBuilder(64)

        With ci
            If .Use Then
                sb.Append("Use, ")
            Else
                sb.Append("N/U, ")
            End If
            sb.Append(.Device)
            ' A JudgeType outside these six cases adds no operator, so the device and value run
            ' together.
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
            Select Case .ValueType
                Case ValueCompare.DataType.BIT
                    ' A bit value shows as Off for 0 and On for any other value.
                    If .JudgeValue = 0 Then
                        sb.Append("Off")
                    Else
                        sb.Append("On")
                    End If
                Case ValueCompare.DataType.INT16, ValueCompare.DataType.UINT16, ValueCompare.DataType.INT32
                    sb.Append(.JudgeValue.ToString)
                Case ValueCompare.DataType.UINT32
                    ' JudgeValue is held as a signed Integer. UINT32 reinterprets it as unsigned,
                    ' so a stored -1 is shown as 4294967295.
                    sb.Append(DataConvert.S2U(.JudgeValue).ToString)
                Case ValueCompare.DataType.FLT
                    ' For FLT, the 32-bit word is reinterpreted as a Single rather than converted
                    ' numerically.
                    sb.Append(DataConvert.DoubleWord2Single(.JudgeValue).ToString)
            End Select
            sb.Append(", " + .Text.ToString)
        End With

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Loads one entry into both the editable controls and the display labels, so the result is
    ''' correct whichever mode SetInputStyle has selected.
    ''' </summary>
    Private Sub ViewItems(ByVal ci As CompareDrawInfo)

        Me.chkUse.Checked = ci.Use

        Me.txtDevice.Text = ci.Device

        ' Reverse search from index to text. A value with no matching table position leaves the
        ' previous text in place.
        For Each pair As KeyValuePair(Of String, Integer) In _TypeDic
            If pair.Value = ci.ValueType Then
                Me.cmbType.Text = pair.Key
                Me.lblType.Text = pair.Key
            End If
        Next

        For Each pair As KeyValuePair(Of String, Integer) In _MatchDic
            If pair.Value = ci.JudgeType Then
                Me.cmbMatch.Text = pair.Key
                Me.lblMatch.Text = pair.Key
            End If
        Next

        ' The value is stored in the label's data object first, and the text box takes the label's
        ' formatted text. This keeps both showing the same representation.
        Me.lblJudgeValue._Data.Value = ci.JudgeValue
        Me.txtJudgeValue.Text = Me.lblJudgeValue.Text

        Me.lblView.BackColor = ci.BackColor
        Me.lblView.ForeColor = ci.ForeColor

        Me.txtText.Text = ci.Text.ToString
        ' Copying, not assigning, means dialog edits to _SelText do not alter the stored entry
        ' until UpdateItem.
        ci.Text.CoptyTo(Me._SelText)

    End Sub

    ''' <summary>
    ''' Sets the storage type and accepted range of the judge value for the chosen data type.
    ''' IsItemOK later checks the entered value against these Minimum and Maximum limits.
    ''' </summary>
    Private Sub SetupControlByDataTypeChanged(ByVal typ As ValueCompare.DataType)

        With Me.lblJudgeValue._Data

            Select Case typ
                ' BIT has no storage type of its own; it is held as INT16 limited to 0..1.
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
                    .Maximum = 4294967295.0#
                Case ValueCompare.DataType.FLT
                    .DataType = DevData.DatType.FLT
                    .Minimum = -340282346638528860000000000000000000000.0#
                    .Maximum = 340282346638528860000000000000000000000.0#
                ' Unknown types fall back to INT16 limits.
                Case Else
                    .DataType = DevData.DatType.INT16
                    .Minimum = -32768
                    .Maximum = 32767
            End Select

        End With
    End Sub


    ''' <summary>
    ''' Returns a clone so the caller cannot change the working copy.
    ''' </summary>
    Public Function GetSelectedText() As DrawTextData
        If _SelText IsNot Nothing Then
            Return DirectCast(_SelText.Clone(), DrawTextData)
        Else
            Return New DrawTextData
        End If
    End Function

    ''' <summary>
    ''' Validates the whole list before it is accepted. It first applies pending edits to the
    ''' selected entry, then checks for duplicate entries, then checks each entry's value range. It
    ''' shows a message and returns False at the first problem.
    ''' </summary>
    Public Function IsInputOK(Optional ByVal fNoDeviceOK As Boolean = False) As Boolean

        ' データの重複チェック、デバイスチェック等を行う
        ' 不正な場合には、メッセージを表示し必要ならフォーカスを設定する


        ' 全データの重複チェック
        Dim i As Integer, r As Integer

        ' When the edit controls differ from the selected entry, the edits are applied (if they
        ' pass IsItemOK). False is still returned, so the user sees the applied change and must
        ' confirm again. IsSameItem also reports a difference when nothing is selected.
        If Me._Info.Count > 0 AndAlso _
            Me.IsSameItem = False Then
            '選択中のデータが変更されていれば更新する
            If (Me.IsItemOK(fNoDeviceOK)) Then
                Me.UpdateItem(fNoDeviceOK)
            End If
            Return False
        End If

        ' Pairwise comparison using CompareDrawInfo.Equals. The message numbers entries from 1;
        ' for example, entries at indices 0 and 2 are reported as 1 and 3.
        For i = 0 To Me._Info.Count - 2
            For r = i + 1 To Me._Info.Count - 1
                If Me._Info(i).Equals(Me._Info(r)) Then
                    MessageBox.Show(Me, (i + 1).ToString & "番目と" & _
                    (r + 1).ToString & "番目が同じ設定値です。", "入力値チェック", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If

            Next
        Next

        ' データ境界値チェック
        Dim min, max As Double
        ' Reset for each entry, so one out-of-range entry does not flag the ones after it.
        Dim fOutOfRange As Boolean

        For i = 0 To Me._Info.Count - 1
            fOutOfRange = False
            With Me._Info(i)
                ' These limits repeat those in SetupControlByDataTypeChanged. A change to one
                ' table needs the same change in the other.
                Select Case .ValueType
                    Case ValueCompare.DataType.BIT
                        min = 0
                        max = 1
                    Case ValueCompare.DataType.INT16
                        min = -32768
                        max = 32767
                    Case ValueCompare.DataType.UINT16
                        min = 0
                        max = 65535
                    Case ValueCompare.DataType.INT32
                        min = -2147483648.0#
                        max = 2147483647.0#
                    Case ValueCompare.DataType.UINT32
                        min = 0
                        max = 4294967295.0#
                    Case ValueCompare.DataType.FLT
                        min = -340282346638528860000000000000000000000.0#
                        max = 340282346638528860000000000000000000000.0#
                    Case Else
                        min = -32768
                        max = 32767
                End Select
                '範囲チェック
                '範囲の定義 min <= value <= max
                Select Case .ValueType
                    ' UINT32 and FLT values are reinterpreted before the range test, as in
                    ' MakeViewItemString. For example, a stored -1 as UINT32 becomes 4294967295,
                    ' which is inside 0..4294967295.
                    Case ValueCompare.DataType.UINT32
                        If DataConvert.S2U(.Value) < min OrElse _
                        DataConvert.S2U(.Value) > max Then
                            fOutOfRange = True
                        End If
                    Case ValueCompare.DataType.FLT
                        If DataConvert.DoubleWord2Single(.Value) < min OrElse _
                        DataConvert.DoubleWord2Single(.Value) > max Then
                            fOutOfRange = True
                        End If
                    Case Else
                        If .Value < min OrElse .Value > max Then
                            fOutOfRange = True
                        End If
                End Select

                If (fOutOfRange) Then
                    ' Reports the position as [n/count]; for example, the second of five entries
                    ' is shown as [2/5].
                    MessageBox.Show(Me, "[" & (i + 1).ToString & "/" & Me._Info.Count.ToString & _
                        "] データが範囲外です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End With
        Next

        Return True
    End Function

    ''' <summary>
    ''' True gives the editable mode: combo boxes, the text box and the value button are shown, and
    ''' buttons can take focus. False gives the display mode, where labels replace those controls.
    ''' </summary>
    Public Sub SetInputStyle(ByVal fFocus As Boolean)

        Me.btnUp._IsSelectable = fFocus
        Me.btnDown._IsSelectable = fFocus
        Me.btnAdd._IsSelectable = fFocus
        Me.btnCopy._IsSelectable = fFocus
        Me.btnRemove._IsSelectable = fFocus
        Me.chkUse._IsSelectable = fFocus

        Me.btnDevice._IsSelectable = fFocus

        Me.cmbType.Visible = fFocus
        Me.lblType.Visible = Not fFocus
        Me.cmbMatch.Visible = fFocus
        Me.lblMatch.Visible = Not fFocus
        Me.txtJudgeValue.Visible = fFocus
        Me.lblJudgeValue.Visible = Not fFocus
        Me.btnJudgeValue.Visible = fFocus

        Me.btnText._IsSelectable = fFocus
        Me.btnBack._IsSelectable = fFocus
        Me.btnFore._IsSelectable = fFocus

        Me.btnApply._IsSelectable = fFocus

    End Sub

    ''' <summary>
    ''' btnUp's selectable flag serves as the mode indicator. It stays accurate only while
    ''' SetInputStyle sets every control together.
    ''' </summary>
    Private Function IsFocus() As Boolean
        Return Me.btnUp._IsSelectable
    End Function

    ''' <summary>
    ''' Writes the edit controls into the selected entry. Nothing happens with no selection or when
    ''' IsItemOK rejects the input, and in that case IsItemOK has already shown the message.
    ''' </summary>
    Private Sub UpdateItem(Optional ByVal fNoDeviceOK As Boolean = False)
        Dim index As Integer = Me.lstInfo.SelectedIndex
        If index < 0 Then Return
        ' IsItemOK also rewrites txtDevice to its normalised form, so the device stored below is
        ' the normalised address.
        If IsItemOK(fNoDeviceOK) = False Then Return


        With Me._Info(index)
            .Use = Me.chkUse.Checked
            .Device = Me.txtDevice.Text
            If Me.IsFocus Then
                ' The dictionary indexer throws if the text is not in the table, so this relies on
                ' IsItemOK having accepted the type text.
                .ValueType = _TypeDic(Me.cmbType.Text)
                .JudgeType = _MatchDic(Me.cmbMatch.Text)
            Else
                .ValueType = _TypeDic(Me.lblType.Text)
                .JudgeType = _MatchDic(Me.lblMatch.Text)
            End If
            ' The value comes from the label's data object, which IsItemOK has just filled from
            ' the text box in edit mode.
            .JudgeValue = Me.lblJudgeValue._Data.Value
            ' Stores a clone so the entry and _SelText stay independent after later text edits.
            .Text = DirectCast(Me._SelText.Clone(), DrawTextData)
            .BackColor = Me.lblView.BackColor
            .ForeColor = Me.lblView.ForeColor
        End With

        ' Only this one list line is rebuilt, keeping the list box in step with _Info.
        Me.lstInfo.Items(index) = MakeViewItemString(Me._Info(index))
    End Sub

    ''' <summary>
    ''' Checks the edit controls in three stages: completeness, device validity for the data type,
    ''' and judge value range. The first failure shows a message and returns False. On success the
    ''' device text box is rewritten with the normalised address, which is a side effect callers
    ''' rely on.
    ''' </summary>
    Private Function IsItemOK(Optional ByVal fNoDeviceOK As Boolean = False) As Boolean

        Dim fNotInput As Boolean = False
        Dim typ As Integer

        If IsFocus() Then
            ' In edit mode both combo boxes need a selection and the value text box must not be
            ' empty.
            If Me.cmbType.SelectedIndex >= 0 AndAlso Me.cmbMatch.SelectedIndex >= 0 Then
                ' Trueにする場合
                If Me.txtJudgeValue.Text Is Nothing OrElse _
                    Me.txtJudgeValue.Text = "" Then
                    fNotInput = True
                End If
            Else
                ' falseにする場合
                fNotInput = True
            End If
            ' typ receives the data-type table position; it is used below to pick bit or word
            ' device checking.
            If Not Me._TypeDic.TryGetValue(Me.cmbType.Text, typ) Then
                fNotInput = True
            End If
        Else
            'フォーカス無し時にnullが入る事もある
            If Me.lblType.Text Is Nothing OrElse Me.lblType.Text = "" Then
                fNotInput = True
            ElseIf Me.lblMatch.Text Is Nothing OrElse Me.lblMatch.Text = "" Then
                fNotInput = True
            ElseIf Me.lblJudgeValue.Text Is Nothing OrElse Me.lblJudgeValue.Text = "" Then
                ' ラベルには常に文字が設定されている
                fNotInput = True
            End If
            If Not Me._TypeDic.TryGetValue(Me.lblType.Text, typ) Then
                fNotInput = True
            End If
        End If

        If fNotInput Then
            MessageBox.Show(Me, "未入力項目があります。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If


        ' デバイス設定チェック

        Dim adr As String = PLCDev.RebuildDevice(Me.txtDevice.Text, 0)


        ' Position 0 in the type table is checked as a bit device; every other type is checked as
        ' a word device.
        If typ = 0 Then
            If PLCDev.IsBitDev(adr) = False Then
                ' An unrecognised device is rejected only when fNoDeviceOK is False, the entry is
                ' in use and the device text is not empty. Unused or blank entries pass.
                If fNoDeviceOK = False AndAlso _
                    Me.chkUse.Checked AndAlso _
                    (Me.txtDevice.Text IsNot Nothing AndAlso Me.txtDevice.Text <> "") Then
                    MessageBox.Show(Me, "認識できないビットデバイスです。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If
        Else
            If PLCDev.IsWordAvailable(adr) = False Then
                If fNoDeviceOK = False AndAlso _
                    Me.chkUse.Checked AndAlso _
                    (Me.txtDevice.Text IsNot Nothing AndAlso Me.txtDevice.Text <> "") Then
                    MessageBox.Show(Me, "認識できないデバイスです。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If
        End If

        With Me.lblJudgeValue._Data
            If Me.IsFocus Then
                ' In edit mode the typed text is parsed into the data object first, so the range
                ' test sees the new value. In display mode the value already stored is tested.
                .SetValue(Me.txtJudgeValue.Text)
            End If

            Dim fOutOfRange As Boolean

            fOutOfRange = False
            ' The limits come from SetupControlByDataTypeChanged. For example, with INT16 limits
            ' of -32768..32767, an entered 40000 is out of range.
            Select Case .DataType
                Case DevData.DatType.UINT32
                    If DataConvert.S2U(.Value) < .Minimum OrElse _
                    DataConvert.S2U(.Value) > .Maximum Then
                        fOutOfRange = True
                    End If
                Case DevData.DatType.FLT
                    If DataConvert.DoubleWord2Single(.Value) < .Minimum OrElse _
                    DataConvert.DoubleWord2Single(.Value) > .Maximum Then
                        fOutOfRange = True
                    End If
                Case Else
                    If .Value < .Minimum OrElse _
                    .Value > .Maximum Then
                        fOutOfRange = True
                    End If
            End Select

            If (fOutOfRange) Then
                MessageBox.Show(Me, "データが範囲外です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End With

        'デバイス書き換え
        Me.txtDevice.Text = adr

        Return True

    End Function


    ''' <summary>
    ''' Returns True only when every edit control matches the selected entry. It returns False for
    ''' no selection or for type or match text missing from the tables. In edit mode it also parses
    ''' the value text box into lblJudgeValue's data object as a side effect.
    ''' </summary>
    Private Function IsSameItem() As Boolean
        '選択中のデータが変更されているかどうかを調べます

        Dim index As Integer
        index = Me.lstInfo.SelectedIndex
        If index < 0 Then Return False

        Dim key As Integer
        Dim typ As Integer
        Dim ci As CompareDrawInfo
        ci = Me._Info(index)

        If IsFocus() Then
            If Me._TypeDic.TryGetValue(Me.cmbType.Text, typ) = False Then
                Return False
            End If
            If Me._MatchDic.TryGetValue(Me.cmbMatch.Text, key) = False Then
                Return False
            End If
            Me.lblJudgeValue._Data.SetValue(Me.txtJudgeValue.Text)
        Else
            If Me._TypeDic.TryGetValue(Me.lblType.Text, typ) = False Then
                Return False
            End If
            If Me._MatchDic.TryGetValue(Me.lblMatch.Text, key) = False Then
                Return False
            End If
        End If

        If ci.Use <> Me.chkUse.Checked Then
            Return False
        End If
        ' The stored device is normalised by IsItemOK, so the typed text is normalised the same
        ' way before comparing.
        If ci.Device <> PLCDev.RebuildDevice(Me.txtDevice.Text, 0) Then
            Return False
        End If
        If ci.ValueType <> CType(typ, ValueCompare.DataType) Then
            Return False
        End If
        If ci.JudgeType <> CType(key, ValueCompare.Matching) Then
            Return False
        End If
        If ci.JudgeValue <> Me.lblJudgeValue._Data.Value Then
            Return False
        End If

        ' Text is compared only through its string form.
        If ci.Text.ToString <> Me.txtText.Text Then
            Return False
        End If

        If ci.BackColor.Equals(Me.lblView.BackColor) = False Then
            Return False
        End If

        If ci.ForeColor.Equals(Me.lblView.ForeColor) = False Then
            Return False
        End If
        Return True
    End Function


    ''' <summary>
    ''' Opens a colour dialog for the background (fback True) or the text colour. Holding Shift or
    ''' Ctrl swaps the configured choice. With the Normal setting, no modifier opens the shared
    ''' dialog from EditStyle.GetColorDialog and a modifier opens frmSelectColor. With any other
    ''' setting it is the reverse.
    ''' </summary>
    Private Sub SelectColor(ByVal fback As Boolean)

        Dim fnormal As Boolean = False
        Dim fCtrlShift As Boolean = False

        If EditStyle.ColorSelType = EditStyle.ColorSelection.Normal Then
            fnormal = True
        End If
        If KeyState.IsShift OrElse KeyState.IsCtrl Then
            fCtrlShift = True
        End If

        ' True when both flags agree, meaning Normal with a modifier, or not Normal without one.
        If fnormal = fCtrlShift Then

            Dim dlg As frmSelectColor

            If (fback) Then
                dlg = New frmSelectColor(Me.lblView.BackColor, IsFocus)
                dlg.Text = "背景色の選択"
                If (dlg.ShowDialog(Me) = DialogResult.OK) Then
                    Me.lblView.BackColor = dlg.Color
                    ' A chosen colour is applied to the preview label first, then pushed into the
                    ' selected entry.
                    Me.UpdateItem()
                End If
            Else
                dlg = New frmSelectColor(Me.lblView.ForeColor, IsFocus)
                dlg.Text = "文字色の選択"
                If (dlg.ShowDialog(Me) = DialogResult.OK) Then
                    Me.lblView.ForeColor = dlg.Color
                    Me.UpdateItem()
                End If
            End If

            dlg.Dispose()
            dlg = Nothing

        Else


            With EditStyle.GetColorDialog
                If (fback) Then
                    .Color = Me.lblView.BackColor
                    If (.ShowDialog(Me) = DialogResult.OK) Then
                        Me.lblView.BackColor = .Color
                        Me.UpdateItem()
                    End If
                Else
                    .Color = Me.lblView.ForeColor
                    If (.ShowDialog(Me) = DialogResult.OK) Then
                        Me.lblView.ForeColor = .Color
                        Me.UpdateItem()
                    End If
                End If
            End With
        End If
    End Sub

    '------------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------------
    ''' <summary>
    ''' フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    <Description("フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。")> _
    Public Event KeyDownOK(ByVal sender As Object, ByVal e As EventArgs)


    ''' <summary>
    ''' フォーカス有コントロールでKeyDown=Keys.Enter時に発信するイベントを発生させます。
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks>KeyDownOKEventが発生します。</remarks>
    Protected Overridable Sub OnKeyDownOK(ByVal e As EventArgs)
        ' Raised from FocusControl_KeyDown when Enter is pressed with no pending edits.
        RaiseEvent KeyDownOK(Me, e)
    End Sub

    ''' <summary>
    ''' フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    <Description("フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。")> _
    Public Event KeyDownCancel(ByVal sender As Object, ByVal e As EventArgs)


    ''' <summary>
    ''' フォーカス有コントロールでKeyDown=Keys.Escape時に発信するイベントを発生させます。
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks>KeyDownCancelEventが発生します。</remarks>
    Protected Overridable Sub OnKeyDownCancel(ByVal e As EventArgs)
        ' Raised from FocusControl_KeyDown for every Escape key press on the listed controls.
        RaiseEvent KeyDownCancel(Me, e)
    End Sub


    ''' <summary>
    ''' With no selection, the Use box and edit group are disabled. Otherwise the entry is loaded
    ''' and the group is enabled only while the entry is in use.
    ''' </summary>
    Private Sub lstInfo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstInfo.SelectedIndexChanged

        Dim index As Integer = Me.lstInfo.SelectedIndex
        If index < 0 Then
            Me.chkUse.Enabled = False
            Me.grpInfo.Enabled = False
            Return
        Else
            Me.chkUse.Enabled = True
        End If

        Me.ViewItems(Me._Info(index))
        Me.grpInfo.Enabled = Me.chkUse.Checked

    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click

        Dim index As Integer = Me.lstInfo.SelectedIndex
        ' The first row, and no selection, cannot move up.
        If index < 1 Then Return

        ' The entry is cloned, removed and reinserted one place higher. Its list line is moved the
        ' same way so both lists stay parallel. For example, index 2 moves to 1.
        Dim ci0 As CompareDrawInfo = DirectCast(Me._Info(index).Clone(), CompareDrawInfo)
        Me._Info.RemoveAt(index)
        Me._Info.Insert(index - 1, ci0)
        Dim lb0 As String = CStr(Me.lstInfo.Items(index))

        With Me.lstInfo.Items
            .RemoveAt(index)
            .Insert(index - 1, lb0)
        End With
        ' Setting the selection reloads the moved entry into the edit controls.
        Me.lstInfo.SelectedIndex = index - 1

    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click

        Dim index As Integer = Me.lstInfo.SelectedIndex
        ' The last row, and no selection, cannot move down.
        If index < 0 OrElse index = Me._Info.Count - 1 Then Return

        Dim ci0 As CompareDrawInfo = DirectCast(Me._Info(index).Clone(), CompareDrawInfo)
        Me._Info.RemoveAt(index)
        Me._Info.Insert(index + 1, ci0)
        Dim lb0 As String = CStr(Me.lstInfo.Items(index))

        With Me.lstInfo.Items
            .RemoveAt(index)
            .Insert(index + 1, lb0)
        End With
        Me.lstInfo.SelectedIndex = index + 1

    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        Dim ci0 As New CompareDrawInfo
        ' New entries start as an in-use bit comparison against 1 on the default bit device. The
        ' remaining fields keep the values set by CompareDrawInfo's constructor.
        ci0.Device = PLCDev.DefaultBitDevice(-1)
        ci0.ValueType = ValueCompare.DataType.BIT
        ci0.JudgeValue = 1
        ' The default text is copied in, so later changes to DefaultText do not alter entries
        ' already added.
        _DefText.CoptyTo(ci0.Text)

        Me._Info.Add(ci0)
        Me.lstInfo.Items.Add(MakeViewItemString(ci0))
        Me.lstInfo.SelectedIndex = Me._Info.Count - 1

    End Sub

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click

        If Me.lstInfo.Items.Count < 1 Then Return
        If Me.lstInfo.SelectedIndex < 0 Then Return

        Dim ci0 As CompareDrawInfo

        ' The clone is appended at the end, not next to the original, and becomes the selection.
        ci0 = DirectCast(Me._Info(Me.lstInfo.SelectedIndex).Clone(), CompareDrawInfo)

        Me._Info.Add(ci0)
        Me.lstInfo.Items.Add(MakeViewItemString(ci0))
        Me.lstInfo.SelectedIndex = Me._Info.Count - 1

    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click

        Dim index As Integer = Me.lstInfo.SelectedIndex
        If index < 0 Then Return
        Me._Info.RemoveAt(index)
        Me.lstInfo.Items.RemoveAt(index)
        ' The selection stays at the same position, or moves up one when the last row was removed.
        ' For example, removing index 2 of 3 selects index 1. Removing the only row gives -1,
        ' which clears the selection and disables the edit controls.
        If index > Me._Info.Count - 1 Then
            index = index - 1
        End If
        Me.lstInfo.SelectedIndex = index

    End Sub

    Private Sub chkUse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUse.CheckedChanged
        ' Unchecking Use disables the detail group but does not save the change; that needs
        ' UpdateItem.
        Me.grpInfo.Enabled = Me.chkUse.Checked
    End Sub

    Private Sub btnDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDevice.Click

        Dim dlg As frmDeviceDialog
        Dim typ As Integer

        ' The type text picks which devices the dialog offers. Unknown text falls back to
        ' DEFAULT_TYPE_VALUE, which offers word devices.
        If IsFocus() Then
            If Not Me._TypeDic.TryGetValue(Me.cmbType.Text, typ) Then
                typ = DEFAULT_TYPE_VALUE
            End If
        ElseIf Not Me._TypeDic.TryGetValue(Me.lblType.Text, typ) Then
            typ = DEFAULT_TYPE_VALUE
        End If
        If typ = 0 Then
            dlg = New frmDeviceDialog(Me.txtDevice.Text, Me.btnDevice._IsSelectable, DeviceControl.LimitType.OnlyBit)
        Else
            dlg = New frmDeviceDialog(Me.txtDevice.Text, Me.btnDevice._IsSelectable, DeviceControl.LimitType.OnlyWord)
        End If
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            Me.txtDevice.Text = dlg._Ctrl.Device
            ' The chosen device goes through UpdateItem, so it is validated and normalised before
            ' being stored.
            Me.UpdateItem()
        End If

        dlg.Dispose()
        dlg = Nothing
    End Sub

    Private Sub lblType_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblType.TextChanged

        ' In display mode the label carries the type, so its text drives the value limits. The
        ' _TypeDic check covers a TextChanged raised during InitializeComponent, before the
        ' dictionary exists.
        If IsFocus() Then Return
        If Me._TypeDic Is Nothing Then Return
        If Me.lblType.Text Is Nothing OrElse Me.lblType.Text = "" Then Return
        Dim typ As Integer
        If Not Me._TypeDic.TryGetValue(Me.lblType.Text, typ) Then
            typ = DEFAULT_TYPE_VALUE
        End If
        SetupControlByDataTypeChanged(CType(typ, ValueCompare.DataType))

    End Sub

    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        ' The edit-mode counterpart of lblType_TextChanged. The constructor fills cmbType before
        ' building _TypeDic, hence the Nothing check.
        If Not IsFocus() Then Return
        If Me._TypeDic Is Nothing Then Return
        If Me.cmbType.SelectedIndex < 0 Then Return
        Dim typ As Integer
        If Not Me._TypeDic.TryGetValue(Me.cmbType.Text, typ) Then
            typ = DEFAULT_TYPE_VALUE
        End If

        SetupControlByDataTypeChanged(CType(typ, ValueCompare.DataType))

    End Sub


    Private Sub btnJudgeValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJudgeValue.Click


        With Me.lblJudgeValue

            ' The typed text is loaded first, so the input dialog opens with the current value.
            ._Data.SetValue(Me.txtJudgeValue.Text)

            ' On OK, the label's formatted text is copied back to the text box and the entry is
            ' updated.
            If ._Data.InputValueAndWriteToPLC(Me) Then
                Me.txtJudgeValue.Text = .Text
                Me.UpdateItem()
            End If

        End With
    End Sub

    Private Sub btnText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnText.Click

        ' Text editing needs a selected entry, because the result is written into it.
        If Me._Info.Count < 1 Then Return
        If Me.lstInfo.SelectedIndex < 0 Then Return

        Dim dlg As frmDrawTextDataDialog
        dlg = New frmDrawTextDataDialog(Me._SelText, IsFocus)

        If dlg.ShowDialog(Me) = DialogResult.OK Then
            ' The dialog's result is copied into _SelText, then stored in the entry as a clone by
            ' UpdateItem.
            dlg.ucDraw.AllData.CoptyTo(Me._SelText)
            Me.txtText.Text = Me._SelText.ToString
            Me.UpdateItem()
        End If
        dlg.Close()
        dlg.Dispose()
        dlg = Nothing
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click, _
        btnFore.Click

        ' One handler serves both colour buttons and tells them apart by whether the sender's name
        ' contains "Back". Renaming either button changes which colour is edited.
        Dim name As String = CType(sender, Button).Name
        Me.SelectColor(name.Contains("Back"))

    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Me.UpdateItem()
    End Sub


    ''' <summary>
    ''' Enter in a combo box or text box first applies pending edits and stops there. A second
    ''' Enter, with nothing left to apply, raises KeyDownOK. The list box and check box raise
    ''' KeyDownOK at once. Escape always raises KeyDownCancel.
    ''' </summary>
    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        txtJudgeValue.KeyDown, cmbType.KeyDown, cmbMatch.KeyDown, btnDevice.KeyDown, btnApply.KeyDown, _
        btnUp.KeyDown, btnDown.KeyDown, btnAdd.KeyDown, btnCopy.KeyDown, btnRemove.KeyDown, btnText.KeyDown, _
        btnFore.KeyDown, btnBack.KeyDown, txtDevice.KeyDown, txtText.KeyDown, lstInfo.KeyDown, chkUse.KeyDown, _
        btnJudgeValue.KeyDown

        Dim b As Button = TryCast(sender, Button)
        Dim cmb As ComboBox = TryCast(sender, ComboBox)
        Dim txt As TextBox = TryCast(sender, TextBox)

        Select Case e.KeyCode
            Case Keys.Enter
                'プルダウンリストが表示されている場合で、
                'ComboBoxの場合のEnterキー処理を行う場合は注意が必要
                If cmb IsNot Nothing AndAlso cmb.DroppedDown = True Then
                    Return
                End If

                ' Buttons are left alone so Enter activates them as usual.
                If b IsNot Nothing Then
                    'ボタンの場合は無視する
                    Return
                End If

                '選択中のデータが変更されていれば更新する
                If cmb IsNot Nothing OrElse txt IsNot Nothing Then

                    If Me.IsSameItem = False Then
                        Me.UpdateItem()
                        e.Handled = True
                        Return
                    End If
                End If

                Me.OnKeyDownOK(New EventArgs)
                e.Handled = True

            Case Keys.Escape

                Me.OnKeyDownCancel(New EventArgs)
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' The designer calls ShouldSerialize and Reset methods by this naming pattern. AllData is
    ''' written to the designer code only when it holds entries.
    ''' </summary>
    Private Function ShouldSerializeAllData() As Boolean
        Dim cp As List(Of CompareDrawInfo) = Me.AllData
        If cp.Count = 0 Then
            Return False
        End If
        cp = Nothing
        Return True
    End Function

    Private Sub ResetAllData()
        ' Goes through the setter, which clears the existing list in place and refreshes the list
        ' box.
        Me.AllData = New List(Of CompareDrawInfo)
    End Sub
End Class
