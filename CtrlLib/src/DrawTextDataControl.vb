' Hosts an editor for one text-drawing setting, made of a text kind, fixed text, device name,
' device data type and data option. Each kind, type and option is picked by name from tables on
' DrawTextData, and three dictionaries turn those names back into the integer index used as the
' enum value. SetInputStyle switches between an editable layout with combo boxes and a read-only
' layout with labels. Each getter reads from whichever of the two layouts is active, and each
' setter writes both, so a value survives a switch. AllData packs all of the fields into one
' DrawTextData and unpacks them again.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class DrawTextDataControl

    ''' <summary>
    ''' Maps each display string to its position in its table, so a string at index 2 is read back
    ''' as enum value 2. This only holds if the table order matches the enum values.
    ''' </summary>
    Private _TextDic As Dictionary(Of String, Integer)
    Private _DataDic As Dictionary(Of String, Integer)
    Private _OptionDic As Dictionary(Of String, Integer)
    ''' <summary>
    ''' Is not shown in any control; it is only carried through AllData, so a Value that is set
    ''' comes back unchanged on the next get.
    ''' </summary>
    Private _Value As Integer

    Public Sub New()
        InitializeComponent()

        Dim TextStrs() As String = DrawTextData.GetTextTypeStringTable()
        Dim DataStrs() As String = DrawTextData.GetDataTypeStringTable()
        Dim OptionStrs() As String = DrawTextData.GetDataOptionStringTable()
        lblTextType._Item = TextStrs
        lblDataType._Item = DataStrs
        lblOption._Item = OptionStrs

        cmbTextType.Items.Clear()
        cmbTextType.Items.AddRange(TextStrs)
        cmbDataType.Items.Clear()
        cmbDataType.Items.AddRange(DataStrs)
        cmbOption.Items.Clear()
        cmbOption.Items.AddRange(OptionStrs)


        ' Dictionary.Add throws on a duplicate key, so each string table must contain distinct
        ' entries.
        _TextDic = New Dictionary(Of String, Integer)()
        For i As Integer = 0 To TextStrs.Length - 1
            _TextDic.Add(TextStrs(i), i)
        Next
        _DataDic = New Dictionary(Of String, Integer)()
        For i As Integer = 0 To DataStrs.Length - 1
            _DataDic.Add(DataStrs(i), i)
        Next
        _OptionDic = New Dictionary(Of String, Integer)()
        For i As Integer = 0 To OptionStrs.Length - 1
            _OptionDic.Add(OptionStrs(i), i)
        Next
    End Sub

    <Category("テキスト")> _
    <Browsable(False)> _
    <Description("DrawTextDataクラスを指定します。")> _
    Public Property AllData() As DrawTextData
        Get
            ' Builds a new object on every get, so changing the returned instance does not change
            ' the control; assign AllData again to apply an edit.
            Dim ret As New DrawTextData()
            With ret
                .TextType = TextType
                .Text = FixedText
                .Device = Device
                .DataType = DataType
                .DataOption = DataOption
                .Value = _Value
            End With
            Return ret
        End Get
        Set(ByVal value As DrawTextData)
            With value
                TextType = .TextType
                FixedText = .Text
                Device = .Device
                DataType = .DataType
                DataOption = .DataOption
                _Value = .Value
            End With
        End Set
    End Property
    ''' <summary>
    ''' Follows the designer's ShouldSerialize and Reset naming pattern. The property is left out of
    ''' serialization only when every field, _Value included, equals the DrawTextData defaults
    ''' checked here.
    ''' </summary>
    Private Function ShouldSerializeAllData() As Boolean
        With AllData
            If .TextType = DrawTextData.TxtType.Fixed AndAlso .Text = "" AndAlso .Device = "" AndAlso .DataType = DrawTextData.DatType.INT16 AndAlso .DataOption = DrawTextData.DatOption.None AndAlso .Value = 0 Then
                Return False
            End If
        End With
        Return True
    End Function
    Private Sub ResetAllData()
        AllData = New DrawTextData()
    End Sub

    <Category("テキスト")> _
    <Description("文字列のデータ種別です。")> _
    <DefaultValue(GetType(DrawTextData.TxtType), "Fixed")> _
    Public Property TextType() As DrawTextData.TxtType
        Get
            Dim selectedValue As Integer
            ' In the editable layout the combo box holds the choice; otherwise the label holds it.
            ' Text that is not in the table falls back to index 0.
            If IsFocus() = True Then
                If _TextDic.TryGetValue(cmbTextType.Text, selectedValue) = False Then
                    selectedValue = 0
                End If
            Else
                If _TextDic.TryGetValue(lblTextType.Text, selectedValue) = False Then
                    selectedValue = 0
                End If
            End If
            Return CType(selectedValue, DrawTextData.TxtType)
        End Get
        Set(ByVal value As DrawTextData.TxtType)
            ' Searches by value and writes the matching name to both the combo box and the label.
            ' If no entry has that value, neither control changes.
            For Each it As KeyValuePair(Of String, Integer) In _TextDic
                If it.Value = value Then
                    cmbTextType.Text = it.Key
                    lblTextType.Text = it.Key
                    Exit For
                End If
            Next
        End Set
    End Property

    <Category("テキスト")> _
    <Description("固定の文字列データです。")> _
    <DefaultValue("")> _
    Public Property FixedText() As String
        Get
            Return txtText.Text
        End Get
        Set(ByVal value As String)
            txtText.Text = value
        End Set
    End Property
    <Category("テキスト")> _
    <Description("文字列用のデバイス名です。")> _
    <DefaultValue("")> _
    <Editor(GetType(DeviceEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property Device() As String
        Get
            Return txtDevice.Text
        End Get
        Set(ByVal value As String)
            txtDevice.Text = value
        End Set
    End Property

    <Category("テキスト")> _
    <Description("デバイスのデータ型です。")> _
    <DefaultValue(GetType(DrawTextData.DatType), "INT16")> _
    Public Property DataType() As DrawTextData.DatType
        Get
            ' Uses the same combo-or-label lookup as TextType, against the data type table, with
            ' index 0 as the fallback.
            Dim selectedValue As Integer
            If IsFocus() = True Then
                If _DataDic.TryGetValue(cmbDataType.Text, selectedValue) = False Then
                    selectedValue = 0
                End If
            Else
                If _DataDic.TryGetValue(lblDataType.Text, selectedValue) = False Then
                    selectedValue = 0
                End If
            End If
            Return CType(selectedValue, DrawTextData.DatType)
        End Get
        Set(ByVal value As DrawTextData.DatType)
            ' Writes to both controls so the choice shows in either layout.
            For Each it As KeyValuePair(Of String, Integer) In _DataDic
                If it.Value = value Then
                    cmbDataType.Text = it.Key
                    lblDataType.Text = it.Key
                    Exit For
                End If
            Next
        End Set
    End Property

    <Category("テキスト")> _
    <Description("データオプションです。")> _
    <DefaultValue(GetType(DrawTextData.DatOption), "None")> _
    Public Property DataOption() As DrawTextData.DatOption
        Get
            ' Uses the same lookup against the option table, with index 0 as the fallback.
            Dim selectedValue As Integer
            If IsFocus() = True Then
                If _OptionDic.TryGetValue(cmbOption.Text, selectedValue) = False Then
                    selectedValue = 0
                End If
            Else
                If _OptionDic.TryGetValue(lblOption.Text, selectedValue) = False Then
                    selectedValue = 0
                End If
            End If
            Return CType(selectedValue, DrawTextData.DatOption)
        End Get
        Set(ByVal value As DrawTextData.DatOption)
            For Each it As KeyValuePair(Of String, Integer) In _OptionDic
                If it.Value = value Then
                    cmbOption.Text = it.Key
                    lblOption.Text = it.Key
                    Exit For
                End If
            Next
        End Set
    End Property

    ''' <summary>フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。</summary>
    <Description("フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。")> _
    Public Event KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。</summary>
    <Description("フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。")> _
    Public Event KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Returns True when the device entry is acceptable, and as a side effect writes the device
    ''' name produced by PLCDev.RebuildDevice back into the text box.
    ''' </summary>
    Public Function IsInputOK(Optional ByVal fNoDeviceOK As Boolean = False) As Boolean
        Dim dev As String = PLCDev.RebuildDevice(txtDevice.Text, 0)
        ' VB evaluates the two equals signs left to right, so this reads as "TextType is not
        ' Fixed". The device check runs only for non-fixed text.
        If TextType = DrawTextData.TxtType.Fixed = False AndAlso PLCDev.IsWordAvailable(dev) = False Then
            ' When fNoDeviceOK is True, an empty device passes; a non-empty one that is not
            ' recognised still fails.
            If fNoDeviceOK = False OrElse (txtDevice.Text IsNot Nothing AndAlso txtDevice.Text <> "") Then
                MessageBox.Show(Me, "認識できないデバイスです。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        End If
        ' This runs on every successful path, Fixed text included, so the text box always ends up
        ' holding the rebuilt form.
        txtDevice.Text = dev
        Return True
    End Function
    ''' <summary>
    ''' True shows the combo boxes and makes the device button selectable. False shows the labels
    ''' and the text button instead. The width changes so the text box fills the space left by
    ''' whether btnText is shown.
    ''' </summary>
    Public Sub SetInputStyle(ByVal fFocus As Boolean)
        cmbTextType.Visible = fFocus
        lblTextType.Visible = Not fFocus
        If fFocus = True Then
            txtText.Width = 172
        Else
            txtText.Width = 152
        End If
        btnText._IsSelectable = fFocus
        btnText.Visible = Not fFocus

        ' IsFocus reads this flag, so it also decides whether the property getters read from the
        ' combo boxes or from the labels.
        btnDevice._IsSelectable = fFocus

        cmbDataType.Visible = fFocus
        lblDataType.Visible = Not fFocus

        cmbOption.Visible = fFocus
        lblOption.Visible = Not fFocus
    End Sub
    ''' <summary>
    ''' Until SetInputStyle has been called, the result depends on the designer's initial value of
    ''' _IsSelectable.
    ''' </summary>
    Private Function IsFocus() As Boolean
        Return btnDevice._IsSelectable
    End Function

    Protected Overridable Sub OnKeyDownOK(ByVal e As System.EventArgs)
        RaiseEvent KeyDownOK(Me, e)
    End Sub
    Protected Overridable Sub OnKeyDownCancel(ByVal e As System.EventArgs)
        RaiseEvent KeyDownCancel(Me, e)
    End Sub
    Private Sub btnText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnText.Click
        ' Opens the dialog with the current text and the text box's MaxLength, so the dialog uses
        ' the same length limit.
        Dim dialog As New frmInputText2("固定文字列入力", txtText.Text, txtText.MaxLength)
        If dialog.ShowDialog(Me) = DialogResult.OK Then
            txtText.Text = dialog.ResultText
        End If
        dialog.Close()
        dialog.Dispose()
        dialog = Nothing
    End Sub
    Private Sub btnDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDevice.Click
        ' Passes the current layout mode and limits the choice to word devices, the same kind that
        ' IsInputOK checks for.
        Dim dialogDevice As New frmDeviceDialog(txtDevice.Text, IsFocus(), DeviceControl.LimitType.OnlyWord)
        If dialogDevice.ShowDialog(Me) = DialogResult.OK Then
            txtDevice.Text = dialogDevice._Ctrl.Device
        End If
        dialogDevice.Dispose()
        dialogDevice = Nothing
    End Sub
    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        btnDevice.KeyDown, txtDevice.KeyDown, _
        cmbTextType.KeyDown, btnText.KeyDown, txtText.KeyDown, _
        cmbDataType.KeyDown, _
        cmbOption.KeyDown
        Dim btn As Button = TryCast(sender, Button)
        Dim cmb As ComboBox = TryCast(sender, ComboBox)
        Dim txt As TextBox = TryCast(sender, TextBox)
        ' Escape always raises KeyDownCancel. Enter raises KeyDownOK except in the cases filtered
        ' out below.
        Select Case e.KeyCode
            Case Keys.Enter
                ' While a combo drop-down is open, Enter is left to choose the list item and does
                ' not confirm.
                If cmb IsNot Nothing Then
                    If cmb.DroppedDown = True Then
                        Return
                    End If
                End If
                ' On a button, Enter is left to the button's own click behaviour.
                If btn IsNot Nothing Then
                    Return
                End If
                OnKeyDownOK(New System.EventArgs())
                e.Handled = True
            Case Keys.Escape
                OnKeyDownCancel(New System.EventArgs())
                e.Handled = True
        End Select
    End Sub
End Class
