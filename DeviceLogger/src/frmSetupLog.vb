' Dialog form for editing logging settings: the log interval, the save folder, the list of devices
' shown in the grid, the save conditions and the save-last flag. The constructor clones the
' incoming LoggingInformation into _Info and fills the controls from it. Grid edits, add, copy,
' remove, move and paste all change _Info.DevInfo first; ViewDeviceInfo then rebuilds the grid
' from it and SetCurrentRowIndex restores the selection. The _fViewing flag keeps the grid's
' change handlers from writing back while code is filling the grid. OK, Enter or ucSave's OK key
' runs CheckSettingData, which validates everything and sets DialogResult; the caller then reads
' Result.
Imports CtrlLib
Imports CtrlLib.EditStyle
Imports CtrlLib.KeyState
Imports System.Text

Public Class frmSetupLog
  ''' <summary>
  ''' Upper limit on the number of devices with IsView set; CheckSettingData enforces it.
  ''' </summary>
  Public Const MAX_GRAPH_VIEW As Integer = 8
  ''' <summary>
  ''' Modulus for the default colour cycle in btnAdd_Click, which has one colour per remainder 0 to
  ''' 7.
  ''' </summary>
  Private Const MAX_COL_ITEM As Integer = 8

  ''' <summary>
  ''' Cell addresses used by ViewDeviceInfo, the change handlers and EditDeviceInformation; they
  ''' must match the column order of dgvItem.
  ''' </summary>
  Private Const COL_IDX_NUMBER As Integer = 0
  Private Const COL_IDX_DEVICE As Integer = 1
  Private Const COL_IDX_TYPE As Integer = 2
  Private Const COL_IDX_DIGITAL As Integer = 3
  Private Const COL_IDX_VIEW As Integer = 4
  Private Const COL_IDX_COLOR As Integer = 5
  Private Const COL_IDX_NOTE As Integer = 6
  Private Const COL_IDX_CALC As Integer = 7

  ''' <summary>
  ''' Shown in the calculation column: valid when CalculationType is anything other than None,
  ''' invalid when it is None.
  ''' </summary>
  Private Const CALC_VALID_TEXT As String = "O"
  Private Const CALC_INVALID_TEXT As String = "X"

  Public Const DEF_LOG_INTERVAL As Integer = 1000
  ''' <summary>
  ''' These bounds apply both to the input dialog in btnInterval_Click and to the final check in
  ''' CheckSettingData.
  ''' </summary>
  Public Const MIN_LOG_INTERVAL As Integer = 50
  Public Const MAX_LOG_INTERVAL As Integer = 60000
  ''' <summary>
  ''' Shared so the increment set in lblInc carries over to the next instance of the dialog. It is
  ''' loaded in the constructor and saved in FormClosing.
  ''' </summary>
  Private Shared __DevInc As Integer = 1

  ''' <summary>
  ''' Working copy taken from Info.Clone; every edit in this form is written here, not to the object
  ''' the caller passed in.
  ''' </summary>
  Private _Info As LoggingInformation
  ''' <summary>
  ''' True while code fills the grid or moves the current cell, so CellValueChanged and
  ''' CurrentCellDirtyStateChanged ignore those changes.
  ''' </summary>
  Private _fViewing As Boolean

  ''' <summary>
  ''' fFocus picks the input style: an editable text box with buttons when it is True, a read-only
  ''' label when it is False.
  ''' </summary>
  Public Sub New(ByVal Info As LoggingInformation, ByVal fFocus As Boolean)
    ' この呼び出しはデザイナーで必要です。
    InitializeComponent()

    ' InitializeComponent() 呼び出しの後で初期化を追加します。
    _Info = Info.Clone
    SetInputStyle(fFocus)

    ' Shows the increment used by btnAddCopy_Click, kept from the previous use of the dialog.
    lblInc._Data.Value = __DevInc

    ' Both interval controls are filled, but only one is visible; CheckSettingData reads whichever
    ' one is visible.
    lblInterval._Data.Value = _Info.Interval
    txtInterval.Text = _Info.Interval.ToString

    txtDir.Text = _Info.SavePath
    dlgDir.SelectedPath = _Info.SavePath

    lblInterval._Data.Minimum = MIN_LOG_INTERVAL
    lblInterval._Data.Maximum = MAX_LOG_INTERVAL

    ViewDeviceInfo()

    ' The save conditions and the save-last flag are read from Info, not from _Info;
    ' CheckSettingData writes them into _Info only on a successful OK.
    ucSave.AllData = Info.SaveCondition
    chkSaveLast.Checked = Info.SaveLastFlag
  End Sub

  ''' <summary>
  ''' Returns the working copy. Grid edits go into it immediately, so after Cancel it can still hold
  ''' device changes, but not validated interval, path or save data.
  ''' </summary>
  Public ReadOnly Property Result() As LoggingInformation
    Get
      Result = Me._Info
    End Get
  End Property

  ''' <summary>
  ''' With fFocus False, only the read-only interval label is shown and every button and the check
  ''' box are marked not selectable.
  ''' </summary>
  Private Sub SetInputStyle(ByVal fFocus As Boolean)
    txtInterval.Visible = fFocus
    lblInterval.Visible = Not fFocus
    btnInterval.Visible = fFocus

    btnInterval._IsSelectable = fFocus
    btnDir._IsSelectable = fFocus
    btnAdd._IsSelectable = fFocus
    btnAddCopy._IsSelectable = fFocus
    btnRemove._IsSelectable = fFocus
    btnUp._IsSelectable = fFocus
    btnDown._IsSelectable = fFocus
    btnCopy._IsSelectable = fFocus
    btnPaste._IsSelectable = fFocus
    btnOK._IsSelectable = fFocus
    btnCancel._IsSelectable = fFocus

    ucSave.SetInputStyle(fFocus)
    chkSaveLast._IsSelectable = fFocus
  End Sub

  ''' <summary>
  ''' Clears the grid and rebuilds every row from _Info.DevInfo, hiding the grid during the rebuild.
  ''' The number column is 1-based, and the colour is shown as the cell's back colour, not as a
  ''' value. Callers must restore the selection afterwards, because clearing the rows loses it.
  ''' </summary>
  Private Sub ViewDeviceInfo()
    _fViewing = True
    With dgvItem
      .Visible = False
      .Rows.Clear()

      Dim i As Integer
      For i = 0 To _Info.DevInfo.Count - 1
        .Rows.Add()
        .Item(COL_IDX_NUMBER, i).Value = (1 + i).ToString
        .Item(COL_IDX_DEVICE, i).Value = _Info.DevInfo(i).Device
        .Item(COL_IDX_TYPE, i).Value = _Info.DevInfo(i).ValueType.ToString
        .Item(COL_IDX_DIGITAL, i).Value = _Info.DevInfo(i).IsDigital
        .Item(COL_IDX_VIEW, i).Value = _Info.DevInfo(i).IsView
        .Item(COL_IDX_COLOR, i).Style.BackColor = _Info.DevInfo(i).Color
        .Item(COL_IDX_NOTE, i).Value = _Info.DevInfo(i).Text
        If _Info.DevInfo(i).CalculationType = DeviceInformation.CalcType.None Then
          .Item(COL_IDX_CALC, i).Value = CALC_INVALID_TEXT
        Else
          .Item(COL_IDX_CALC, i).Value = CALC_VALID_TEXT
        End If
      Next

      .Visible = True
    End With
    _fViewing = False
  End Sub

  ''' <summary>
  ''' Clamps idx into the valid row range and keeps the current column. For example, idx 5 with 3
  ''' rows selects row 2. The method does nothing on an empty grid.
  ''' </summary>
  Private Sub SetCurrentRowIndex(ByVal idx As Integer)
    With dgvItem
      If .RowCount <= 0 Then Exit Sub
      _fViewing = True
      If idx < 0 Then idx = 0
      If idx >= .RowCount Then idx = .RowCount - 1
      .CurrentCell = .Item(.CurrentCell.ColumnIndex, idx)
      _fViewing = False
    End With
  End Sub

