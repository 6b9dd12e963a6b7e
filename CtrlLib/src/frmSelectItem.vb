''' <summary>
''' A modal pick-one-from-a-list dialog. The constructor fills the list box from a string array and
''' sizes the form from the widest item. It shows the current value and preselects the first item
''' equal to it, or else index 0. Once setup is done, each selection change copies the item text
''' into the "new" label. The OK button or the Enter key stores that label text and the selected
''' index and returns OK; Escape returns Cancel. With the color flag set, each row is owner-drawn
''' with a swatch whose color comes from the item text.
''' </summary>
Public Class frmSelectItem
    ''' <summary>
    ''' Result fields keep their defaults (Nothing and 0) unless FinishDialog runs, so callers
    ''' should read them only after an OK result.
    ''' </summary>
    Private Structure DialogData
        Dim Current As String
        Dim ResultTxt As String
        Dim ResultIdx As Integer
    End Structure
    Dim _DlgData As DialogData
    ''' <summary>
    ''' Until the constructor sets this flag, SelectedIndexChanged leaves lblNewData alone. This
    ''' keeps list setup from writing to the label.
    ''' </summary>
    Dim _fInitComplete As Boolean

    Public Sub New(ByVal sTitle As String, ByVal sCurrent As String, ByVal sItems() As String, Optional ByVal ColorFlag As Boolean = False)
        Dim i As Integer
        Dim tmpWidth As Integer
        Dim wItem As Integer

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Call InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Call lstItem.BeginUpdate()
        Call lstItem.Items.Clear()
        If ColorFlag Then
            lstItem.DrawMode = DrawMode.OwnerDrawFixed
        End If
        For i = 0 To sItems.Length - 1
            Call lstItem.Items.Add(sItems(i))

            ' Item width is the measured text plus the list margins. The color flag adds 29 px for
            ' the swatch. wItem keeps the maximum, which sets both the column width and the form
            ' width.
            tmpWidth = TextRenderer.MeasureText(sItems(i), lstItem.Font).Width + _
                                        lstItem.Margin.Left + lstItem.Margin.Right
            If ColorFlag Then
                tmpWidth = tmpWidth + 29
            End If
            If tmpWidth > wItem Then
                wItem = tmpWidth
            End If
        Next
        lstItem.ColumnWidth = wItem
        lstItem.EndUpdate()

        Call InitControlSize(wItem, sItems.Length)

        lblCurrentData.Text = sCurrent

        _DlgData = New DialogData
        _DlgData.Current = sCurrent

        _fInitComplete = True

        ' The match is an exact string comparison and the first hit wins. Selecting here fires
        ' SelectedIndexChanged, which fills lblNewData because the flag is already set.
        For i = 0 To sItems.Length - 1
            If sItems(i) = sCurrent Then
                lstItem.SelectedIndex = i
                Exit For
            End If
        Next

        If lstItem.SelectedIndex < 0 Then
            lstItem.SelectedIndex = 0
        End If

        ' With an empty title, the designer caption stays.
        If sTitle <> "" Then
            Me.Text = sTitle
        End If

    End Sub

    Private Sub InitControlSize(ByVal wItem As Integer, ByVal cntItem As Integer)
        Dim w_scrn As Integer
        Dim w_form As Integer
        Dim wCol As Integer
        Dim hList As Integer

        ' 画面の幅を取得
        w_scrn = Screen.GetBounds(Me).Width
        ' Up to 16 items use a single column at 27 px per item plus 4, with a floor of 112 for
        ' four or fewer. For example, 10 items give a 274 px list and a 454 px form, with the
        ' buttons placed 8 px below the group box.
        If cntItem <= 16 Then
            ' SingaleColumn
            w_form = wItem + 40
            If cntItem <= 4 Then
                hList = 112
            Else
                hList = 27 * cntItem + 4
            End If
            lstItem.Height = hList
            grpList.Height = hList + 12
            Me.Height = hList + 12 + 168
            btnOK.Top = grpList.Top + hList + 12 + 8
            btnCancel.Top = grpList.Top + hList + 12 + 8
            lstItem.MultiColumn = False
        Else
            ' MultiColumn
            wCol = CType(cntItem / 16, Integer) + 1
            w_form = wItem * wCol + 40
            lstItem.MultiColumn = True
        End If

        ' Width is clamped to at least 300 px and at most the screen width. When it is cut to the
        ' screen width, the list scrolls horizontally.
        If w_form < 300 Then
            w_form = 300
        End If

        If w_form > w_scrn Then
            ' 画面外にはみ出す位であれば、横スクロール可能とする
            w_form = w_scrn
            lstItem.HorizontalScrollbar = True
        End If

        Me.Width = w_form
        grpData.Width = w_form - 24
        lblCurrentData.Width = w_form - 100
        lblNewData.Width = w_form - 100

        grpList.Width = w_form - 24
        lstItem.Width = w_form - 32
        ' Each button takes half the form width minus 20, and Cancel starts 4 px right of center.
        btnOK.Width = CInt(w_form / 2) - 20
        btnCancel.Width = CInt(w_form / 2) - 20
        btnCancel.Left = CInt(w_form / 2) + 4
    End Sub

    ReadOnly Property ResultText() As String
        Get
            Return _DlgData.ResultTxt
        End Get
    End Property

    ReadOnly Property ResultIndex() As Integer
        Get
            Return _DlgData.ResultIdx
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Call FinishDialog()
    End Sub

    ''' <summary>
    ''' The result text comes from the mirrored label rather than from the list. Setting
    ''' DialogResult closes the modal form.
    ''' </summary>
    Private Sub FinishDialog()
        _DlgData.ResultTxt = lblNewData.Text
        _DlgData.ResultIdx = lstItem.SelectedIndex
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub lstItem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstItem.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Call FinishDialog()
                e.Handled = True
            Case Keys.Escape
                Me.DialogResult = DialogResult.Cancel
                e.Handled = True
        End Select
    End Sub


    ''' <summary>
    ''' Each wheel event moves exactly one item, whatever the Delta size. Upward means the previous
    ''' item. There is no wrap at either end, and no selection jumps to the first item.
    ''' </summary>
    Private Sub lstItem_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstItem.MouseWheel
        Dim i As Integer
        If lstItem.Items.Count < 1 Then
            Exit Sub
        End If

        i = lstItem.SelectedIndex
        If i < 0 Then
            i = 0
        Else
            If e.Delta > 0 Then
                i = i - 1
            Else
                i = i + 1
            End If
        End If

        If 0 <= i AndAlso i < lstItem.Items.Count Then
            lstItem.SelectedIndex = i
        End If
    End Sub


    Private Sub lstItem_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstItem.SelectedIndexChanged
        If _fInitComplete Then
            lblNewData.Text = lstItem.Text
        End If
    End Sub

    Private Sub lstItem_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstItem.DrawItem
        Dim clr As Color
        Dim ItemData As String
        Dim r As Rectangle
        Dim sz As SizeF
        If e.Index > -1 Then
            ItemData = lstItem.Items(e.Index).ToString
        Else
            ItemData = lstItem.Text
        End If
        ' The swatch color is parsed by name from the item text itself.
        clr = Color.FromName(ItemData)

        ' ----- 背景色を表示 --------
        r = e.Bounds
        r.Width = e.Bounds.Height
        Using br As New SolidBrush(clr)
            e.Graphics.FillRectangle(br, r)
        End Using

        ' ---- 文字列表示部分を塗りつぶし ---------
        r = e.Bounds
        ' The text area begins 2 px right of the square swatch, whose side equals the row height.
        r.X = r.X + (e.Bounds.Height + 2)
        r.Width = r.Width - (e.Bounds.Height + 2)
        If lstItem.Enabled Then
            Using br As New SolidBrush(e.BackColor)
                e.Graphics.FillRectangle(br, r)
            End Using
        Else
            Using br As New SolidBrush(SystemColors.InactiveBorder)
                e.Graphics.FillRectangle(br, r)
            End Using
        End If


        ' ----- フォーカス枠を表示 -------------
        e.DrawFocusRectangle()

        ' ----- 文字列表示 ------
        sz = TextRenderer.MeasureText(ItemData, e.Font)
        Using br As New SolidBrush(e.ForeColor)
            ' Text is centered vertically. For example, a 27 px row with 15 px text is drawn 6 px
            ' down.
            e.Graphics.DrawString(ItemData, e.Font, br, r.Left, r.Top + (e.Bounds.Height - sz.Height) / 2)
        End Using

    End Sub
End Class
