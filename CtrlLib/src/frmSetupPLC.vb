''' <summary>
''' A dialog for editing eight numbered PLC communication settings. The constructor loads each slot
''' with SetupCommData.ReadFromMemory and labels it from the shared _SettingNames array, so
''' StoreSettingNames must run before the form is created. Per-slot buttons open frmSetupComm, and
''' double-clicking a name label renames that slot. Save writes all slots and the default index to
''' the INI file at _Path. OK or Enter copies the edits back into memory and PLC.DefaultConnection
''' without touching the file.
''' </summary>
Public Class frmSetupPLC
    Private Const INI_SECTION As String = "Common"
    Private Const INI_KEY_DEFAULT As String = "Default"

    ''' <summary>
    ''' Shared, so names edited in one form instance are shown by the next one.
    ''' </summary>
    Private Shared _SettingNames() As String

    Private _Path As String

    Private _ComData() As SetupCommData

    Private _lblName() As Label
    Private _rdoDef() As UnselectRadioButton

    Public Sub New(ByVal path As String)
        InitializeComponent()

        _Path = path

        _lblName = New Label(7) {}
        _lblName(0) = lblName0
        _lblName(1) = lblName1
        _lblName(2) = lblName2
        _lblName(3) = lblName3
        _lblName(4) = lblName4
        _lblName(5) = lblName5
        _lblName(6) = lblName6
        _lblName(7) = lblName7

        _rdoDef = New UnselectRadioButton(7) {}
        _rdoDef(0) = rdoDefault0
        _rdoDef(1) = rdoDefault1
        _rdoDef(2) = rdoDefault2
        _rdoDef(3) = rdoDefault3
        _rdoDef(4) = rdoDefault4
        _rdoDef(5) = rdoDefault5
        _rdoDef(6) = rdoDefault6
        _rdoDef(7) = rdoDefault7

        _ComData = New SetupCommData(7) {}
        For i As Integer = 0 To 7
            _ComData(i) = New SetupCommData
            _ComData(i).ReadFromMemory(i)
            _ComData(i).Name = _SettingNames(i)
            _lblName(i).Text = _SettingNames(i)
        Next

        ' PLC.DefaultConnection must be between 0 and 7 here, or indexing _rdoDef fails.
        _rdoDef(PLC.DefaultConnection).Checked = True
    End Sub

    Public Shared Sub ReadDefaultConnection(ByVal path As String)
        Dim ini As New IniFileAccess(path)
        ' A missing key makes slot 0 the default connection.
        PLC.DefaultConnection = ini.GetValueInt(INI_SECTION, INI_KEY_DEFAULT, 0)
        ini = Nothing
    End Sub
    Public Shared Sub StoreSettingNames(ByVal names() As String)
        ' Always holds eight entries; for example, passing three names leaves slots 3 to 7 as
        ' Nothing, and names beyond eight are ignored.
        ReDim _SettingNames(7)
        For i As Integer = 0 To 7
            If names.Length < i + 1 Then Exit For
            _SettingNames(i) = names(i)
        Next
    End Sub

    Private Sub btnSetup0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetup0.Click, btnSetup1.Click, btnSetup2.Click, btnSetup3.Click, btnSetup4.Click, btnSetup5.Click, btnSetup6.Click, btnSetup7.Click
        ' The slot number is the text after the eight-character "btnSetup" prefix, so "btnSetup5"
        ' gives 5.
        Dim no As Integer = Integer.Parse(DirectCast(sender, UnselectButton).Name.Substring(8))

        Dim dlg As New frmSetupComm(_ComData(no), no)
        ' The label is refreshed from _ComData only when the sub-dialog returns OK.
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            _lblName(no).Text = _ComData(no).Name
        End If
        dlg.Close()
        dlg.Dispose()
        dlg = Nothing
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim ini As New IniFileAccess(_Path)
        For i As Integer = 0 To 7
            ' Every slot is written, edited or not; if no radio button is checked, the stored
            ' default key is left unchanged.
            _ComData(i).WriteToFile(_Path, i)
            If _rdoDef(i).Checked Then
                ini.SetValue(INI_SECTION, INI_KEY_DEFAULT, i)
            End If
        Next
        ini = Nothing
        MessageBox.Show(Me, "通信設定を保存しました。", "保存完了", MessageBoxButtons.OK)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ApplyComSetting()
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' If more than one radio button were checked, the highest index would win as the default.
    ''' </summary>
    Private Sub ApplyComSetting()
        For i As Integer = 0 To 7
            _SettingNames(i) = _ComData(i).Name
            _ComData(i).ApplyToMemory(i)
            If _rdoDef(i).Checked Then
                PLC.DefaultConnection = i
            End If
        Next
    End Sub

    Private Sub frmSetupPLC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ApplyComSetting()
                DialogResult = Windows.Forms.DialogResult.OK
                e.Handled = True
            ' Escape closes the form without calling ApplyComSetting, so edits are not pushed to
            ' memory.
            Case Keys.Escape
                DialogResult = Windows.Forms.DialogResult.Cancel
                e.Handled = True
        End Select
    End Sub

    Private Sub lblName0_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblName0.DoubleClick, _
        lblName1.DoubleClick, lblName2.DoubleClick, lblName3.DoubleClick, lblName4.DoubleClick, lblName5.DoubleClick, _
        lblName6.DoubleClick, lblName7.DoubleClick
        ' The slot number follows the seven-character "lblName" prefix, so "lblName3" gives 3.
        Dim no As Integer = Integer.Parse(DirectCast(sender, Label).Name.Substring(7))
        Dim dlg As New frmInputText2("設定名称入力 [No." + no.ToString() + "]", _ComData(no).Name, 32)
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The name is updated in the slot data, the shared list and the label together, but it
            ' is not saved to the file until Save is clicked.
            _ComData(no).Name = dlg.ResultText
            _SettingNames(no) = dlg.ResultText
            _lblName(no).Text = dlg.ResultText
        End If
        dlg.Dispose()
    End Sub
End Class