#Region "ボタン操作"

  ''' <summary>
  ''' Starts the dialog from the typed text, or from the stored interval if the text is not an
  ''' integer. The accepted value is written to both _Info and the text box.
  ''' </summary>
  Private Sub btnInterval_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInterval.Click
    Dim val As Integer
    If Not Integer.TryParse(txtInterval.Text, val) Then val = _Info.Interval

    Dim Dlg As New CtrlLib.frmInputValue(lblInterval._Data.Title, val, MIN_LOG_INTERVAL, MAX_LOG_INTERVAL, CtrlLib.frmInputValue.LimitType.OnlyDEC)
    If Dlg.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

    _Info.Interval = Dlg.ResultToINT32
    txtInterval.Text = _Info.Interval.ToString
  End Sub

  ''' <summary>
  ''' Updates _Info and the text box right away; CheckSettingData later re-reads txtDir.Text and
  ''' checks that the folder exists.
  ''' </summary>
  Private Sub btnDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDir.Click
    If dlgDir.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
      _Info.SavePath = dlgDir.SelectedPath
      txtDir.Text = _Info.SavePath
    End If
  End Sub

  ''' <summary>
  ''' Applies only to data cells in the colour column while the current cell is also in that column.
  ''' It paints every part except the focus rectangle, and Handled stops the default painting.
  ''' </summary>
  Private Sub dgvItem_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvItem.CellPainting
    If e.RowIndex < 0 Then Exit Sub
    If e.ColumnIndex <> COL_IDX_COLOR Then Exit Sub
    If dgvItem.CurrentCell.ColumnIndex <> COL_IDX_COLOR Then Exit Sub

    Dim paintParts As DataGridViewPaintParts = e.PaintParts And Not DataGridViewPaintParts.Focus
    e.Paint(e.ClipBounds, paintParts)
    e.Handled = True
  End Sub

  ''' <summary>
  ''' Only the two check-box columns are written back here; the other columns are updated directly
  ''' by EditDeviceInformation after their dialogs.
  ''' </summary>
  Private Sub dgvItem_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvItem.CellValueChanged
    If _fViewing Then Exit Sub
    If e.RowIndex < 0 Then Exit Sub

    If e.ColumnIndex = COL_IDX_DIGITAL Then _Info.DevInfo(e.RowIndex).IsDigital = CBool(dgvItem.Item(e.ColumnIndex, e.RowIndex).Value)
    If e.ColumnIndex = COL_IDX_VIEW Then _Info.DevInfo(e.RowIndex).IsView = CBool(dgvItem.Item(e.ColumnIndex, e.RowIndex).Value)
  End Sub

  ''' <summary>
  ''' Commits a check-box edit immediately, so CellValueChanged fires on the click itself rather
  ''' than when the cell loses focus.
  ''' </summary>
  Private Sub dgvItem_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvItem.CurrentCellDirtyStateChanged
    If _fViewing Then Exit Sub
    If dgvItem.CurrentCell.RowIndex < 0 Then Exit Sub

    Select Case dgvItem.CurrentCell.ColumnIndex
      Case COL_IDX_DIGITAL, COL_IDX_VIEW
        If dgvItem.IsCurrentCellDirty Then
          dgvItem.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Select
  End Sub

  Private Sub dgvItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvItem.Click
    EditDeviceInformation()
  End Sub

  ''' <summary>
  ''' Opens the editor for the current cell's column and writes the result to both _Info and the
  ''' cell. The number and check-box columns open nothing.
  ''' </summary>
  Private Sub EditDeviceInformation()
    With dgvItem
      If .RowCount < 1 Then Exit Sub
      Dim idxR As Integer = .CurrentCell.RowIndex
      Dim idxC As Integer = .CurrentCell.ColumnIndex
      If idxR < 0 Then Exit Sub


      Select Case idxC
        Case COL_IDX_NUMBER
          Exit Sub
        Case COL_IDX_DEVICE
          Dim DevInfo = _Info.DevInfo(idxR)
          Dim Dev As frmDeviceDialog
          ' Limits the device dialog to bit devices for BIT rows and to word devices otherwise,
          ' matching the check in CheckSettingData.
          If DevInfo.ValueType = DeviceInformation.DataType.BIT Then
            Dev = New frmDeviceDialog(DevInfo.Device, EditStyle.WithFocus, DeviceControl.LimitType.OnlyBit)
          Else
            Dev = New frmDeviceDialog(DevInfo.Device, EditStyle.WithFocus, DeviceControl.LimitType.OnlyWord)
          End If
          If Dev.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            DevInfo.Device = Dev._Ctrl.Device
            .Item(idxC, idxR).Value = DevInfo.Device
          End If
          Dev.Close() : Dev.Dispose() : Dev = Nothing
          DevInfo = Nothing
        Case COL_IDX_TYPE
          ' Lists the DataType names; GetNames returns them in value order. Assigning ResultIndex
          ' as the type therefore relies on the enum values running 0, 1, 2 and so on without
          ' gaps.
          Dim Dev As New frmSelectItem("データ型の選択 " + _Info.DevInfo(idxR).Device, _Info.DevInfo(idxR).ValueType.ToString, [Enum].GetNames(GetType(DeviceInformation.DataType)), False)
          If Dev.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            _Info.DevInfo(idxR).ValueType = Dev.ResultIndex
            .Item(idxC, idxR).Value = _Info.DevInfo(idxR).ValueType.ToString
            ' A BIT row cannot keep a calculation, so changing the type to BIT resets it to None
            ' and marks the calculation column invalid.
            If (_Info.DevInfo(idxR).ValueType = DeviceInformation.DataType.BIT) AndAlso (_Info.DevInfo(idxR).CalculationType <> DeviceInformation.CalcType.None) Then
              _Info.DevInfo(idxR).CalculationType = DeviceInformation.CalcType.None
              .Item(COL_IDX_CALC, idxR).Value = CALC_INVALID_TEXT
            End If
          End If
          Dev.Close() : Dev.Dispose() : Dev = Nothing
        Case COL_IDX_DIGITAL
          Exit Sub
        Case COL_IDX_VIEW
          Exit Sub
        Case COL_IDX_COLOR
          Dim fColorDefault As Boolean = False
          Dim fShift As Boolean = False
          ' Example: with the Normal style and Shift held, both flags are True, so frmSelectColor
          ' opens.
          If ColorSelType = EditStyle.ColorSelection.Normal Then
            fColorDefault = True
          End If
          If IsShift() OrElse IsCtrl() Then
            fShift = True
          End If

          ' Shift or Ctrl swaps the picker. With the Normal style a plain click opens
          ' GetColorDialog; with Defined a plain click opens frmSelectColor.
          If fColorDefault = fShift Then
            Dim Dev As New frmSelectColor(_Info.DevInfo(idxR).Color, EditStyle.WithFocus)
            Dev.Text = "グラフの線色を選択 " & _Info.DevInfo(idxR).Device
            If Dev.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
              _Info.DevInfo(idxR).Color = Dev.Color
              .Item(idxC, idxR).Style.BackColor = _Info.DevInfo(idxR).Color
            End If
            Dev.Close() : Dev.Dispose() : Dev = Nothing
          Else
            With GetColorDialog()
              .Color = _Info.DevInfo(idxR).Color
              If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                _Info.DevInfo(idxR).Color = .Color
                dgvItem.Item(idxC, idxR).Style.BackColor = _Info.DevInfo(idxR).Color
              End If
            End With
          End If
        Case COL_IDX_NOTE
          Dim Dev As New frmInputText2("デバイスコメント " + _Info.DevInfo(idxR).Device, _Info.DevInfo(idxR).Text, 64)
          If Dev.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            _Info.DevInfo(idxR).Text = Dev.ResultText
            .Item(idxC, idxR).Value = _Info.DevInfo(idxR).Text
          End If
          Dev.Close() : Dev.Dispose() : Dev = Nothing
        Case COL_IDX_CALC
          ' frmSetupScale edits the row's calculation settings. On OK the result is copied into
          ' the list item, and the column is set from the resulting CalculationType.
          Dim Dev As New frmSetupScale(_Info.DevInfo(idxR), EditStyle.WithFocus)
          If Dev.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dev.Result.CoptyTo(_Info.DevInfo(idxR))
            If _Info.DevInfo(idxR).CalculationType = DeviceInformation.CalcType.None Then
              .Item(idxC, idxR).Value = CALC_INVALID_TEXT
            Else
              .Item(idxC, idxR).Value = CALC_VALID_TEXT
            End If
          End If
          Dev.Close() : Dev.Dispose() : Dev = Nothing
      End Select
    End With
  End Sub


  ''' <summary>
  ''' Adds a device with the default word device and a colour taken from the count. For example, 9
  ''' existing devices gives 9 Mod 8 = 1, so Yellow. The new last row is then selected.
  ''' </summary>
  Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
    Dim DevInfo As New DeviceInformation()
    DevInfo.Device = PLCDev.DefaultWordDevice()

    Select Case _Info.DevInfo.Count Mod MAX_COL_ITEM
      Case 0 : DevInfo.Color = Color.Lime
      Case 1 : DevInfo.Color = Color.Yellow
      Case 2 : DevInfo.Color = Color.Red
      Case 3 : DevInfo.Color = Color.Cyan
      Case 4 : DevInfo.Color = Color.GreenYellow
      Case 5 : DevInfo.Color = Color.Pink
      Case 6 : DevInfo.Color = Color.Gold
      Case 7 : DevInfo.Color = Color.Blue
    End Select
    _Info.DevInfo.Add(DevInfo)

    ViewDeviceInfo()
    SetCurrentRowIndex(_Info.DevInfo.Count - 1)
  End Sub

  ''' <summary>
  ''' Appends a clone of the current row at the end, with its device shifted by the lblInc increment
  ''' through RebuildDevice. If RebuildDevice returns an empty string, nothing is added. With
  ''' increment 0 the copy is an exact duplicate and the selection stays on the source row.
  ''' </summary>
  Private Sub btnAddCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCopy.Click
    If _Info.DevInfo.Count < 1 Then Exit Sub

    Dim row As Integer = dgvItem.CurrentRow.Index
    Dim data As DeviceInformation = _Info.DevInfo.Item(row).Clone
    Dim valInc As Integer = lblInc._Data.Value
    If valInc <> 0 Then
      data.Device = PLCDev.RebuildDevice(data.Device, valInc)
      If data.Device = "" Then Exit Sub
    End If

    _Info.DevInfo.Add(data)

    ViewDeviceInfo()
    If valInc = 0 Then
      SetCurrentRowIndex(row)
    Else
      SetCurrentRowIndex(_Info.DevInfo.Count - 1)
    End If
  End Sub

  ''' <summary>
  ''' After removal, SetCurrentRowIndex clamps the old index. For example, removing row 2 of 3
  ''' selects the new last row, row 1.
  ''' </summary>
  Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
    If _Info.DevInfo.Count < 1 Then Exit Sub

    Dim idx As Integer = dgvItem.CurrentRow.Index
    _Info.DevInfo.RemoveAt(idx)

    ViewDeviceInfo()
    SetCurrentRowIndex(idx)
  End Sub

  ''' <summary>
  ''' Moves the row by removing it and inserting it one place earlier; row 0 cannot move.
  ''' </summary>
  Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
    If _Info.DevInfo.Count < 1 Then Exit Sub

    Dim idx As Integer = dgvItem.CurrentRow.Index
    If idx < 1 Then Exit Sub

    Dim data As DeviceInformation = _Info.DevInfo.Item(idx).Clone
    _Info.DevInfo.RemoveAt(idx)
    _Info.DevInfo.Insert(idx - 1, data)

    ViewDeviceInfo()
    SetCurrentRowIndex(idx - 1)
  End Sub

  ''' <summary>
  ''' The last row cannot move down; the bound is Count - 1.
  ''' </summary>
  Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
    If _Info.DevInfo.Count < 1 Then Exit Sub

    Dim idx As Integer = dgvItem.CurrentRow.Index
    If idx < 0 OrElse idx >= (_Info.DevInfo.Count - 1) Then Exit Sub

    Dim data As DeviceInformation = _Info.DevInfo.Item(idx).Clone
    _Info.DevInfo.RemoveAt(idx)
    _Info.DevInfo.Insert(idx + 1, data)

    ViewDeviceInfo()
    SetCurrentRowIndex(idx + 1)
  End Sub

  ''' <summary>
  ''' Writes one line per device with 13 tab-separated fields, in the order btnPaste_Click reads
  ''' them. The colour is written as 8 hex digits of ARGB, and the Booleans and enums as their
  ''' names. Passing True to SetDataObject keeps the text on the clipboard after the application
  ''' exits.
  ''' </summary>
  Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
    If _Info.DevInfo.Count < 1 Then Exit Sub

    Clipboard.Clear()
    Dim sb As New StringBuilder

    For Each devItem As DeviceInformation In _Info.DevInfo
      sb.AppendLine(devItem.Device & vbTab & _
                    devItem.ValueType.ToString & vbTab & _
                    devItem.IsDigital & vbTab & _
                    devItem.IsView & vbTab & _
                    devItem.Color.ToArgb.ToString("X8") & vbTab & _
                    devItem.Text & vbTab & _
                    devItem.CalculationType.ToString & vbTab & _
                    devItem.CalculationSign1.ToString & vbTab & _
                    devItem.CalculationValueA.ToString & vbTab & _
                    devItem.CalculationSign2.ToString & vbTab & _
                    devItem.CalculationValueB.ToString & vbTab & _
                    devItem.DigitNumber.ToString & vbTab & _
                    devItem.IsExponential.ToString)
    Next

    Clipboard.SetDataObject(sb.ToString, True)
  End Sub

  ''' <summary>
  ''' Each non-empty line with at least 13 fields becomes a new device. Any bad field skips the line
  ''' silently, and extra fields are ignored. Splitting on the CR and LF characters separately with
  ''' RemoveEmptyEntries stops CRLF from producing blank lines. Valid devices are appended, and only
  ''' the total count is reported.
  ''' </summary>
  Private Sub btnPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPaste.Click
    If Not Clipboard.ContainsText Then Exit Sub

    Dim ProcDev As DeviceInformation
    Dim cnt As Integer = 0
    For Each strLine As String In Clipboard.GetText.Split(vbNewLine.ToCharArray, StringSplitOptions.RemoveEmptyEntries)
      Dim cell() As String = strLine.Split(vbTab.ToCharArray, StringSplitOptions.None)
      If cell.Length < 13 Then Continue For 'エラー
      ProcDev = New DeviceInformation

      If Not PLCDev.IsDevice(cell(0)) Then Continue For 'エラー
      ProcDev.Device = PLCDev.RebuildDevice(cell(0), 0)

      ' Accepts either the enum name or its numeric code, so text written by btnCopy_Click as well
      ' as hand-made numeric data are both read.
      Select Case cell(1).ToUpper
        Case "BIT", "0" : ProcDev.ValueType = DeviceInformation.DataType.BIT
        Case "INT16", "1" : ProcDev.ValueType = DeviceInformation.DataType.INT16
        Case "UINT16", "2" : ProcDev.ValueType = DeviceInformation.DataType.UINT16
        Case "INT32", "3" : ProcDev.ValueType = DeviceInformation.DataType.INT32
        Case "UINT32", "4" : ProcDev.ValueType = DeviceInformation.DataType.UINT32
        Case "FLT", "FLOAT", "5" : ProcDev.ValueType = DeviceInformation.DataType.FLT
        Case "LFLT", "LFLOAT", "6" : ProcDev.ValueType = DeviceInformation.DataType.LFLT
        Case Else : Continue For 'エラー
      End Select

      Select Case cell(2).ToUpper
        Case "TRUE", "1" : ProcDev.IsDigital = True
        Case "FALSE", "0" : ProcDev.IsDigital = False
        Case Else : Continue For 'エラー
      End Select

      Select Case cell(3).ToUpper
        Case "TRUE", "1" : ProcDev.IsView = True
        Case "FALSE", "0" : ProcDev.IsView = False
        Case Else : Continue For 'エラー
      End Select

      Dim fFindColor As Boolean = False
      Dim intVal As Integer
      ' The colour may be hex with a 0x or &H prefix, bare hex, or a KnownColor name. For example,
      ' FF00FF00 from btnCopy_Click parses as a negative Integer, which GetColorByValue maps to
      ' Lime.
      If cell(4).ToUpper.StartsWith("0X") OrElse cell(4).ToUpper.StartsWith("&H") Then
        If Integer.TryParse(cell(4).Substring(2), Globalization.NumberStyles.HexNumber, Nothing, intVal) Then
          ProcDev.Color = GetColorByValue(intVal)
          fFindColor = True
        End If
      End If
      If Not fFindColor AndAlso Integer.TryParse(cell(4), Globalization.NumberStyles.HexNumber, Nothing, intVal) Then
        ProcDev.Color = GetColorByValue(intVal)
        fFindColor = True
      End If
      If Not fFindColor Then
        ProcDev.Color = GetColorByName(cell(4))
        ' An unknown colour name gives Color.Empty, and the line is skipped.
        If ProcDev.Color.Equals(Color.Empty) Then Continue For 'エラー
      End If

      If cell(5) IsNot Nothing Then
        ProcDev.Text = cell(5)
      Else
        ProcDev.Text = ""
      End If

      Select Case cell(6).ToUpper
        Case "NONE", "0" : ProcDev.CalculationType = DeviceInformation.CalcType.None
        Case "VAL_A", "1" : ProcDev.CalculationType = DeviceInformation.CalcType.Val_A
        Case "VAL_A_B", "2" : ProcDev.CalculationType = DeviceInformation.CalcType.Val_A_B
        Case Else : Continue For 'エラー
      End Select

      Select Case cell(7).ToUpper
        Case "ADDITION", "ADD", "0" : ProcDev.CalculationSign1 = DeviceInformation.CalcSign.Addition
        Case "SUBTRACTION", "SUB", "1" : ProcDev.CalculationSign1 = DeviceInformation.CalcSign.Subtraction
        Case "MULTIPLICATION", "MUL", "2" : ProcDev.CalculationSign1 = DeviceInformation.CalcSign.Multiplication
        Case "DIVISION", "DIV", "3" : ProcDev.CalculationSign1 = DeviceInformation.CalcSign.Division
        Case Else : Continue For 'エラー
      End Select

      Dim dblVal As Double
      ' Both TryParse here and ToString in btnCopy_Click use the current culture, so values
      ' round-trip on the same machine.
      If Not Double.TryParse(cell(8), dblVal) Then Continue For 'エラー
      ProcDev.CalculationValueA = dblVal

      Select Case cell(9).ToUpper
        Case "ADDITION", "ADD", "0" : ProcDev.CalculationSign2 = DeviceInformation.CalcSign.Addition
        Case "SUBTRACTION", "SUB", "1" : ProcDev.CalculationSign2 = DeviceInformation.CalcSign.Subtraction
        Case "MULTIPLICATION", "MUL", "2" : ProcDev.CalculationSign2 = DeviceInformation.CalcSign.Multiplication
        Case "DIVISION", "DIV", "3" : ProcDev.CalculationSign2 = DeviceInformation.CalcSign.Division
        Case Else : Continue For 'エラー
      End Select

      If Not Double.TryParse(cell(10), dblVal) Then Continue For 'エラー
      ProcDev.CalculationValueB = dblVal

      If Not Integer.TryParse(cell(11), intVal) Then Continue For 'エラー
      ProcDev.DigitNumber = intVal

      ' Unlike the other Boolean fields, any text other than TRUE or 1 means False here, not an
      ' error.
      If cell(12).ToUpper = "TRUE" OrElse cell(12) = "1" Then
        ProcDev.IsExponential = True
      Else
        ProcDev.IsExponential = False
      End If

      Me._Info.DevInfo.Add(ProcDev)
      cnt += 1
    Next

    ' The grid is rebuilt once, after all lines are read, and the last row is selected. If no line
    ' was valid, a format-mismatch message is shown instead.
    If cnt > 0 Then
      ViewDeviceInfo()
      SetCurrentRowIndex(_Info.DevInfo.Count - 1)
      MessageBox.Show("デバイスを " & cnt.ToString & "点 追加しました。", "貼り付け完了", MessageBoxButtons.OK)
    Else
      MessageBox.Show("クリップボードのデータ形式が一致しません。", "データの確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End If
  End Sub

  ''' <summary>
  ''' Returns a named known colour when one has the same ARGB, so pasted colours keep their names;
  ''' the first match in KnownColor order wins. Otherwise it returns an unnamed colour from the
  ''' value.
  ''' </summary>
  Private Function GetColorByValue(ByVal _argb As Integer) As Color
    For Each kc As KnownColor In [Enum].GetValues(GetType(KnownColor))
      Dim fc As Color = Drawing.Color.FromKnownColor(kc)
      If _argb = fc.ToArgb Then
        Return fc
      End If
    Next

    Return Drawing.Color.FromArgb(_argb)
  End Function

  ''' <summary>
  ''' Compares against KnownColor names without regard to case, and returns Color.Empty when no name
  ''' matches.
  ''' </summary>
  Private Function GetColorByName(ByVal name As String) As Color
    For Each kc As KnownColor In [Enum].GetValues(GetType(KnownColor))
      If name.ToUpper = kc.ToString.ToUpper Then Return Drawing.Color.FromKnownColor(kc)
    Next

    Return Drawing.Color.Empty
  End Function


  ''' <summary>
  ''' CheckSettingData sets DialogResult only when every check passes, so on failure the dialog
  ''' stays open.
  ''' </summary>
  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    CheckSettingData()
  End Sub

