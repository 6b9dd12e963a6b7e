' A user control for editing how an ASCII text item is read from a PLC device: its device,
' character count, byte order, hex display, writability and write-dialog title. Each property
' reads or writes a child control directly, and AllData copies all six values into or out of an
' AscData in one step. SetInputStyle switches between an editable mode and a display mode, and the
' _IsSelectable flags it sets decide how later calls behave. IsInputOK checks the device and
' length before the values are used. Enter and Escape in child controls are passed on as KeyDownOK
' and KeyDownCancel.
Imports System.ComponentModel

Public Class AsciiControl

    'KeyDownイベントをカプセル化して定義
    'これよりAsciiControlのKeyDownOKイベントでデータを取得できるようになります。 
    <Description("フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。")> _
    Public Event KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs)
    'KeyDownイベントをカプセル化して定義
    'これよりAsciiControlのKeyDownCancelイベントでデータを取得できるようになります。 
    <Description("フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。")> _
    Public Event KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Hidden from the property grid but still persisted, because the designer finds
    ''' ShouldSerializeAllData and ResetAllData by their names.
    ''' </summary>
    <Browsable(False), _
     Category("データ設定"), _
     Description("AscDataクラスを指定します。")> _
    Public Property AllData() As AscData
        Get
            ' Each Get builds a new AscData, so changing the returned object does not change the
            ' control; it must be assigned back through the setter.
            Dim dat As New AscData
            With dat
                .Device = Device
                .MaxLength = Length
                .LoToHi = LoToHi
                .IsSettable = IsSettable
                .IsHexCode = IsHexCode
                .Title = Title
            End With
            Return dat
        End Get
        Set(ByVal Value As AscData)
            With Value
                Device = .Device
                ' This goes through the Length setter, so both the text box and the label data are
                ' updated.
                Length = .MaxLength
                LoToHi = .LoToHi
                IsSettable = .IsSettable
                IsHexCode = .IsHexCode
                Title = .Title
            End With
        End Set
    End Property

    <Category("データ設定"), _
     Description("データのデバイスを指定します。"), _
     DefaultValue(""), Editor(GetType(DeviceEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property Device() As String
        Get
            Return txtDevice.Text
        End Get
        Set(ByVal Value As String)
            txtDevice.Text = Value
        End Set
    End Property

    <Category("データ設定"), _
     Description("文字数を指定します。(最大256文字)"), _
     DefaultValue(32)> _
    Public Property Length() As Integer
        Get
            ' In editable mode the typed text is first copied into the label data, so the getter
            ' returns what the user entered; in display mode it returns the stored label value.
            If btnDevice._IsSelectable Then
                lblLength._Data.SetValue(txtLength.Text)
            End If
            Return lblLength._Data.Value
        End Get
        Set(ByVal Value As Integer)
            ' Both controls are written so that either mode shows the same number.
            txtLength.Text = Value.ToString
            lblLength._Data.Value = Value
        End Set
    End Property

    <Category("データ設定"), _
     Description("変換のバイトオーダーを指定します。下位→上位の場合はTrue, 上位→下位の場合はFalse"), _
     DefaultValue(False)> _
    Public Property LoToHi() As Boolean
        Get
            Return rdoLoHi.Checked
        End Get
        Set(ByVal Value As Boolean)
            ' The getter reads only rdoLoHi, so False is stored by checking the other radio
            ' button.
            If Value Then
                rdoLoHi.Checked = True
            Else
                rdoHiLo.Checked = True
            End If
        End Set
    End Property

    <Category("データ書込設定"), _
     Description("書込可否を示します。"), _
     DefaultValue(False)> _
    Public Property IsSettable() As Boolean
        Get
            Return chkSettable.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkSettable.Checked = Value
        End Set
    End Property

    <Category("データ設定"), _
     Description("16進数表示を示します。"), _
     DefaultValue(False)> _
    Public Property IsHexCode() As Boolean
        Get
            Return chkHEX.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkHEX.Checked = Value
        End Set
    End Property

    <Category("データ書込設定"), _
     Description("書込可に設定した場合のダイアログタイトル文字列を示します。"), _
     DefaultValue("")> _
    Public Property Title() As String
        Get
            Return txtTitle.Text
        End Get
        Set(ByVal Value As String)
            txtTitle.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Shows a message and returns False at the first failed check. With fNoDeviceOK, an empty
    ''' device is accepted, but non-empty unrecognised text still fails.
    ''' </summary>
    Public Function IsInputOK(Optional ByVal fNoDeviceOK As Boolean = False) As Boolean

        ' The rebuilt form is what gets checked, and it is written back to the text box only after
        ' every check passes.
        Dim dev As String = CtrlLib.PLCDev.RebuildDevice(txtDevice.Text, 0)
        If PLCDev.IsWordAvailable(dev) = False Then
            If fNoDeviceOK Then
                ' When the device is Nothing or empty and fNoDeviceOK is set, validation goes
                ' straight on to the length checks.
                If Not txtDevice.Text Is Nothing Then
                    If txtDevice.Text <> "" Then System.Windows.Forms.MessageBox.Show(Me, "認識できないデバイスです。", "入力値チェック", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation) : Return False
                End If
            Else
                System.Windows.Forms.MessageBox.Show(Me, "認識できないデバイスです。", "入力値チェック", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        Dim iValue As Integer
        ' In editable mode the typed text must be present and an integer, and it is then copied
        ' into the label data so the range check below sees it. In display mode only the label
        ' text is checked for being empty.
        If btnDevice._IsSelectable Then
            If txtLength.Text Is Nothing OrElse txtLength.Text = "" Then System.Windows.Forms.MessageBox.Show(Me, "未入力項目があります。", "入力値チェック", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation) : Return False
            If Integer.TryParse(txtLength.Text, iValue) = False Then System.Windows.Forms.MessageBox.Show(Me, "文字数が数値ではありません。", "入力値チェック", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation) : Return False
            lblLength._Data.SetValue(txtLength.Text)
        Else
            If lblLength.Text Is Nothing OrElse lblLength.Text = "" Then System.Windows.Forms.MessageBox.Show(Me, "未入力項目があります。", "入力値チェック", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation) : Return False
        End If
        With lblLength._Data
            ' For example, if "300" is typed and the data Maximum is below 300, the message is
            ' shown and False is returned.
            If .Value < .Minimum OrElse .Value > .Maximum Then System.Windows.Forms.MessageBox.Show(Me, "文字数が範囲外です。", "入力値チェック", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation) : Return False
        End With

        txtDevice.Text = dev
        Return True

    End Function

    ''' <summary>
    ''' fFocus True is editable mode: txtLength and btnLength are shown and lblLength is hidden.
    ''' False is display mode, where only the label shows the length. Length, IsInputOK,
    ''' btnDevice_Click and chkSettable_CheckedChanged read these flags.
    ''' </summary>
    Public Sub SetInputStyle(ByVal fFocus As Boolean)

        btnDevice._IsSelectable = fFocus

        btnLength._IsSelectable = fFocus
        btnLength.Visible = fFocus
        lblLength.Visible = Not (fFocus)
        txtLength.Visible = fFocus

        rdoHiLo._IsSelectable = fFocus
        rdoLoHi._IsSelectable = fFocus

        chkSettable._IsSelectable = fFocus
        chkHEX._IsSelectable = fFocus

        btnTitle._IsSelectable = fFocus
        ' This repeats the rule in chkSettable_CheckedChanged, because changing the mode does not
        ' raise CheckedChanged.
        If fFocus = False AndAlso chkSettable.Checked Then
            btnTitle.Visible = True
        Else
            btnTitle.Visible = False
        End If

    End Sub

    'イベントを発生させるメソッド
    Protected Overridable Sub OnKeyDownOK(ByVal e As System.EventArgs)
        RaiseEvent KeyDownOK(Me, e)
    End Sub
    Protected Overridable Sub OnKeyDownCancel(ByVal e As System.EventArgs)
        RaiseEvent KeyDownCancel(Me, e)
    End Sub

    ''' <summary>
    ''' The title controls follow the check box. The title button is shown only in display mode,
    ''' where it is the way to edit the title.
    ''' </summary>
    Private Sub chkSettable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSettable.CheckedChanged
        txtTitle.Enabled = chkSettable.Checked
        btnTitle.Enabled = chkSettable.Checked
        If btnTitle._IsSelectable = False AndAlso chkSettable.Checked Then
            btnTitle.Visible = True
        Else
            btnTitle.Visible = False
        End If
    End Sub

    Private Sub btnDevice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDevice.Click
        ' The dialog receives the current device and the mode flag and is limited to word devices.
        ' The text changes only when the dialog returns OK.
        Dim frm As New frmDeviceDialog(txtDevice.Text, btnDevice._IsSelectable, DeviceControl.LimitType.OnlyWord)
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            txtDevice.Text = frm._Ctrl.Device
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frm.Dispose() : frm = Nothing
    End Sub

    Private Sub btnLength_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLength.Click
        With lblLength
            ' The typed text is loaded first so the input starts from it. When the call returns
            ' True, the label text is copied back so the text box and label match.
            ._Data.SetValue(txtLength.Text)
            If ._Data.InputValueAndWriteToPLC(Me) Then txtLength.Text = .Text
        End With
    End Sub

    Private Sub btnTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTitle.Click
        ' Passing the text box MaxLength keeps the entered title within the same limit.
        Dim frm As New frmInputText2("書込許可時のタイトル入力", txtTitle.Text, txtTitle.MaxLength)
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then txtTitle.Text = frm.ResultText
        frm.Close() : frm.Dispose() : frm = Nothing
    End Sub

    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDevice.KeyDown, txtTitle.KeyDown, rdoHiLo.KeyDown, rdoLoHi.KeyDown, chkSettable.KeyDown, chkHEX.KeyDown, txtLength.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Handled stops the key from being processed any further by the child control.
                OnKeyDownOK(New EventArgs) : e.Handled = True
            Case Keys.Escape
                OnKeyDownCancel(New EventArgs) : e.Handled = True
        End Select
    End Sub

    Private Sub ButtonControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnDevice.KeyDown, btnLength.KeyDown, btnTitle.KeyDown
        ' Only Escape is handled here, so Enter on a button does not raise KeyDownOK.
        If e.KeyCode = Keys.Escape Then OnKeyDownCancel(New EventArgs) : e.Handled = True
    End Sub

    Private Function ShouldSerializeAllData() As Boolean
        With AllData
            ' Returns False only when all six values match the single-property defaults (empty
            ' strings, 32, False), so nothing is written to designer code.
            If .Device = "" AndAlso _
                .MaxLength = 32 AndAlso _
                .LoToHi = False AndAlso _
                .IsHexCode = False AndAlso _
                .IsSettable = False AndAlso _
                .Title = "" _
            Then Return False
        End With
        Return True
    End Function
    Private Sub ResetAllData()
        ' A designer reset goes through the AllData setter, so every child control is rewritten
        ' from a newly constructed AscData.
        AllData = New AscData
    End Sub

End Class
