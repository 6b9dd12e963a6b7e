' Manages the main form's PLC connections, draws the logging graph and handles the File, Logging,
' View and Tools menus. The used connections come from a bitmask in _LogInfo, which
' CheckUsingConnection expands into _fUseCn; IsOpen, OpenConnection and CloseConnection then act
' only on the flagged slots, and an error event stops logging once a flagged connection is no
' longer open. ViewGraph first calls GetGraphInfo to copy the visible rows, axis settings and
' scrollbar range into _GrpInfo. It then draws axes, data, scale labels and legend onto a new
' bitmap, and the later drawing steps read the plot rectangle that the axis step stores. Each menu
' has one shared handler that picks its action from the digits after a fixed-length prefix in the
' clicked item's name.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel
Imports CtrlLib

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Formats the error code as eight uppercase hex digits and appends the connection number only
    ''' for a non-default connection; ErrCode 255 on the default connection shows "Err Code:
    ''' 0x000000FF". Logging is stopped only when IsOpen reports that the used connections are no
    ''' longer all open.
    ''' </summary>
    Private Sub Communication_ErrorOccurred(ByVal sender As Object, ByVal e As PLC.ErrorEventArgs)

        If e.Connection = PLC.DefaultConnection Then
            stsError.Text = "Err Code: 0x" & e.ErrCode.ToString("X8")
        Else
            stsError.Text = "Err Code: 0x" & e.ErrCode.ToString("X8") & "|" & e.Connection.ToString
        End If

        stsRun.BackColor = Color.Yellow

        If Not IsOpen() Then
            StopLogging()
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when at least one slot is flagged in _fUseCn and every flagged slot is
    ''' open. When nothing is flagged, fAllNC stays True and the result is False, so an empty
    ''' configuration counts as not open.
    ''' </summary>
    Private Function IsOpen() As Boolean

        Dim fAllNC As Boolean = True

        For i As Integer = 0 To _fUseCn.Length - 1
            If _fUseCn(i) Then
                fAllNC = False
                If Not PLC.IsOpen(i) Then Return False
            End If
        Next

        Return Not fAllNC
    End Function

    ''' <summary>
    ''' Checks all eight slots whether or not they are flagged in _fUseCn, so any open connection
    ''' blocks the menu actions that require everything closed.
    ''' </summary>
    Private Function IsAllClose() As Boolean
        For i As Integer = 0 To 7
            If PLC.IsOpen(i) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Expands the connection bitmask into _fUseCn by testing one bit per slot; mask 5 (binary 101)
    ''' flags slots 0 and 2 only. The loop writes indexes 0 to 7, so _fUseCn needs at least eight
    ''' elements.
    ''' </summary>
    Private Sub CheckUsingConnection()

        Dim ct As Integer = 0, ci As Integer = 1

        ct = _LogInfo.GetConnectionInfo

        For i As Integer = 0 To 7
            If (ct And ci) <> 0 Then _fUseCn(i) = True Else _fUseCn(i) = False
            ci <<= 1
        Next

    End Sub

    ''' <summary>
    ''' Refreshes _fUseCn and the device information, then opens each flagged slot in index order.
    ''' The first nonzero status closes the connections that are already open, names the failing
    ''' slot and returns False. The function also returns False, with no message, when no slot is
    ''' flagged.
    ''' </summary>
    Private Function OpenConnection() As Boolean

        Dim fAllNC As Boolean = True
        Dim st As Integer

        CheckUsingConnection()
        _RdmRead.MakeInformation(_LogInfo.MakeDevInfo)

        '新プロトコル使用かチェック '20130719
        Dim fUseML2 As Boolean = False

        For i As Integer = 0 To _fUseCn.Length - 1
            If _fUseCn(i) Then
                fAllNC = False
                If Not fUseML2 Then
                    st = PLC.Open(i)
                Else
                    st = PLC.Open2(i, &H12AB89EF, &HB669FD2E, &HCD345670)
                End If

                If st <> 0 Then
                    ' CloseConnection skips slots that are not open, so it can tidy up after a
                    ' partial open without closing anything twice.
                    CloseConnection()
                    MessageBox.Show(Me, "回線の接続に失敗しました。(No." & i.ToString & ")", "Timeout", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False 'Timeoutはエラーメッセージ表示させる
                End If
            End If
        Next

        Return Not fAllNC
    End Function

    ''' <summary>
    ''' Closes only flagged slots that are currently open; unflagged slots are left as they are even
    ''' if they are open.
    ''' </summary>
    Private Sub CloseConnection()

        For i As Integer = 0 To _fUseCn.Length - 1
            If _fUseCn(i) Then
                If PLC.IsOpen(i) Then PLC.Close(i)
            End If
        Next

    End Sub

    ''' <summary>
    ''' The dialog is modal, so tmrKill starts only after the user dismisses it, with
    ''' KILL_TIME_BY_NOT_REG as its interval.
    ''' </summary>
    Private Sub StartKillTimer()

        Dim dlg As New frmTrialMessage
        dlg.ShowDialog(Me)
        dlg.Close()
        dlg.Dispose()
        dlg = Nothing

        tmrKill.Interval = KILL_TIME_BY_NOT_REG
        tmrKill.Start()
    End Sub

#Region "ViewGraph"

    ''' <summary>
    ''' GetGraphInfo always runs first, so _GrpInfo and the scrollbar are updated even when drawing
    ''' is skipped. It returns True only when the record count changed, so without fRefresh an
    ''' unchanged count produces no redraw.
    ''' </summary>
    Private Sub ViewGraph(ByVal fRefresh As Boolean)

        If Not GetGraphInfo() AndAlso Not fRefresh Then Return

        Dim _bmp As Bitmap

        Try
            ' A Bitmap cannot be created with a zero width or height. In that case the picture box
            ' keeps its previous image.
            _bmp = New Bitmap(picGraph.Width, picGraph.Height)
        Catch ex As Exception
            'リスト表示を選択せずに移動・削除を行った時など
            Console.WriteLine("Bitmap Constractor Error!!! {0}, {1}", picGraph.Width, picGraph.Height)
            Console.WriteLine(ex.ToString)
            Return
        End Try

        Dim g As Graphics = Graphics.FromImage(_bmp)

        '高速化調査
        g.FillRectangle(GRP_BACKGROUND_COLOR, 0, 0, _bmp.Width, _bmp.Height)

        ' The axes must be drawn first, because __DrawXYAxis stores _GrpInfo.AxisRC, which the
        ' data, scale and legend steps position against.
        __DrawXYAxis(g)
        ' At least two records are needed to form a segment, and the scale numbers are drawn only
        ' when data is drawn.
        If _GrpInfo.ViewCount > 0 AndAlso _Logging.Count > 1 Then
            __DrawData(g)
            __DrawScaleNumber(g)
        End If
        If mnuView7.Checked AndAlso _GrpInfo.ViewCount > 0 Then
            __DrawLegend(g)
        End If

        g.Dispose()
        g = Nothing

        ' The previous image is disposed before it is replaced, so each redraw releases the old
        ' bitmap.
        If picGraph.Image IsNot Nothing Then
            picGraph.Image.Dispose()
        End If

        '高速化調査用
        picGraph.Image = _bmp
        _bmp = Nothing

    End Sub

    ''' <summary>
    ''' fInvalid stays True while _GrpInfo is rebuilt and is cleared at the end. The return value is
    ''' True only when _Logging.Count differs from the count stored on the previous call.
    ''' </summary>
    Private Function GetGraphInfo() As Boolean

        Dim i As Integer, j As Integer, c As Integer = 0, fReCnt As Boolean = False

        _GrpInfo.fInvalid = True

        If _GrpInfo.Count <> _Logging.Count Then fReCnt = True
        _GrpInfo.Count = _Logging.Count

        _GrpInfo.ViewCount = 0

        For i = 0 To dgvItem.RowCount - 1
            If CBool(dgvItem.Item(COL_IDX_VIEW, i).Value) Then _GrpInfo.ViewCount += 1
        Next

        If _GrpInfo.ViewCount < 1 Then
            ' When no row is checked for view, the arrays still get one element each, so they are
            ' never left unallocated.
            ReDim _GrpInfo.VIdx(0), _GrpInfo.VDev(0), _GrpInfo.VBit(0), _GrpInfo.VClr(0)
        Else
            ReDim _GrpInfo.VIdx(_GrpInfo.ViewCount - 1), _GrpInfo.VDev(_GrpInfo.ViewCount - 1), _GrpInfo.VBit(_GrpInfo.ViewCount - 1), _GrpInfo.VClr(_GrpInfo.ViewCount - 1)

            For i = 0 To dgvItem.RowCount - 1
                If CBool(dgvItem.Item(COL_IDX_VIEW, i).Value) Then
                    _GrpInfo.VIdx(c) = i
                    _GrpInfo.VDev(c) = _LogInfo.DevInfo(i).Device
                    ' And-type operators bind tighter than OrElse, so a series is drawn as steps
                    ' if it is BIT, or if it is digital and not FLT.
                    If _LogInfo.DevInfo(i).ValueType = DeviceInformation.DataType.BIT OrElse _
                       Not _LogInfo.DevInfo(i).ValueType = DeviceInformation.DataType.FLT AndAlso _LogInfo.DevInfo(i).IsDigital Then
                        _GrpInfo.VBit(c) = True
                    Else
                        _GrpInfo.VBit(c) = False
                    End If
                    _GrpInfo.VClr(c) = dgvItem.Item(COL_IDX_COLOR, i).Style.BackColor
                    c += 1
                End If
            Next
        End If

        ' If the X-axis label does not parse as an integer, both the label and the setting fall
        ' back to 5.
        If Integer.TryParse(lblXAxis.Text, j) Then
            _GrpInfo.XAxis = j
        Else
            lblXAxis.Text = "5"
            _GrpInfo.XAxis = 5
        End If

        _GrpInfo.YMin = lblYMin._Data.Value
        _GrpInfo.YMax = lblYMax._Data.Value

        ' If every record fits in one screen of XAxis*GRP_X_SCALE_NUM+1 points, the scrollbar is
        ' disabled.
        If _GrpInfo.Count < (_GrpInfo.XAxis * GRP_X_SCALE_NUM + 1) Then
            scrRec.Value = 0 'スクロールバーの値をセットする前に大きな値で初期化するとエラーが発生する
            scrRec.Maximum = _GrpInfo.Count
            scrRec.SmallChange = _GrpInfo.XAxis
            scrRec.LargeChange = _GrpInfo.XAxis
            scrRec.Enabled = False
        Else
            ' Maximum is the largest multiple of XAxis not above Count. With XAxis 5,
            ' XAxis*GRP_X_SCALE_NUM equal to 50 and Count 133, j starts at (133\50+1)*50 = 150 and
            ' steps down by 5 to 130.
            j = ((_GrpInfo.Count \ (_GrpInfo.XAxis * GRP_X_SCALE_NUM)) + 1) * (_GrpInfo.XAxis * GRP_X_SCALE_NUM)
            Do While j > _GrpInfo.Count
                j -= _GrpInfo.XAxis
            Loop
            scrRec.Maximum = j
            scrRec.SmallChange = _GrpInfo.XAxis
            scrRec.LargeChange = _GrpInfo.XAxis * GRP_X_SCALE_NUM
            scrRec.Enabled = True

            ' While logging runs and the previous draw showed the end of the data, the view jumps
            ' so the newest records stay visible.
            If _Logging.fRun AndAlso _GrpInfo.fViewLast Then
                scrRec.Value = j - _GrpInfo.XAxis
            End If
        End If

        _GrpInfo.fInvalid = False
        Return fReCnt
    End Function

    ''' <summary>
    ''' Each margin is a share of the size, 1/12 of the width and 1/10 of the height, clamped to the
    ''' configured limits; a 600-pixel width gives 50 before clamping. Dotted lines mark the
    ''' GRP_X_SCALE_NUM-1 inner vertical divisions and the GRP_Y_SCALE_NUM-1 inner horizontal
    ''' divisions. The frame is drawn solid, and the rectangle is saved as AxisRC.
    ''' </summary>
    Private Sub __DrawXYAxis(ByVal g As Graphics)

        Dim siz As SizeF = g.VisibleClipBounds.Size
        Dim mgn As Single = siz.Width / 12

        If mgn < GRP_MIN_MARGIN_X Then mgn = GRP_MIN_MARGIN_X
        If mgn > GRP_MAX_MARGIN_X Then mgn = GRP_MAX_MARGIN_X

        Dim rc As RectangleF
        rc.Width = siz.Width - mgn - mgn : rc.X = mgn

        mgn = siz.Height / 10
        If mgn < GRP_MIN_MARGIN_Y Then mgn = GRP_MIN_MARGIN_Y
        If mgn > GRP_MAX_MARGIN_Y Then mgn = GRP_MAX_MARGIN_Y
        rc.Height = siz.Height - mgn - mgn : rc.Y = mgn

        Dim p As Pen = New Pen(GRP_SCALE_LINE_COLOR, GRP_SCALE_LINE_WIDTH)
        p.DashStyle = Drawing2D.DashStyle.Dot

        '目盛点線描画（縦）
        mgn = rc.Width / GRP_X_SCALE_NUM '1インターバルあたりの幅を取得

        Dim p1f As New PointF(rc.X + mgn, rc.Y), p2f As New PointF(rc.X + mgn, rc.Y + rc.Height)
        For i As Integer = 1 To GRP_X_SCALE_NUM - 1
            g.DrawLine(p, p1f, p2f)
            p1f.X += mgn : p2f.X += mgn
        Next

        '目盛点線描画（横）
        mgn = rc.Height / GRP_Y_SCALE_NUM '1インターバルあたりの幅を取得

        p1f.X = rc.X : p1f.Y = rc.Y + mgn
        p2f.X = rc.X + rc.Width : p2f.Y = rc.Y + mgn
        For i As Integer = 1 To GRP_Y_SCALE_NUM - 1
            g.DrawLine(p, p1f, p2f)
            p1f.Y += mgn : p2f.Y += mgn
        Next

        p.Dispose()

        'グラフ枠描画
        p = New Pen(GRP_AXIS_LINE_COLOR, GRP_AXIS_LINE_WIDTH)
        g.DrawRectangle(p, rc.X, rc.Y, rc.Width, rc.Height)
        p.Dispose()

        'グラフ描画エリアの位置・サイズを保持
        _GrpInfo.AxisRC = rc

    End Sub

    ''' <summary>
    ''' xs is the plot width divided by the span of one screen, Interval*XAxis*GRP_X_SCALE_NUM/1000,
    ''' and X values are placed relative to X(r0) at the left edge. ys is negated so that larger
    ''' values plot higher.
    ''' </summary>
    Private Sub __DrawData(ByVal g As Graphics)

        Dim r As Integer
        Dim fViewEnd As Boolean
        Dim x As Integer
        Dim p1f, p2f As PointF
        Dim p As Pen
        Dim ap1f, ap2f As PointF
        Dim cntBit As Integer = -1
        Dim i As Integer
        Dim mgn As Integer
        Dim ofsXValue As Single
        Dim xs As Single
        Dim ys As Single

        Dim r0 As Integer = scrRec.Value
        Dim p0f As PointF, y0 As Single

        xs = _GrpInfo.AxisRC.Width / (_LogInfo.Interval * _GrpInfo.XAxis * GRP_X_SCALE_NUM / 1000.0F)
        ys = _GrpInfo.AxisRC.Height / (_GrpInfo.YMax - _GrpInfo.YMin) * -1

        ofsXValue = CSng(_Logging.X(r0)) : y0 = _GrpInfo.YMin

        p0f.X = _GrpInfo.AxisRC.X : p0f.Y = _GrpInfo.AxisRC.Y + _GrpInfo.AxisRC.Height

        ' cntBit ends at the number of BIT series minus one. Series are then drawn in reverse
        ' order, so it counts down and gives each BIT series its own band.
        For i = 0 To _GrpInfo.ViewCount - 1
            If _LogInfo.DevInfo(_GrpInfo.VIdx(i)).ValueType = DeviceInformation.DataType.BIT Then cntBit += 1 'ビット情報用インデックスカウント
        Next

        ' mgn sets how many points past XAxis*mgn the loop must reach before fViewLast is set.
        ' Interval 100 with XAxis 2 gives 200, so mgn is 7 and more than 14 points are needed.
        If _LogInfo.Interval * _GrpInfo.XAxis <= 200 Then
            mgn = 7
        ElseIf _LogInfo.Interval * _GrpInfo.XAxis <= 300 Then
            mgn = 8
        Else
            mgn = 9
        End If

        _GrpInfo.fViewLast = False

        ' Series are drawn last-to-first, so the first checked row ends up on top.
        For i = _GrpInfo.ViewCount - 1 To 0 Step -1
            fViewEnd = False

            If _LogInfo.DevInfo(_GrpInfo.VIdx(i)).ValueType = DeviceInformation.DataType.BIT Then

                ' Each BIT series gets one eighth of the plot height, with a quarter band of
                ' padding at top and bottom. A 400-pixel plot gives ht 50, so band 0 runs from
                ' Y+12.5 (on) to Y+37.5 (off).
                Dim ht As Single = _GrpInfo.AxisRC.Height / 8
                Dim t As Single = _GrpInfo.AxisRC.Y + ht * (cntBit) + ht / 8 + ht / 8
                Dim b As Single = _GrpInfo.AxisRC.Y + ht * (cntBit + 1) - ht / 8 - ht / 8

                p1f.X = CSng((_Logging.X(r0) - ofsXValue) * xs) + p0f.X

                If _Logging.Y(_GrpInfo.VIdx(i))(r0) = 0 Then
                    p1f.Y = b
                Else
                    p1f.Y = t
                End If

                p = New Pen(_GrpInfo.VClr(i), GRP_DATA_LINE_WIDTH)

                ' At most one screen of XAxis*GRP_X_SCALE_NUM segments is drawn from r0, and
                ' drawing stops early when the data runs out.
                For x = 1 To _GrpInfo.XAxis * GRP_X_SCALE_NUM

                    r = r0 + x
                    If r >= _Logging.Count Then Exit For

                    p2f.X = CSng((_Logging.X(r) - ofsXValue) * xs) + p0f.X

                    If _Logging.Y(_GrpInfo.VIdx(i))(r) = 0 Then
                        p2f.Y = b
                    Else
                        p2f.Y = t
                    End If

                    ' A point past the right edge is pinned to the frame, that segment is drawn,
                    ' and the series stops there.
                    If p2f.X > _GrpInfo.AxisRC.X + _GrpInfo.AxisRC.Width Then
                        p2f.X = _GrpInfo.AxisRC.X + _GrpInfo.AxisRC.Width
                        fViewEnd = True
                    End If

                    ' A level change is drawn as a step: a horizontal line at the old level, then
                    ' a vertical line at the new x.
                    If p2f.Y = p1f.Y Then
                        g.DrawLine(p, p1f, p2f)
                    Else
                        g.DrawLine(p, p1f.X, p1f.Y, p2f.X, p1f.Y) '横線
                        g.DrawLine(p, p2f.X, p1f.Y, p2f.X, p2f.Y) '縦線
                    End If

                    If fViewEnd Then Exit For
                    p1f = p2f

                Next

                ' r reaching Count means the data ended inside the window. If the loop ran to
                ' completion instead, x ends at its limit plus one.
                If r >= _Logging.Count AndAlso x > _GrpInfo.XAxis * mgn Then
                    'データ数が表示エリアを超えている場合は、フラグを立てておく（自動スクロール用）
                    _GrpInfo.fViewLast = True
                End If

                p.Dispose()

                cntBit -= 1 'ビット情報用インデックスカウント

            Else

                ' YMin maps to the bottom edge and YMax to the top edge. With YMin 0, YMax 100 and
                ' a 200-pixel height, the value 50 lands 100 pixels above the bottom.
                p1f.X = CSng((_Logging.X(r0) - ofsXValue) * xs) + p0f.X
                p1f.Y = CSng((_Logging.Y(_GrpInfo.VIdx(i))(r0) - y0) * ys) + p0f.Y

                p = New Pen(_GrpInfo.VClr(i), GRP_DATA_LINE_WIDTH)

                For x = 1 To _GrpInfo.XAxis * GRP_X_SCALE_NUM

                    r = r0 + x
                    If r >= _Logging.Count Then Exit For

                    p2f.X = CSng((_Logging.X(r) - ofsXValue) * xs) + p0f.X
                    p2f.Y = CSng((_Logging.Y(_GrpInfo.VIdx(i))(r) - y0) * ys) + p0f.Y

                    ' Only the copies are clamped to the frame, so p1f and p2f keep their true
                    ' values for the next segment and for step detection.
                    ap1f = p1f

                    If ap1f.Y < _GrpInfo.AxisRC.Y Then ap1f.Y = _GrpInfo.AxisRC.Y
                    If ap1f.Y > _GrpInfo.AxisRC.Y + _GrpInfo.AxisRC.Height Then ap1f.Y = _GrpInfo.AxisRC.Y + _GrpInfo.AxisRC.Height

                    ap2f = p2f

                    If ap2f.Y < _GrpInfo.AxisRC.Y Then ap2f.Y = _GrpInfo.AxisRC.Y
                    If ap2f.Y > _GrpInfo.AxisRC.Y + _GrpInfo.AxisRC.Height Then ap2f.Y = _GrpInfo.AxisRC.Y + _GrpInfo.AxisRC.Height

                    If ap2f.X > _GrpInfo.AxisRC.X + _GrpInfo.AxisRC.Width Then
                        ap2f.X = _GrpInfo.AxisRC.X + _GrpInfo.AxisRC.Width
                        fViewEnd = True
                    End If

                    ' Digital non-BIT series use the same step drawing as BIT series, but on the
                    ' numeric scale.
                    If _GrpInfo.VBit(i) AndAlso p2f.Y <> p1f.Y Then
                        g.DrawLine(p, ap1f.X, ap1f.Y, ap2f.X, ap1f.Y) '横線
                        g.DrawLine(p, ap2f.X, ap1f.Y, ap2f.X, ap2f.Y) '縦線
                    Else
                        g.DrawLine(p, ap1f, ap2f)
                    End If

                    If fViewEnd Then Exit For
                    p1f = p2f

                Next

                If r >= _Logging.Count AndAlso x > _GrpInfo.XAxis * mgn Then
                    'データ数が表示エリアを超えている場合は、フラグを立てておく（自動スクロール用）
                    _GrpInfo.fViewLast = True
                End If

                p.Dispose()

            End If
        Next

    End Sub

    ''' <summary>
    ''' Time labels are centred under each grid line in cells one interval wide, starting half a
    ''' cell left of the plot. Label i is (scrRec.Value*Interval + XAxis*Interval*i)/1000; Value 20,
    ''' Interval 100, XAxis 5 and i 2 give "3". Only the first and last labels get "s".
    ''' </summary>
    Private Sub __DrawScaleNumber(ByVal g As Graphics)

        Dim f As New Font(__FONT_NAME, __FONT_SIZE)
        Dim rc As RectangleF
        Dim fmt As New StringFormat()
        Dim i As Integer
        Dim str As String

        fmt.Alignment = StringAlignment.Center
        fmt.LineAlignment = StringAlignment.Center

        'グラフ描画エリア下部に時間軸スケール描画
        rc.X = _GrpInfo.AxisRC.X - _GrpInfo.AxisRC.Width / GRP_X_SCALE_NUM / 2
        rc.Y = _GrpInfo.AxisRC.Y + _GrpInfo.AxisRC.Height
        rc.Width = _GrpInfo.AxisRC.Width / GRP_X_SCALE_NUM
        rc.Height = g.VisibleClipBounds.Height - _GrpInfo.AxisRC.Y - _GrpInfo.AxisRC.Height

        Dim dd As Double = CDbl(_GrpInfo.XAxis * _LogInfo.Interval)

        For i = 0 To GRP_X_SCALE_NUM
            str = ((scrRec.Value * _LogInfo.Interval + dd * i) / 1000).ToString()
            If i = 0 OrElse i = GRP_X_SCALE_NUM Then str &= "s"
            g.DrawString(str, f, GRP_SCALE_STRING_COLOR, rc, fmt)
            rc.X += rc.Width
        Next

        'グラフ描画エリア左部にオンオフスケール描画
        rc.X = 0 : rc.Y = _GrpInfo.AxisRC.Y : rc.Width = _GrpInfo.AxisRC.X : rc.Height = _GrpInfo.AxisRC.Height / GRP_Y_SCALE_NUM

        ' BIT series are labelled at the left with their 1-based row numbers. Each label sits in a
        ' cell of Height/GRP_Y_SCALE_NUM, stacked downward in view order.
        For i = 0 To _GrpInfo.ViewCount - 1
            If _LogInfo.DevInfo(_GrpInfo.VIdx(i)).ValueType = DeviceInformation.DataType.BIT Then
                str = "[" & (_GrpInfo.VIdx(i) + 1).ToString & "]"
                g.DrawString(str, f, GRP_SCALE_STRING_COLOR, rc, fmt)
                rc.Y += rc.Height
            End If
        Next

        'グラフ描画エリア右部に数値スケール描画
        rc.X = _GrpInfo.AxisRC.X + _GrpInfo.AxisRC.Width
        ' Numeric labels run from YMin at the bottom to YMax at the top in GRP_Y_SCALE_NUM steps.
        ' They read the label controls directly rather than _GrpInfo.
        rc.Y = _GrpInfo.AxisRC.Y + _GrpInfo.AxisRC.Height - _GrpInfo.AxisRC.Height / GRP_Y_SCALE_NUM / 2
        rc.Width = g.VisibleClipBounds.Width - _GrpInfo.AxisRC.X - _GrpInfo.AxisRC.Width : rc.Height = _GrpInfo.AxisRC.Height / GRP_Y_SCALE_NUM

        dd = (lblYMax._Data.Value - lblYMin._Data.Value) / GRP_Y_SCALE_NUM

        For i = 0 To GRP_Y_SCALE_NUM
            str = (lblYMin._Data.Value + dd * i).ToString()
            g.DrawString(str, f, GRP_SCALE_STRING_COLOR, rc, fmt)
            rc.Y -= rc.Height
        Next

        f.Dispose() : f = Nothing
        fmt.Dispose() : fmt = Nothing

    End Sub

    ''' <summary>
    ''' Entries are laid out left to right from (4,4) with 16-pixel gaps. An entry that would
    ''' overflow the width wraps to a new row, offset by the previous entry's height plus 4. Drawing
    ''' stops at the first entry on the third row, so at most two rows appear. Each entry is a
    ''' colour line sample followed by its text.
    ''' </summary>
    Private Sub __DrawLegend(ByVal g As Graphics)

        Dim f As New Font(__FONT_NAME, __FONT_SIZE)
        Dim p As Pen
        Dim rc() As RectangleF
        Dim fmt As New StringFormat()
        Dim str() As String
        Dim sz As SizeF
        Dim rn() As Integer

        fmt.Alignment = StringAlignment.Far
        fmt.LineAlignment = StringAlignment.Far

        ReDim rc(_GrpInfo.ViewCount - 1), str(_GrpInfo.ViewCount - 1), rn(_GrpInfo.ViewCount - 1)

        Dim i, j As Integer
        For i = 0 To _GrpInfo.ViewCount - 1
            If _LogInfo.DevInfo(_GrpInfo.VIdx(i)).Text <> "" Then
                str(i) = "[" & (_GrpInfo.VIdx(i) + 1).ToString & "] " & _GrpInfo.VDev(i) & ": " & _LogInfo.DevInfo(_GrpInfo.VIdx(i)).Text
            Else
                str(i) = "[" & (_GrpInfo.VIdx(i) + 1).ToString & "] " & _GrpInfo.VDev(i)
            End If

            sz = g.MeasureString(str(i), f)

            rc(i).Width = GRP_LEGEND_LINE_LENGTH + CSng(Math.Ceiling(sz.Width)) : rc(i).Height = CSng(Math.Ceiling(sz.Height))

            If i = 0 Then
                rc(i).X = 4 : rc(i).Y = 4
                rn(i) = 1
            Else
                rc(i).X = rc(i - 1).X + rc(i - 1).Width + 16.0F : rc(i).Y = rc(i - 1).Y
                rn(i) = rn(i - 1)
                If rc(i).X + rc(i).Width > g.VisibleClipBounds.Width Then
                    rc(i).X = 4 : rc(i).Y += rc(i - 1).Height + 4
                    rn(i) += 1
                End If
            End If

        Next

        For j = 0 To _GrpInfo.ViewCount - 1
            If rn(j) >= 3 Then Exit For
            p = New Pen(_GrpInfo.VClr(j), GRP_LEGEND_LINE_WIDTH)
            g.DrawLine(p, rc(j).X, rc(j).Y + rc(j).Height / 2 - 1, rc(j).X + GRP_LEGEND_LINE_LENGTH, rc(j).Y + rc(j).Height / 2 - 1)
            p.Dispose()
            g.DrawString(str(j), f, GRP_LEGEND_STRING_COLOR, rc(j), fmt)
        Next

        f.Dispose() : f = Nothing
        fmt.Dispose() : fmt = Nothing

    End Sub

#End Region

#Region "ファイル(F)"

    ''' <summary>
    ''' The menu index is the text after the 7-character prefix of the item name, so mnuFile3 gives
    ''' 3. Item names must keep that prefix length.
    ''' </summary>
    Private Sub mnuFile0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile0.Click, mnuFile1.Click, mnuFile2.Click, mnuFile3.Click, mnuFile4.Click

        Dim ndx As Integer = Integer.Parse(DirectCast(sender, ToolStripMenuItem).Name.Substring(7))

        If ndx = 0 Then

            '新規

            If Not ConfirmEditInfo() Then Return

            ' New clears LastFilePath, so the next Save opens the save dialog.
            _LogInfo = New LoggingInformation()

            Me.Text = MakeFixedTitleText() & "新規"
            _AppInfo.LastFilePath = ""
            ViewDeviceInfo()
            _Logging.Initialize()

            txtPath.Clear()
            lblRecNum._Data.Value = 0

            ViewGraph(True)

            _fEdited = False

        ElseIf ndx = 1 Then

            '開く

            If Not ConfirmEditInfo() Then Return

            With dlgOpen
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ' Only .dls and .csv files are handled, and any other extension is ignored
                    ' with no message. Opening a .csv leaves LastFilePath unchanged.
                    If .FileName.EndsWith(".dls", StringComparison.OrdinalIgnoreCase) Then
                        '設定ファイル選択時
                        If OpenSettingFile(.FileName) Then
                            _AppInfo.LastFilePath = .FileName
                            Me.Text = MakeFixedTitleText() & IO.Path.GetFileName(.FileName)
                            _fEdited = False
                        End If
                    ElseIf .FileName.EndsWith(".csv", StringComparison.OrdinalIgnoreCase) Then
                        'ログファイル選択時
                        If OpenLogDataFile(.FileName) Then
                            Me.Text = MakeFixedTitleText() & IO.Path.GetFileName(.FileName)
                            _fEdited = False
                        End If
                    End If
                End If
            End With

        ElseIf ndx = 2 Then

            '保存

            If _AppInfo.LastFilePath IsNot Nothing AndAlso _AppInfo.LastFilePath <> "" Then
                If SaveSettingFile(_AppInfo.LastFilePath) Then
                    _fEdited = False
                    ' Removes the 4-character " (*)" edited marker from the title after a
                    ' successful save.
                    If Me.Text.EndsWith(" (*)") Then Me.Text = Me.Text.Substring(0, Me.Text.Length - 4)
                End If
            Else
                '新規保存
                With dlgSave
                    If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        If SaveSettingFile(.FileName) Then
                            _AppInfo.LastFilePath = .FileName
                            Me.Text = MakeFixedTitleText() & IO.Path.GetFileName(.FileName)
                            _fEdited = False
                        End If
                    End If
                End With
            End If

        ElseIf ndx = 3 Then 'ファイル〜別名で保存

            With dlgSave
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    If SaveSettingFile(.FileName) Then
                        _AppInfo.LastFilePath = .FileName
                        Me.Text = MakeFixedTitleText() & IO.Path.GetFileName(.FileName)
                        _fEdited = False
                    End If
                End If
            End With

        ElseIf ndx = 4 Then

            '終了

            Me.Close()

        End If

    End Sub

#End Region

#Region "ロギング(E)"

    ''' <summary>
    ''' The index is parsed after the 7-character prefix of the item name, as in the File menu.
    ''' </summary>
    Private Sub mnuEdit0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit0.Click, mnuEdit1.Click, mnuEdit3.Click, mnuEdit2.Click, mnuEdit4.Click, mnuEdit5.Click

        Dim ndx As Integer = Integer.Parse(DirectCast(sender, ToolStripMenuItem).Name.Substring(7))
        Dim i As Integer

        If ndx = 0 Then

            ' PLC setup opens only when all eight connections are closed.
            If IsAllClose() Then
                Dim dlg As New CtrlLib.frmSetupPLC(_AppInfo.IniPath)
                ' Vendor names for all eight slots are saved before the dialog, so a change can be
                ' detected afterward.
                Dim ven(7) As CtrlLib.PLC.VenderName

                For i = 0 To ven.Length - 1
                    ven(i) = CtrlLib.PLC.PLCVenderName(i)
                Next

                If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ViewStatusInfo()

                    Dim fChanged As Boolean = False

                    For i = 0 To ven.Length - 1
                        If ven(i) <> CtrlLib.PLC.PLCVenderName(i) Then
                            fChanged = True : Exit For
                        End If
                    Next

                    If fChanged Then
                        ' The vendor-change warning appears only when a settings file is loaded or
                        ' there are unsaved edits.
                        If _AppInfo.LastFilePath <> "" OrElse _fEdited Then
                            MessageBox.Show(Me, _
                                            "PLCベンダが変更されたため使用できないデバイスが存在する可能性があります。" & vbCrLf & _
                                            "該当ベンダの設定ファイルを開くかデバイス情報を確認して下さい。", _
                                            "ベンダ変更 → デバイス設定の確認", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If

                dlg.Close() : dlg.Dispose() : dlg = Nothing
            End If

        ElseIf ndx = 1 Then

            '収集条件設定

            Dim dlg As New frmSetupLog(_LogInfo, CtrlLib.EditStyle.WithFocus)
            If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                _LogInfo = dlg.Result.Clone()
                SetEditFlag()
                ViewDeviceInfo()
            End If
            dlg.Close() : dlg.Dispose() : dlg = Nothing

        ElseIf ndx = 2 Then

            'ロギング実行

            RunLogging()

        ElseIf ndx = 3 Then

            'ロギング停止

            StopLogging()

        ElseIf ndx = 4 Then

            If IsAllClose() Then

                ' The communication test needs every connection closed, at least one device, and
                ' _AppInfo.fRegOK.
                If _LogInfo.DevInfo.Count > 0 AndAlso _AppInfo.fRegOK Then

                    Dim dlg As New frmTestComm(_LogInfo)
                    dlg.ShowDialog(Me)
                    dlg.Close() : dlg.Dispose() : dlg = Nothing

                End If

            End If

        ElseIf ndx = 5 Then

            ' The bit search needs every connection closed, more than 9 records and at least one
            ' BIT device. The dialog opens once, at the first BIT device found.
            If IsAllClose() AndAlso _Logging.Count > 9 Then

                For Each d As DeviceInformation In _LogInfo.DevInfo
                    If d.ValueType = DeviceInformation.DataType.BIT Then
                        Dim dlg As New frmFindBit(_LogInfo, _Logging.X, _Logging.Y)
                        dlg.ShowDialog(Me)
                        dlg.Close() : dlg.Dispose() : dlg = Nothing
                        Exit Sub
                    End If
                Next
            End If

        End If

    End Sub

#End Region

#Region "表示(V)"

    ''' <summary>
    ''' The index is parsed after the 7-character prefix, as in the other menus.
    ''' </summary>
    Private Sub mnuView0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuView0.Click, mnuView1.Click, mnuView2.Click, mnuView3.Click, mnuView4.Click, mnuView5.Click, mnuView7.Click

        Dim ndx As Integer = Integer.Parse(DirectCast(sender, ToolStripMenuItem).Name.Substring(7))

        If ndx = 0 Then

            Me.TopMost = Not Me.TopMost
            mnuView0.Checked = Me.TopMost

        ElseIf ndx = 1 Then

            stsApp.Visible = Not stsApp.Visible
            mnuView1.Checked = stsApp.Visible

        ElseIf ndx = 2 Then

            '100%

            Me.Opacity = MAX_OPACITY

        ElseIf ndx = 3 Then

            '不透明度アップ(+10)

            If Me.Opacity < MAX_OPACITY Then Me.Opacity += INC_OPACITY

        ElseIf ndx = 4 Then

            '不透明度ダウン(-10)

            If Me.Opacity > MIN_OPACITY Then Me.Opacity -= INC_OPACITY

        ElseIf ndx = 5 Then

            '透明化

            Me.Opacity = MIN_OPACITY

        ElseIf ndx = 7 Then

            '凡例表示

            mnuView7.Checked = Not mnuView7.Checked
            ' fRefresh forces a redraw, so the legend toggle shows even when no records were
            ' added.
            ViewGraph(True)

        End If

    End Sub

    Private Sub mnuView60_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuView60.Click, mnuView61.Click, mnuView62.Click, mnuView63.Click, mnuView64.Click, mnuView65.Click

        ' The index is parsed after the 8-character "mnuView6" prefix, so mnuView63 gives 3.
        Dim ndx As Integer = Integer.Parse(DirectCast(sender, ToolStripMenuItem).Name.Substring(8))

        _StsBar.Menu(ndx).Checked = Not _StsBar.Menu(ndx).Checked
        Dim fChecked As Boolean = _StsBar.Menu(ndx).Checked

        ' The menu check always toggles, but the IP label appears only on an Ethernet default
        ' connection and the COM label only on a serial one. The check state and label visibility
        ' can therefore differ.
        If ndx = STS_BAR_IDX_IP AndAlso Not PLC.IsEther(PLC.DefaultConnection) Then
            fChecked = False
        ElseIf ndx = STS_BAR_IDX_COM AndAlso Not PLC.IsSerial(PLC.DefaultConnection) Then
            fChecked = False
        End If

        _StsBar.Lbl(ndx).Visible = fChecked

    End Sub

#End Region

#Region "ツール(T)"

    Private Sub mnuTool0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTool0.Click, mnuTool1.Click

        Dim ndx As Integer = Integer.Parse(DirectCast(sender, ToolStripMenuItem).Name.Substring(7))
        ' Both Tools actions use the default connection only.
        Dim ci As Integer = CtrlLib.PLC.DefaultConnection

        If ndx = 0 Then

            'PLC制御の利用設定切り替え
            CtrlLib.PLC.IsLogging(ci) = Not CtrlLib.PLC.IsLogging(ci)
            ' The check mark is read back from the library after the toggle, so it shows the state
            ' that was actually stored.
            mnuTool0.Checked = CtrlLib.PLC.IsLogging(ci)

        ElseIf ndx = 1 Then

            'ツールオプション

            Dim dlg As New frmToolOption(_AppInfo.IniPath)
            If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            End If
            dlg.Close() : dlg.Dispose() : dlg = Nothing

        End If

    End Sub

#End Region

End Class