#End Region

  ''' <summary>
  ''' Checks run in this order: interval, folder, device against data type, graph count, duplicates,
  ''' then save conditions. The first failure shows a message and returns without setting
  ''' DialogResult. Interval and SavePath are written before the later checks, so a later failure
  ''' leaves them updated in _Info.
  ''' </summary>
  Private Sub CheckSettingData()
    Dim i As Integer
    Dim val As Integer
    If txtInterval.Visible Then
      If Not Integer.TryParse(txtInterval.Text, val) Then
        MessageBox.Show(Me, "保存の間隔を入力して下さい。", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Exit Sub
      End If
    Else
      val = lblInterval._Data.Value
    End If
    With lblInterval._Data
      If val < MIN_LOG_INTERVAL OrElse MAX_LOG_INTERVAL < val Then
        MessageBox.Show(Me, "保存の間隔が範囲外です。", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Exit Sub
      End If
    End With
    _Info.Interval = val

    ' The folder must already exist; it is not created.
    If Not IO.Directory.Exists(txtDir.Text) Then
      MessageBox.Show(Me, "ログファイルの保存先を入力して下さい。", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Exit Sub
    End If
    _Info.SavePath = txtDir.Text

    Dim rt As Boolean
    ' BIT rows need a bit device and every other type needs a word device; a single mismatch
    ' rejects the whole form.
    For i = 0 To _Info.DevInfo.Count - 1
      If _Info.DevInfo(i).ValueType = DeviceInformation.DataType.BIT Then
        rt = PLCDev.IsBitDev(_Info.DevInfo(i).Device)
      Else
        rt = PLCDev.IsWordDev(_Info.DevInfo(i).Device)
      End If
      If Not rt Then
        MessageBox.Show(Me, "間違ったデバイスか、デバイスとデータ型が不一致です。", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Exit Sub
      End If
    Next

    Dim gcnt As Integer = 0
    For i = 0 To _Info.DevInfo.Count - 1
      If _Info.DevInfo(i).IsView Then gcnt += 1
    Next
    ' For example, nine devices with IsView set exceed MAX_GRAPH_VIEW, and the form is rejected.
    If gcnt > MAX_GRAPH_VIEW Then
      MessageBox.Show(Me, "グラフ表示可能な個数を超えています。" & vbCrLf & "*最大" & MAX_GRAPH_VIEW & "個まで", "グラフ表示数の確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Exit Sub
    End If
    ' Compares every pair of rows. The dictionary makes sure each duplicated device is asked about
    ' only once, so three rows with the same device give one prompt. Answering anything other than
    ' Yes aborts.
    If _Info.DevInfo.Count > 1 Then
      Dim dic As New Dictionary(Of String, Integer)
      gcnt = 0
      For i = 0 To _Info.DevInfo.Count - 2
        Dim j As Integer
        For j = i + 1 To _Info.DevInfo.Count - 1
          If _Info.DevInfo(i).Device = _Info.DevInfo(j).Device Then
            If Not dic.ContainsKey(_Info.DevInfo(i).Device) Then
              dic.Add(_Info.DevInfo(i).Device, gcnt)
              gcnt += 1
              If MessageBox.Show(Me, "デバイスが重複しています。(" & _Info.DevInfo(i).Device & ")" & vbCrLf & _
                   "同じ値が複数記録されますがよろしいですか?", "デバイス確認", MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            End If
          End If
        Next
      Next
    End If

    If Not ucSave.IsInputOK(False) Then Exit Sub
    _Info.SaveCondition = ucSave.AllData

    _Info.SaveLastFlag = chkSaveLast.Checked

    ' Setting DialogResult on a modal form closes it, and ShowDialog returns OK to the caller.
    Me.DialogResult = Windows.Forms.DialogResult.OK
  End Sub


#Region "入力部品制御"
  ''' <summary>
  ''' ucSave raises its own OK and Cancel key events, which are routed the same way as Enter and
  ''' Escape on the other controls.
  ''' </summary>
  Private Sub DialogOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucSave.KeyDownOK
    CheckSettingData()
  End Sub

  Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucSave.KeyDownCancel
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
  End Sub

  ''' <summary>
  ''' Finds the control's kind from the first three characters of its name. Enter submits from any
  ''' control except a button, which keeps its own Enter handling. Escape cancels from any of them.
  ''' Space or F2 in the grid opens the editor for the current cell.
  ''' </summary>
  Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvItem.KeyDown, txtInterval.KeyDown, txtDir.KeyDown, btnInterval.KeyDown, btnDir.KeyDown, btnAdd.KeyDown, btnAddCopy.KeyDown, btnRemove.KeyDown, btnUp.KeyDown, btnDown.KeyDown, btnOK.KeyDown, btnCancel.KeyDown, chkSaveLast.KeyDown
    Dim strName As String = CType(sender, Control).Name.Substring(0, 3)
    Select Case e.KeyCode
      Case Keys.Enter
        If strName <> "btn" Then
          CheckSettingData()
          e.Handled = True
        End If
      Case Keys.Escape
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        e.Handled = True
      Case Keys.Space, Keys.F2
        If strName = "dgv" Then
          EditDeviceInformation()
          e.Handled = True
        End If
    End Select
  End Sub
#End Region

  ''' <summary>
  ''' Saves the increment on every close, OK or Cancel, so the next dialog starts with it.
  ''' </summary>
  Private Sub frmSetupLog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    __DevInc = lblInc._Data.Value
  End Sub

End Class
