' A WinForms user control for editing a device-value comparison: an enable flag, a device name, a
' data type, a comparison operator and a judgement value. SetInputStyle switches it between an
' editable mode with combo boxes and text boxes and a read-only mode with labels, and
' chkUse._IsSelectable records which mode is active. Property getters read from the controls of
' the active mode, while setters write to both sets so a later mode switch shows the same values.
' Type and operator strings come from ValueCompare tables, and each string's position in its table
' is used directly as the enum value. IsInputOK validates and normalises the input, and AllData
' bundles every property into one ValueCompare for the designer and callers.
Imports System.ComponentModel

Public Class ValueCompareControl

    ''' <summary>
    ''' Fallbacks for failed lookups. Getters fall back to these integer values and setters fall
    ''' back to these display strings, so the two agree only if each string sits at that index in
    ''' its table.
    ''' </summary>
    Private Const DEFAULT_MATCH As String = "="
    Private Const DEFAULT_MATCH_VALUE As Integer = 0
    Private Const DEFAULT_TYPE As String = "符号付2Byte整数"
    Private Const DEFAULT_TYPE_VALUE As Integer = 1

    ''' <summary>
    ''' Map each table string to its index. The getters use them to turn displayed text into an enum
    ''' value, and the setters scan them in reverse.
    ''' </summary>
    Private _MatchDic As Dictionary(Of String, Integer)
    Private _TypeDic As Dictionary(Of String, Integer)
    ''' <summary>
    ''' Has no visible control. It only travels through AllData so the value survives a get/set
    ''' round trip.
    ''' </summary>
    Private _Value As Integer

    Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim arMatchString() As String = ValueCompare.GetMatchStringTable()
        ' Combo items, label item lists and dictionaries are all filled from the same two arrays,
        ' so index i means the same entry everywhere.
        Dim arDataType() As String = ValueCompare.GetDataTypeStringTable()
        lblMatch._Item = arMatchString
        lblType._Item = arDataType
        cmbMatch.Items.Clear()
        cmbMatch.Items.AddRange(arMatchString)
        cmbType.Items.Clear()
        cmbType.Items.AddRange(arDataType)

        _MatchDic = New Dictionary(Of String, Integer)()
        ' Dictionary.Add throws on a repeated key, so the table strings must be unique.
        For i As Integer = 0 To arMatchString.Length - 1
            _MatchDic.Add(arMatchString(i), i)
        Next
        _TypeDic = New Dictionary(Of String, Integer)()
        For i As Integer = 0 To arDataType.Length - 1
            _TypeDic.Add(arDataType(i), i)
        Next
    End Sub

    <Category("比較"), Browsable(False), Description("ValueCompareクラスを指定します。")> _
    Public Property AllData() As ValueCompare
        Get
            ' Builds a fresh snapshot on every read, so changing the returned object does not
            ' change the control until it is assigned back.
            Dim alld As New ValueCompare()
            With alld
                .Use = Me.Use
                .Device = Me.Device
                .ValueType = Me.ValueType
                .JudgeType = Me.JudgeType
                .JudgeValue = Me.JudgeValue
                .Value = _Value
            End With
            Return alld
        End Get
        Set(ByVal Value As ValueCompare)
            With Value
                Me.Use = .Use
                Me.Device = .Device
                ' ValueType is assigned before JudgeValue. In label mode the resulting
                ' lblType.TextChanged runs SetupJudgementValue, so the value range matches the new
                ' type before the value is stored. A Nothing argument raises
                ' NullReferenceException at the With.
                Me.ValueType = .ValueType
                Me.JudgeType = .JudgeType
                Me.JudgeValue = .JudgeValue
                _Value = .Value
            End With
        End Set
    End Property

    <Category("比較"), DefaultValue(False), Description("デバイス値による比較判断の使用、未使用を示します。")> _
    Public Property Use() As Boolean
        Get
            ' The checkbox is the only store for this flag, and its CheckedChanged handler also
            ' enables or disables grpSetting.
            Return chkUse.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkUse.Checked = Value
        End Set
    End Property

    <Category("比較"), DefaultValue(""), Editor(GetType(DeviceEditor), GetType(System.Drawing.Design.UITypeEditor)), Description("比較判断のデバイス名です。")> _
    Public Property Device() As String
        Get
            Return txtDevice.Text
        End Get
        Set(ByVal Value As String)
            txtDevice.Text = Value
        End Set
    End Property

    <DefaultValue(GetType(ValueCompare.DataType), "INT16"), Category("比較"), Description("比較するデータ型です。")> _
    Public Property ValueType() As ValueCompare.DataType
        Get
            Dim nValue As Integer
            ' Reads whichever control is visible in the current mode. For example, an empty
            ' cmbType.Text fails the lookup and returns DEFAULT_TYPE_VALUE.
            If chkUse._IsSelectable Then
                If Not _TypeDic.TryGetValue(cmbType.Text, nValue) Then
                    nValue = DEFAULT_TYPE_VALUE
                End If
            Else
                If Not _TypeDic.TryGetValue(lblType.Text, nValue) Then
                    nValue = DEFAULT_TYPE_VALUE
                End If
            End If
            Return nValue
        End Get
        Set(ByVal Value As ValueCompare.DataType)
            ' Linear reverse lookup from enum to text; the first entry with that index wins. An
            ' enum value with no table entry shows DEFAULT_TYPE instead.
            For Each key As KeyValuePair(Of String, Integer) In _TypeDic
                If key.Value = Value Then
                    cmbType.Text = key.Key
                    lblType.Text = key.Key
                    Return
                End If
            Next
            cmbType.Text = DEFAULT_TYPE
            lblType.Text = DEFAULT_TYPE
        End Set
    End Property

    <DefaultValue(GetType(ValueCompare.Matching), "Equal"), Category("比較"), Description("比較の条件(以上、未満等)です。")> _
    Public Property JudgeType() As ValueCompare.Matching
        Get
            Dim nValue As Integer
            If chkUse._IsSelectable Then
                If Not _MatchDic.TryGetValue(cmbMatch.Text, nValue) Then
                    nValue = DEFAULT_MATCH_VALUE
                End If
            Else
                If Not _MatchDic.TryGetValue(lblMatch.Text, nValue) Then
                    nValue = DEFAULT_MATCH_VALUE
                End If
            End If
            Return nValue
        End Get
        Set(ByVal Value As ValueCompare.Matching)
            ' Same reverse lookup as ValueType. An unknown enum shows DEFAULT_MATCH, and the
            ' getter then reads that text back through the dictionary.
            For Each key As KeyValuePair(Of String, Integer) In _MatchDic
                If key.Value = Value Then
                    cmbMatch.Text = key.Key
                    lblMatch.Text = key.Key
                    Return
                End If
            Next
            cmbMatch.Text = DEFAULT_MATCH
            lblMatch.Text = DEFAULT_MATCH
        End Set
    End Property

    <DefaultValue(0), Category("比較"), Description("比較の判定値です。")> _
    Public Property JudgeValue() As Integer
        Get
            ' In edit mode, reading this property has a side effect: the text box is parsed into
            ' _Data first. In label mode the stored value is returned as is.
            If chkUse._IsSelectable Then
                lblJudgeValue._Data.SetValue(txtJudgeValue.Text)
            End If
            Return lblJudgeValue._Data.Value
        End Get
        Set(ByVal Value As Integer)
            ' Writes the stored value and the text box together, so both modes show the same
            ' Integer.
            lblJudgeValue._Data.Value = Value
            txtJudgeValue.Text = Value.ToString()
        End Set
    End Property

    ''' <summary>
    ''' Sets the allowed range and storage type of the value holder from the current ValueType. BIT
    ''' is stored as INT32 limited to 0..1. A type with no Case leaves the previous settings
    ''' unchanged.
    ''' </summary>
    Private Sub SetupJudgementValue()
        With lblJudgeValue._Data
            Select Case ValueType
                Case ValueCompare.DataType.BIT
                    .Minimum = 0
                    .Maximum = 1
                    .DataType = DevData.DatType.INT32
                Case ValueCompare.DataType.INT16
                    .Minimum = Int16.MinValue
                    .Maximum = Int16.MaxValue
                    .DataType = DevData.DatType.INT16
                Case ValueCompare.DataType.UINT16
                    .Minimum = UInt16.MinValue
                    .Maximum = UInt16.MaxValue
                    .DataType = DevData.DatType.UINT16
                Case ValueCompare.DataType.INT32
                    .Minimum = Int32.MinValue
                    .Maximum = Int32.MaxValue
                    .DataType = DevData.DatType.INT32
                Case ValueCompare.DataType.UINT32
                    .Minimum = UInt32.MinValue
                    .Maximum = UInt32.MaxValue
                    .DataType = DevData.DatType.UINT32
                Case ValueCompare.DataType.FLT
                    .Minimum = Single.MinValue
                    .Maximum = Single.MaxValue
                    .DataType = DevData.DatType.FLT
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Checks run in order: blanks, then parsing, then the device, then the range. The first
    ''' failure shows a message box and returns False. When Use is off, every check is skipped and
    ''' only the device text is normalised.
    ''' </summary>
    Public Function IsInputOK(Optional ByVal fNoDeviceOK As Boolean = False) As Boolean
        Dim fOK As Boolean

        ' Normalised once here. The result is used by every device check and is written back to
        ' txtDevice only when the method returns True.
        Dim sDevice As String = PLCDev.RebuildDevice(txtDevice.Text, 0)
        ' [Use]がTrueの場合、入力のチェック
        If chkUse.Checked Then
            ' 未入力チェック
            If chkUse._IsSelectable Then
                ' In edit mode both combos need a selection and the value text must not be empty.
                If (cmbType.SelectedIndex < 0) OrElse (cmbMatch.SelectedIndex < 0) OrElse _
                   (txtJudgeValue.Text Is Nothing) OrElse (txtJudgeValue.Text = "") Then
                    MessageBox.Show(Me, "未入力項目があります。", "入力値チェック", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
                ' The value is parsed by type and stored in the Integer holder. UINT32 goes
                ' through UInteger and DataConvert.U2S, so "4294967295" is accepted even though
                ' Integer.TryParse would reject it. FLT is stored as its double-word form. Every
                ' other type parses as Integer, so an INT16 value of "40000" passes here and is
                ' caught by the range check.
                Select Case ValueType
                    Case ValueCompare.DataType.UINT32
                        Dim nu As UInteger
                        fOK = UInteger.TryParse(txtJudgeValue.Text, nu)
                        If fOK Then
                            lblJudgeValue._Data.Value = DataConvert.U2S(nu)
                        End If
                    Case ValueCompare.DataType.FLT
                        Dim nf As Single
                        fOK = Single.TryParse(txtJudgeValue.Text, nf)
                        If fOK Then
                            lblJudgeValue._Data.Value = DataConvert.Single2DoubleWord(nf)
                        End If
                    Case Else
                        Dim ni As Integer
                        fOK = Integer.TryParse(txtJudgeValue.Text, ni)
                        If fOK Then
                            lblJudgeValue._Data.Value = ni
                        End If
                End Select
                If Not fOK Then
                    MessageBox.Show(Me, "判定値が数値ではありません。", "入力値チェック", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            Else
                ' In label mode only non-empty label texts are required; nothing is parsed.
                If (lblType.Text Is Nothing) OrElse (lblType.Text = "") OrElse _
                   (lblMatch.Text Is Nothing) OrElse (lblMatch.Text = "") OrElse _
                   (lblJudgeValue.Text Is Nothing) OrElse (lblJudgeValue.Text = "") Then
                    MessageBox.Show(Me, "未入力項目があります。", "入力値チェック", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If
            If ValueType = ValueCompare.DataType.BIT Then
                If Not PLCDev.IsBitDev(sDevice) Then
                    ' An unrecognised device is accepted only when fNoDeviceOK is True and the
                    ' device text is empty. For example, with fNoDeviceOK True, "" passes, but any
                    ' other text that fails the check is rejected.
                    If (fNoDeviceOK = False) OrElse ((txtDevice.Text IsNot Nothing) AndAlso (txtDevice.Text <> "")) Then
                        MessageBox.Show(Me, "認識できないビットデバイスです。", "入力値チェック", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
            Else
                If Not PLCDev.IsWordAvailable(sDevice) Then
                    If (fNoDeviceOK = False) OrElse ((txtDevice.Text IsNot Nothing) AndAlso (txtDevice.Text <> "")) Then
                        MessageBox.Show(Me, "認識できないデバイスです。", "入力値チェック", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
            End If

            ' 値の上下限チェック
            fOK = False
            With lblJudgeValue._Data
                Select Case ValueType
                    Case ValueCompare.DataType.BIT
                        ' For BIT, any operator other than Equal is forced to "<>". That literal
                        ' must be in the match table, or JudgeType reads back as
                        ' DEFAULT_MATCH_VALUE.
                        If JudgeType <> ValueCompare.Matching.Equal Then
                            lblMatch.Text = "<>"
                            cmbMatch.Text = "<>"
                        End If
                        ' Any nonzero BIT value is stored as 1; for example, 5 becomes 1 and the
                        ' text box then shows "1".
                        If .Value <> 0 Then
                            .Value = 1
                        End If
                        txtJudgeValue.Text = .Value.ToString()
                        fOK = True
                    Case ValueCompare.DataType.INT16
                        ' For example, 40000 fails this check and -5 fails the UINT16 check below.
                        ' The INT32 case always passes because the holder is itself an Integer.
                        If (Int16.MinValue <= .Value) AndAlso (.Value <= Int16.MaxValue) Then
                            fOK = True
                        End If
                    Case ValueCompare.DataType.UINT16
                        If (UInt16.MinValue <= .Value) AndAlso (.Value <= UInt16.MaxValue) Then
                            fOK = True
                        End If
                    Case ValueCompare.DataType.INT32
                        If (Int32.MinValue <= .Value) AndAlso (.Value <= Int32.MaxValue) Then
                            fOK = True
                        End If
                    Case ValueCompare.DataType.UINT32
                        If (UInt32.MinValue <= DataConvert.S2U(.Value)) AndAlso (DataConvert.S2U(.Value) <= UInt32.MaxValue) Then
                            fOK = True
                        End If
                    Case ValueCompare.DataType.FLT
                        If (Single.MinValue <= DataConvert.DoubleWord2Single(.Value)) AndAlso (DataConvert.DoubleWord2Single(.Value) <= Single.MaxValue) Then
                            fOK = True
                        End If
                End Select
            End With
            If fOK = False Then
                MessageBox.Show(Me, "判定値が範囲外です。", "入力値チェック", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If
        ' Reached both when Use is off and when every check passes.
        txtDevice.Text = sDevice
        Return True
    End Function

    ''' <summary>
    ''' Sets the mode flag that every getter and type handler reads, so call it before relying on
    ''' those values. lbl is aligned to whichever operator control is visible.
    ''' </summary>
    Public Sub SetInputStyle(ByVal fFocus As Boolean)
        chkUse._IsSelectable = fFocus
        btnDevice._IsSelectable = fFocus
        cmbType.Visible = fFocus
        lblType.Visible = Not fFocus
        cmbMatch.Visible = fFocus
        lblMatch.Visible = Not fFocus
        txtJudgeValue.Visible = fFocus
        lblJudgeValue.Visible = Not fFocus
        btnJudgeValue.Visible = fFocus
        btnJudgeValue._IsSelectable = fFocus
        If fFocus Then
            lbl.Top = cmbMatch.Top
            lbl.Height = cmbMatch.Height
        Else
            lbl.Top = lblMatch.Top
            lbl.Height = lblMatch.Height
        End If
    End Sub

    <Description("フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。")> _
    Public Event KeyDownOK(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised from FocusControl_KeyDown when Enter is pressed on a non-button control.
    ''' </summary>
    Protected Overridable Sub OnKeyDownOK(ByVal e As EventArgs)
        RaiseEvent KeyDownOK(Me, e)
    End Sub
    <Description("フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。")> _
    Public Event KeyDownCancel(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised from FocusControl_KeyDown on Escape from any of the focusable child controls.
    ''' </summary>
    Protected Overridable Sub OnKeyDownCancel(ByVal e As EventArgs)
        RaiseEvent KeyDownCancel(Me, e)
    End Sub

    Private Sub chkUse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUse.CheckedChanged
        ' Disabling the group leaves the settings in place; only editing is blocked.
        grpSetting.Enabled = chkUse.Checked
    End Sub

    Private Sub btnDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDevice.Click
        Dim frm As frmDeviceDialog
        ' The dialog is limited to bit or word devices by the type selected at the time of the
        ' click. The mode flag is passed along, and the dialog is disposed whether or not OK is
        ' chosen.
        If ValueType = ValueCompare.DataType.BIT Then
            frm = New frmDeviceDialog(txtDevice.Text, btnDevice._IsSelectable, DeviceControl.LimitType.OnlyBit)
        Else
            frm = New frmDeviceDialog(txtDevice.Text, btnDevice._IsSelectable, DeviceControl.LimitType.OnlyWord)
        End If
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            txtDevice.Text = frm._Ctrl.Device
        End If
        frm.Dispose()
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Label-mode handler. The _TypeDic guard matters because ValueType reads that dictionary,
    ''' which stays Nothing until the constructor's loops run.
    ''' </summary>
    Private Sub lblType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblType.TextChanged
        If chkUse._IsSelectable Then
            Return
        End If
        If _TypeDic Is Nothing Then
            Return
        End If
        If lblType.Text Is Nothing OrElse lblType.Text = "" Then
            Return
        End If
        SetupJudgementValue()
    End Sub

    ''' <summary>
    ''' Edit-mode counterpart of lblType_TextChanged. It ignores the deselect event where
    ''' SelectedIndex is -1.
    ''' </summary>
    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        If Not chkUse._IsSelectable Then
            Return
        End If
        If _TypeDic Is Nothing Then
            Return
        End If
        If cmbType.SelectedIndex < 0 Then
            Return
        End If
        SetupJudgementValue()
    End Sub

    ''' <summary>
    ''' For BIT the button toggles the value: "1" becomes 0, "0" becomes 1, and unparseable text
    ''' becomes 0. The initial 1 is always overwritten by TryParse or the Else branch.
    ''' </summary>
    Private Sub btnJudgeValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJudgeValue.Click
        If ValueType = ValueCompare.DataType.BIT Then
            Dim nValue As Integer = 1
            If Integer.TryParse(txtJudgeValue.Text, nValue) Then
                If (nValue <> 0) Then
                    nValue = 0
                Else
                    nValue = 1
                End If
            Else
                nValue = 0
            End If
            lblJudgeValue._Data.Value = nValue
            txtJudgeValue.Text = nValue.ToString()
        Else
            ' Other types load the typed text, open the value input through
            ' InputValueAndWriteToPLC, and copy the label text back only when that call returns
            ' True.
            With lblJudgeValue
                ._Data.SetValue(txtJudgeValue.Text)
                If ._Data.InputValueAndWriteToPLC(Me) Then
                    txtJudgeValue.Text = .Text
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Enter raises KeyDownOK unless the sender is a button or a combo whose drop-down list is
    ''' open, so picking an item or pressing a button does not also confirm. Escape always raises
    ''' KeyDownCancel. Both mark the key as handled.
    ''' </summary>
    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnDevice.KeyDown, _
        btnJudgeValue.KeyDown, cmbType.KeyDown, cmbMatch.KeyDown, chkUse.KeyDown, txtDevice.KeyDown, txtJudgeValue.KeyDown
        Dim btn As Button = TryCast(sender, Button)
        Dim cmb As ComboBox = TryCast(sender, ComboBox)
        Select Case e.KeyCode
            Case Keys.Enter
                If (cmb IsNot Nothing) Then
                    If (cmb.DroppedDown) Then
                        Return
                    End If
                End If
                If (btn IsNot Nothing) Then
                    Return
                End If
                OnKeyDownOK(New EventArgs())
                e.Handled = True
            Case Keys.Escape
                OnKeyDownCancel(New EventArgs())
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDevice.KeyPress, txtJudgeValue.KeyPress
        Dim tsd As TextBox = DirectCast(sender, TextBox)
        ' Dispatches on the control Name string, so renaming either text box silently disables its
        ' filter.
        Select Case tsd.Name
            Case "txtDevice"
                If Not KeyLimit.IsAscii(e.KeyChar) Then
                    ' デバイス文字以外の入力規制
                    e.Handled = True
                End If
            Case "txtJudgeValue"
                If Not KeyLimit.IsExponential(e.KeyChar) Then
                    '判定値 数値以外の入力規制
                    If Not KeyState.IsCtrl() Then
                        e.Handled = True
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Designer serialisation hook, matched to AllData by name. It returns False only when every
    ''' part equals the defaults declared in the property attributes, including _Value of 0.
    ''' </summary>
    Private Function ShouldSerializeAllData() As Boolean
        Dim vc As ValueCompare = Me.AllData()
        If vc.Use = False AndAlso _
           vc.Device = "" AndAlso _
           vc.JudgeValue = 0 AndAlso _
           vc.JudgeType = ValueCompare.Matching.Equal AndAlso _
           vc.ValueType = ValueCompare.DataType.INT16 AndAlso _
           vc.Value = 0 Then
            Return False
        End If
        Return True
    End Function

    Private Sub ResetAllData()
        ' Goes through the AllData setter, so every control is reset from a new ValueCompare.
        Me.AllData = New ValueCompare()
    End Sub

End Class
