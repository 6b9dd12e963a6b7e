' Handles mouse and keyboard input for the robot editing control and supplies its designer
' serialization hooks. A left or right press on the preview panel snapshots the current position,
' ratios and preview R1, R2 and T into _Edit, then picks one drag mode from the Shift and Ctrl
' state. Each mouse move recomputes the value from that snapshot, mouse-up ends the drag, and
' losing focus puts the snapshot back. Enter and Escape on the listed child controls, or the same
' requests relayed from ucInfo, become this control's OK and Cancel requests.
' ShouldSerializeAllData and ResetAllData let the Windows Forms designer skip or reset AllData
' when it holds the listed default values.
Option Strict On
Option Explicit On
Option Infer Off


Partial Public Class RobotDataControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Signature of the handler for the OK request, which is raised when Enter is pressed in a
    ''' non-button child control or relayed from ucInfo; frmRobotDataDialog subscribes to it to
    ''' accept the dialog.
    ''' </summary>
    Public Delegate Sub KeyDownOKEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Signature of the handler for the Cancel request, which is raised on Escape in any listed
    ''' child control or relayed from ucInfo.
    ''' </summary>
    Public Delegate Sub KeyDownCancelEventHandler(ByVal sender As Object, ByVal e As EventArgs)


    ''' <summary>
    ''' Snapshot taken at mouse-down plus the active drag mode. Every move recomputes values as
    ''' start value plus pointer offset, so rounding never builds up, and LostFocus uses the start
    ''' values to undo. At most one of the four flags is set, because MouseDown sets exactly one and
    ''' returns early while any is set.
    ''' </summary>
    Private Structure MouseEditInformation
        Dim StartLoc As Point
        Dim StartX As Integer
        Dim StartY As Integer
        Dim StartRatio As Single
        Dim StartArmRatio As Single
        Dim StartR1 As Single
        Dim StartR2 As Single
        Dim StartT As Single
        Dim fMoving As Boolean
        Dim fResizing As Boolean
        Dim fResizingR As Boolean
        Dim fRotation As Boolean
    End Structure

    Private Sub pnlPreview_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPreview.MouseDown
        ' A press with both buttons reports Left Or Right combined, which matches neither test, so
        ' it is ignored like any other button.
        If (e.Button <> Windows.Forms.MouseButtons.Left) AndAlso _
           (e.Button <> Windows.Forms.MouseButtons.Right) Then Exit Sub
        ' A second press during an active drag must not overwrite the snapshot; otherwise the drag
        ' would jump and LostFocus could no longer restore the original values.
        If _Edit.fMoving Then Exit Sub
        If _Edit.fResizing Then Exit Sub
        If _Edit.fResizingR Then Exit Sub
        If _Edit.fRotation Then Exit Sub

        _Edit.StartLoc = e.Location
        _Edit.StartX = X
        _Edit.StartY = Y

        _Edit.StartRatio = Ratio
        _Edit.StartArmRatio = ArmRatio

        ' All three preview values are captured whatever the mode, since LostFocus restores the
        ' active mode's values from these fields.
        _Edit.StartR1 = GetPrevR1()
        _Edit.StartR2 = GetPrevR2()
        _Edit.StartT = GetPrevT()

        ' Shift+Ctrl edits R1/R2, Shift alone edits the ratios, Ctrl alone rotates, and no
        ' modifier moves the position. The combined test must come first, or the Shift-only branch
        ' would catch it.
        If KeyState.IsShift AndAlso KeyState.IsCtrl Then
            _Edit.fResizingR = True
        ElseIf KeyState.IsShift Then
            _Edit.fResizing = True
        ElseIf KeyState.IsCtrl Then
            _Edit.fRotation = True
        Else
            _Edit.fMoving = True
        End If
    End Sub
    Private Sub pnlPreview_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPreview.MouseMove
        If (e.Button <> Windows.Forms.MouseButtons.Left) AndAlso _
           (e.Button <> Windows.Forms.MouseButtons.Right) Then Exit Sub

        ' Move: the new position is the start position plus the pointer displacement, e.g. start
        ' (200,200) and a drag of (+15,-5) gives (215,195).
        If _Edit.fMoving Then
            Dim diff As Point
            diff.X = e.Location.X - _Edit.StartLoc.X
            diff.Y = e.Location.Y - _Edit.StartLoc.Y

            X = _Edit.StartX + diff.X
            Y = _Edit.StartY + diff.Y
        ElseIf _Edit.fResizing Then
            Dim ofs As Single
            ' Horizontal and vertical travel are summed and scaled by 1/1000, so dragging right or
            ' down grows the value; e.g. 60 px right and 40 px down gives ofs 0.1, turning a start
            ' Ratio of 1.0 into 1.1.
            ofs = CSng(e.Location.X - _Edit.StartLoc.X + (e.Location.Y - _Edit.StartLoc.Y)) / 1000.0F
            ' The held button picks the target: left edits Ratio, right edits ArmRatio.
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                ' A result outside 0.001..5 is not clamped; the property simply keeps the last
                ' accepted value until the pointer comes back into range.
                If (0.001F <= _Edit.StartRatio + ofs) AndAlso _
                   (_Edit.StartRatio + ofs <= 5) Then
                    Ratio = _Edit.StartRatio + ofs
                End If
            Else
                If (0.001F <= _Edit.StartArmRatio + ofs) AndAlso _
                   (_Edit.StartArmRatio + ofs <= 5) Then
                    ArmRatio = _Edit.StartArmRatio + ofs
                End If
            End If
        ElseIf _Edit.fResizingR Then
            Dim ofs As Single
            ' Same 1/1000 scaling as the ratio drag, but the left button edits preview R1 and the
            ' right edits preview R2, each accepted only within -1..1.
            ofs = CSng(e.Location.X - _Edit.StartLoc.X + (e.Location.Y - _Edit.StartLoc.Y)) / 1000.0F
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                If (-1 <= _Edit.StartR1 + ofs) AndAlso _
                   (_Edit.StartR1 + ofs <= 1) Then
                    SetPrevR1(_Edit.StartR1 + ofs)
                End If
            Else
                If (-1 <= _Edit.StartR2 + ofs) AndAlso _
                   (_Edit.StartR2 + ofs <= 1) Then
                    SetPrevR2(_Edit.StartR2 + ofs)
                End If
            End If
        ElseIf _Edit.fRotation Then
            Dim ofs As Single
            ' Atan2 gives the pointer's direction in radians, in (-π, π], measured from the stored
            ' start X/Y rather than from StartLoc. Multiplying by 1800/π and flooring yields
            ' tenths of a degree, and dividing by 10 leaves degrees with one decimal; e.g. a
            ' pointer 10 px right of and 10 px below that point gives π/4, then 450, then 45.0.
            ofs = CSng(Math.Floor(Math.Atan2(CDbl(e.Location.Y - _Edit.StartY), _
                                             CDbl(e.Location.X - _Edit.StartX)) * 1800 / Math.PI))
            ofs = ofs / 10.0F

            ' The angle, at most 180 in magnitude, is added to StartT and folded back by one turn
            ' when the sum leaves -360..360; e.g. StartT 300 plus 90 gives 390, which is stored as
            ' 30.
            If (_Edit.StartT + ofs) > 360 Then
                SetPrevT(_Edit.StartT + ofs - 360)
            ElseIf (_Edit.StartT + ofs) < -360 Then
                SetPrevT(_Edit.StartT + ofs + 360)
            Else
                SetPrevT(_Edit.StartT + ofs)
            End If
        End If
    End Sub
    Private Sub pnlPreview_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPreview.MouseUp
        If (e.Button <> Windows.Forms.MouseButtons.Left) AndAlso _
           (e.Button <> Windows.Forms.MouseButtons.Right) Then Exit Sub

        ' All mode flags are cleared whichever button is released, so a drag begun with one button
        ' ends when either left or right is released.
        _Edit.fMoving = False
        _Edit.fResizing = False
        _Edit.fResizingR = False
        _Edit.fRotation = False
    End Sub
    Private Sub DrawInformationControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ' Focus loss cancels the drag in progress by putting back the active mode's values from
        ' the snapshot. This must run before the flags are cleared below, since the flags decide
        ' what to restore.
        If _Edit.fMoving Then
            X = _Edit.StartX
            Y = _Edit.StartY
        End If
        If _Edit.fResizing Then
            Ratio = _Edit.StartRatio
            ArmRatio = _Edit.StartArmRatio
        End If
        If _Edit.fResizingR Then
            SetPrevR1(_Edit.StartR1)
            SetPrevR2(_Edit.StartR2)
        End If
        If _Edit.fRotation Then
            SetPrevT(_Edit.StartT)
        End If

        _Edit.fMoving = False
        _Edit.fResizing = False
        _Edit.fResizingR = False
        _Edit.fRotation = False
    End Sub

    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles btnInfo11.KeyDown, _
                        btnInfo12.KeyDown, _
                        btnInfo21.KeyDown, _
                        btnInfo22.KeyDown, _
                        btnWork11.KeyDown, _
                        btnWork12.KeyDown, _
                        btnWork21.KeyDown, _
                        btnWork22.KeyDown, _
                        btnCopyPos.KeyDown, _
                        btnXOfs.KeyDown, _
                        btnYOfs.KeyDown, _
                        btnPrevXOfs.KeyDown, _
                        btnPrevYOfs.KeyDown, _
                        btnR1.KeyDown, _
                        btnR2.KeyDown, _
                        btnT.KeyDown, _
                        btnPrevR1.KeyDown, _
                        btnPrevR2.KeyDown, _
                        btnPrevT.KeyDown, _
                        btnPrevWork22Back.KeyDown, _
                        btnPrevWork21Back.KeyDown, _
                        btnPrevWork12Back.KeyDown, _
                        btnPrevWork11Back.KeyDown, _
                        btnPrevWork22Fore.KeyDown, _
                        btnPrevWork21Fore.KeyDown, _
                        btnPrevWork12Fore.KeyDown, _
                        btnPrevWork11Fore.KeyDown, _
                        txtComment.KeyDown, _
                        txtWork22.KeyDown, _
                        txtWork21.KeyDown, _
                        txtWork12.KeyDown, _
                        txtWork11.KeyDown, _
                        txtPrevWork22.KeyDown, _
                        txtPrevWork21.KeyDown, _
                        txtPrevWork12.KeyDown, _
                        txtPrevWork11.KeyDown, _
                        numX.KeyDown, _
                        numY.KeyDown, _
                        numXOfs.KeyDown, _
                        numYOfs.KeyDown, _
                        numPrevXOfs.KeyDown, _
                        numPrevYOfs.KeyDown, _
                        numRatio.KeyDown, _
                        numArmRatio.KeyDown, _
                        numArm2Offset.KeyDown, _
                        numHArmWidth.KeyDown, _
                        numHArmLength.KeyDown, _
                        numR1.KeyDown, _
                        numR2.KeyDown, _
                        numT.KeyDown, _
                        numPrevR1.KeyDown, _
                        numPrevR2.KeyDown, _
                        numPrevT.KeyDown, _
                        numWorkRadius.KeyDown, _
                        btnY.KeyDown, _
                        btnX.KeyDown, _
                        btnHArmLength.KeyDown, _
                        btnBodyColor.KeyDown, _
                        btnArmColor.KeyDown, _
                        btnHand1Color.KeyDown, _
                        btnHand2Color.KeyDown, _
                        btnArm2Offset.KeyDown, _
                        btnHArmWidth.KeyDown, _
                        btnArmRatio.KeyDown, _
                        btnRatio.KeyDown, _
                        cmbType.KeyDown, _
                        chkPrevWork11.KeyDown, _
                        chkPrevWork21.KeyDown, _
                        chkPrevWork22.KeyDown, _
                        chkPrevWork12.KeyDown, _
                        chkJoint.KeyDown, _
                        cmbWorkType.KeyDown, _
                        btnView.KeyDown, _
                        btnComment.KeyDown, _
                        txtView.KeyDown, _
                        btnCopy22.KeyDown, _
                        btnCopy21.KeyDown, _
                        btnCopy12.KeyDown, _
                        btnWorkRadius.KeyDown
        ' Keys not listed pass through untouched; setting Handled stops the key from being
        ' processed further by the control that received it.
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter on a button is left alone so it keeps its normal click behaviour instead
                ' of also accepting the dialog.
                If TypeOf sender Is Button Then Exit Sub
                OnKeyDownOK(New EventArgs)
                e.Handled = True
            ' Escape raises Cancel from every listed control, buttons included.
            Case Keys.Escape
                OnKeyDownCancel(New EventArgs)
                e.Handled = True
        End Select
    End Sub
    Private Sub UserControlOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles ucInfo.KeyDownOK
        ' Requests from the nested ucInfo control are re-raised as this control's own, so a host
        ' only has to subscribe here.
        OnKeyDownOK(EventArgs.Empty)
    End Sub
    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles ucInfo.KeyDownCancel
        OnKeyDownCancel(EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Designer hook found by name for AllData. It returns False, so the property is not written to
    ''' the designer file, only when every listed field equals its default (empty collections,
    ''' unused conditions, silver body and arm, position 200,200 and so on); any single difference
    ''' returns True.
    ''' </summary>
    Private Function ShouldSerializeAllData() As Boolean
        With AllData
            If (.PositionInfo.Count = 0) AndAlso _
               (.ViewCondition.Use = False) AndAlso _
               (.ViewCondition.Device = "") AndAlso _
               (.ViewCondition.JudgeValue = 0) AndAlso _
               (.ViewCondition.JudgeType = ValueCompare.Matching.Equal) AndAlso _
               (.ViewCondition.ValueType = ValueCompare.DataType.INT16) AndAlso _
               (.ViewCondition.Value = 0) AndAlso _
               (.Comment = "") AndAlso _
               (.Type = RobotData.RobotType.SingleArm) AndAlso _
               (.Ratio = 1.0F) AndAlso _
               (.ArmRatio = 1.0F) AndAlso _
               (.Arm2Offset = 0.0F) AndAlso _
               (.HArmWidth = 50.0F) AndAlso _
               (.HArmLength = 70.0F) AndAlso _
               (.IsJoint = False) AndAlso _
               (.BodyColor.Equals(Color.Silver)) AndAlso _
               (.ArmColor.Equals(Color.Silver)) AndAlso _
               (.Hand1Color.Equals(Color.LightYellow)) AndAlso _
               (.Hand2Color.Equals(Color.LightSteelBlue)) AndAlso _
               (.X = 200) AndAlso _
               (.Y = 200) AndAlso _
               (.R1 = 0) AndAlso _
               (.R2 = 0) AndAlso _
               (.T = 0) AndAlso _
               (.XOffset = 0) AndAlso _
               (.YOffset = 0) AndAlso _
               (.WorkType = RobotData.WorkShape.Round) AndAlso _
               (.WorkRadius = 20.0F) AndAlso _
               (.InfoWork11.Count = 0) AndAlso _
               (.InfoWork12.Count = 0) AndAlso _
               (.InfoWork21.Count = 0) AndAlso _
               (.InfoWork22.Count = 0) AndAlso _
               (.IsWork11.Use = False) AndAlso _
               (.IsWork11.Device = "") AndAlso _
               (.IsWork11.JudgeValue = 0) AndAlso _
               (.IsWork11.JudgeType = ValueCompare.Matching.Equal) AndAlso _
               (.IsWork11.ValueType = ValueCompare.DataType.INT16) AndAlso _
               (.IsWork11.Value = 0) AndAlso _
               (.IsWork12.Use = False) AndAlso _
               (.IsWork12.Device = "") AndAlso _
               (.IsWork12.JudgeValue = 0) AndAlso _
               (.IsWork12.JudgeType = ValueCompare.Matching.Equal) AndAlso _
               (.IsWork12.ValueType = ValueCompare.DataType.INT16) AndAlso _
               (.IsWork12.Value = 0) AndAlso _
               (.IsWork21.Use = False) AndAlso _
               (.IsWork21.Device = "") AndAlso _
               (.IsWork21.JudgeValue = 0) AndAlso _
               (.IsWork21.JudgeType = ValueCompare.Matching.Equal) AndAlso _
               (.IsWork21.ValueType = ValueCompare.DataType.INT16) AndAlso _
               (.IsWork21.Value = 0) AndAlso _
               (.IsWork22.Use = False) AndAlso _
               (.IsWork22.Device = "") AndAlso _
               (.IsWork22.JudgeValue = 0) AndAlso _
               (.IsWork22.JudgeType = ValueCompare.Matching.Equal) AndAlso _
               (.IsWork22.ValueType = ValueCompare.DataType.INT16) AndAlso _
               (.IsWork22.Value = 0) AndAlso _
               (.IsWork11.Use = False) Then Return False
        End With
        Return True
    End Function

    ''' <summary>
    ''' Designer hook paired with ShouldSerializeAllData; Reset in the property grid replaces
    ''' AllData with a newly constructed RobotData.
    ''' </summary>
    Private Sub ResetAllData()
        AllData = New RobotData
    End Sub

End Class
