' Edits the settings of one drawn shape and previews it. Each value lives in two twin controls: an
' editable NumericUpDown or ComboBox, and a display-only label. SetInputStyle picks which twin is
' shown, and IsFocus tells the property getters which twin to read, while the setters write both.
' AllData gathers every value, plus the nested judge-condition control ucInfo, into a ShapeData
' and loads one back. The preview panel redraws a private ShapeData from the current values, can
' be dragged to move, resize or rotate the shape, and can show the colors and text of ucInfo's
' selected condition.
Imports System.ComponentModel

Public Class ShapeDataControl

    'フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。
    <Description("フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。")> _
    Public Event KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs)
    'フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。
    <Description("フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。")> _
    Public Event KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs)


    ''' <summary>
    ''' Fills every selector list before any value is read. The combo box and label of each pair get
    ''' the same list in the same order, so one index means the same item in both twins.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        LineWidth = 1
        ' These starting values (line width 1, 6 vertices, position 10,10) match the baseline
        ' checked in ShouldSerializeAllData.
        Vertices = 6
        X = 10
        Y = 10
        Me.Width = 20
        Me.Height = 20

        ' The Type property treats a list index as the ShapeType value, so this table's order
        ' decides which shape each entry selects.
        Dim lst As String() = ShapeData.GetShapeTypeStringTable
        With Me.cmbType
            .BeginUpdate()
            .Items.Clear()
            .Items.AddRange(lst)
            .EndUpdate()
        End With
        ' The label twin gets the same array, so Type reads the same answer whether or not focus
        ' mode is on.
        Me.lblType._Item = lst
        Me.lblType._SelectedIndex = 0

        With Me.cmbStartEdge
            .BeginUpdate()
            .Items.Clear()
            ' Enum.GetNames returns names in ascending value order, so index i in these edge lists
            ' is the i-th EdgeType by value.
            .Items.AddRange([Enum].GetNames(GetType(ShapeData.EdgeType)))
            .EndUpdate()
        End With

        With Me.cmbEndEdge
            .BeginUpdate()
            .Items.Clear()
            .Items.AddRange([Enum].GetNames(GetType(ShapeData.EdgeType)))
            .EndUpdate()
        End With

        Me.lblStartEdge._Item = [Enum].GetNames(GetType(ShapeData.EdgeType))
        Me.lblEndEdge._Item = [Enum].GetNames(GetType(ShapeData.EdgeType))

        With Me.cmbTextAlign
            .BeginUpdate()
            .Items.Clear()
            ' For ContentAlignment, value order is TopLeft, TopCenter, TopRight, MiddleLeft,
            ' MiddleCenter, MiddleRight, BottomLeft, BottomCenter, BottomRight. The
            ' index-to-alignment table in the TextAlign getter depends on this order.
            .Items.AddRange([Enum].GetNames(GetType(ContentAlignment)))
            .EndUpdate()
        End With
        Me.lblTextAlign._Item = [Enum].GetNames(GetType(ContentAlignment))

        ' Created here so AllData, DrawPreview and btnText_Click start with a text object even
        ' before AllData is ever set.
        _DefText = New DrawTextData

    End Sub

    <Description("CompareDrawInfoControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As CtrlLib.CompareDrawInfoControl
        Get
            ' Returns the embedded condition control itself, not a copy, so callers change the
            ' live control.
            Return ucInfo
        End Get
    End Property

#Region "データプロパティ"

    '==============================================================================
    '   概要　ShapeDataクラスを指定します。　
    '--------------------------------------------------------------------------------
    <Category("描画設定")> _
    <Browsable(False)> _
    <Description("ShapeDataクラスを指定します。")> _
    Public Property AllData() As ShapeData
        Get
            ' Builds a new ShapeData on every read, so each call costs a full gather and two Clone
            ' calls. Callers get a new object rather than the control's own _View and _DefText
            ' fields.
            Dim shp As New ShapeData
            With shp

                '判定条件（CompareDrawInfoControlで処理）
                .JudgeInfo = Me.ucInfo.AllData

                '表示条件
                If _View Is Nothing Then
                    ' Creates _View if it is still Nothing, so a read before anything has been set
                    ' still yields a view condition.
                    _View = New ValueCompare
                End If
                .ViewCondition = _View.Clone()

                .Comment = Me.Comment
                .Type = Me.Type
                .FillColor = Me.FillColor
                .LineColor = Me.LineColor
                .LineWidth = Me.LineWidth
                .Angle = Me.Angle
                .Vertices = Me.Vertices
                .StartEdge = Me.StartEdge
                .EndEdge = Me.EndEdge
                .X = Me.X
                .Y = Me.Y
                ' The control's own Width and Height belong to the UserControl, so the shape size
                ' is read from WidthShape and HeightShape instead.
                .Width = Me.WidthShape
                .Height = Me.HeightShape
                '通常テキスト
                If _DefText Is Nothing Then
                    _DefText = New DrawTextData
                End If
                .Text = _DefText.Clone()
                .ForeColor = Me.ForeColorShape
                .TextAlign = Me.TextAlign
                .XAdjust = Me.XAdjust
                .YAdjust = Me.YAdjust
            End With
            Return shp
        End Get
        Set(ByVal value As ShapeData)
            ' A Nothing value fails on the first member access. The view condition is cloned
            ' before being stored, so later edits to the caller's object do not reach _View.
            With value
                '判定条件（CompareDrawInfoControlで処理）
                Me.ucInfo.AllData = .JudgeInfo
                '表示条件
                _View = .ViewCondition.Clone()
                ' txtView and txtText only show the ToString summaries. The real data stays in
                ' _View and _DefText.
                Me.txtView.Text = _View.ToString

                Me.Comment = .Comment
                Me.Type = .Type
                Me.FillColor = .FillColor
                Me.LineColor = .LineColor
                Me.LineWidth = .LineWidth
                Me.Angle = .Angle
                Me.Vertices = .Vertices
                Me.StartEdge = .StartEdge
                Me.EndEdge = .EndEdge
                Me.X = .X
                Me.Y = .Y
                Me.WidthShape = .Width
                Me.HeightShape = .Height
                _DefText = .Text.Clone()
                Me.txtText.Text = _DefText.ToString()
                ' Hands the new text object to ucInfo as its DefaultText, the same step
                ' btnText_Click takes after the text is edited.
                Me.ucInfo.DefaultText = _DefText
                Me.ForeColorShape = .ForeColor
                Me.TextAlign = .TextAlign
                Me.XAdjust = .XAdjust
                Me.YAdjust = .YAdjust
            End With
        End Set
    End Property

    <DefaultValue("")> _
    <Browsable(False)> _
    Public Property Comment() As String
        Get
            Return Me.txtComment.Text
        End Get
        Set(ByVal value As String)
            Me.txtComment.Text = value
        End Set
    End Property

    <Browsable(False)> _
    <DefaultValue(GetType(ShapeData.ShapeType), "Rectangle")> _
    Public Property Type() As ShapeData.ShapeType
        Get
            ' Reads the index from whichever twin is active, then checks it against that twin's
            ' item count. An index of -1 (nothing selected) or past the end falls back to
            ' Rectangle.
            Dim i As Integer
            Dim n As Integer
            If IsFocus() Then
                i = cmbType.SelectedIndex
                n = cmbType.Items.Count()
            Else
                i = lblType._SelectedIndex
                n = lblType._Item.Length
            End If
            If i < 0 OrElse i >= n Then
                Return ShapeData.ShapeType.Rectangle
            End If
            Return i
        End Get
        Set(ByVal value As ShapeData.ShapeType)
            ' The enum value is used directly as a list index. A value outside the list makes the
            ' combo box's SelectedIndex throw.
            cmbType.SelectedIndex = value
            lblType._SelectedIndex = value
        End Set
    End Property

    <Browsable(False)> _
    <DefaultValue(GetType(Color), "Black")> _
    Public Property LineColor() As Color
        Get
            ' The line color is stored only as the back color of the swatch label, so it has no
            ' twin and ignores focus mode.
            Return lblViewLine.BackColor
        End Get
        Set(ByVal value As Color)
            Me.lblViewLine.BackColor = value
        End Set
    End Property

    <DefaultValue(1.0F)> _
    <Browsable(False)> _
    Public Property LineWidth() As Single
        Get
            ' A NumericUpDown holds a Decimal, which is narrowed to Single here. The label twin
            ' holds the value converted by DataConvert.Single2DoubleWord and is converted back
            ' when read.
            If IsFocus() Then
                Return numLineWidth.Value
            Else
                Return DataConvert.DoubleWord2Single(lblLineWidth._Data.Value)
            End If
        End Get
        Set(ByVal value As Single)
            ' Setting NumericUpDown.Value outside its Minimum and Maximum throws. The label is
            ' written only after that succeeds.
            Me.numLineWidth.Value = value
            Me.lblLineWidth._Data.Value = DataConvert.Single2DoubleWord(value)
        End Set
    End Property

    <Browsable(False)> _
    <DefaultValue(6)> _
    Public Property Vertices() As Integer
        Get
            If IsFocus() Then
                Return numVertices.Value
            Else
                ' Unlike LineWidth and Angle, integer properties are stored in the label's data
                ' with no conversion.
                Return lblVertices._Data.Value
            End If
        End Get
        Set(ByVal value As Integer)
            Me.numVertices.Value = value
            Me.lblVertices._Data.Value = value
        End Set
    End Property

    <Browsable(False)> _
    <DefaultValue(0.0F)> _
    Public Property Angle() As Single
        Get
            If IsFocus() Then
                Return numAngle.Value
            Else
                ' Same round trip as LineWidth: the label keeps the Single converted by
                ' DataConvert and turns it back to Single when read.
                Return DataConvert.DoubleWord2Single(lblAngle._Data.Value)
            End If
        End Get
        Set(ByVal value As Single)
            Me.numAngle.Value = value
            Me.lblAngle._Data.Value = DataConvert.Single2DoubleWord(value)
        End Set
    End Property

    <Browsable(False)> _
    <DefaultValue(GetType(ShapeData.EdgeType), "Normal")> _
    Public Property StartEdge() As ShapeData.EdgeType
        Get
            ' Same index check as Type. Out of range falls back to EdgeType.Normal.
            Dim i As Integer
            Dim n As Integer
            If IsFocus() Then
                i = cmbStartEdge.SelectedIndex
                n = cmbStartEdge.Items.Count()
            Else
                i = lblStartEdge._SelectedIndex
                n = lblStartEdge._Item.Length
            End If
            If i < 0 OrElse i >= n Then
                Return ShapeData.EdgeType.Normal
            End If
            Return i
        End Get
        Set(ByVal value As ShapeData.EdgeType)
            ' The enum value becomes the list index in both twins.
            Me.cmbStartEdge.SelectedIndex = value
            Me.lblStartEdge._SelectedIndex = value
        End Set
    End Property

    <DefaultValue(GetType(ShapeData.EdgeType), "Normal")> _
    <Browsable(False)> _
    Public Property EndEdge() As ShapeData.EdgeType
        Get
            Dim i As Integer
            Dim n As Integer
            If IsFocus() Then
                i = cmbEndEdge.SelectedIndex
                n = cmbEndEdge.Items.Count()
            Else
                i = lblEndEdge._SelectedIndex
                n = lblEndEdge._Item.Length
            End If
            If i < 0 OrElse i >= n Then
                Return ShapeData.EdgeType.Normal
            End If
            Return i
        End Get
        Set(ByVal value As ShapeData.EdgeType)
            Me.cmbEndEdge.SelectedIndex = value
            Me.lblEndEdge._SelectedIndex = value
        End Set
    End Property

    <DefaultValue(0)> _
    <Browsable(False)> _
    Public Property X() As Integer
        Get
            ' Position and size getters follow the same rule: the NumericUpDown in focus mode,
            ' otherwise the label's data value.
            If IsFocus() Then
                Return numX.Value
            Else
                Return lblX._Data.Value
            End If
        End Get
        Set(ByVal value As Integer)
            Me.numX.Value = value
            Me.lblX._Data.Value = value
        End Set
    End Property

    <DefaultValue(0)> _
    <Browsable(False)> _
    Public Property Y() As Integer
        Get
            If IsFocus() Then
                Return numY.Value
            Else
                Return lblY._Data.Value
            End If
        End Get
        Set(ByVal value As Integer)
            Me.numY.Value = value
            Me.lblY._Data.Value = value
        End Set
    End Property

    <Browsable(False)> _
    <DefaultValue(20)> _
    Public Property WidthShape() As Integer
        Get
            If IsFocus() Then
                Return numW.Value
            Else
                Return lblW._Data.Value
            End If
        End Get
        Set(ByVal value As Integer)
            Me.numW.Value = value
            Me.lblW._Data.Value = value
        End Set
    End Property

    <Browsable(False)> _
    <DefaultValue(20)> _
    Public Property HeightShape() As Integer
        Get
            If IsFocus() Then
                Return numH.Value
            Else
                Return lblH._Data.Value
            End If
        End Get
        Set(ByVal value As Integer)
            Me.numH.Value = value
            Me.lblH._Data.Value = value
        End Set
    End Property

    <Browsable(False)> _
    <DefaultValue(GetType(ContentAlignment), "MiddleCenter")> _
    Public Property TextAlign() As ContentAlignment
        Get
            Dim i As Integer
            Dim n As Integer
            ' Clamps the index instead of rejecting it: -1 becomes 0 (TopLeft). An index above the
            ' count becomes count minus one.
            If IsFocus() Then
                i = cmbTextAlign.SelectedIndex
                n = cmbTextAlign.Items.Count()
            Else
                i = lblTextAlign._SelectedIndex
                n = lblTextAlign._Item.Length
            End If
            If i > n Then
                i = n - 1
            End If
            If i < 0 Then
                i = 0
            End If
            ' Example: index 4 gives MiddleCenter, matching the fifth name that Enum.GetNames
            ' placed in the list.
            Select Case i
                Case 0
                    Return ContentAlignment.TopLeft
                Case 1
                    Return ContentAlignment.TopCenter
                Case 2
                    Return ContentAlignment.TopRight
                Case 3
                    Return ContentAlignment.MiddleLeft
                Case 4
                    Return ContentAlignment.MiddleCenter
                Case 5
                    Return ContentAlignment.MiddleRight
                Case 6
                    Return ContentAlignment.BottomLeft
                Case 7
                    Return ContentAlignment.BottomCenter
                Case 8
                    Return ContentAlignment.BottomRight
            End Select
            ' Reached only when the clamped index is 9 or more.
            Return ContentAlignment.MiddleCenter
        End Get
        Set(ByVal value As ContentAlignment)
            ' Selects by name text, not by index. For example MiddleCenter sets Text to
            ' "MiddleCenter" in both twins.
            Me.cmbTextAlign.Text = value.ToString()
            Me.lblTextAlign.Text = value.ToString()
        End Set
    End Property


    <Browsable(False)> _
    <DefaultValue(0)> _
    Public Property XAdjust() As Integer
        Get
            If IsFocus() Then
                Return numXAdjust.Value
            Else
                Return lblXAdjust._Data.Value
            End If
        End Get
        Set(ByVal value As Integer)
            Me.numXAdjust.Value = value
            Me.lblXAdjust._Data.Value = value
        End Set
    End Property

    <Browsable(False)> _
    <DefaultValue(0)> _
    Public Property YAdjust() As Integer
        Get
            If IsFocus() Then
                Return numYAdjust.Value
            Else
                Return lblYAdjust._Data.Value
            End If
        End Get
        Set(ByVal value As Integer)
            Me.numYAdjust.Value = value
            Me.lblYAdjust._Data.Value = value
        End Set
    End Property

    <Browsable(False)> _
    <DefaultValue(GetType(Color), "Black")> _
    Public Property ForeColorShape() As System.Drawing.Color
        Get
            ' Text color and fill color are kept as the foreground and background of the lblView
            ' sample label.
            Return Me.lblView.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me.lblView.ForeColor = value
        End Set
    End Property

    <Browsable(False)> _
    <DefaultValue(GetType(Color), "Lime")> _
    Public Property FillColor() As System.Drawing.Color
        Get
            Return Me.lblView.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me.lblView.BackColor = value
        End Set
    End Property

#End Region


#Region "メソッド"


    '==============================================================================
    '   概要　入力された値が正しいならばtrueを返します。　
    '   パラメータ　 fNoDeviceOK
    '                 デバイスデータ無しも許可する場合はtrue
    '   返り値　Boolean     True:正しい値,False:不正な値
    '--------------------------------------------------------------------------------
    Public Function IsInputOK(Optional ByVal fNoDeviceOK As Boolean = False) As Boolean

        ' Only a size of exactly zero is rejected here. The message box is shown before returning,
        ' so callers only need to act on the result.
        If Me.WidthShape = 0 Then
            MessageBox.Show(Me, "サイズ(幅)が0です。", "入力値チェック", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        If Me.HeightShape = 0 Then
            MessageBox.Show(Me, "サイズ(高さ)が0です。", "入力値チェック", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        '判定条件
        If Not Me.ucInfo.IsInputOK(fNoDeviceOK) Then
            Return False
        End If

        Return True
    End Function

    '==============================================================================
    '   概要　入力スタイルをfFocus=Trueならばボタン操作モード、Falseならただの表示に変更します。　
    '--------------------------------------------------------------------------------
    Public Sub SetInputStyle(ByVal fFocus As Boolean)
        ' True shows the editable twins and their input buttons and hides the labels. False does
        ' the reverse. btnComment is shown only when fFocus is False.
        btnComment._IsSelectable = fFocus
        btnComment.Visible = Not fFocus
        btnView._IsSelectable = fFocus

        ' IsFocus reads this flag, so it decides which twin every property getter reads from.
        chkPreviewDev._IsSelectable = fFocus

        cmbType.Visible = fFocus
        lblType.Visible = Not fFocus
        btnLineColor._IsSelectable = fFocus

        numLineWidth.Visible = fFocus
        lblLineWidth.Visible = Not fFocus
        btnLineWidth.Visible = fFocus

        numVertices.Visible = fFocus
        lblVertices.Visible = Not fFocus
        btnVertices.Visible = fFocus

        numAngle.Visible = fFocus
        lblAngle.Visible = Not fFocus
        btnAngle.Visible = fFocus

        cmbStartEdge.Visible = fFocus
        lblStartEdge.Visible = Not fFocus

        cmbEndEdge.Visible = fFocus
        lblEndEdge.Visible = Not fFocus

        numX.Visible = fFocus
        lblX.Visible = Not fFocus
        btnX.Visible = fFocus

        numY.Visible = fFocus
        lblY.Visible = Not fFocus
        btnY.Visible = fFocus

        numW.Visible = fFocus
        lblW.Visible = Not fFocus
        btnW.Visible = fFocus

        numH.Visible = fFocus
        lblH.Visible = Not fFocus
        btnH.Visible = fFocus

        cmbTextAlign.Visible = fFocus
        lblTextAlign.Visible = Not fFocus

        numXAdjust.Visible = fFocus
        lblXAdjust.Visible = Not fFocus
        btnXAdjust.Visible = fFocus

        numYAdjust.Visible = fFocus
        lblYAdjust.Visible = Not fFocus
        btnYAdjust.Visible = fFocus

        btnText._IsSelectable = fFocus
        btnFill._IsSelectable = fFocus
        btnFore._IsSelectable = fFocus

        ' ucInfo switches its own input style to the same mode.
        ucInfo.SetInputStyle(fFocus)

        chkPreviewDev._IsSelectable = fFocus

    End Sub

    Private Function IsFocus() As Boolean
        ' Reuses the preview check box's selectable flag as the focus-mode flag, because
        ' SetInputStyle always sets it to fFocus.
        Return Me.chkPreviewDev._IsSelectable
    End Function

    ''' <summary>
    ''' Copies the current values into _PrevShape and draws them on the preview panel. Nothing is
    ''' drawn until the first Paint has created _PrevShape.
    ''' </summary>
    Private Sub DrawPreview()
        If _PrevShape Is Nothing Then
            Exit Sub
        End If

        With _PrevShape
            .Type = Me.Type
            .LineColor = Me.LineColor
            .LineWidth = Me.LineWidth
            .Angle = Me.Angle
            .Vertices = Me.Vertices
            .StartEdge = Me.StartEdge
            .EndEdge = Me.EndEdge
            .X = Me.X
            .Y = Me.Y
            .Width = Me.WidthShape
            .Height = Me.HeightShape
            .TextAlign = Me.TextAlign
            .XAdjust = Me.XAdjust
            .YAdjust = Me.YAdjust


            ' Uses the control's own colors and text when device preview is off or ucInfo has no
            ' conditions. Otherwise it shows the colors and selected text of ucInfo's current
            ' condition.
            If Not Me.chkPreviewDev.Checked OrElse Me.ucInfo.AllData.Count < 1 Then
                .FillColor = Me.FillColor
                .Text = _DefText.Clone()
                .ForeColor = Me.ForeColorShape
            Else
                .FillColor = Me.ucInfo.lblView.BackColor
                .Text = Me.ucInfo.GetSelectedText()
                .ForeColor = Me.ucInfo.lblView.ForeColor
            End If

            ' Called after every field is copied and before the size is measured.
            .CheckStatus()


            ' Measures the shape with its text, then shifts only the preview copy so it fits
            ' inside the panel. X and Y are treated as the center. The control's own X and Y stay
            ' the same.
            Dim sz As Size
            Using g As Graphics = Me.pnlPreview.CreateGraphics
                sz = .GetSizeWithText(g)
            End Using
            Dim locX As Integer = .X + sz.Width \ 2
            Dim locY As Integer = .Y + sz.Height \ 2
            ' Example: panel width 100, measured width 40, X 90. Then locX = 110, which is more
            ' than 99, so X becomes 99 - 20 = 79.
            If locX > Me.pnlPreview.Width - 1 Then
                .X = Me.pnlPreview.Width - 1 - (locX - .X)
            End If
            If locY > Me.pnlPreview.Height - 1 Then
                .Y = Me.pnlPreview.Height - 1 - (locY - .Y)
            End If
            locX = .X - sz.Width \ 2
            locY = .Y - sz.Height \ 2
            ' Checked after the right and bottom shift. A shape wider than the panel ends up with
            ' its left edge at 0.
            If locX < 0 Then
                .X = sz.Width \ 2
            End If
            If locY < 0 Then
                .Y = sz.Height \ 2
            End If

            ' A second Graphics is created for drawing, after the position has been adjusted.
            Using g As Graphics = Me.pnlPreview.CreateGraphics
                .Draw(g)
            End Using

        End With

    End Sub

#End Region

#Region "イベント"


    ''' <summary>
    ''' Overridable entry points for raising the events, for use by this class and subclasses.
    ''' </summary>
    Protected Overridable Sub OnKeyDownOK(ByVal e As EventArgs)
        RaiseEvent KeyDownOK(Me, e)
    End Sub
    Protected Overridable Sub OnKeyDownCancel(ByVal e As EventArgs)
        RaiseEvent KeyDownCancel(Me, e)
    End Sub

    ''' <summary>
    ''' Chooses between two color pickers. fTypeNormal = fKeyDown acts as an equality test. With the
    ''' Normal style and no Shift or Ctrl, the flags differ, so the dialog from
    ''' EditStyle.GetColorDialog opens. Holding Shift or Ctrl opens frmSelectColor instead. With
    ''' other styles the choice is reversed.
    ''' </summary>
    Private Sub btnLineColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLineColor.Click
        Dim fTypeNormal As Boolean = False
        Dim fKeyDown As Boolean = False
        If EditStyle.ColorSelType = EditStyle.ColorSelection.Normal Then
            fTypeNormal = True
        End If
        If KeyState.IsShift() OrElse KeyState.IsCtrl Then
            fKeyDown = True
        End If

        If fTypeNormal = fKeyDown Then

            ' The custom picker gets the focus mode as its second argument. It is disposed here.
            With New frmSelectColor(Me.lblViewLine.BackColor, IsFocus())
                .Text = "線色の選択"
                If .ShowDialog(Me) = DialogResult.OK Then
                    Me.lblViewLine.BackColor = .Color
                End If
                .Dispose()
            End With
        Else

            ' The dialog from GetColorDialog is used as returned and is not disposed here.
            With EditStyle.GetColorDialog()
                .Color = lblViewLine.BackColor
                If .ShowDialog(Me) = DialogResult.OK Then
                    Me.lblViewLine.BackColor = .Color
                End If
            End With

        End If

    End Sub

    ''' <summary>
    ''' Same picker choice as btnLineColor_Click, applied to the fill color (lblView's back color).
    ''' </summary>
    Private Sub btnFill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFill.Click

        Dim fTypeNormal As Boolean = False
        Dim fKeyDown As Boolean = False
        If EditStyle.ColorSelType = EditStyle.ColorSelection.Normal Then
            fTypeNormal = True
        End If
        If KeyState.IsShift() OrElse KeyState.IsCtrl Then
            fKeyDown = True
        End If

        If fTypeNormal = fKeyDown Then

            With New frmSelectColor(Me.lblView.BackColor, IsFocus)
                .Text = "塗りつぶし色の選択"
                If .ShowDialog(Me) = DialogResult.OK Then
                    Me.lblView.BackColor = .Color
                End If
                .Dispose()
            End With
        Else

            With EditStyle.GetColorDialog()
                .Color = Me.lblView.BackColor
                If .ShowDialog(Me) = DialogResult.OK Then
                    Me.lblView.BackColor = .Color
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Same picker choice, applied to the text color (lblView's fore color).
    ''' </summary>
    Private Sub btnFore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFore.Click

        Dim fTypeNormal As Boolean = False
        Dim fKeyDown As Boolean = False
        If EditStyle.ColorSelType = EditStyle.ColorSelection.Normal Then
            fTypeNormal = True
        End If
        If KeyState.IsShift() OrElse KeyState.IsCtrl Then
            fKeyDown = True
        End If

        If fTypeNormal = fKeyDown Then

            With New frmSelectColor(Me.lblView.ForeColor, IsFocus())
                .Text = "文字色の選択"
                If .ShowDialog(Me) = DialogResult.OK Then
                    Me.lblView.ForeColor = .Color
                End If
                .Dispose()
            End With
        Else

            With EditStyle.GetColorDialog()
                .Color = Me.lblView.ForeColor
                If .ShowDialog(Me) = DialogResult.OK Then
                    Me.lblView.ForeColor = .Color
                End If
            End With
        End If
    End Sub

    '入力ダイアログ表示
    Private Sub btnLineWidth_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnLineWidth.Click, btnVertices.Click, btnAngle.Click, btnX.Click, btnY.Click, _
        btnW.Click, btnH.Click, btnXAdjust.Click, btnYAdjust.Click
        Dim dat As DataLabel
        Dim num As NumericUpDown

        ' One handler serves every numeric input button. The button's Name picks the label and
        ' NumericUpDown pair. CType throws if the sender is not an UnselectButton.
        Dim name As String = CType(sender, UnselectButton).Name
        Select Case name
            Case "btnLineWidth"
                dat = lblLineWidth
                num = numLineWidth
            Case "btnVertices"
                dat = lblVertices
                num = numVertices
            Case "btnAngle"
                dat = lblAngle
                num = numAngle
            Case "btnX"
                dat = lblX
                num = numX
            Case "btnY"
                dat = lblY
                num = numY
            Case "btnW"
                dat = lblW
                num = numW
            Case "btnH"
                dat = lblH
                num = numH
            Case "btnXAdjust"
                dat = lblXAdjust
                num = numXAdjust
            Case "btnYAdjust"
                dat = lblYAdjust
                num = numYAdjust
            Case Else
                ' An unknown button name leaves without doing anything, so dat and num are never
                ' used unset.
                Exit Sub
        End Select

        With dat
            ' Loads the NumericUpDown's text into the label's data before the input step. When
            ' InputValueAndWriteToPLC returns True, the label's text is copied back to the
            ' NumericUpDown so the twins agree.
            ._Data.SetValue(num.Text)
            If ._Data.InputValueAndWriteToPLC(Me) Then
                num.Text = .Text
            End If
        End With

    End Sub

    Private Sub btnComment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnComment.Click
        ' The comment dialog uses the text box's MaxLength as its limit, so the dialog cannot
        ' return a longer name than the box accepts.
        With New frmInputText2("図形の名称入力", txtComment.Text, txtComment.MaxLength)
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtComment.Text = .ResultText
            End If
            .Close()
            .Dispose()
        End With

    End Sub

    Private Sub btnText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnText.Click

        ' _DefText is recreated if it is Nothing, so the dialog always has an object to edit.
        If _DefText Is Nothing Then
            _DefText = New DrawTextData
        End If
        With New frmDrawTextDataDialog(_DefText, IsFocus)
            If .ShowDialog(Me) = DialogResult.OK Then
                ' The dialog result is written into the existing _DefText through CoptyTo. Then
                ' the summary and ucInfo's DefaultText are refreshed.
                .ucDraw.AllData.CoptyTo(_DefText)
                Me.txtText.Text = _DefText.ToString()
                ucInfo.DefaultText = _DefText
            End If
            .Close()
            .Dispose()
        End With

    End Sub

    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click

        'クラスオブジェクトがない場合は生成する
        If _View Is Nothing Then
            _View = New ValueCompare
        End If

        ' The dialog gets the current _View. Only on OK is its result cloned back into _View and
        ' the summary refreshed.
        With New frmValueCompareDialog(_View, IsFocus())
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                _View = ._Ctrl.AllData.Clone()
                Me.txtView.Text = _View.ToString()
            End If
            .Close()
            .Dispose()
        End With

    End Sub

    Private Sub pnlPreview_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPreview.Paint
        ' The first Paint creates _PrevShape. Until then, DrawPreview and
        ' chkPreviewDev_CheckedChanged do nothing.
        If _PrevShape Is Nothing Then
            _PrevShape = New ShapeData
        End If

        DrawPreview()
    End Sub

    Private Sub chkPreviewDev_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPreviewDev.CheckedChanged
        ' Does nothing before the first Paint. Once the preview exists, checking the box makes
        ' ucInfo's color and text changes repaint the preview, and unchecking removes those
        ' handlers. Every check adds a handler and every uncheck removes one.
        If Not _PrevShape Is Nothing Then
            If Me.chkPreviewDev.Checked Then
                AddHandler Me.ucInfo.lblView.BackColorChanged, AddressOf ForPreview_ValueChanged
                AddHandler Me.ucInfo.lblView.ForeColorChanged, AddressOf ForPreview_ValueChanged
                AddHandler Me.ucInfo.txtText.TextChanged, AddressOf ForPreview_ValueChanged
            Else
                RemoveHandler Me.ucInfo.lblView.BackColorChanged, AddressOf ForPreview_ValueChanged
                RemoveHandler Me.ucInfo.lblView.ForeColorChanged, AddressOf ForPreview_ValueChanged
                RemoveHandler Me.ucInfo.txtText.TextChanged, AddressOf ForPreview_ValueChanged
            End If
            Me.pnlPreview.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Any change to a value that the preview uses, in either twin, repaints the panel.
    ''' </summary>
    Private Sub ForPreview_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles numAngle.ValueChanged, numLineWidth.ValueChanged, lblLineWidth.TextChanged, _
        lblAngle.TextChanged, lblVertices.TextChanged, _
        numVertices.ValueChanged, lblViewLine.BackColorChanged, cmbStartEdge.SelectedIndexChanged, _
        lblStartEdge.TextChanged, cmbEndEdge.SelectedIndexChanged, lblEndEdge.TextChanged, _
        numX.ValueChanged, lblX.TextChanged, numY.ValueChanged, lblY.TextChanged, numW.ValueChanged, _
        lblW.TextChanged, numH.ValueChanged, lblH.TextChanged, cmbTextAlign.SelectedIndexChanged, _
        lblTextAlign.TextChanged, numXAdjust.ValueChanged, lblXAdjust.TextChanged, numYAdjust.ValueChanged, lblYAdjust.TextChanged, cmbType.SelectedIndexChanged, _
        lblType.TextChanged

        Me.pnlPreview.Invalidate()

    End Sub

    Private Sub ForPreview_ValueChanged2(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles lblView.ForeColorChanged, txtText.TextChanged, lblView.BackColorChanged

        ' These are the control's own fill color, text color and text. While device preview is on,
        ' DrawPreview does not use them, so no repaint is needed.
        If Not Me.chkPreviewDev.Checked Then
            Me.pnlPreview.Invalidate()
        End If
    End Sub

    Private Sub cmbType_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmbType.SelectedIndexChanged, cmbType.TextChanged

        ' Skipped while the list is empty or no text is showing, such as during the Clear and
        ' AddRange steps in the constructor.
        If Me.cmbType.Items.Count < 1 Then
            Exit Sub
        End If
        If Me.cmbType.Text = "" Then
            Exit Sub
        End If

        ChangeEnabledByType()

    End Sub

    Private Sub lblType_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles lblType.TextChanged
        ' Same guard for the label twin, so a type change in either twin updates which inputs are
        ' enabled.
        If Me.lblType._Item.Length < 1 Then
            Exit Sub
        End If
        If Me.lblType.Text = "" Then
            Exit Sub
        End If

        ChangeEnabledByType()
    End Sub
    ''' <summary>
    ''' Enables only the inputs that matter for the current Type. Vertex count is for Polygon only.
    ''' The line types (HLine, VLine, LLine) disable the separate line color and rename the fill
    ''' button "線色" (line color). The edge options are only for the pipe types.
    ''' </summary>
    Private Sub ChangeEnabledByType()


        Select Case Me.Type
            Case ShapeData.ShapeType.Polygon
                Label4.Enabled = True
                numVertices.Enabled = True
                lblVertices.Enabled = True
                btnVertices.Enabled = True
            Case Else
                Label4.Enabled = False
                numVertices.Enabled = False
                lblVertices.Enabled = False
                btnVertices.Enabled = False
        End Select

        Select Case Me.Type
            Case ShapeData.ShapeType.HLine, ShapeData.ShapeType.VLine, ShapeData.ShapeType.LLine
                Label2.Enabled = False
                Me.lblViewLine.Enabled = False
                btnLineColor.Enabled = False
                btnFill.Text = "線色"
            Case Else
                Label2.Enabled = True
                Me.lblViewLine.Enabled = True
                btnLineColor.Enabled = True
                btnFill.Text = "塗りつぶし色"
        End Select


        Select Case Me.Type
            Case ShapeData.ShapeType.HPipe, ShapeData.ShapeType.VPipe, _
                ShapeData.ShapeType.LPipe, ShapeData.ShapeType.TPipe, _
                ShapeData.ShapeType.TPipe2, ShapeData.ShapeType.XPipe, _
                ShapeData.ShapeType.XPipe2
                Me.Label6.Enabled = True
                Me.Label7.Enabled = True
                Me.Label8.Enabled = True
                cmbStartEdge.Enabled = True
                lblStartEdge.Enabled = True
                cmbEndEdge.Enabled = True
                lblEndEdge.Enabled = True
            Case Else
                Me.Label6.Enabled = False
                Me.Label7.Enabled = False
                Me.Label8.Enabled = False
                Me.cmbStartEdge.Enabled = False
                lblStartEdge.Enabled = False
                cmbEndEdge.Enabled = False
                Me.lblEndEdge.Enabled = False
        End Select
    End Sub


    ''' <summary>
    ''' Drag state for mouse editing on the preview panel. It holds the values at mouse-down and
    ''' which of the three modes is active.
    ''' </summary>
    Private _Edit As MouseEditInformation

    Private Structure MouseEditInformation
        Public StartLoc As Point
        Public StartX As Integer
        Public StartY As Integer
        Public StartW As Integer
        Public StartH As Integer
        Public StartAngle As Single

        ''' <summary>
        ''' At most one of these flags is set, chosen in pnlPreview_MouseDown.
        ''' </summary>
        Public fMoving As Boolean
        Public fResizing As Boolean
        Public fRotation As Boolean
    End Structure


    ''' <summary>
    ''' Starts a drag only with the left button and only when no drag is running. The start values
    ''' are saved first so LostFocus can restore them.
    ''' </summary>
    Private Sub pnlPreview_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPreview.MouseDown
        If e.Button <> System.Windows.Forms.MouseButtons.Left Then
            Exit Sub
        End If
        If _Edit.fMoving Then
            Exit Sub
        End If
        If _Edit.fResizing Then
            Exit Sub
        End If
        If _Edit.fRotation Then
            Exit Sub
        End If

        _Edit.StartLoc = e.Location
        _Edit.StartX = X
        _Edit.StartY = Y
        _Edit.StartW = WidthShape
        _Edit.StartH = HeightShape
        _Edit.StartAngle = Angle

        ' Shift resizes and Ctrl rotates. Without either key the shape is moved. Shift wins if
        ' both are held.
        If KeyState.IsShift Then
            _Edit.fResizing = True
        ElseIf KeyState.IsCtrl Then
            _Edit.fRotation = True
        Else
            _Edit.fMoving = True
        End If
    End Sub

    Private Sub pnlPreview_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPreview.MouseMove
        If e.Button <> System.Windows.Forms.MouseButtons.Left Then
            Exit Sub
        End If

        ' Moving adds the mouse offset from the press point to the saved X and Y. Example: press
        ' at (50,50), move to (60,45), start X,Y (10,10): the new X,Y is (20,5).
        If _Edit.fMoving Then
            Dim diffLoc As Point
            diffLoc.X = e.Location.X - _Edit.StartLoc.X
            diffLoc.Y = e.Location.Y - _Edit.StartLoc.Y
            X = _Edit.StartX + diffLoc.X
            Y = _Edit.StartY + diffLoc.Y
        ElseIf _Edit.fResizing Then
            Dim diffSize As Size
            diffSize.Width = e.Location.X - _Edit.StartLoc.X
            diffSize.Height = e.Location.Y - _Edit.StartLoc.Y
            ' A width or height that would be zero or less is skipped, so the last positive size
            ' stays.
            If _Edit.StartW + diffSize.Width > 0 Then
                WidthShape = _Edit.StartW + diffSize.Width
            End If
            If _Edit.StartH + diffSize.Height > 0 Then
                HeightShape = _Edit.StartH + diffSize.Height
            End If
        ElseIf _Edit.fRotation Then
            ' The angle comes from the pointer's direction measured from the saved shape X and Y,
            ' not from the press point. It is cut to tenths of a degree. Example: 10 right and 10
            ' down gives atan2 π/4, which is 450 tenths, so 45.0.
            Dim tmp As Single
            tmp = Math.Floor(Math.Atan2(e.Location.Y - _Edit.StartY, _
                                        e.Location.X - _Edit.StartX) * 1800 / Math.PI)
            tmp = tmp / 10
            ' Adds the angle to the starting angle and wraps the sum once. A start of 340 plus 45
            ' gives 385, which becomes 25. Sums between -360 and 360 are kept as they are.
            If _Edit.StartAngle + tmp > 360 Then
                Angle = _Edit.StartAngle + tmp - 360
            ElseIf _Edit.StartAngle + tmp < -360 Then
                Angle = _Edit.StartAngle + tmp + 360
            Else
                Angle = _Edit.StartAngle + tmp
            End If
        End If
    End Sub

    Private Sub pnlPreview_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPreview.MouseUp
        If e.Button <> System.Windows.Forms.MouseButtons.Left Then
            Exit Sub
        End If

        ' Releasing the left button ends any mode. The values already set during the drag stay.
        _Edit.fMoving = False
        _Edit.fResizing = False
        _Edit.fRotation = False
    End Sub

    ''' <summary>
    ''' If focus is lost mid-drag, the running drag is undone by restoring the values saved at
    ''' mouse-down, and every drag flag is cleared.
    ''' </summary>
    Private Sub DrawInformationControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        If _Edit.fMoving Then
            X = _Edit.StartX
            Y = _Edit.StartY
        End If
        If _Edit.fResizing Then
            WidthShape = _Edit.StartW
            HeightShape = _Edit.StartH
        End If
        If _Edit.fRotation Then
            Angle = _Edit.StartAngle
        End If

        _Edit.fMoving = False
        _Edit.fResizing = False
        _Edit.fRotation = False
    End Sub


    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles btnFill.KeyDown, btnLineColor.KeyDown, btnText.KeyDown, _
        btnAngle.KeyDown, btnLineWidth.KeyDown, btnVertices.KeyDown, _
        btnW.KeyDown, btnH.KeyDown, btnY.KeyDown, btnX.KeyDown, btnXAdjust.KeyDown, btnYAdjust.KeyDown, _
        numAngle.KeyDown, numLineWidth.KeyDown, numVertices.KeyDown, _
        numX.KeyDown, numY.KeyDown, numW.KeyDown, numH.KeyDown, numXAdjust.KeyDown, numYAdjust.KeyDown, _
        cmbStartEdge.KeyDown, cmbEndEdge.KeyDown, cmbTextAlign.KeyDown, txtComment.KeyDown, btnComment.KeyDown, _
        txtText.KeyDown, txtView.KeyDown, cmbType.KeyDown, btnFore.KeyDown, chkPreviewDev.KeyDown
        ' Enter raises KeyDownOK and Escape raises KeyDownCancel. Both are marked handled so the
        ' key stops here.
        Select Case e.KeyCode
            Case Keys.Enter
                ' For a sender derived from Button, Enter returns without raising KeyDownOK or
                ' marking the key handled.
                If TypeOf (sender) Is Button Then
                    Exit Sub
                End If
                OnKeyDownOK(New EventArgs)
                e.Handled = True
            Case Keys.Escape
                OnKeyDownCancel(New EventArgs)
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Passes the embedded condition control's OK and Cancel keys on as this control's own events,
    ''' with empty arguments.
    ''' </summary>
    Private Sub UserControlOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucInfo.KeyDownOK
        OnKeyDownOK(EventArgs.Empty)
    End Sub

    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucInfo.KeyDownCancel
        OnKeyDownCancel(EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Follows the designer's ShouldSerialize naming pattern. It returns False only when every
    ''' gathered value equals this baseline, and any difference means the property is saved. Each
    ''' call builds a full AllData.
    ''' </summary>
    Private Function ShouldSerializeAllData() As Boolean
        Dim n As ShapeData = Me.AllData
        If n.JudgeInfo.Count = 0 _
        AndAlso Not n.ViewCondition.Use _
        AndAlso n.ViewCondition.Device = "" _
        AndAlso n.ViewCondition.JudgeValue = 0 _
        AndAlso n.ViewCondition.JudgeType = ValueCompare.Matching.Equal _
        AndAlso n.ViewCondition.ValueType = ValueCompare.DataType.INT16 _
        AndAlso n.ViewCondition.Value = 0 _
        AndAlso n.Comment = "" _
        AndAlso n.Type = ShapeData.ShapeType.Rectangle _
        AndAlso n.FillColor.Equals(Color.White) _
        AndAlso n.LineColor.Equals(Color.Black) _
        AndAlso n.LineWidth = 1.0F _
        AndAlso n.Angle = 0.0F _
        AndAlso n.Vertices = 6 _
        AndAlso n.StartEdge = ShapeData.EdgeType.Normal _
        AndAlso n.EndEdge = ShapeData.EdgeType.Normal _
        AndAlso n.X = 10 _
        AndAlso n.Y = 10 _
        AndAlso n.Width = 20 _
        AndAlso n.Height = 20 _
        AndAlso n.Text.EqualsValue(New DrawTextData) _
        AndAlso n.ForeColor.Equals(Color.Black) _
        AndAlso n.TextAlign = ContentAlignment.MiddleCenter _
        AndAlso n.XAdjust = 0 _
        AndAlso n.YAdjust = 0 Then
            Return False
        End If
        Return True
    End Function

    Private Sub ResetAllData()
        ' The designer's Reset pattern: loads a new ShapeData through the AllData setter, so every
        ' twin and ucInfo are rewritten.
        Me.AllData = New ShapeData
    End Sub

#End Region

    ''' <summary>
    ''' Display condition. It is created when first needed and replaced only by clones from AllData
    ''' or the view dialog.
    ''' </summary>
    Private _View As ValueCompare
    ''' <summary>
    ''' Preview copy created by the first Paint. DrawPreview overwrites its fields and may shift its
    ''' X and Y to fit the panel.
    ''' </summary>
    Private _PrevShape As ShapeData
    ''' <summary>
    ''' Default text shared with ucInfo through its DefaultText. The AllData getter returns a clone
    ''' of it.
    ''' </summary>
    Private _DefText As DrawTextData

End Class
