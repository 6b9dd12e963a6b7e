' Dialog that lets the user pick a named color, either from the SystemColors properties or from
' the named Color properties, and shows the choice in the lblColor preview. The constructor picks
' one of two modes: with fFocus the combo boxes are shown and can take focus, otherwise ItemLabels
' show the lists. InitializeColorInfo fills both lists by reflection and checks the radio of the
' list that holds the passed color. Radio, combo and label change events all route through
' SetColorFromName to repaint the preview. OK, Enter or Escape end the dialog through
' DialogResult, and the Color property returns the preview's back color.
Imports System.Windows.Forms
Imports System.Reflection

Public Class frmSelectColor

    Public Sub New(ByVal clr As Color, Optional ByVal fFocus As Boolean = False)
        Me.InitializeComponent()
        Me.lblWindows._ColorFlag = True
        Me.lblSystem._ColorFlag = True
        '
        '選択可能モード設定
        Me.rdoWindows._IsSelectable = fFocus
        Me.rdoSystem._IsSelectable = fFocus
        Me.cmbWindows.Visible = fFocus
        Me.lblWindows.Visible = Not fFocus
        Me.cmbSystem.Visible = fFocus
        Me.lblSystem.Visible = Not fFocus
        ' btnOK._IsSelectable also serves as the mode flag that the event handlers read to decide
        ' whether the combo or the label holds the current name.
        Me.btnOK._IsSelectable = fFocus
        Me.btnCancel._IsSelectable = fFocus
        '
        Me.InitializeColorInfo(clr.Name)
        ' Set after InitializeColorInfo because checking a radio or selecting the first item there
        ' already repaints the preview from a name. This puts back the exact color passed, such as
        ' an ARGB color whose name matches neither list.
        Me.lblColor.BackColor = clr
    End Sub

    ''' <summary>
    ''' Reading returns the preview's back color. Writing reruns the list setup and then, as in the
    ''' constructor, assigns the exact value last.
    ''' </summary>
    Public Property Color() As Color
        Get
            Return Me.lblColor.BackColor
        End Get
        Set(ByVal value As Color)
            Me.InitializeColorInfo(value.Name)
            Me.lblColor.BackColor = value
        End Set
    End Property
    '
    Private Sub InitializeColorInfo(ByVal ColorName As String)
        '
        'SystemColorの設定用
        Dim objscis() As PropertyInfo = GetType(SystemColors).GetProperties(BindingFlags.Public Or BindingFlags.Static)
        ' idx is the index into objscis of the property whose name equals ColorName, or -1 when
        ' none does.
        Dim idx As Integer = -1
        Dim i As Integer
        '
        Dim ilist As New List(Of String)
        With Me.cmbWindows
            .BeginUpdate()
            '
            'SystemColorの設定
            .Items.Clear()
            ' After this loop i equals objscis.Length, so the later i > 0 test means at least one
            ' name was added.
            For i = 0 To objscis.Length - 1
                .Items.Add(objscis(i).Name)
                ilist.Add(objscis(i).Name)
                If objscis(i).Name = ColorName Then
                    idx = i
                End If
            Next
            Me.lblWindows._Item = ilist.ToArray()
            '
            If idx > -1 Then
                '渡された色がある場合
                .Text = objscis(idx).Name
                .Enabled = True
                Me.lblWindows.Text = objscis(idx).Name          'ItemLabel設定
                Me.lblWindows.Enabled = True
                ' Checking the radio fires rdoWindows_CheckedChanged, which enables this pair and
                ' repaints the preview.
                Me.rdoWindows.Checked = True
            Else
                '
                '無ければ、先頭の項目を選択
                If i > 0 Then
                    ' Selecting index 0 fires cmb_SelectedIndexChanged, which in selectable mode
                    ' previews the first color until the caller's value is assigned afterwards.
                    .SelectedIndex = 0                          'comboBoxの設定
                    Me.lblWindows._SelectedIndex = 0            'ItemLaberlの設定
                End If
            End If
            '
            .EndUpdate()
        End With
        '
        'KnownColorの設定用
        objscis = GetType(Color).GetProperties(BindingFlags.Public Or BindingFlags.Static Or _
                            BindingFlags.GetProperty)
        ilist = New List(Of String)
        '
        With Me.cmbSystem
            .BeginUpdate()
            '
            'KnownColorの設定
            .Items.Clear()
            idx = -1
            ' Starts at 1, so the first property in the reflected array is never listed. idx still
            ' indexes objscis, not the combo. When at least one name is added, i ends as
            ' objscis.Length, which is why the test below is i > 1.
            For i = 1 To objscis.Length - 1
                .Items.Add(objscis(i).Name)
                ilist.Add(objscis(i).Name)
                If objscis(i).Name = ColorName Then
                    idx = i
                End If
            Next
            Me.lblSystem._Item = ilist.ToArray()
            '
            If idx > -1 Then
                '渡された色がある場合
                .Text = objscis(idx).Name
                .Enabled = True
                Me.lblSystem.Text = objscis(idx).Name           'ItemLabel設定
                Me.lblSystem.Enabled = True
                Me.rdoSystem.Checked = True
            Else
                '無ければ、先頭の項目を選択
                If i > 1 Then
                    .SelectedIndex = 0
                    Me.lblSystem._SelectedIndex = 0
                End If
            End If
            .EndUpdate()
        End With
        '
        If Me.rdoWindows.Checked = False AndAlso Me.rdoSystem.Checked = False Then
            '存在しないKnownColorが渡された場合はシステム定義色の先頭を選択
            Me.rdoSystem.Checked = True
            Me.cmbSystem.Enabled = True
            Me.lblSystem.Enabled = True
        End If
    End Sub
    Private Sub SetColorFromName(ByVal ColorName As String)
        ' Every change of the preview driven by a list entry passes through here.
        Me.lblColor.BackColor = Color.FromName(ColorName)
    End Sub
    Private Sub rdoWindows_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoWindows.CheckedChanged
        Me.cmbWindows.Enabled = Me.rdoWindows.Checked
        Me.lblWindows.Enabled = Me.rdoWindows.Checked
        If Me.rdoWindows.Checked Then
            ' In selectable mode the visible combo holds the name; otherwise the label does.
            If Me.btnOK._IsSelectable Then
                Me.SetColorFromName(Me.cmbWindows.Text)
            Else
                Me.SetColorFromName(Me.lblWindows.Text)
            End If
        End If
    End Sub
    '
    Private Sub rdoSystem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoSystem.CheckedChanged
        Me.cmbSystem.Enabled = Me.rdoSystem.Checked
        Me.lblSystem.Enabled = Me.rdoSystem.Checked
        If Me.rdoSystem.Checked Then
            If Me.btnOK._IsSelectable Then
                Me.SetColorFromName(Me.cmbSystem.Text)
            Else
                Me.SetColorFromName(Me.lblSystem.Text)
            End If
        End If
    End Sub

    Private Sub cmb_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSystem.SelectedIndexChanged, cmbWindows.SelectedIndexChanged
        Dim cmb As ComboBox = DirectCast(sender, ComboBox)
        '
        If Me.btnOK._IsSelectable AndAlso cmb.Items.Count > 0 Then
            Me.SetColorFromName(cmb.Text)
        End If
    End Sub

    Private Sub lbl_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lblWindows.TextChanged, lblSystem.TextChanged
        Dim lbl As ItemLabel = DirectCast(sender, ItemLabel)
        ' Only label mode previews from label text, and a label with no item array is ignored.
        If Me.btnOK._IsSelectable = False AndAlso lbl._Item.Length > 0 Then
            Me.SetColorFromName(lbl.Text)
        End If
    End Sub
    Private Sub cmb_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbWindows.DrawItem, cmbSystem.DrawItem
        Dim cmb As ComboBox = DirectCast(sender, ComboBox)
        Dim itemText As String
        ' Index -1 is the combo's edit area, so it is drawn from the current text.
        If e.Index > -1 Then
            itemText = cmb.Items(e.Index).ToString
        Else
            itemText = cmb.Text
        End If
        '
        Dim clr As Color = Color.FromName(itemText)     'Color
        '
        'カラー表示
        Dim rc As New Rectangle(e.Bounds.Location, e.Bounds.Size)
        ' The swatch is a square as wide as the row is high. With a 16-pixel row at X 0, it covers
        ' X 0 to 15, and the text area starts at X 18 with its width reduced by 18.
        rc.Width = e.Bounds.Height
        Using brColor As New SolidBrush(clr)
            e.Graphics.FillRectangle(brColor, rc)
        End Using
        '
        'テキスト表示
        rc = e.Bounds
        rc.X += e.Bounds.Height + 2
        rc.Width -= e.Bounds.Height + 2
        ' A disabled combo, whose radio is unchecked, gets InactiveBorder behind the text instead
        ' of the normal or selection back color.
        If cmb.Enabled Then
            Using brBack As New SolidBrush(e.BackColor)
                e.Graphics.FillRectangle(brBack, rc)
            End Using
        Else
            Using brBack As New SolidBrush(SystemColors.InactiveBorder)
                e.Graphics.FillRectangle(brBack, rc)
            End Using
        End If
        e.DrawFocusRectangle()
        '
        Dim textSize As SizeF = TextRenderer.MeasureText(itemText, e.Font)
        '
        Using brText As New SolidBrush(e.ForeColor)
            ' Vertically centers the text: a 16-pixel row and a 13-pixel text height give a top
            ' offset of 1.5.
            e.Graphics.DrawString(itemText, e.Font, brText, rc.Left, rc.Top + (e.Bounds.Height - textSize.Height) / 2)
        End Using
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Setting DialogResult closes a form shown modally and hands OK to the caller, which then
        ' reads Color.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, cmbSystem.KeyDown, _
        cmbWindows.KeyDown, rdoSystem.KeyDown, rdoWindows.KeyDown, btnOK.KeyDown, btnCancel.KeyDown
        Dim cmb As ComboBox = TryCast(sender, ComboBox)
        Dim btn As Button = TryCast(sender, Button)
        '
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter on an open drop-down is left to the combo, so it can take the highlighted
                ' item without ending the dialog.
                If cmb IsNot Nothing AndAlso cmb.DroppedDown Then
                    'コンボボックスドロップダウン状態
                    Return
                End If
                ' Enter on a button is left alone, so Enter on Cancel never returns OK.
                If btn IsNot Nothing Then
                    Return
                End If
                Me.DialogResult = Windows.Forms.DialogResult.OK
                e.Handled = True                                            'キー操作処理済み
            Case Keys.Escape
                ' Escape from the form or any of these controls cancels the dialog.
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                e.Handled = True                                            'キー操作処理済み
        End Select
    End Sub
End Class
