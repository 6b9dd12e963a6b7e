' Holds frmMain's private state structures and its UI event handlers, and defines
' DeviceInformation, the per-device setting object. LoggingStatus keeps the run flags and the
' sampled series as one X time list plus one Y list per logged item. GraphInformation keeps the
' axis settings and the fInvalid and fViewLast flags that the axis and scroll handlers read. Most
' handlers end by calling ViewGraph, and they share _Logging, _GrpInfo, _AppInfo, _fEdited and
' _fViewing with the rest of the form. DeviceInformation converts a raw device value through up to
' two arithmetic steps and supplies the numeric format string used to show it.
Imports CtrlLib
Imports System.IO
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "定数定義"
#End Region

#Region "内部構造体"
    ''' <summary>
    ''' X and each Y list are meant to grow in step as samples arrive. Initialize leaves exactly one
    ''' Y list, and Reset sizes Y to the item count.
    ''' </summary>
    Private Structure LoggingStatus
        Public fRun As Boolean
        Public fRunLog As Boolean
        Public ProcCnn As Integer
        Public StartTime As DateTime
        Public Path As String
        Public Count As Integer
        Public X As List(Of Double)       ' 時間情報
        Public Y() As List(Of Double)     ' データ情報
        ''' <summary>
        ''' Creates one empty Y list so that Y(0) exists, and ClearData can run, before any Reset.
        ''' </summary>
        Public Sub Initialize()
            Me.fRun = False
            Me.fRunLog = False
            Me.ProcCnn = PLC.DefaultConnection
            Me.StartTime = DateTime.Now
            Me.Path = ""
            Me.Count = 0
            Me.X = New List(Of Double)
            ReDim Me.Y(0)
            Me.Y(0) = New List(Of Double)
        End Sub
        ''' <summary>
        ''' With ItemCount = 3 the array becomes Y(0) to Y(2), each a new empty list. With ItemCount
        ''' = 0, ReDim Y(-1) gives a zero-length array and the loop does not run.
        ''' </summary>
        Public Sub Reset(ByVal ItemCount As Integer)
            Me.fRun = False
            Me.fRunLog = False
            Me.ProcCnn = PLC.DefaultConnection
            Me.StartTime = DateTime.Now
            Me.Path = ""
            Me.Count = 0
            Me.X = New List(Of Double)
            ' ReDim without Preserve drops every earlier list, so all previously collected data is
            ' discarded.
            ReDim Me.Y(ItemCount - 1)
            For i As Integer = 0 To ItemCount - 1
                Me.Y(i) = New List(Of Double)
            Next
        End Sub
        ''' <summary>
        ''' Only Count and the list contents are cleared; flags, Path, StartTime and the length of Y
        ''' stay as they are. X and every Y(i) must already exist, so Initialize or Reset has to run
        ''' first, or Clear throws on a Nothing list.
        ''' </summary>
        Public Sub ClearData()
            Me.Count = 0
            Me.X.Clear()
            For i As Integer = 0 To Me.Y.Length - 1
                Me.Y(i).Clear()
            Next
        End Sub
    End Structure
    ''' <summary>
    ''' Bundles the logging thread with the read, stop and update delegates that it calls.
    ''' Initialize sets only f1st back to True and leaves the thread and delegates as they are.
    ''' </summary>
    Private Structure LogThreadInforamtion
        Public Proc As Threading.Thread
        Public StartTime As DateTime
        Public Delegate Sub NormalProc()
        Public Delegate Function ReadData() As Boolean
        Public f1st As Boolean
        Public ReadMethod As ReadData
        Public StopMethod As NormalProc
        Public UpdateMethod As NormalProc
        Public Sub Initialize()
            Me.f1st = True
        End Sub
    End Structure
    ''' <summary>
    ''' Menu and Lbl are parallel arrays that Initialize gives the same length.
    ''' </summary>
    Private Structure StatusBarViewControl
        Public Menu() As ToolStripMenuItem
        Public Lbl() As ToolStripStatusLabel
        Public Sub Initialize()
            ' One element per status bar item, indices 0 to MAX_STATUS_BAR_ITEM - 1.
            ReDim Me.Menu(MAX_STATUS_BAR_ITEM - 1)
            ReDim Me.Lbl(MAX_STATUS_BAR_ITEM - 1)
        End Sub
    End Structure
    ''' <summary>
    ''' fRegOK decides whether FormClosing asks ConfirmEditInfo. LastFilePath is updated when a .DLS
    ''' file is dropped and opens successfully.
    ''' </summary>
    Private Structure ApplicationInformation
        Public fRegOK As Boolean
        Public IniPath As String
        Public HistoryPath As String
        Public fLastView As Boolean
        Public LastFilePath As String
    End Structure
    ''' <summary>
    ''' fInvalid, once set by the X-axis handler, makes the Y-limit and scroll handlers skip their
    ''' redraw. fViewLast is set by the scroll handler while logging.
    ''' </summary>
    Private Structure GraphInformation
        Public Count As Integer
        Public ViewCount As Integer
        Public VIdx() As Integer
        Public VDev() As String
        Public VBit() As Boolean
        Public VClr() As Color
        Public XAxis As Integer
        Public YMin As Integer
        Public YMax As Integer
        Public AxisRC As RectangleF
        Public fInvalid As Boolean
        Public fViewLast As Boolean
    End Structure
#End Region

    ''' <summary>
    ''' Both help items share this handler. The index comes from the name after its first seven
    ''' characters, so "mnuHelp0" yields 0 and "mnuHelp1" yields 1.
    ''' </summary>
    Private Sub mnuHelp0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp0.Click, mnuHelp1.Click
        Select Case Integer.Parse(DirectCast(sender, ToolStripMenuItem).Name.Substring(7))
            Case 0
                Try
                    ' When the manual file does not exist, nothing happens. Any exception from
                    ' starting the viewer is swallowed, so the user gets no message either way.
                    Dim fname As String = System.IO.Path.Combine(SharedData.DefaultPath, "Manual_DeviceLogger.pdf")
                    If System.IO.File.Exists(fname) Then
                        System.Diagnostics.Process.Start(fname)
                    End If
                Catch ex As Exception
                End Try
            Case 1
                Dim v As New frmVersion(System.Reflection.Assembly.GetExecutingAssembly, 2)
                v.ShowDialog(Me)
                v.Close()
        End Select
    End Sub

    ''' <summary>
    ''' When fRegOK is set and ConfirmEditInfo returns False, closing is cancelled before anything
    ''' is stopped, so logging keeps running. Otherwise the handler stops logging, detaches the PLC
    ''' error handler and writes the history, in that order.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If _AppInfo.fRegOK = True Then
            If ConfirmEditInfo() = False Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        Me.StopLogging()
        RemoveHandler PLC.ErrorOccurred, AddressOf Communication_ErrorOccurred
        '履歴の記録
        Me.WriteHistory()

        e.Cancel = False

    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    ''' <summary>
    ''' Bounds are recorded only in the Normal window state, so a minimized or maximized window
    ''' never overwrites the last normal position and size.
    ''' </summary>
    Private Sub frmMain_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd, Me.Shown
        If Me.WindowState = FormWindowState.Normal Then
            _LastSize.X = Me.Left
            _LastSize.Y = Me.Top
            _LastSize.Width = Me.Width
            _LastSize.Height = Me.Height
        End If
    End Sub

    ''' <summary>
    ''' A drop is offered only for files, and only while logging is not running.
    ''' </summary>
    Private Sub frmMain_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        If _Logging.fRun = False AndAlso e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' At most one recognised file is handled. The first .DLS or .CSV name, matched without regard
    ''' to case, ends the loop whether it opens or not, while files with any other extension are
    ''' skipped.
    ''' </summary>
    Private Sub frmMain_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Dim File() As String = DirectCast(e.Data.GetData(DataFormats.FileDrop, False), String())
        Dim Ext As String
        For i As Integer = 0 To File.Length - 1
            Ext = File(i).Substring(File(i).LastIndexOf(".") + 1).ToUpper
            If File(i).ToUpper.EndsWith(".DLS") Then
                ' If the user declines or the setting file fails to open, the loop ends without
                ' touching the title, LastFilePath or _fEdited.
                If ConfirmEditInfo() = True Then
                    If OpenSettingFile(File(i)) = False Then
                        Exit For
                    End If
                    _AppInfo.LastFilePath = File(i)
                    Me.Text = MakeFixedTitleText() & IO.Path.GetFileName(File(i))
                    _fEdited = False
                    Exit For
                Else
                    Exit For
                End If
            ElseIf File(i).ToUpper.EndsWith(".CSV") Then
                If ConfirmEditInfo() = False Then
                    Exit For
                End If
                ' For a log file the title changes and _fEdited is cleared only on success, and
                ' LastFilePath is not changed.
                If OpenLogDataFile(File(i)) Then
                    Me.Text = MakeFixedTitleText() & IO.Path.GetFileName(File(i))
                    _fEdited = False
                End If
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Acts as a start/stop toggle driven by the fRun flag.
    ''' </summary>
    Private Sub stsRun_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stsRun.DoubleClick
        If _Logging.fRun = True Then
            StopLogging()  '停止
        Else
            RunLogging()    '実行
        End If
    End Sub

    Private Sub stsError_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stsError.DoubleClick
        stsError.Text = "Err Code: ---"
    End Sub

    ''' <summary>
    ''' The IP can be changed only when IsAllClose returns True. The new address is applied to the
    ''' default connection and shown only after OK.
    ''' </summary>
    Private Sub stsIP_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stsIP.DoubleClick
        If IsAllClose() = True Then
            Using ip As New frmInputIP(PLC.IPAddress(PLC.DefaultConnection))
                If ip.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    PLC.IPAddress(PLC.DefaultConnection) = ip._Ctrl._Data
                    stsIP.Text = "IP: " & ip._Ctrl._Data
                End If
                ip.Close()
                ip.Dispose()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The dialog depends on the connection type: Ethernet asks for a port from 0 to &amp;HFFFF
    ''' (65535), and serial asks for a COM number from 1 to 256. If the connection is neither type,
    ''' nothing happens.
    ''' </summary>
    Private Sub stsPort_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stsPort.DoubleClick
        If IsAllClose() = True Then
            If PLC.IsEther(PLC.DefaultConnection) Then
                Using dlg As New frmInputValue("接続先ポート番号入力", PLC.PortNumber(PLC.DefaultConnection), 0, &HFFFF, frmInputValue.LimitType.None)
                    If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        PLC.PortNumber(PLC.DefaultConnection) = dlg.ResultToINT32
                        stsPort.Text = "Port: " & PLC.PortNumber(PLC.DefaultConnection)
                    End If
                End Using
            ElseIf PLC.IsSerial(PLC.DefaultConnection) Then
                Using dlg As New frmInputValue("COMポート番号入力", PLC.COMPort(PLC.DefaultConnection), 1, 256, frmInputValue.LimitType.None)
                    If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        PLC.COMPort(PLC.DefaultConnection) = dlg.ResultToINT32
                        stsPort.Text = "COM: " & PLC.COMPort(PLC.DefaultConnection)
                    End If
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' The timer redraws with ViewGraph(False), while the layout and setting handlers below call
    ''' ViewGraph(True).
    ''' </summary>
    Private Sub tmrGraph_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrGraph.Tick
        ViewGraph(False)
    End Sub

    ''' <summary>
    ''' The timer stops itself first, so no further tick can arrive while the modal message box and
    ''' save dialog are open. If the save dialog is cancelled, the edits are dropped, because
    ''' _fEdited is cleared and the application exits either way.
    ''' </summary>
    Private Sub tmrKill_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrKill.Tick
        tmrKill.Stop()
        If _fEdited = True Then
            If MessageBox.Show(Me, "設定データが編集されています。" & vbCrLf & "設定データを保存しますか?", "設定データの確認", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                With dlgSave
                    If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                        SaveSettingFile(.FileName)
                    End If
                End With
            End If
            _fEdited = False
        End If
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Sets the grid height to 31 less than the panel height, with a floor of 30. A 200-pixel panel
    ''' gives 169, and a 50-pixel panel gives 19, which is raised to 30.
    ''' </summary>
    Private Sub pnlInfo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlInfo.Resize
        Dim h As Integer = pnlInfo.Height - 31
        If h < 30 Then
            h = 30
        End If
        dgvItem.Height = h
    End Sub

    ''' <summary>
    ''' Each size is the panel size minus a fixed amount, with a floor. For a panel 500 by 300,
    ''' txtPath becomes 296 wide, picGraph 496 by 249, and scrRec 268 wide. The graph is then
    ''' redrawn to the new size.
    ''' </summary>
    Private Sub pnlGraph_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlGraph.Resize
        Dim w As Integer = pnlGraph.Width - 204
        If w < 20 Then
            w = 20
        End If
        txtPath.Width = w
        w = pnlGraph.Width - 4
        If w < 50 Then
            w = 50
        End If
        picGraph.Width = w
        Dim h As Integer = pnlGraph.Height - 51
        If h < 50 Then
            h = 50
        End If
        picGraph.Height = h

        w = pnlGraph.Width - 232
        If w < 20 Then
            w = 20
        End If
        scrRec.Width = w

        ViewGraph(True)

    End Sub

    ''' <summary>
    ''' While the current cell is in the color column, color cells in data rows are painted without
    ''' the selection background. This keeps each cell's BackColor, the chosen line color, visible
    ''' instead of the highlight.
    ''' </summary>
    Private Sub dgvItem_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvItem.CellPainting
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = COL_IDX_COLOR AndAlso Me.dgvItem.CurrentCell.ColumnIndex = COL_IDX_COLOR Then
            Dim pp As DataGridViewPaintParts = e.PaintParts And Not DataGridViewPaintParts.SelectionBackground
            e.Paint(e.ClipBounds, pp)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Static fsync flag blocks re-entry, because writing False back into the cell raises
    ''' CellValueChanged again. Nothing is handled while _fViewing is True or for the header row.
    ''' </summary>
    Private Sub dgvItem_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvItem.CellValueChanged
        Static fsync As Boolean = False
        If _fViewing = False AndAlso fsync = False AndAlso e.RowIndex >= 0 Then
            If e.ColumnIndex = COL_IDX_VIEW Then
                'グラフ表示チェック処理
                '表示数が制限を超えた場合には表示を取り消す
                Dim cnt As Integer = 0
                For i As Integer = 0 To Me.dgvItem.RowCount - 1
                    If CBool(Me.dgvItem(COL_IDX_VIEW, i).Value) Then
                        cnt += 1
                    End If
                Next
                ' At most 8 items may be checked. If 8 are already checked and a ninth is ticked,
                ' cnt becomes 9, the new tick is reverted, and the graph is not redrawn.
                If cnt > 8 Then
                    fsync = True
                    Me.dgvItem(e.ColumnIndex, e.RowIndex).Value = False
                    fsync = False
                    Exit Sub
                End If
                ViewGraph(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A check box cell normally commits only when it loses focus. Committing while it is dirty
    ''' raises CellValueChanged at once, so one click is enough.
    ''' </summary>
    Private Sub dgvItem_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvItem.CurrentCellDirtyStateChanged
        '１クリックでチェックを付けるための処理
        If _fViewing = False AndAlso dgvItem.CurrentCell.RowIndex >= 0 Then
            Select Case dgvItem.CurrentCell.ColumnIndex
                Case COL_IDX_VIEW
                    If dgvItem.IsCurrentCellDirty Then
                        dgvItem.CommitEdit(DataGridViewDataErrorContexts.Commit)
                    End If
                Case Else
            End Select
        End If

    End Sub

    Private Sub dgvItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvItem.Click
        Me.EditDeviceInformation()
    End Sub

    ''' <summary>
    ''' Works from the grid's current cell, and r also indexes _LogInfo.DevInfo, so grid rows and
    ''' DevInfo entries must stay in the same order. It exits when the grid is empty, on the header
    ''' row and in the view column. The number column passes the first Select but matches no case in
    ''' the second, so only the color column acts.
    ''' </summary>
    Private Sub EditDeviceInformation()
        Dim fSelected As Boolean = False
        Dim r As Integer
        Dim c As Integer
        With dgvItem
            'まず最初に選択中のセルのインデックスを記録
            If .RowCount < 1 Then
                Exit Sub
            End If
            r = .CurrentCell.RowIndex
            c = .CurrentCell.ColumnIndex

            If r < 0 Then
                Exit Sub
            End If
            Select Case c
                Case COL_IDX_NUMBER
                Case COL_IDX_VIEW
                    Exit Sub
                Case Else
            End Select
        End With

        '編集処理
        With _LogInfo.DevInfo(r)
            Select Case c
                Case COL_IDX_COLOR
                    Dim fNormalType As Boolean = False
                    Dim fctrl As Boolean = False
                    If EditStyle.ColorSelType = EditStyle.ColorSelection.Normal Then
                        fNormalType = True
                    End If
                    If KeyState.IsShift = True OrElse KeyState.IsCtrl = True Then
                        fctrl = True
                    End If
                    ' The Shift or Ctrl key swaps the picker: with the Normal setting the key
                    ' brings up frmSelectColor, and without it the key brings up the standard
                    ' ColorDialog.
                    If fNormalType = fctrl Then
                        Using c0 As New frmSelectColor(.Color, EditStyle.WithFocus)
                            c0.Text = "グラフの線色を選択 " & .Device
                            If c0.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                                ' The picker starts from the device's stored Color, and the choice
                                ' is written into the cell's BackColor.
                                dgvItem(c, r).Style.BackColor = c0.Color
                                fSelected = True
                            End If
                            c0.Close()
                        End Using
                    Else
                        Dim c1 As ColorDialog = EditStyle.GetColorDialog
                        c1.Color = .Color
                        If c1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                            dgvItem(c, r).Style.BackColor = c1.Color
                            fSelected = True
                        End If
                    End If
                    ' The graph is redrawn only when a color was confirmed, so cancelling either
                    ' dialog changes nothing.
                    If fSelected = True Then

                        ViewGraph(True)
                    End If
            End Select
        End With

    End Sub

    ''' <summary>
    ''' fInvalid is set before scrRec.Value is changed, so scrRec_ValueChanged returns early and the
    ''' graph is redrawn once, here. This handler does not clear the flag.
    ''' </summary>
    Private Sub lblXAxis_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblXAxis.TextChanged
        _GrpInfo.fInvalid = True
        scrRec.Value = 0
        ViewGraph(True)
    End Sub

    ''' <summary>
    ''' Keeps YMax's lower bound one above YMin, so a YMin of 10 forces YMax to at least 11. The
    ''' bound is updated even when fInvalid skips the redraw.
    ''' </summary>
    Private Sub lblYMin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblYMin.TextChanged
        lblYMax._Data.Minimum = lblYMin._Data.Value + 1
        If _GrpInfo.fInvalid = True Then
            Exit Sub
        End If
        ViewGraph(True)
    End Sub

    ''' <summary>
    ''' Mirrors lblYMin_TextChanged: YMin's upper bound stays one below YMax, so a YMax of 100 caps
    ''' YMin at 99.
    ''' </summary>
    Private Sub lblYMax_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblYMax.TextChanged
        lblYMin._Data.Maximum = lblYMax._Data.Value - 1
        If _GrpInfo.fInvalid = True Then
            Exit Sub
        End If
        ViewGraph(True)
    End Sub

    ''' <summary>
    ''' While logging runs and SmallChange differs from LargeChange, moving into the last XAxis *
    ''' GRP_X_SCALE_NUM positions of the range sets fViewLast. For example, if that product is 100
    ''' and Maximum is 1000, any value of 900 or more sets it. The flag is never cleared here.
    ''' </summary>
    Private Sub scrRec_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles scrRec.ValueChanged
        If _GrpInfo.fInvalid = True Then
            Exit Sub
        End If
        If _Logging.fRunLog = True AndAlso scrRec.SmallChange <> scrRec.LargeChange AndAlso scrRec.Value >= scrRec.Maximum - (_GrpInfo.XAxis * GRP_X_SCALE_NUM) Then
            _GrpInfo.fViewLast = True
        End If
        ViewGraph(True)
    End Sub

End Class


''' <summary>
''' Serializable setting for one logged device. The Description, DefaultValue and Editor attributes
''' describe each property to a designer-style property grid.
''' </summary>
<Serializable()> _
Public Class DeviceInformation
    ''' <summary>
    ''' None leaves the raw value unchanged. Val_A applies CalculationSign1 with CalculationValueA.
    ''' Val_A_B then also applies CalculationSign2 with CalculationValueB.
    ''' </summary>
    Public Enum CalcType
        <System.ComponentModel.Description("演算なし")> None
        <System.ComponentModel.Description("デバイス値□A")> Val_A
        <System.ComponentModel.Description("(デバイス値□A)□B")> Val_A_B
    End Enum
    Public Enum CalcSign
        <System.ComponentModel.Description("加算(+)")> Addition
        <System.ComponentModel.Description("減算(-)")> Subtraction
        <System.ComponentModel.Description("乗算(*)")> Multiplication
        <System.ComponentModel.Description("除算(/)")> Division
    End Enum
    Public Enum DataType
        <System.ComponentModel.Description("ビットデータ")> BIT
        <System.ComponentModel.Description("符号付2Byte整数(Short)")> INT16
        <System.ComponentModel.Description("符号無2Byte整数(UnsignedShort)")> UINT16
        <System.ComponentModel.Description("符号付4Byte整数(Integer)")> INT32
        <System.ComponentModel.Description("符号無4Byte整数(UnsignedInteger)")> UINT32
        <System.ComponentModel.Description("単精度浮動小数(Single/Float)")> FLT
        <System.ComponentModel.Description("倍精度浮動小数(8Byte Double/LongFloat)")> LFLT
    End Enum


    ''' <summary>
    ''' These initial values match the DefaultValue attributes below: INT16, Lime, None, Addition
    ''' and zeros.
    ''' </summary>
    Dim _Device As String = ""
    Dim _ValueType As DataType = DataType.INT16
    Dim _IsDigital As Boolean = False
    Dim _IsView As Boolean = False
    Dim _Color As System.Drawing.Color = Color.Lime
    Dim _Text As String = ""
    Dim _CalcType As CalcType = DeviceInformation.CalcType.None
    Dim _CalcSign1 As CalcSign = CalcSign.Addition
    Dim _CalcSign2 As CalcSign = CalcSign.Addition
    Dim _CalcValA As Double = 0
    Dim _CalcValB As Double = 0
    Dim _Digit As Integer = 0
    Dim _IsExp As Boolean = False


    ''' <summary>
    ''' Device and Text both use DeviceEditor as their property editor.
    ''' </summary>
    <System.ComponentModel.Description("デバイス名です。")> _
    <System.ComponentModel.DefaultValue("")> _
    <System.ComponentModel.Editor(GetType(DeviceEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property Device() As String
        Get
            Return Me._Device
        End Get
        Set(ByVal value As String)
            Me._Device = value
        End Set
    End Property
    <System.ComponentModel.Description("デバイスのデータ型です。")> _
    <System.ComponentModel.DefaultValue(GetType(DataType), "INT16")> _
    Public Property ValueType() As DataType
        Get
            Return Me._ValueType
        End Get
        Set(ByVal value As DataType)
            Me._ValueType = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.Description("ワードデータでTrueの場合グラフを矩形表示します。")> _
    Public Property IsDigital() As Boolean
        Get
            Return Me._IsDigital
        End Get
        Set(ByVal value As Boolean)
            Me._IsDigital = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.Description("グラフの表示、非表示を示します。")> _
    Public Property IsView() As Boolean
        Get
            Return Me._IsView
        End Get
        Set(ByVal value As Boolean)
            Me._IsView = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Lime")> _
    <System.ComponentModel.Description("グラフの線色を示します。")> _
    Public Property Color() As System.Drawing.Color
        Get
            Return Me._Color
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me._Color = value
        End Set
    End Property
    <System.ComponentModel.Description("デバイス識別用のコメント(任意)です。")> _
    <System.ComponentModel.DefaultValue("")> _
    <System.ComponentModel.Editor(GetType(DeviceEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property Text() As String
        Get
            Return Me._Text
        End Get
        Set(ByVal value As String)
            Me._Text = value
        End Set
    End Property
    <System.ComponentModel.Description("演算形式を示します。*整数データで有効")> _
    <System.ComponentModel.DefaultValue(GetType(CalcType), "None")> _
    Public Property CalculationType() As CalcType
        Get
            Return Me._CalcType
        End Get
        Set(ByVal value As CalcType)
            Me._CalcType = value
        End Set
    End Property
    <System.ComponentModel.Description("演算方法を示します。")> _
    <System.ComponentModel.DefaultValue(GetType(CalcSign), "Addition")> _
    Public Property CalculationSign1() As CalcSign
        Get
            Return Me._CalcSign1
        End Get
        Set(ByVal value As CalcSign)
            Me._CalcSign1 = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(GetType(CalcSign), "Addition")> _
    <System.ComponentModel.Description("演算方法を示します。")> _
    Public Property CalculationSign2() As CalcSign
        Get
            Return Me._CalcSign2
        End Get
        Set(ByVal value As CalcSign)
            Me._CalcSign2 = value
        End Set
    End Property
    <System.ComponentModel.Description("演算データを示します。")> _
    <System.ComponentModel.DefaultValue(0.0)> _
    Public Property CalculationValueA() As Double
        Get
            Return Me._CalcValA
        End Get
        Set(ByVal value As Double)
            Me._CalcValA = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(0.0)> _
    <System.ComponentModel.Description("演算データを示します。")> _
    Public Property CalculationValueB() As Double
        Get
            Return Me._CalcValB
        End Get
        Set(ByVal value As Double)
            Me._CalcValB = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(0)> _
    <System.ComponentModel.Description("小数点以下の桁数を示します。")> _
    Public Property DigitNumber() As Integer
        Get
            Return Me._Digit
        End Get
        Set(ByVal value As Integer)
            Me._Digit = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.Description("指数表記を示します。")> _
    Public Property IsExponential() As Boolean
        Get
            Return Me._IsExp
        End Get
        Set(ByVal value As Boolean)
            Me._IsExp = value
        End Set
    End Property

    ''' <summary>
    ''' Copies every field one by one. All fields are value types or strings, so the clone shares no
    ''' mutable state with the source.
    ''' </summary>
    Public Function Clone() As DeviceInformation
        Dim item As New DeviceInformation
        With item
            ._Device = Me._Device
            ._ValueType = Me._ValueType
            ._IsDigital = Me._IsDigital
            ._IsView = Me._IsView
            ._Color = Me._Color
            ._Text = Me._Text
            ._CalcType = Me._CalcType
            ._CalcSign1 = Me._CalcSign1
            ._CalcSign2 = Me._CalcSign2
            ._CalcValA = Me._CalcValA
            ._CalcValB = Me._CalcValB
            ._Digit = Me._Digit
            ._IsExp = Me._IsExp
        End With
        Return item
    End Function
    ''' <summary>
    ''' Copies the same field set as Clone into an existing object, so a field added to the class
    ''' has to be added in both places.
    ''' </summary>
    Public Sub CoptyTo(ByVal dest As DeviceInformation)
        With dest
            ._Device = Me._Device
            ._ValueType = Me._ValueType
            ._IsDigital = Me._IsDigital
            ._IsView = Me._IsView
            ._Color = Me._Color
            ._Text = Me._Text
            ._CalcType = Me._CalcType
            ._CalcSign1 = Me._CalcSign1
            ._CalcSign2 = Me._CalcSign2
            ._CalcValA = Me._CalcValA
            ._CalcValB = Me._CalcValB
            ._Digit = Me._Digit
            ._IsExp = Me._IsExp
        End With
    End Sub
    ''' <summary>
    ''' Returns True only when a division step that will actually run has a zero divisor. As a side
    ''' effect, a BIT device has its CalculationType forced to None. Val_A with Division and A = 0
    ''' returns True, while Val_A with B = 0 returns False because B is not used.
    ''' </summary>
    Public Function CheckSacaling() As Boolean
        If Me.ValueType = DataType.BIT Then
            Me.CalculationType = DeviceInformation.CalcType.None
        End If
        If Me.CalculationType = DeviceInformation.CalcType.None Then
            Return False
        End If
        If Me.CalculationSign1 = DeviceInformation.CalcSign.Division Then
            If Me.CalculationValueA = 0 Then
                Return True
            End If
        End If
        If Me.CalculationType = DeviceInformation.CalcType.Val_A_B Then
            If Me.CalculationSign2 = DeviceInformation.CalcSign.Division Then
                If Me.CalculationValueB = 0 Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Applies the steps left to right, with no precedence. For example, with val = 100, Val_A_B,
    ''' Multiplication by A = 0.1 and Addition of B = -5, the result is 10 + -5 = 5. Double division
    ''' by zero yields Infinity or NaN rather than throwing, so callers can use CheckSacaling first.
    ''' </summary>
    Public Function CalculateValue(ByVal val As Double) As Double
        Dim r As Double = val
        If Me.CalculationType = DeviceInformation.CalcType.None Then
            Return r
        End If
        Select Case Me.CalculationSign1
            Case DeviceInformation.CalcSign.Addition
                r += Me.CalculationValueA
            Case DeviceInformation.CalcSign.Division
                r /= Me.CalculationValueA
            Case DeviceInformation.CalcSign.Multiplication
                r *= Me.CalculationValueA
            Case DeviceInformation.CalcSign.Subtraction
                r -= Me.CalculationValueA
        End Select
        If Me.CalculationType = DeviceInformation.CalcType.Val_A_B Then
            Select Case Me.CalculationSign2
                Case DeviceInformation.CalcSign.Addition
                    r += Me.CalculationValueB
                Case DeviceInformation.CalcSign.Division
                    r /= Me.CalculationValueB
                Case DeviceInformation.CalcSign.Multiplication
                    r *= Me.CalculationValueB
                Case DeviceInformation.CalcSign.Subtraction
                    r -= Me.CalculationValueB
            End Select
        End If
        Return r
    End Function

    ''' <summary>
    ''' Builds a standard .NET numeric format: "E" or "F", followed by DigitNumber when it is
    ''' non-zero. A DigitNumber of 3 gives "F3", which formats 1.23456 as "1.235". A bare "E" uses
    ''' the default of six decimal places.
    ''' </summary>
    Public Function GetSacalingFormatString() As String
        If Me.IsExponential = True Then
            If Me.DigitNumber = 0 Then
                Return "E"
            Else
                Return "E" & Me.DigitNumber.ToString
            End If
        Else
            If Me.DigitNumber = 0 Then
                Return "F"
            Else
                Return "F" & Me.DigitNumber.ToString
            End If
        End If

    End Function

End Class
