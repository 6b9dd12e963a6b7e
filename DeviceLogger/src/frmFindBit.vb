''' <summary>
''' Scans the logged samples of every bit-type device over a chosen 1-based record range, measures
''' how long each ON and OFF period lasted between value changes, and lists the count and the
''' average, minimum and maximum duration per device in a grid. The constructor copies the logging
''' information, takes the shared time list and per-device value lists, and sets up the range and
''' stop-count controls. FindBitData runs when Find is clicked. The two options and their stop
''' counts live in shared fields, so they are restored when the next dialog opens and saved again on
''' FormClosing.
''' </summary>
Public Class frmFindBit
    Private Const COL_IDX_DEVICE As Integer = 0
    Private Const COL_IDX_ON_CNT As Integer = 1
    Private Const COL_IDX_ON_AVE As Integer = 2
    Private Const COL_IDX_OFF_CNT As Integer = 3
    Private Const COL_IDX_OFF_AVE As Integer = 4
    '
    Private Shared __fUseOn As Boolean = False
    Private Shared __OnCount As Integer = 10
    Private Shared __fUseOff As Boolean = False
    Private Shared __OffCount As Integer = 10
    '
    Private _Info As LoggingInformation
    Private _X As List(Of Double)
    ''' <summary>
    ''' Indexed like _Info.DevInfo. Each list is read with the same sample index as _X, so _Y(d)(i)
    ''' is the value recorded at time _X(i).
    ''' </summary>
    Private _Y() As List(Of Double)
    '
    Public Sub New(ByVal info As LoggingInformation, ByVal x As List(Of Double), ByVal y() As List(Of Double))
        InitializeComponent()
        '
        _Info = info.Clone
        _X = x
        _Y = y
        lblRecNum._Data.Value = _X.Count
        lblInterval._Data.Value = _Info.Interval
        '
        lblFindStart._Data.Minimum = 1
        lblFindStart._Data.Value = 1
        lblFindEnd._Data.Maximum = _X.Count
        lblFindEnd._Data.Value = _X.Count
        '
        chkOn.Checked = __fUseOn
        lblOnCnt.Enabled = __fUseOn
        lblOnCnt._Data.Value = __OnCount
        chkOff.Checked = __fUseOff
        lblOffCnt.Enabled = __fUseOff
        lblOffCnt._Data.Value = __OffCount
    End Sub
    '
    Private Sub FindBitData()
        ' The range controls hold 1-based record numbers. The value at index FindS-1 (the start
        ' record) is the baseline, and the loop compares from the next record to index FindE. For
        ' example, start 1 and end 100 read index 0 as the baseline and scan indices 1 to 99.
        Dim FindS As Integer = lblFindStart._Data.Value
        Dim FindE As Integer = lblFindEnd._Data.Value - 1
        '
        dgvFind.Visible = False
        dgvFind.Rows.Clear()
        '
        For iDev As Integer = 0 To _Info.DevInfo.Count - 1
            If _Info.DevInfo(iDev).ValueType = DeviceInformation.DataType.BIT Then
                ' The period before the first change started before the range, so its length is
                ' unknown. Only changes from the second one on close a measured period.
                Dim cCnt As Integer = 0 'サンプリング乗り変わり回数(最初は除外)
                Dim iOnCnt As Integer = 0 'ON検出数
                Dim iOffCnt As Integer = 0 'OFF検出数
                Dim dOnSum As Double = 0.0 'ON時間
                Dim dOffSum As Double = 0.0 'OFF時間
                ' These sentinels are only shown when the matching count is above zero, so they
                ' never reach the grid.
                Dim dOnMin As Double = Double.MaxValue
                Dim dOffMin As Double = Double.MaxValue
                Dim dOnMax As Double = Double.MinValue
                Dim dOffMax As Double = Double.MinValue
                Dim xST As Double '時間開始
                Dim yST As Double = _Y(iDev)(FindS - 1) '値開始
                For [iS] As Integer = FindS To FindE
                    ' yST is the value of the period that just ended. Zero ends an OFF period and
                    ' anything else ends an ON period. With values 0,0,1,1,1,0 at times 0 to 5,
                    ' the first change is at time 2, and the change at time 5 records one ON
                    ' period of 3s.
                    If yST <> _Y(iDev)([iS]) Then
                        'サンプリング乗り変わり検出
                        cCnt += 1
                        If cCnt >= 2 Then
                            If yST = 0 Then
                                'ON乗り変わり
                                iOffCnt += 1
                                Dim tCnt As Double = _X([iS]) - xST
                                dOffSum += tCnt
                                If dOffMin > tCnt Then dOffMin = tCnt
                                If dOffMax < tCnt Then dOffMax = tCnt
                                ' When the limit is enabled, the scan of this device stops once
                                ' that many OFF periods have been measured. This also stops the ON
                                ' counting for the device, and the loop then moves on to the next
                                ' device.
                                If chkOff.Checked = True AndAlso lblOffCnt._Data.Value <= iOffCnt Then Exit For
                            Else
                                'OFF乗り変わり
                                iOnCnt += 1
                                Dim tCnt As Double = _X([iS]) - xST
                                dOnSum += tCnt
                                If dOnMin > tCnt Then dOnMin = tCnt
                                If dOnMax < tCnt Then dOnMax = tCnt
                                If chkOn.Checked = True AndAlso lblOnCnt._Data.Value <= iOnCnt Then Exit For
                            End If
                        End If
                        ' Updated at every change, including the first, so the next period's start
                        ' time and value are known.
                        xST = _X([iS])
                        yST = _Y(iDev)([iS])
                    End If
                Next
                '
                Dim iRow As Integer = dgvFind.Rows.Add
                If _Info.DevInfo(iDev).Text <> "" Then
                    dgvFind(COL_IDX_DEVICE, iRow).Value = _Info.DevInfo(iDev).Device & vbCrLf & _Info.DevInfo(iDev).Text
                Else
                    dgvFind(COL_IDX_DEVICE, iRow).Value = _Info.DevInfo(iDev).Device
                End If
                If iOnCnt > 0 Then
                    dgvFind(COL_IDX_ON_CNT, iRow).Value = iOnCnt.ToString
                    dgvFind(COL_IDX_ON_AVE, iRow).Value = _
                        "Ave. " & (dOnSum / iOnCnt).ToString("F3") & "s" & vbCrLf & _
                        "Min. " & dOnMin.ToString("F3") & "s" & vbCrLf & _
                        "Max. " & dOnMax.ToString("F3") & "s"
                Else
                    dgvFind(COL_IDX_ON_CNT, iRow).Value = "---"
                    dgvFind(COL_IDX_ON_AVE, iRow).Value = "---"
                End If
                If iOffCnt > 0 Then
                    dgvFind(COL_IDX_OFF_CNT, iRow).Value = iOffCnt.ToString
                    dgvFind(COL_IDX_OFF_AVE, iRow).Value = _
                        "Ave. " & (dOffSum / iOffCnt).ToString("F3") & "s" & vbCrLf & _
                        "Min. " & dOffMin.ToString("F3") & "s" & vbCrLf & _
                        "Max. " & dOffMax.ToString("F3") & "s"
                Else
                    dgvFind(COL_IDX_OFF_CNT, iRow).Value = "---"
                    dgvFind(COL_IDX_OFF_AVE, iRow).Value = "---"
                End If
            End If
        Next
        dgvFind.Visible = True
        dgvFind.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders)
    End Sub
    '
    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFind.Click
        FindBitData()
    End Sub

    Private Sub lblFindStart_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFindStart.TextChanged
        ' Together with the handler below, this keeps the end record at least one past the start,
        ' so a scan always covers two or more records.
        lblFindEnd._Data.Minimum = lblFindStart._Data.Value + 1
    End Sub

    Private Sub lblFindEnd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFindEnd.TextChanged
        lblFindStart._Data.Maximum = lblFindEnd._Data.Value - 1
    End Sub

    Private Sub chkOn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOn.CheckedChanged
        lblOnCnt.Enabled = chkOn.Checked
    End Sub

    Private Sub chkOff_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOff.CheckedChanged
        lblOffCnt.Enabled = chkOff.Checked
    End Sub

    Private Sub dgvFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvFind.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Escape in the grid cancels the dialog. Setting DialogResult closes a form that
                ' is shown as a dialog.
                DialogResult = Windows.Forms.DialogResult.Cancel
                e.Handled = True
        End Select
    End Sub

    Private Sub frmFindBit_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the options so the next dialog opens with them.
        __fUseOn = chkOn.Checked
        __OnCount = lblOnCnt._Data.Value
        __fUseOff = chkOff.Checked
        __OffCount = lblOffCnt._Data.Value
    End Sub
End Class
