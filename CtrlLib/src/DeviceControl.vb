Imports System.ComponentModel

''' <summary>
''' Device picker of frmDeviceDialog. The type list comes from PLCDev.GetDeviceTypes for the
''' connection of the device, limited by Type; the number is held in lblNum (typed into txtNum in
''' focus style) and the bit in cmbBit. Device rebuilds the address text from these parts.
''' </summary>
Public Class DeviceControl

    ''' <summary>
    ''' These values are passed straight to PLCDev.GetDeviceTypes and GetDeviceDescription as
    ''' DataType. 1 selects the bit lists, 2 selects the word lists where a maker has them, and 0
    ''' selects the combined list.
    ''' </summary>
    Public Enum LimitType As Integer
        None = 0
        OnlyBit = 1
        OnlyWord = 2
    End Enum

    <Description("フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。")> _
    Public Event KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs)
    <Description("フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。")> _
    Public Event KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs)

    Private _Type As LimitType = LimitType.None
    ''' <summary>
    ''' This is the connection whose maker fills the type list and decides hex or decimal numbering.
    ''' Only the Device setter changes it, when an address names another connection.
    ''' </summary>
    Private _Cn As Integer = PLC.DefaultConnection
    ''' <summary>
    ''' Each description matches cmbType.Items index by index, or the field is Nothing when the two
    ''' lists differ in length.
    ''' </summary>
    Private _Desc() As String
    ''' <summary>
    ''' Set while one number control writes into the other, so the second handler does not write
    ''' back.
    ''' </summary>
    Private _Sync As Boolean = False

    ''' <summary>
    ''' LoadTypes needs the combos that InitializeComponent creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LoadTypes()
    End Sub

    <Description("選択できるデバイスの種類を示します。"), DefaultValue(LimitType.None)> _
    Public Property Type() As LimitType
        Get
            Return _Type
        End Get
        Set(ByVal value As LimitType)
            ' The address is read before the lists are reloaded and written back afterwards. The
            ' selection therefore survives wherever the new list still holds its type.
            Dim dev As String = Device
            _Type = value
            LoadTypes()
            Device = dev
        End Set
    End Property

    <Description("デバイスを示します。"), DefaultValue("")> _
    Public Property Device() As String
        Get
            ' Example on Mitsubishi: type D, number 100 and bit item 5 give "D100.5", which
            ' RebuildDevice turns into "D00100.5". If rebuilding fails, the raw text is returned
            ' so that IsInputOK can refuse it.
            Dim s As String = cmbType.Text & NumberText(lblNum._Data.Value)
            If cmbBit.SelectedIndex > 0 Then s &= "." & CStr(cmbBit.SelectedItem)
            If _Cn <> PLC.DefaultConnection Then s &= "|" & _Cn.ToString
            Dim res As String = PLCDev.RebuildDevice(s, 0)
            Return If(res = "", s, res)
        End Get
        Set(ByVal value As String)
            Dim DevType, DevNum, BitNum, ConNum As Integer, IsBit As Boolean
            ' Unreadable or Nothing input resets the picker to the first type, the minimum number
            ' and no bit.
            If value Is Nothing OrElse PLCDev.DivideAddress2(value, DevType, DevNum, BitNum, ConNum, IsBit) = False Then
                If cmbType.Items.Count > 0 Then cmbType.SelectedIndex = 0
                lblNum._Data.Value = CInt(lblNum._Data.Minimum)
                cmbBit.SelectedIndex = 0
                Return
            End If
            ' The lists are reloaded before matching, so the type names come from the connection's
            ' own maker.
            If ConNum <> _Cn Then _Cn = ConNum : LoadTypes()
            ' The longest type name that the rebuilt text starts with is its type (SM before S).
            Dim txt As String = PLCDev.RebuildDevice(DevType, DevNum, -1, ConNum).Split("|"c)(0)
            Dim idx As Integer = -1
            For i As Integer = 0 To cmbType.Items.Count - 1
                Dim nm As String = CStr(cmbType.Items(i))
                If txt.StartsWith(nm, StringComparison.OrdinalIgnoreCase) AndAlso _
                    (idx < 0 OrElse nm.Length > CStr(cmbType.Items(idx)).Length) Then idx = i
            Next
            ' When no name matches, cmbType keeps its current selection.
            If idx >= 0 Then cmbType.SelectedIndex = idx
            lblNum._Data.Value = DevNum
            ' Bit n sits at item n+1, and item 0 is the empty choice. The type is selected first
            ' so that cmbBit.Enabled already reflects it.
            cmbBit.SelectedIndex = If(0 <= BitNum AndAlso BitNum <= 15 AndAlso cmbBit.Enabled, BitNum + 1, 0)
        End Set
    End Property

    ''' <summary>
    ''' The check works on the same text the Device getter builds. A failure shows a message box, so
    ''' calling this has a visible effect.
    ''' </summary>
    Public Function IsInputOK(Optional ByVal fNoDeviceOK As Boolean = False) As Boolean
        If fNoDeviceOK AndAlso cmbType.SelectedIndex < 0 Then Return True
        Dim dev As String = Device
        Dim DevType, DevNum, BitNum, ConNum As Integer, IsBit As Boolean
        Dim ok As Boolean = PLCDev.DivideAddress2(dev, DevType, DevNum, BitNum, ConNum, IsBit)
        Select Case _Type
            Case LimitType.OnlyBit : ok = ok AndAlso IsBit
            Case LimitType.OnlyWord : ok = ok AndAlso PLCDev.IsWordAvailable(dev)
        End Select
        If ok = False Then
            System.Windows.Forms.MessageBox.Show(Me, "認識できないデバイスです。", "入力値チェック", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
        End If
        Return ok
    End Function

    ''' <summary>
    ''' True types the number into txtNum; False shows lblNum, which opens the number dialog on a
    ''' click.
    ''' </summary>
    Public Sub SetInputStyle(ByVal fFocus As Boolean)
        txtNum.Visible = fFocus
        lblNum.Visible = Not fFocus
    End Sub

    Protected Overridable Sub OnKeyDownOK(ByVal e As System.EventArgs)
        RaiseEvent KeyDownOK(Me, e)
    End Sub
    Protected Overridable Sub OnKeyDownCancel(ByVal e As System.EventArgs)
        RaiseEvent KeyDownCancel(Me, e)
    End Sub

    ''' <summary>
    ''' The bit combo gets an empty item and then bits 0 to 15. On Mitsubishi the bits are labelled
    ''' in hex, matching the hex bit suffix its parser reads.
    ''' </summary>
    Private Sub LoadTypes()
        Dim names() As String = PLCDev.GetDeviceTypes(_Type, _Cn)
        _Desc = PLCDev.GetDeviceDescription(_Type, _Cn)
        cmbType.Items.Clear()
        If names IsNot Nothing Then cmbType.Items.AddRange(names)
        ' The description list belongs to the type list only when both come from the same enum.
        If _Desc IsNot Nothing AndAlso (names Is Nothing OrElse _Desc.Length <> names.Length) Then _Desc = Nothing
        Dim fHex As Boolean = (PLC.PLCVenderName(_Cn) = PLC.VenderName.MITSUBISHI)
        cmbBit.Items.Clear()
        cmbBit.Items.Add("")
        For i As Integer = 0 To 15
            cmbBit.Items.Add(If(fHex, i.ToString("X"), i.ToString))
        Next
        cmbBit.SelectedIndex = 0
        ' Clearing the items drops the selection, so choosing index 0 raises
        ' cmbType_SelectedIndexChanged. That handler sets the description, the number format and
        ' the bit state.
        If cmbType.Items.Count > 0 Then cmbType.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The number as the type writes it: hex types read "10" as 16.
    ''' </summary>
    Private Function IsHexType() As Boolean
        ' An empty OMRON IO name gives "10|cn", which parses as IO channel 10, so IO counts as
        ' decimal.
        Dim DevType, DevNum, BitNum, ConNum As Integer
        Return PLCDev.DivideAddress(cmbType.Text & "10|" & _Cn.ToString, DevType, DevNum, BitNum, ConNum) AndAlso DevNum = 16
    End Function

    Private Function NumberText(ByVal num As Integer) As String
        ' For example, 31 is written "1F" on a hex type and "31" otherwise.
        Return If(IsHexType(), num.ToString("X"), num.ToString)
    End Function

    Private Sub cmbType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        Dim idx As Integer = cmbType.SelectedIndex
        lblDesc.Text = If(_Desc IsNot Nothing AndAlso idx >= 0, _Desc(idx), "")
        lblNum._Data.DataType = If(IsHexType(), DevData.DatType.HEX32, DevData.DatType.INT32)
        lblNum._UpdateData()
        ' A bit number goes only with word devices, and never when words are asked for.
        Dim DevType, DevNum, BitNum, ConNum As Integer
        cmbBit.Enabled = _Type <> LimitType.OnlyWord AndAlso _
            PLCDev.DivideAddress(cmbType.Text & "0|" & _Cn.ToString, DevType, DevNum, BitNum, ConNum) AndAlso _
            PLCDev.IsWordDev(ConNum, DevType)
        If cmbBit.Enabled = False Then cmbBit.SelectedIndex = 0
        ' The number is shown again in the new base; 16 reads "10" on a hex type.
        txtNum.Text = NumberText(lblNum._Data.Value)
    End Sub

    Private Sub lblNum_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNum.TextChanged
        If _Sync Then Return
        _Sync = True
        ' Mirrors a number changed through lblNum into txtNum.
        txtNum.Text = NumberText(lblNum._Data.Value)
        _Sync = False
    End Sub

    Private Sub txtNum_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNum.TextChanged
        If _Sync Then Return
        Dim DevType, DevNum, BitNum, ConNum As Integer
        ' The typed digits are parsed with the type prefix and connection, so "1F" after X on
        ' Mitsubishi gives 31. Text that does not parse leaves lblNum unchanged while typing.
        If PLCDev.DivideAddress(cmbType.Text & txtNum.Text & "|" & _Cn.ToString, DevType, DevNum, BitNum, ConNum) Then
            _Sync = True
            lblNum._Data.Value = DevNum
            _Sync = False
        End If
    End Sub

    ''' <summary>
    ''' Enter or Escape on any of the three focusable controls raises KeyDownOK or KeyDownCancel.
    ''' Handled marks the key as processed.
    ''' </summary>
    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbType.KeyDown, txtNum.KeyDown, cmbBit.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                OnKeyDownOK(New EventArgs) : e.Handled = True
            Case Keys.Escape
                OnKeyDownCancel(New EventArgs) : e.Handled = True
        End Select
    End Sub

End Class
