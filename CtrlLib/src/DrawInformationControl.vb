' A WinForms user control for editing a list of drawable items, either ShapeData or RobotData,
' kept in a private List(Of IDrawItem). A list box mirrors that list index for index, numeric
' fields show the selected item, and a preview panel draws every item. Buttons, list drags, field
' edits and mouse drags on the preview all change the list, then call pnlPreview.Invalidate, and
' its Paint handler redraws everything. Mouse drags only set field values, so
' ForPreview_ValueChanged is the one place that writes field values into items. Two flags stop
' that write-back while fields are filled from code. The selection-frame setting and color are
' Shared, so every instance of the control uses the same values.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Collections.Generic
Imports System.Text

Public Class DrawInformationControl

    '描画エディタ内容の選択時の描画影響を制御する。
    Private Shared __fSelRect As Boolean = True
    ''' <summary>
    ''' Shared color of the dotted selection frame. The constructor loads it into lblSelColor, and
    ''' lblSelColor_DoubleClick writes a newly picked color back here.
    ''' </summary>
    Private Shared __SelColor As Color = Color.Red

    <Description("フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。")> _
    Public Event KeyDownOK(ByVal sender As Object, ByVal e As EventArgs)
    <Description("フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。")> _
    Public Event KeyDownCancel(ByVal sender As Object, ByVal e As EventArgs)

    '描画情報
    Private _Info As List(Of IDrawItem)
    ''' <summary>
    ''' True while ViewItems fills the fields. While it is set, ForPreview_ValueChanged ignores the
    ''' ValueChanged events this causes, and DrawPreview returns without drawing.
    ''' </summary>
    Private _fEvtInvalid As Boolean
    ''' <summary>
    ''' True while cmbPosIndex_SelectedIndexChanged loads values into the R1..YOffset fields. The
    ''' write-back handler then skips those events, so the loaded values are not written into the
    ''' item again.
    ''' </summary>
    Private _fEvtInvalid2 As Boolean

    ''' <summary>
    ''' Snapshot taken when a mouse button goes down on the preview: the press location, the item
    ''' index and the item's values at that moment. MouseMove adds the total drag distance to these
    ''' start values, so each step replaces the last one instead of adding to it. LostFocus uses the
    ''' same values to undo a drag that has not finished.
    ''' </summary>
    Private Structure MouseEditInformation
        Public StartLoc As Point
        Public SelIdx As Integer
        Public StartX As Integer
        Public StartY As Integer
        Public StartW As Integer
        Public StartH As Integer
        Public StartAngle As Single
        Public StartRatio As Single
        Public StartArmRatio As Single
        Public StartR1 As Single
        Public StartR2 As Single
        Public StartT As Single
        Public fMoving As Boolean
        Public fResizing As Boolean
        Public fResizingR As Boolean
        Public fRotation As Boolean
        ''' <summary>
        ''' Chooses between the robot branch and the shape branch in MouseMove and LostFocus. It is
        ''' not cleared on MouseUp.
        ''' </summary>
        Public fRobotSel As Boolean
    End Structure

    ''' <summary>
    ''' State for reordering items by dragging in the list box. An empty StartPt means no press is
    ''' waiting to become a drag.
    ''' </summary>
    Private Structure ListEditInformation
        Public StartPt As Point
        Public SrcIdx As Integer
        Public DestIdx As Integer
        Public fMoving As Boolean
    End Structure

    Private _Edit As MouseEditInformation
    Private _ListEdit As ListEditInformation

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' _Info is still Nothing here. If this assignment raises CheckedChanged, the handler's
        ' Nothing check makes it return without writing the Shared value back.
        chkSelRect.Checked = __fSelRect
        lblSelColor.BackColor = __SelColor

        _Info = New List(Of IDrawItem)
        ' MouseMove only starts tracking a drag once lstInfo_MouseDown has set this to a real
        ' point.
        _ListEdit.StartPt = Point.Empty

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        AddHandler lstInfo.MouseDown, AddressOf lstInfo_MouseDown
    End Sub

    ''' <summary>
    ''' The getter wraps _Info in a new DrawInformation on each call. The setter replaces the
    ''' contents of the list and rebuilds the list box.
    ''' </summary>
    <Browsable(False)> _
    <Category("描画設定")> _
    <Description("DrawInformationクラスを指定します。")> _
    Public Property AllData() As DrawInformation
        Get
            Dim di As New DrawInformation
            With di
                .Items = _Info
            End With
            Return di
        End Get
        Set(ByVal value As DrawInformation)
            Dim items() As IDrawItem = Nothing
            ' The items are copied to an array before _Info.Clear. If value.Items is the same list
            ' as _Info, clearing first would empty the source. A Nothing value leaves the list
            ' empty.
            If value IsNot Nothing Then items = value.Items.ToArray
            _Info.Clear()
            If value IsNot Nothing Then
                _Info.AddRange(items)
            End If
            ViewToListBox(_Info)
            ' Selecting index 0 raises SelectedIndexChanged, which loads the first item into the
            ' fields.
            If _Info.Count > 0 Then
                lstInfo.SelectedIndex = 0
            End If
        End Set
    End Property

#Region "    プレビュー操作処理"

    ''' <summary>
    ''' Rebuilds every list box line from the items in order, so that line i describes item i.
    ''' BeginUpdate and EndUpdate hold back repainting until all lines are added.
    ''' </summary>
    Private Sub ViewToListBox(ByVal info As List(Of IDrawItem))
        With lstInfo
            .BeginUpdate()
            With .Items
                .Clear()
                Dim ditem As IDrawItem
                For Each ditem In info
                    .Add(MakeViewItemString(ditem))
                Next
            End With
            .EndUpdate()
        End With
    End Sub

    Private Function MakeViewItemString(ByVal di As IDrawItem) As String
        Dim sb As New StringBuilder(128)

        With di
            ' In VB a Nothing string equals "", so an item with a Nothing comment also falls back
            ' to ToString.
            If .Comment <> "" Then
                sb.Append(.Comment)
            Else
                sb.Append(.ToString())
            End If
        End With

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Fills the fields from one item. A RobotData shows the robot fields and hides width, height
    ''' and angle; any other item is read as ShapeData. NumericUpDown.Value throws if a value lies
    ''' outside the field's Minimum..Maximum, so item values must fit those ranges.
    ''' </summary>
    Private Sub ViewItems(ByVal di As IDrawItem)
        Dim sdi As ShapeData = TryCast(di, ShapeData)
        Dim rdi As RobotData = TryCast(di, RobotData)

        ' Set first so that the ValueChanged events raised below do not write the half-loaded
        ' fields back into the item.
        _fEvtInvalid = True
        txtComment.Text = di.Comment
        numX.Value = di.X
        numY.Value = di.Y
        If rdi IsNot Nothing Then
            '四角・円等
            Label4.Visible = False
            numW.Visible = False
            Label5.Visible = False
            numH.Visible = False
            Label11.Visible = False
            numAngle.Visible = False
            'ロボット用項目
            Label6.Visible = True
            numRatio.Visible = True
            numRatio.Value = CDec(rdi.Ratio)
            Label7.Visible = True
            numArmRatio.Visible = True
            numArmRatio.Value = CDec(rdi.ArmRatio)
            cmbPosIndex.Visible = True
            ' Entry 0 stands for the robot's base values, and entry k stands for
            ' PositionInfo(k-1). With two positions the entries are 通常, [0] and [1], and choosing
            ' index 2 edits PositionInfo(1).
            With cmbPosIndex
                .BeginUpdate()
                .Items.Clear()
                .Items.Add("通常")
                Dim idx As Integer = 0
                Dim rpinfo As RobotPosition
                For Each rpinfo In rdi.PositionInfo
                    .Items.Add("[" & idx.ToString() & "]")
                    idx += 1
                Next
                ' Clear leaves no selection, so selecting 0 raises
                ' cmbPosIndex_SelectedIndexChanged, which loads the base values.
                .SelectedIndex = 0
                .EndUpdate()
            End With
            numR1.Value = CDec(rdi.R1)
            numR2.Value = CDec(rdi.R2)
            numT.Value = CDec(rdi.T)
            Label8.Visible = True
            numR1.Visible = True
            Label9.Visible = True
            numR2.Visible = True
            ' The R2 field stays visible but is disabled for robots where IsArm2 is False.
            ' MouseMove checks numR2.Enabled before changing it.
            If rdi.IsArm2() Then
                Label9.Enabled = True
                numR2.Enabled = True
            Else
                Label9.Enabled = False
                numR2.Enabled = False
            End If
            Label10.Visible = True
            numT.Visible = True
            chkWork.Visible = True
            numXOfs.Value = CDec(rdi.XOffset)
            numYOfs.Value = CDec(rdi.YOffset)
            Label14.Visible = True
            numXOfs.Visible = True
            Label15.Visible = True
            numYOfs.Visible = True
            Label16.Visible = True
        Else
            '四角・円等
            Label4.Visible = True
            numW.Visible = True
            numW.Value = sdi.Width
            Label5.Visible = True
            numH.Visible = True
            numH.Value = sdi.Height
            Label11.Visible = True
            numAngle.Visible = True
            numAngle.Value = CDec(sdi.Angle)
            'ロボット用項目
            Label6.Visible = False
            numRatio.Visible = False
            Label7.Visible = False
            numArmRatio.Visible = False
            cmbPosIndex.Visible = False
            Label8.Visible = False
            numR1.Visible = False
            Label9.Visible = False
            numR2.Visible = False
            Label10.Visible = False
            numT.Visible = False
            chkWork.Visible = False
            Label14.Visible = False
            numXOfs.Visible = False
            Label15.Visible = False
            numYOfs.Visible = False
            Label16.Visible = False
        End If
        _fEvtInvalid = False
    End Sub

    ''' <summary>
    ''' Accepts every state: the argument is ignored and the result is always True.
    ''' </summary>
    Public Function IsInputOK(Optional ByVal fNoDeviceOK As Boolean = False) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Sets _IsSelectable on each listed button and checkbox. IsFocus reads btnUp's flag as the
    ''' value for the whole set and passes it on to the dialogs this control opens.
    ''' </summary>
    Public Sub SetInputStyle(ByVal fFocus As Boolean)
        btnUp._IsSelectable = fFocus
        btnDown._IsSelectable = fFocus
        btnAddRect._IsSelectable = fFocus
        btnAddEllipse._IsSelectable = fFocus
        btnAddValve._IsSelectable = fFocus
        btnAddPipe._IsSelectable = fFocus
        btnAddRobot._IsSelectable = fFocus
        btnCopy._IsSelectable = fFocus
        btnRemove._IsSelectable = fFocus
        btnMove._IsSelectable = fFocus

        btnComment._IsSelectable = fFocus
        chkWork._IsSelectable = fFocus

        chkSelRect._IsSelectable = fFocus
    End Sub

    Private Function IsFocus() As Boolean
        Return btnUp._IsSelectable
    End Function

    ''' <summary>
    ''' Called from the panel's Paint handler. It draws through CreateGraphics and disposes that
    ''' Graphics at the end. It draws nothing when there are no items or while ViewItems is running.
    ''' </summary>
    Private Sub DrawPreview()
        If _Info Is Nothing Then
            Return
        ElseIf _Info.Count < 1 Then
            Return
        ElseIf _fEvtInvalid Then
            Return
        End If

        Dim g As Graphics = pnlPreview.CreateGraphics(), i As Integer
        Dim sidx As Integer = lstInfo.SelectedIndex
        Dim sdi As ShapeData, rdi As RobotData

        ' Draws from the last item to the first, so item 0 is drawn last and ends up on top.
        ' Moving an item up the list brings it forward.
        For i = _Info.Count - 1 To 0 Step -1
            sdi = TryCast(_Info.Item(i), ShapeData)
            rdi = TryCast(_Info.Item(i), RobotData)
            If sdi IsNot Nothing Then
                sdi.CheckStatus()
                sdi.Draw(g)
            End If
            If rdi IsNot Nothing Then
                rdi.CheckStatus()
                ' Only the selected robot gets its __Mem values set here: from the base values
                ' when combo entry 0 is chosen or the index is out of range, otherwise from the
                ' chosen PositionInfo. Other robots draw with whatever their __Mem fields already
                ' hold.
                If i = sidx Then
                    Dim pidx As Integer = cmbPosIndex.SelectedIndex - 1
                    If pidx < 0 OrElse pidx >= rdi.PositionInfo.Count Then
                        rdi.__MemR1 = rdi.R1
                        rdi.__MemR2 = rdi.R2
                        rdi.__MemT = rdi.T
                        rdi.__MemXOfs = rdi.XOffset
                        rdi.__MemYOfs = rdi.YOffset
                    Else
                        rdi.__MemR1 = rdi.PositionInfo(pidx).R1
                        rdi.__MemR2 = rdi.PositionInfo(pidx).R2
                        rdi.__MemT = rdi.PositionInfo(pidx).T
                        rdi.__MemXOfs = rdi.PositionInfo(pidx).XOffset
                        rdi.__MemYOfs = rdi.PositionInfo(pidx).YOffset
                    End If
                    rdi.__Mem11.fView = chkWork.Checked
                    ' The work text and colors come only from the first InfoWork11 entry.
                    ' btnAddRobot_Click creates that entry for new robots.
                    If rdi.InfoWork11.Count > 0 Then
                        rdi.__Mem11.Back = rdi.InfoWork11(0).BackColor
                        rdi.__Mem11.Fore = rdi.InfoWork11(0).ForeColor
                        rdi.__Mem11.Text = rdi.InfoWork11(0).Text.MakeText()
                    End If
                End If
                rdi.Draw(g)
            End If
        Next

        ' The frame is built around the origin in the item's own coordinates, then moved to the
        ' item (and rotated, for a shape) so it lines up with the drawn item. A shape 100 wide and
        ' 40 high gives (-51,-21,102,42), moved to (X,Y) and rotated by Angle. A robot uses a base
        ' size of 50 times Ratio: Ratio 2 gives (-51,-51,102,102), shifted by the offset of the
        ' chosen position.
        If chkSelRect.Checked = True AndAlso sidx >= 0 Then
            sdi = TryCast(_Info.Item(sidx), ShapeData)
            rdi = TryCast(_Info.Item(sidx), RobotData)
            Dim pen As New Pen(lblSelColor.BackColor)
            pen.DashStyle = Drawing.Drawing2D.DashStyle.Dot
            g.ResetTransform()
            Dim r As RectangleF
            If sdi IsNot Nothing Then
                With sdi
                    r.X = CSng(-.Width / 2 - 1)
                    r.Y = CSng(-.Height / 2 - 1)
                    r.Width = .Width + 2
                    r.Height = .Height + 2
                    g.TranslateTransform(CSng(.X), CSng(.Y))
                    g.RotateTransform(.Angle)
                End With
            End If
            If rdi IsNot Nothing Then
                With rdi
                    Dim sz As Single = 50
                    r.X = -sz / 2 * .Ratio - 1
                    r.Y = -sz / 2 * .Ratio - 1
                    r.Width = sz * .Ratio + 2
                    r.Height = sz * .Ratio + 2
                    If cmbPosIndex.SelectedIndex > 0 Then
                        r.X += rdi.PositionInfo(cmbPosIndex.SelectedIndex - 1).XOffset
                        r.Y += rdi.PositionInfo(cmbPosIndex.SelectedIndex - 1).YOffset
                    Else
                        r.X += rdi.XOffset
                        r.Y += rdi.YOffset
                    End If
                    g.TranslateTransform(.X, .Y)
                End With
            End If
            g.DrawRectangle(pen, r.X, r.Y, r.Width, r.Height)
            g.ResetTransform()
            pen.Dispose()
        End If

        g.Dispose()
    End Sub

    ''' <summary>
    ''' Raises KeyDownOK. Derived classes can override this to act before or instead of raising the
    ''' event.
    ''' </summary>
    Protected Overridable Sub OnKeyDownOK(ByVal e As EventArgs)
        RaiseEvent KeyDownOK(Me, e)
    End Sub

    Protected Overridable Sub OnKeyDownCancel(ByVal e As EventArgs)
        RaiseEvent KeyDownCancel(Me, e)
    End Sub

    Private Sub lstInfo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstInfo.DoubleClick
        EditDetailInfo()
    End Sub

    ''' <summary>
    ''' The edit group is disabled while nothing is selected. The preview only needs a redraw here
    ''' when the selection frame is shown, because the frame moves to the new item.
    ''' </summary>
    Private Sub lstInfo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstInfo.SelectedIndexChanged
        If lstInfo.SelectedIndex < 0 Then
            grpEdit.Enabled = False
            Return
        End If
        grpEdit.Enabled = True
        ViewItems(_Info.Item(lstInfo.SelectedIndex))
        If chkSelRect.Checked Then
            pnlPreview.Invalidate()
        End If
    End Sub

    Private Sub btnUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim idx As Integer = lstInfo.SelectedIndex, di As IDrawItem
        ' Index 0 cannot move up, and -1 means nothing is selected.
        If idx < 1 Then
            Return
        End If
        ' The item is moved in both _Info and the list box so that index i still matches in both.
        ' For example idx 3 is removed and inserted again at 2, and the selection follows it.
        di = _Info.Item(idx)
        _Info.RemoveAt(idx)
        _Info.Insert(idx - 1, di)
        Dim litem As String = CStr(lstInfo.Items.Item(idx))
        lstInfo.Items.RemoveAt(idx)
        lstInfo.Items.Insert(idx - 1, litem)
        lstInfo.SelectedIndex = idx - 1
        pnlPreview.Invalidate()
    End Sub

    Private Sub btnDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Dim idx As Integer = lstInfo.SelectedIndex, di As IDrawItem
        If idx < 0 Then
            Return
        End If
        ' The last item cannot move down.
        If idx = _Info.Count - 1 Then
            Return
        End If
        di = _Info.Item(idx)
        _Info.RemoveAt(idx)
        _Info.Insert(idx + 1, di)
        Dim litem As String = CStr(lstInfo.Items.Item(idx))
        lstInfo.Items.RemoveAt(idx)
        lstInfo.Items.Insert(idx + 1, litem)
        lstInfo.SelectedIndex = idx + 1
        pnlPreview.Invalidate()
    End Sub

    ''' <summary>
    ''' One handler serves four buttons and picks the shape type from the sender's Name. A name not
    ''' listed, such as btnAddRect, gives a Rectangle. DirectCast throws unless the sender is an
    ''' UnselectButton.
    ''' </summary>
    Private Sub btnAddShape_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnAddRect.Click, btnAddEllipse.Click, btnAddValve.Click, btnAddPipe.Click
        Dim sdi As New ShapeData
        Select Case DirectCast(sender, UnselectButton).Name
            Case "btnAddEllipse"
                sdi.Type = ShapeData.ShapeType.Ellipse
            Case "btnAddValve"
                sdi.Type = ShapeData.ShapeType.VValve
            Case "btnAddPipe"
                sdi.Type = ShapeData.ShapeType.VPipe
                sdi.LineWidth = 4
            Case Else
                sdi.Type = ShapeData.ShapeType.Rectangle
        End Select
        ' The new item is added at the end of both lists and selected. That selection raises
        ' SelectedIndexChanged, which loads it into the fields.
        _Info.Add(sdi)
        lstInfo.Items.Add(MakeViewItemString(sdi))
        lstInfo.SelectedIndex = _Info.Count() - 1
        pnlPreview.Invalidate()
    End Sub

    Private Sub btnAddRobot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddRobot.Click
        ' A new robot starts with IsWork11 turned on and one InfoWork11 entry, which DrawPreview
        ' reads as InfoWork11(0) when the robot is selected.
        Dim rdi As New RobotData
        rdi.IsWork11.Use = True
        rdi.IsWork11.Device = PLCDev.DefaultBitDevice(-1)
        rdi.IsWork11.JudgeType = ValueCompare.Matching.Equal
        rdi.IsWork11.JudgeValue = 1
        rdi.InfoWork11.Add(New CompareDrawInfo)
        rdi.InfoWork11(0).BackColor = Color.Blue
        rdi.InfoWork11(0).ForeColor = Color.White
        rdi.InfoWork11(0).Device = PLCDev.DefaultWordDevice(-1)
        rdi.InfoWork11(0).JudgeType = ValueCompare.Matching.MoreThan
        _Info.Add(rdi)
        lstInfo.Items.Add(MakeViewItemString(rdi))
        lstInfo.SelectedIndex = _Info.Count - 1
        pnlPreview.Invalidate()
    End Sub

    Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Dim tdi As IDrawItem = Nothing

        If lstInfo.Items.Count < 1 Then
            Return
        ElseIf lstInfo.SelectedIndex < 0 Then
            Return
        End If

        ' Only ShapeData and RobotData can be copied. Any other item leaves tdi as Nothing, and
        ' the method returns.
        Dim sdi As ShapeData = TryCast(_Info(lstInfo.SelectedIndex), ShapeData), rdi As RobotData = TryCast(_Info(lstInfo.SelectedIndex), RobotData)
        If sdi IsNot Nothing Then
            tdi = DirectCast(sdi.Clone, ShapeData)
        End If
        If rdi IsNot Nothing Then
            tdi = DirectCast(rdi.Clone, RobotData)
        End If
        If tdi Is Nothing Then
            Return
        End If

        ' The "Copy " prefix gives the copy a different list line from the original. When the
        ' comment is empty, the line reads "Copy " rather than the ToString fallback.
        tdi.Comment = "Copy " & tdi.Comment
        _Info.Add(tdi)
        lstInfo.Items.Add(MakeViewItemString(tdi))
        lstInfo.SelectedIndex = _Info.Count() - 1
        pnlPreview.Invalidate()
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim idx As Integer = lstInfo.SelectedIndex
        If idx < 0 Then
            Return
        End If
        ' Deletion asks for confirmation first and cannot be undone.
        If MessageBox.Show(Me, "図形を削除しますか？" & vbCrLf & "(元に戻すことは出来ません)", "削除確認", MessageBoxButtons.YesNo) <> DialogResult.Yes Then
            Return
        End If
        _Info.RemoveAt(idx)
        lstInfo.Items.RemoveAt(idx)
        ' When the last item is removed, the selection moves to the new last item. Removing the
        ' only item gives -1, which clears the selection and disables the edit group.
        If idx > _Info.Count - 1 Then
            idx -= 1
        End If
        lstInfo.SelectedIndex = idx
        pnlPreview.Invalidate()
    End Sub

    Private Sub lstInfo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            _ListEdit.StartPt = e.Location
            _ListEdit.fMoving = False
        End If
    End Sub

    ''' <summary>
    ''' A drag starts once the pointer leaves a DragSize rectangle centred on the press point. With
    ''' a 4x4 DragSize and a press at (10,20), that rectangle is (8,18,4,4).
    ''' </summary>
    Private Sub lstInfo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstInfo.MouseMove
        If _ListEdit.StartPt.IsEmpty = False Then
            With SystemInformation.DragSize
                Dim tr As New Rectangle(_ListEdit.StartPt.X - .Width \ 2, _
                                        _ListEdit.StartPt.Y - .Height \ 2, _
                                        .Width, .Height)
                If tr.Contains(e.X, e.Y) = False Then
                    _ListEdit.SrcIdx = lstInfo.IndexFromPoint(_ListEdit.StartPt)
                    ' A press below the last line gives -1. StartPt then stays set, so the test
                    ' runs again on the next move.
                    If _ListEdit.SrcIdx < 0 Then
                        Return
                    End If
                    _ListEdit.StartPt = Point.Empty
                    _ListEdit.fMoving = True
                    lstInfo.Cursor = Cursors.HSplit
                End If
            End With
        End If
    End Sub

    Private Sub lstInfo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstInfo.MouseUp
        If _ListEdit.fMoving = True Then
            _ListEdit.DestIdx = lstInfo.IndexFromPoint(e.X, e.Y)
            If _ListEdit.DestIdx >= 0 Then
                Dim di As IDrawItem = _Info.Item(_ListEdit.SrcIdx)
                _Info.RemoveAt(_ListEdit.SrcIdx)
                _Info.Insert(_ListEdit.DestIdx, di)
                Dim litem As String = CStr(lstInfo.Items.Item(_ListEdit.SrcIdx))
                lstInfo.Items.RemoveAt(_ListEdit.SrcIdx)
                lstInfo.Items.Insert(_ListEdit.DestIdx, litem)
                lstInfo.SelectedIndex = _ListEdit.DestIdx
                pnlPreview.Invalidate()
            End If
        End If
        _ListEdit.StartPt = Point.Empty
        _ListEdit.fMoving = False
        lstInfo.Cursor = Cursors.Default
    End Sub

    Private Sub btnDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDetail.Click
        EditDetailInfo()
    End Sub

    ''' <summary>
    ''' Opens the detail dialog for the selected item. On OK, the slot gets a Clone of the dialog's
    ''' AllData, and the list line, the fields and the preview are refreshed. On Cancel the item is
    ''' left unchanged.
    ''' </summary>
    Private Sub EditDetailInfo()
        Dim idx As Integer = lstInfo.SelectedIndex
        If idx >= 0 Then
            If _Info.Count < 1 Then
                Return
            End If
            Dim sdi As ShapeData = TryCast(_Info(idx), ShapeData), rdi As RobotData = TryCast(_Info(idx), RobotData)
            If sdi IsNot Nothing Then
                Dim fm As New frmShapeDataDialog(sdi, IsFocus())
                If fm.ShowDialog(Me) = DialogResult.OK Then
                    sdi = fm.ucData.AllData
                    _Info(idx) = DirectCast(sdi.Clone, IDrawItem)
                    lstInfo.Items(idx) = MakeViewItemString(_Info(idx))
                    ViewItems(_Info(idx))
                    pnlPreview.Invalidate()
                End If
                sdi = Nothing
                fm.Close()
                fm.Dispose()
                fm = Nothing
            End If
            If rdi IsNot Nothing Then
                Dim fm As New frmRobotDataDialog(rdi, IsFocus())
                If fm.ShowDialog(Me) = DialogResult.OK Then
                    rdi = fm.ucData.AllData
                    _Info(idx) = DirectCast(rdi.Clone, IDrawItem)
                    lstInfo.Items(idx) = MakeViewItemString(_Info(idx))
                    ViewItems(_Info(idx))
                    pnlPreview.Invalidate()
                End If
                rdi = Nothing
                fm.Close()
                fm.Dispose()
                fm = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Edits the selected item's Comment in a text dialog. The dialog title depends on whether the
    ''' item is a ShapeData, and txtComment.MaxLength caps the length.
    ''' </summary>
    Private Sub btnComment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnComment.Click
        Dim idx As Integer = lstInfo.SelectedIndex
        If idx < 0 Then
            Return
        End If
        Dim sdi As ShapeData = TryCast(_Info(idx), ShapeData)
        Dim fm As frmInputText2
        If sdi IsNot Nothing Then
            fm = New frmInputText2("図形の名称入力", txtComment.Text, txtComment.MaxLength)
        Else
            fm = New frmInputText2("ロボットの名称入力", txtComment.Text, txtComment.MaxLength)
        End If

        If fm.ShowDialog(Me) = DialogResult.OK Then
            _Info(idx).Comment = fm.ResultText
            txtComment.Text = _Info(idx).Comment
            lstInfo.Items(idx) = MakeViewItemString(_Info(idx))
        End If
        sdi = Nothing
        fm.Close()
        fm.Dispose()
        fm = Nothing
    End Sub

    ''' <summary>
    ''' Loads the chosen position's values, or the base values for entry 0, into the R1..YOffset
    ''' fields. _fEvtInvalid2 stops those loads from being written straight back.
    ''' </summary>
    Private Sub cmbPosIndex_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPosIndex.SelectedIndexChanged
        Dim idx As Integer = lstInfo.SelectedIndex
        If _Info Is Nothing Then
            Return
        ElseIf idx < 0 Then
            Return
        End If
        Dim rdi As RobotData = TryCast(_Info(idx), RobotData)
        If rdi Is Nothing Then
            Return
        End If
        _fEvtInvalid2 = True
        Dim pidx As Integer = cmbPosIndex.SelectedIndex - 1
        If pidx < 0 OrElse pidx >= rdi.PositionInfo.Count Then
            numR1.Value = CDec(rdi.R1)
            numR2.Value = CDec(rdi.R2)
            numT.Value = CDec(rdi.T)
            numXOfs.Value = CDec(rdi.XOffset)
            numYOfs.Value = CDec(rdi.YOffset)
        Else
            numR1.Value = CDec(rdi.PositionInfo(pidx).R1)
            numR2.Value = CDec(rdi.PositionInfo(pidx).R2)
            numT.Value = CDec(rdi.PositionInfo(pidx).T)
            numXOfs.Value = CDec(rdi.PositionInfo(pidx).XOffset)
            numYOfs.Value = CDec(rdi.PositionInfo(pidx).YOffset)
        End If
        _fEvtInvalid2 = False
        pnlPreview.Invalidate()
    End Sub

    Private Sub pnlPreview_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPreview.Paint
        DrawPreview()
    End Sub

    ''' <summary>
    ''' The only place where field values are written into items. Every field is copied, not just
    ''' the one that changed, and a robot's combo selection decides whether the base values or
    ''' PositionInfo(pidx) receive the values. CInt uses banker's rounding, so 2.5 becomes 2.
    ''' </summary>
    Private Sub ForPreview_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles numX.ValueChanged, numY.ValueChanged, numW.ValueChanged, numH.ValueChanged, _
        numAngle.ValueChanged, numRatio.ValueChanged, numArmRatio.ValueChanged, numR1.ValueChanged, numR2.ValueChanged, numT.ValueChanged, chkWork.CheckedChanged, _
        numXOfs.ValueChanged, numYOfs.ValueChanged
        If _Info Is Nothing Then : Return : End If
        ' Skips the events raised while ViewItems or the position combo fill the fields.
        If _fEvtInvalid Then : Return : End If
        If _fEvtInvalid2 Then : Return : End If
        Dim idx As Integer = lstInfo.SelectedIndex
        If idx < 0 Then : Return : End If
        Dim sdi As ShapeData = TryCast(_Info(idx), ShapeData), rdi As RobotData = TryCast(_Info(idx), RobotData)
        If sdi Is Nothing AndAlso rdi Is Nothing Then : Return : End If

        If sdi IsNot Nothing Then
            sdi.X = CInt(numX.Value)
            sdi.Y = CInt(numY.Value)
            sdi.Width = CInt(numW.Value)
            sdi.Height = CInt(numH.Value)
            sdi.Angle = CSng(numAngle.Value)
        End If

        If rdi IsNot Nothing Then
            rdi.X = CInt(numX.Value)
            rdi.Y = CInt(numY.Value)
            rdi.Ratio = CSng(numRatio.Value)
            rdi.ArmRatio = CSng(numArmRatio.Value)
            Dim pidx As Integer = cmbPosIndex.SelectedIndex - 1
            If pidx < 0 OrElse pidx >= rdi.PositionInfo.Count Then
                rdi.R1 = CSng(numR1.Value)
                rdi.R2 = CSng(numR2.Value)
                rdi.T = CSng(numT.Value)
                rdi.XOffset = CSng(numXOfs.Value)
                rdi.YOffset = CSng(numYOfs.Value)
            Else
                rdi.PositionInfo(pidx).R1 = CSng(numR1.Value)
                rdi.PositionInfo(pidx).R2 = CSng(numR2.Value)
                rdi.PositionInfo(pidx).T = CSng(numT.Value)
                rdi.PositionInfo(pidx).XOffset = CSng(numXOfs.Value)
                rdi.PositionInfo(pidx).YOffset = CSng(numYOfs.Value)
            End If
        End If
        pnlPreview.Invalidate()
    End Sub

    ''' <summary>
    ''' Starts a drag on the preview with the left or right button, unless a drag is already
    ''' running. A shape's start values come from the item. A robot's come from the fields, which
    ''' show the values of the chosen position.
    ''' </summary>
    Private Sub pnlPreview_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPreview.MouseDown
        If e.Button <> Windows.Forms.MouseButtons.Left AndAlso e.Button <> Windows.Forms.MouseButtons.Right Then
            Return
        End If
        If lstInfo.SelectedIndex < 0 Then : Return : End If
        If _Info.Count < 1 Then : Return : End If
        If _Edit.fMoving Then : Return : End If
        If _Edit.fResizing Then : Return : End If
        If _Edit.fResizingR Then : Return : End If
        If _Edit.fRotation Then : Return : End If

        _Edit.StartLoc = e.Location
        _Edit.SelIdx = lstInfo.SelectedIndex
        _Edit.StartX = _Info(_Edit.SelIdx).X
        _Edit.StartY = _Info(_Edit.SelIdx).Y
        Dim sdi As ShapeData = TryCast(_Info(_Edit.SelIdx), ShapeData), rdi As RobotData = TryCast(_Info(_Edit.SelIdx), RobotData)
        If sdi Is Nothing AndAlso rdi Is Nothing Then : Return : End If
        If sdi IsNot Nothing Then
            _Edit.StartW = sdi.Width
            _Edit.StartH = sdi.Height
            _Edit.StartAngle = sdi.Angle
            _Edit.fRobotSel = False
        End If
        If rdi IsNot Nothing Then
            _Edit.StartRatio = CSng(numRatio.Value)
            _Edit.StartArmRatio = CSng(numArmRatio.Value)
            _Edit.StartR1 = CSng(numR1.Value)
            _Edit.StartR2 = CSng(numR2.Value)
            _Edit.StartT = CSng(numT.Value)
            _Edit.fRobotSel = True
        End If

        ' Shift+Ctrl on a robot changes R1/R2. Shift changes size, Ctrl rotates, and no modifier
        ' moves. Shift+Ctrl on a shape falls through to the Shift branch and resizes it.
        If KeyState.IsShift AndAlso KeyState.IsCtrl AndAlso _Edit.fRobotSel Then
            _Edit.fResizingR = True
        ElseIf KeyState.IsShift Then
            _Edit.fResizing = True
        ElseIf KeyState.IsCtrl Then
            _Edit.fRotation = True
        Else
            _Edit.fMoving = True
        End If
    End Sub

    ''' <summary>
    ''' Turns pointer movement into field values. Their ValueChanged events then update the item and
    ''' redraw the preview.
    ''' </summary>
    Private Sub pnlPreview_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPreview.MouseMove
        If e.Button <> Windows.Forms.MouseButtons.Left AndAlso e.Button <> Windows.Forms.MouseButtons.Right Then
            Return
        End If

        Dim p As Point
        ' Start position plus pointer movement: an item at (100,50) pressed at (10,10) with the
        ' pointer now at (25,5) moves to (115,45).
        If _Edit.fMoving Then
            p.X = e.Location.X - _Edit.StartLoc.X
            p.Y = e.Location.Y - _Edit.StartLoc.Y
            numX.Value = _Edit.StartX + p.X
            numY.Value = _Edit.StartY + p.Y
        End If

        If _Edit.fRobotSel Then
            If _Edit.fResizing Then
                ' The sum of the X and Y movement divided by 1000 changes Ratio with the left
                ' button or ArmRatio with the right. Start 1.0 with dx 30 and dy 20 gives 1.05. A
                ' result outside 0.001..5 is ignored, so the field keeps its last value.
                Dim dr As Single = (CSng((e.Location.X - _Edit.StartLoc.X) + (e.Location.Y - _Edit.StartLoc.Y))) / 1000
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    If 0.001! <= (_Edit.StartRatio + dr) AndAlso (_Edit.StartRatio + dr) <= 5.0! Then
                        numRatio.Value = CDec(_Edit.StartRatio + dr)
                    End If
                Else
                    If 0.001! <= (_Edit.StartArmRatio + dr) AndAlso (_Edit.StartArmRatio + dr) <= 5.0! Then
                        numArmRatio.Value = CDec(_Edit.StartArmRatio + dr)
                    End If
                End If
            ElseIf _Edit.fResizingR Then
                ' Same scaling for R1 (left button) or R2 (right button), limited to -1..1. R2
                ' changes only while its field is enabled.
                Dim dr As Single = (CSng((e.Location.X - _Edit.StartLoc.X) + (e.Location.Y - _Edit.StartLoc.Y))) / 1000
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    If -1.0! <= (_Edit.StartR1 + dr) AndAlso (_Edit.StartR1 + dr) <= 1.0! Then
                        numR1.Value = CDec(_Edit.StartR1 + dr)
                    End If
                Else
                    If numR2.Enabled Then
                        If -1.0! <= (_Edit.StartR2 + dr) AndAlso (_Edit.StartR2 + dr) <= 1.0! Then
                            numR2.Value = CDec(_Edit.StartR2 + dr)
                        End If
                    End If
                End If
            ElseIf _Edit.fRotation Then
                ' Angle from the item's start position, not the press point, to the pointer, in
                ' tenths of a degree rounded down and then divided by 10, so steps are 0.1°. With
                ' Y pointing down, a pointer straight below gives 90.0. This is added to the start
                ' value and brought back into range by at most one 360.
                Dim dr As Single = CSng(Math.Floor(Math.Atan2(CDbl(e.Location.Y - _Edit.StartY), CDbl(e.Location.X - _Edit.StartX)) * 1800 / Math.PI))
                dr = dr / 10
                If _Edit.StartT + dr > 360.0! Then
                    numT.Value = CDec(_Edit.StartT + dr - 360.0!)
                ElseIf _Edit.StartT + dr < -360.0! Then
                    numT.Value = CDec(_Edit.StartT + dr + 360.0!)
                Else
                    numT.Value = CDec(_Edit.StartT + dr)
                End If
            End If
        Else
            ' Width and height follow the X and Y movement independently. A new size of 0 or less
            ' is skipped: start width 30 with dx -40 leaves the previous width.
            If _Edit.fResizing Then
                Dim s As Size
                s.Width = e.Location.X - _Edit.StartLoc.X
                s.Height = e.Location.Y - _Edit.StartLoc.Y
                If _Edit.StartW + s.Width > 0 Then
                    numW.Value = _Edit.StartW + s.Width
                End If
                If _Edit.StartH + s.Height > 0 Then
                    numH.Value = _Edit.StartH + s.Height
                End If
            ElseIf _Edit.fRotation Then
                Dim dr As Single = CSng(Math.Floor(Math.Atan2(CDbl(e.Location.Y - _Edit.StartY), CDbl(e.Location.X - _Edit.StartX)) * 1800 / Math.PI))
                dr = dr / 10
                If _Edit.StartAngle + dr > 360.0! Then
                    numAngle.Value = CDec(_Edit.StartAngle + dr - 360.0!)
                ElseIf _Edit.StartAngle + dr < -360.0! Then
                    numAngle.Value = CDec(_Edit.StartAngle + dr + 360.0!)
                Else
                    numAngle.Value = CDec(_Edit.StartAngle + dr)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Releasing the button keeps the current values by clearing the mode flags. fRobotSel is left
    ''' as it is and is set again on the next press.
    ''' </summary>
    Private Sub pnlPreview_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPreview.MouseUp
        If e.Button <> Windows.Forms.MouseButtons.Left AndAlso e.Button <> Windows.Forms.MouseButtons.Right Then
            Return
        End If
        _Edit.fMoving = False
        _Edit.fResizing = False
        _Edit.fResizingR = False
        _Edit.fRotation = False
    End Sub

    ''' <summary>
    ''' Losing focus in the middle of a drag puts the start values back into the fields. Their
    ''' ValueChanged events then restore the item. A list drag is cancelled as well.
    ''' </summary>
    Private Sub DrawInformationControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        If _Edit.fMoving Then
            numX.Value = _Edit.StartX
            numY.Value = _Edit.StartY
        End If

        If _Edit.fRobotSel Then
            If _Edit.fResizing Then
                numRatio.Value = CDec(_Edit.StartRatio)
                numArmRatio.Value = CDec(_Edit.StartArmRatio)
            End If
            If _Edit.fResizingR Then
                numR1.Value = CDec(_Edit.StartR1)
                numR2.Value = CDec(_Edit.StartR2)
            End If
            If _Edit.fRotation Then
                numT.Value = CDec(_Edit.StartT)
            End If
        Else
            If _Edit.fResizing Then
                numW.Value = _Edit.StartW
                numH.Value = _Edit.StartH
            End If
            If _Edit.fRotation Then
                numAngle.Value = CDec(_Edit.StartAngle)
            End If
        End If

        _Edit.fMoving = False
        _Edit.fResizing = False
        _Edit.fResizingR = False
        _Edit.fRotation = False

        _ListEdit.StartPt = Point.Empty
        _ListEdit.fMoving = False
        lstInfo.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The Nothing check covers CheckedChanged raised during construction, before _Info exists.
    ''' </summary>
    Private Sub chkSelRect_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSelRect.CheckedChanged
        If _Info Is Nothing Then
            Return
        End If
        __fSelRect = chkSelRect.Checked
        pnlPreview.Invalidate()
    End Sub

    ''' <summary>
    ''' Changing the color only works while the frame is shown. frmSelectColor opens when the style
    ''' setting is Normal with no Shift/Ctrl, or not Normal with Shift/Ctrl held. The other two
    ''' cases open the standard ColorDialog. Either way, a color chosen with OK is stored in the
    ''' Shared field.
    ''' </summary>
    Private Sub lblSelColor_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSelColor.DoubleClick
        Dim fNormalType As Boolean = False, fKeyDown As Boolean = False
        If chkSelRect.Checked = False Then
            Return
        End If
        If EditStyle.ColorSelType = EditStyle.ColorSelection.Normal Then
            fNormalType = True
        End If

        '選択UIと「逆の操作」のときTrue.
        If KeyState.IsShift OrElse KeyState.IsCtrl Then
            fKeyDown = True
        End If

        If fNormalType = fKeyDown Then
            Dim fm As New frmSelectColor(lblSelColor.BackColor, IsFocus())
            fm.Text = "選択図形 枠線色の選択"
            If fm.ShowDialog(Me) = DialogResult.OK Then
                lblSelColor.BackColor = fm.Color
                __SelColor = lblSelColor.BackColor
                pnlPreview.Invalidate()
            End If
            fm.Dispose()
            fm = Nothing
        Else
            Dim cdlg As ColorDialog = EditStyle.GetColorDialog()
            cdlg.Color = lblSelColor.BackColor
            If cdlg.ShowDialog(Me) = DialogResult.OK Then
                lblSelColor.BackColor = cdlg.Color
                __SelColor = lblSelColor.BackColor
                pnlPreview.Invalidate()
            End If
            cdlg = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The list gets the control height minus 8, and the preview gets the width minus 192 by the
    ''' height minus 96, each at least 20. A 400x300 control gives a 292-high list and a 208x204
    ''' preview.
    ''' </summary>
    Private Sub DrawInformationControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim h As Integer = Me.Height - 8, w As Integer = Me.Width - 192
        If h < 20 Then : h = 20 : End If
        lstInfo.Height = h
        h = Me.Height - 96
        If w < 20 Then : w = 20 : End If
        If h < 20 Then : h = 20 : End If
        pnlPreview.Width = w
        pnlPreview.Height = h
    End Sub

    ''' <summary>
    ''' Enter raises KeyDownOK, except when a combo's drop-down is open (Enter picks an entry there)
    ''' or the sender is a Button (Enter presses it). Escape always raises KeyDownCancel. Both set
    ''' e.Handled.
    ''' </summary>
    Private Sub FocusControl_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles numY.KeyDown, numX.KeyDown, cmbPosIndex.KeyDown, numW.KeyDown, numH.KeyDown, txtComment.KeyDown, _
        btnAddRect.KeyDown, btnCopy.KeyDown, btnRemove.KeyDown, _
        lstInfo.KeyDown, btnDown.KeyDown, btnUp.KeyDown, btnAddRobot.KeyDown, numArmRatio.KeyDown, numRatio.KeyDown, _
        numR2.KeyDown, numT.KeyDown, numR1.KeyDown, btnComment.KeyDown, chkWork.KeyDown, numAngle.KeyDown, _
        btnAddEllipse.KeyDown, btnAddValve.KeyDown, btnAddPipe.KeyDown, chkSelRect.KeyDown, numXOfs.KeyDown, numYOfs.KeyDown

        Dim button As Button = TryCast(sender, Button)
        Dim combo As ComboBox = TryCast(sender, ComboBox)
        Select Case e.KeyCode
            Case Keys.Enter
                If combo IsNot Nothing AndAlso combo.DroppedDown Then
                    Return
                End If
                If button IsNot Nothing Then
                    Return
                End If

                OnKeyDownOK(New EventArgs())
                e.Handled = True
            Case Keys.Escape
                OnKeyDownCancel(New EventArgs())
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Follows the designer's ShouldSerialize/Reset naming: AllData is serialized only when it has
    ''' items, and Reset assigns an empty DrawInformation.
    ''' </summary>
    Private Function ShouldSerializeAllData() As Boolean
        With AllData
            If .Items.Count = 0 Then : Return False : End If
        End With
        Return True
    End Function

    Private Sub ResetAllData()
        AllData = New DrawInformation
    End Sub

    ''' <summary>
    ''' Needs at least two items. The moving dialog is given _Info itself, is placed 45 px left of
    ''' the parent form (never below 0) and takes the parent's top and height. ParentForm must not
    ''' be Nothing here. Its events are connected only while the dialog is shown.
    ''' </summary>
    Private Sub btnMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMove.Click
        If _Info.Count < 2 Then
            Return
        End If
        Dim fm As New frmDrawInfoMovingDialog(_Info)
        Dim leftPos As Integer = Me.ParentForm.Left - 45
        If leftPos < 0 Then : leftPos = 0 : End If
        fm.Left = leftPos
        fm.Top = Me.ParentForm.Top
        fm.Height = Me.ParentForm.Height
        AddHandler fm.DrawRequesting, AddressOf MoveForm_PreviewRequesting
        AddHandler fm.ListItemAdded, AddressOf MoveForm_ListItemAdded
        fm.ShowDialog(Me)
        RemoveHandler fm.DrawRequesting, AddressOf MoveForm_PreviewRequesting
        RemoveHandler fm.ListItemAdded, AddressOf MoveForm_ListItemAdded
        fm.Close()
        fm.Dispose()
        fm = Nothing
    End Sub

    ''' <summary>
    ''' Called by the moving dialog. It reloads the selected item into the fields, when the index is
    ''' valid, and redraws the preview.
    ''' </summary>
    Private Sub MoveForm_PreviewRequesting(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim idx As Integer = lstInfo.SelectedIndex
        If idx >= 0 AndAlso idx < _Info.Count Then
            ViewItems(_Info(idx))
        End If
        pnlPreview.Invalidate()
    End Sub

    ''' <summary>
    ''' The dialog may have changed the list, so the list box is rebuilt from _Info and the earlier
    ''' index is selected again.
    ''' </summary>
    Private Sub MoveForm_ListItemAdded(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim idx As Integer = lstInfo.SelectedIndex

        ViewToListBox(_Info)
        lstInfo.SelectedIndex = idx
        pnlPreview.Invalidate()
    End Sub

#End Region

End Class
