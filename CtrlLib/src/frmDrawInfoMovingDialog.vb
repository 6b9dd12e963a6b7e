''' <summary>
''' A dialog that moves, aligns, copies and pastes the draw items in a list supplied by the caller.
''' It edits the items in that list in place and raises DrawRequesting after each change so the
''' owner can redraw. Row i of lstInfo shows _Info(i), and every index-based loop depends on that.
''' Moves come from the arrow buttons, in steps of numInc, or from left-button drags on pnlDrag, and
''' apply to all items or only the selected rows. When several rows are selected, lstBase lists
''' them, and the chosen row is the base that the alignment buttons match. The copy buffer and the
''' check box, radio and step settings are Shared, so they carry over from one dialog to the next.
''' </summary>
Public Class frmDrawInfoMovingDialog
    ''' <summary>
    ''' Saved in FormClosing and read back in the constructor, so a new dialog starts with the
    ''' choices of the last one closed.
    ''' </summary>
    Private Shared __fAllSel As Boolean = True
    Private Shared __fSimple As Boolean = True
    Private Shared __IncVal As Decimal = Decimal.One
    ''' <summary>
    ''' Copy buffer shared by every instance; it stays Nothing until the first Copy.
    ''' </summary>
    Private Shared __CopyData As List(Of IDrawItem)
    ''' <summary>
    ''' The caller's own list, changed in place by moves and alignment and extended by Paste.
    ''' </summary>
    Private _Info As List(Of IDrawItem)
    Private _Edit As MouseEditInformation
    ''' <summary>
    ''' The items selected in lstInfo, in list order, rebuilt together with lstBase so that row i of
    ''' lstBase is _SelInfo(i).
    ''' </summary>
    Private _SelInfo As List(Of IDrawItem)
    Public Event DrawRequesting(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ListItemAdded(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' StartLoc is the last mouse point handled; TotalX and TotalY add up the offsets applied since
    ''' MouseDown so that LostFocus can undo them.
    ''' </summary>
    Private Structure MouseEditInformation
        Public StartLoc As Point
        Public TotalX As Integer
        Public TotalY As Integer
        Public fMoving As Boolean
    End Structure
    Public Sub New(ByVal item As List(Of IDrawItem))
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Me.InitializeComponent()
        ' Restores the settings that the previously closed dialog saved.
        Me.chkAll.Checked = __fAllSel
        Me.rdoSimple.Checked = __fSimple
        Me.rdoExtended.Checked = Not __fSimple
        Me.numInc.Value = __IncVal
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me._Info = item
        ' Fills the list in _Info order, which the index-based selection checks rely on.
        Me.ViewToListBox(Me._Info)
        Me._SelInfo = New List(Of IDrawItem)
        Me.ViewCopyCountData()
    End Sub
    ''' <summary>
    ''' Rebuilds every row, which also clears the selection; BeginUpdate and EndUpdate stop a redraw
    ''' for each added row.
    ''' </summary>
    Private Sub ViewToListBox(ByVal info As List(Of IDrawItem))
        With Me.lstInfo
            .BeginUpdate()
            With .Items
                .Clear()
                For Each di As IDrawItem In info
                    .Add(Me.MakeViewItemString(di))
                Next
            End With
            .EndUpdate()
        End With
    End Sub
    ''' <summary>
    ''' Uses the item's Comment when it is set, otherwise its ToString; lstBase matches rows by this
    ''' text, so items with the same label cannot be told apart there.
    ''' </summary>
    Private Function MakeViewItemString(ByVal di As IDrawItem) As String
        Dim sb As New System.Text.StringBuilder(128)
        With di
            If .Comment <> "" Then
                sb.Append(.Comment)
            Else
                sb.Append(.ToString)
            End If
        End With
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Adds (x, y) to every item, or only to the items whose lstInfo row is selected, and redraws
    ''' only if at least one moved. For example, (5, 0) with rows 1 and 3 selected adds 5 to the X
    ''' of _Info(1) and _Info(3).
    ''' </summary>
    Private Sub MoveAndPreview(ByVal x As Integer, ByVal y As Integer, ByVal fAll As Boolean)
        If x = 0 AndAlso y = 0 Then Exit Sub
        Dim mcnt As Integer = 0
        For i As Integer = 0 To Me._Info.Count - 1
            If fAll OrElse Me.lstInfo.GetSelected(i) Then
                Me._Info(i).X += x
                Me._Info(i).Y += y
                mcnt += 1
            End If
        Next
        If mcnt > 0 Then
            RaiseEvent DrawRequesting(Me, EventArgs.Empty)
        End If
    End Sub
    ''' <summary>
    ''' Alignment needs a base item plus at least one other, so the group is enabled only when All
    ''' is unchecked and two or more rows are selected.
    ''' </summary>
    Private Sub EnableAlignmentControl()
        If Not Me.chkAll.Checked AndAlso Me.lstInfo.SelectedItems.Count > 1 Then
            Me.grpAlignment.Enabled = True
        Else
            Me.grpAlignment.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Shows how many items Paste would add; no buffer and an empty buffer both show "---".
    ''' </summary>
    Private Sub ViewCopyCountData()
        If __CopyData Is Nothing Then
            Me.lblCopyCount.Text = "---"
        Else
            Select Case __CopyData.Count
                Case 0
                    Me.lblCopyCount.Text = "---"
                Case 1
                    Me.lblCopyCount.Text = "1 item"
                Case Else
                    Me.lblCopyCount.Text = __CopyData.Count.ToString & " items"
            End Select
        End If
    End Sub
    ''' <summary>
    ''' With All checked the selection is ignored, so the list and its selection-mode radios are
    ''' disabled.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        Me.rdoSimple.Enabled = Not Me.chkAll.Checked
        Me.rdoExtended.Enabled = Not Me.chkAll.Checked
        Me.lstInfo.Enabled = Not Me.chkAll.Checked
        Me.EnableAlignmentControl()
    End Sub
    Private Sub rdoSimple_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoSimple.CheckedChanged
        If Me.rdoSimple.Checked Then
            Me.lstInfo.SelectionMode = SelectionMode.MultiSimple
        Else
            Me.lstInfo.SelectionMode = SelectionMode.MultiExtended
        End If
    End Sub
    ''' <summary>
    ''' The four arrow buttons share this handler and are told apart by Name; a step of 3 with Left
    ''' gives MoveAndPreview(-3, 0, ...).
    ''' </summary>
    Private Sub btnMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click, btnRight.Click, btnLeft.Click, btnDown.Click
        Dim iVal As Integer = System.Convert.ToInt32(Me.numInc.Value)
        Select Case DirectCast(sender, UnselectButton).Name
            Case "btnUp"
                Me.MoveAndPreview(0, -iVal, Me.chkAll.Checked)
            Case "btnDown"
                Me.MoveAndPreview(0, iVal, Me.chkAll.Checked)
            Case "btnLeft"
                Me.MoveAndPreview(-iVal, 0, Me.chkAll.Checked)
            Case "btnRight"
                Me.MoveAndPreview(iVal, 0, Me.chkAll.Checked)
        End Select
    End Sub
    ''' <summary>
    ''' A drag starts only with the left button, when there is something to move, and when no drag
    ''' is running; the totals reset so that LostFocus undoes only this drag.
    ''' </summary>
    Private Sub pnlDrag_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlDrag.MouseDown
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        If Not Me.chkAll.Checked AndAlso Me.lstInfo.SelectedItems.Count < 1 Then Exit Sub
        If Me._Edit.fMoving Then Exit Sub
        Me._Edit.StartLoc = e.Location
        Me._Edit.TotalX = 0
        Me._Edit.TotalY = 0
        Me._Edit.fMoving = True
    End Sub
    ''' <summary>
    ''' Each event applies only the offset since the last one and then moves StartLoc there. For
    ''' example, StartLoc (10,10) and a mouse at (14,7) move the items by (4,-3) and add those
    ''' values to the totals.
    ''' </summary>
    Private Sub pnlDrag_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlDrag.MouseMove
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        If Me._Edit.fMoving Then
            Dim diffPt As Point
            diffPt.X = e.Location.X - Me._Edit.StartLoc.X
            diffPt.Y = e.Location.Y - Me._Edit.StartLoc.Y
            Me.MoveAndPreview(diffPt.X, diffPt.Y, Me.chkAll.Checked)
            Me._Edit.TotalX += diffPt.X
            Me._Edit.TotalY += diffPt.Y
            Me._Edit.StartLoc = e.Location
        End If
    End Sub
    ''' <summary>
    ''' Releasing the button keeps the moves; only the flag is cleared.
    ''' </summary>
    Private Sub pnlDrag_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlDrag.MouseUp
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        Me._Edit.fMoving = False
    End Sub
    ''' <summary>
    ''' Losing focus mid-drag applies the summed offsets in reverse, which puts the items back where
    ''' the drag began.
    ''' </summary>
    Private Sub frmDrawInfoMovingDialog_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        If Me._Edit.fMoving Then
            Me.MoveAndPreview(-Me._Edit.TotalX, -Me._Edit.TotalY, Me.chkAll.Checked)
        End If
        Me._Edit.fMoving = False
    End Sub
    ''' <summary>
    ''' Nothing selected empties lstBase, and one selected row is copied as the only entry. With
    ''' several rows, the list is rebuilt from the selected rows. _SelInfo is rebuilt only in that
    ''' last case, and alignment ignores fewer than two rows.
    ''' </summary>
    Private Sub lstInfo_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstInfo.SelectedValueChanged
        Me.EnableAlignmentControl()
        If Me.lstInfo.SelectedItems.Count < 1 Then
            Me.lstBase.Items.Clear()
        ElseIf Me.lstInfo.SelectedItems.Count = 1 Then
            Me.lstBase.Items.Clear()
            Me.lstBase.Items.Add(Me.lstInfo.SelectedItems(0))
            Me.lstBase.SelectedIndex = 0
        Else
            Dim i As Integer
            Dim SelText As String
            ' Keeps the current base's text before clearing so the same item can be selected
            ' again.
            If Me.lstBase.SelectedItem IsNot Nothing Then
                SelText = Me.lstBase.SelectedItem.ToString
            Else
                SelText = ""
            End If
            With Me.lstBase
                .BeginUpdate()
                .Items.Clear()
                Me._SelInfo.Clear()
                For i = 0 To Me.lstInfo.Items.Count - 1
                    If Me.lstInfo.GetSelected(i) Then
                        .Items.Add(Me.MakeViewItemString(Me._Info(i)))
                        Me._SelInfo.Add(Me._Info(i))
                    End If
                Next
                For i = 0 To .Items.Count - 1
                    If .Items(i).ToString = SelText Then
                        .SelectedIndex = i
                        Exit For
                    End If
                Next
                ' When no row matched, the loop leaves i equal to Items.Count, so the first row
                ' becomes the base.
                If i >= .Items.Count Then .SelectedIndex = 0
                .EndUpdate()
            End With
        End If
    End Sub
    ''' <summary>
    ''' The nine align buttons share this handler; Substring(8) drops the "btnAlign" prefix to give
    ''' names such as "Left" or "Size". It needs two or more rows and exactly one selected base.
    ''' </summary>
    Private Sub btnAlign_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAlignBottom.Click, btnAlignCenter.Click, btnAlignHeight.Click, btnAlignLeft.Click, btnAlignMiddle.Click, btnAlignRight.Click, btnAlignSize.Click, btnAlignTop.Click, btnAlignWidth.Click
        If Me.lstBase.Items.Count < 2 Then Exit Sub
        If Me.lstBase.SelectedItems.Count <> 1 Then Exit Sub
        Dim alno As String = DirectCast(sender, UnselectButton).Name.Substring(8)
        Dim bindex As Integer = Me.lstBase.SelectedIndex
        Dim govalRD As RobotData = TryCast(Me._SelInfo(bindex), RobotData)
        Dim govalSD As ShapeData = TryCast(Me._SelInfo(bindex), ShapeData)
        ' Only RobotData and ShapeData bases are handled.
        If govalRD Is Nothing AndAlso govalSD Is Nothing Then Exit Sub
        Dim isRD As Boolean = False
        Dim baseX As Integer
        Dim baseY As Integer
        Dim baseW As Integer
        Dim baseH As Integer
        If govalRD IsNot Nothing Then
            isRD = True
        End If
        ' A robot base gives only a position, so it allows only Center (same X) and Middle (same
        ' Y).
        If isRD Then
            If alno <> "Center" AndAlso alno <> "Middle" Then Exit Sub
            baseX = govalRD.X
            baseY = govalRD.Y
        Else
            baseX = govalSD.X
            baseY = govalSD.Y
            baseW = govalSD.Width
            baseH = govalSD.Height
        End If
        ' The formulas treat X and Y as centres. Left sets X so that the left edges meet: with
        ' base X=100 and W=40 and an item of width 10, X becomes 100-20+5=85, and both left edges
        ' sit at 80. Integer division truncates odd sizes. Robot targets respond only to Center
        ' and Middle.
        For i As Integer = 0 To Me._SelInfo.Count - 1
            If i = bindex Then Continue For
            govalRD = TryCast(Me._SelInfo(i), RobotData)
            govalSD = TryCast(Me._SelInfo(i), ShapeData)
            If govalRD IsNot Nothing Then
                Select Case alno
                    Case "Center" : govalRD.X = baseX
                    Case "Middle" : govalRD.Y = baseY
                End Select
            End If
            If govalSD IsNot Nothing Then
                Select Case alno
                    Case "Left" : govalSD.X = baseX - baseW \ 2 + govalSD.Width \ 2
                    Case "Center" : govalSD.X = baseX
                    Case "Right" : govalSD.X = baseX + baseW \ 2 - govalSD.Width \ 2
                    Case "Top" : govalSD.Y = baseY - baseH \ 2 + govalSD.Height \ 2
                    Case "Middle" : govalSD.Y = baseY
                    Case "Bottom" : govalSD.Y = baseY + baseH \ 2 - govalSD.Height \ 2
                    Case "Width" : govalSD.Width = baseW
                    Case "Height" : govalSD.Height = baseH
                    Case "Size" : govalSD.Width = baseW : govalSD.Height = baseH
                End Select
            End If
        Next
        ' Raised whenever the loop has run, even if no target matched the chosen alignment.
        RaiseEvent DrawRequesting(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Replaces the buffer with Clone results of all items or the selected items; only RobotData
    ''' and ShapeData are taken, and other types are skipped.
    ''' </summary>
    Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Dim flag As Boolean = Me.chkAll.Checked
        If __CopyData Is Nothing Then __CopyData = New List(Of IDrawItem)
        __CopyData.Clear()
        For i As Integer = 0 To Me._Info.Count - 1
            If flag OrElse Me.lstInfo.GetSelected(i) Then
                If TypeOf Me._Info(i) Is RobotData Then
                    Dim temp As RobotData = DirectCast(Me._Info(i), RobotData)
                    __CopyData.Add(DirectCast(temp.Clone, RobotData))
                End If
                If TypeOf Me._Info(i) Is ShapeData Then
                    Dim temp As ShapeData = DirectCast(Me._Info(i), ShapeData)
                    __CopyData.Add(DirectCast(temp.Clone, ShapeData))
                End If
            End If
        Next
        Me.ViewCopyCountData()
    End Sub
    ''' <summary>
    ''' Each paste appends new Clone results of the buffer to the end of _Info and keeps the buffer,
    ''' so repeated pastes add repeated sets. The list rebuild after ListItemAdded clears the
    ''' selection.
    ''' </summary>
    Private Sub btnPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPaste.Click
        If __CopyData Is Nothing Then Exit Sub
        If __CopyData.Count < 1 Then Exit Sub
        Dim tempR As RobotData
        Dim tempS As ShapeData
        For i As Integer = 0 To __CopyData.Count - 1
            tempR = TryCast(__CopyData(i), RobotData)
            tempS = TryCast(__CopyData(i), ShapeData)
            If tempR IsNot Nothing Then
                Me._Info.Add(DirectCast(tempR.Clone, RobotData))
            End If
            If tempS IsNot Nothing Then
                Me._Info.Add(DirectCast(tempS.Clone, ShapeData))
            End If
        Next
        RaiseEvent ListItemAdded(Me, EventArgs.Empty)
        Me.ViewToListBox(Me._Info)
    End Sub
    ''' <summary>
    ''' The list height and the drag panel size follow the form size less fixed margins, with
    ''' minimum sizes. For example, a 400-high, 300-wide form gives a 280-high list and a 156 by 192
    ''' panel.
    ''' </summary>
    Private Sub frmDrawInfoMovingDialog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim ctlH As Integer = Me.Height - 120
        If ctlH < 30 Then ctlH = 30
        Me.lstInfo.Height = ctlH
        Dim ctlW As Integer = Me.Width - 144
        ctlH = Me.Height - 208
        If ctlW < 20 Then ctlW = 20
        If ctlH < 20 Then ctlH = 20
        Me.pnlDrag.Width = ctlW
        Me.pnlDrag.Height = ctlH
    End Sub
    ''' <summary>
    ''' Escape on any of these controls sets DialogResult to Cancel; items already moved are not
    ''' restored here.
    ''' </summary>
    Private Sub FocusControl_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rdoSimple.KeyDown, rdoExtended.KeyDown, btnRight.KeyDown, numInc.KeyDown, btnUp.KeyDown, btnPaste.KeyDown, btnLeft.KeyDown, btnDown.KeyDown, btnCopy.KeyDown, chkAll.KeyDown, btnAlignWidth.KeyDown, btnAlignTop.KeyDown, btnAlignSize.KeyDown, btnAlignRight.KeyDown, btnAlignMiddle.KeyDown, btnAlignLeft.KeyDown, btnAlignHeight.KeyDown, btnAlignCenter.KeyDown, btnAlignBottom.KeyDown, lstInfo.KeyDown, lstBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Runs on every close, however the dialog ends, so the next instance starts with these
    ''' settings.
    ''' </summary>
    Private Sub frmDrawInfoMovingDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        __fAllSel = Me.chkAll.Checked
        __fSimple = Me.rdoSimple.Checked
        __IncVal = Me.numInc.Value
    End Sub
End Class
