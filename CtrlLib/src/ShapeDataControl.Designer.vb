<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShapeDataControl
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.grpFixed = New System.Windows.Forms.GroupBox()
        Me.numH = New System.Windows.Forms.NumericUpDown()
        Me.numW = New System.Windows.Forms.NumericUpDown()
        Me.numY = New System.Windows.Forms.NumericUpDown()
        Me.numYAdjust = New System.Windows.Forms.NumericUpDown()
        Me.numXAdjust = New System.Windows.Forms.NumericUpDown()
        Me.numX = New System.Windows.Forms.NumericUpDown()
        Me.numVertices = New System.Windows.Forms.NumericUpDown()
        Me.numAngle = New System.Windows.Forms.NumericUpDown()
        Me.numLineWidth = New System.Windows.Forms.NumericUpDown()
        Me.cmbEndEdge = New System.Windows.Forms.ComboBox()
        Me.cmbTextAlign = New System.Windows.Forms.ComboBox()
        Me.cmbStartEdge = New System.Windows.Forms.ComboBox()
        Me.cmbType = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblViewLine = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.grpDefault = New System.Windows.Forms.GroupBox()
        Me.txtText = New System.Windows.Forms.TextBox()
        Me.lblView = New System.Windows.Forms.Label()
        Me.grpDevice = New System.Windows.Forms.GroupBox()
        Me.pnlPreview = New System.Windows.Forms.Panel()
        Me.lblDummy = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.txtView = New System.Windows.Forms.TextBox()
        Me.btnView = New CtrlLib.UnselectButton()
        Me.btnComment = New CtrlLib.UnselectButton()
        Me.chkPreviewDev = New CtrlLib.UnselectCheck()
        Me.ucInfo = New CtrlLib.CompareDrawInfoControl()
        Me.btnText = New CtrlLib.UnselectButton()
        Me.btnFore = New CtrlLib.UnselectButton()
        Me.btnFill = New CtrlLib.UnselectButton()
        Me.btnH = New CtrlLib.UnselectButton()
        Me.btnW = New CtrlLib.UnselectButton()
        Me.btnLineColor = New CtrlLib.UnselectButton()
        Me.btnYAdjust = New CtrlLib.UnselectButton()
        Me.btnXAdjust = New CtrlLib.UnselectButton()
        Me.btnY = New CtrlLib.UnselectButton()
        Me.btnX = New CtrlLib.UnselectButton()
        Me.btnVertices = New CtrlLib.UnselectButton()
        Me.btnAngle = New CtrlLib.UnselectButton()
        Me.btnLineWidth = New CtrlLib.UnselectButton()
        Me.lblH = New CtrlLib.DataLabel()
        Me.lblW = New CtrlLib.DataLabel()
        Me.lblYAdjust = New CtrlLib.DataLabel()
        Me.lblXAdjust = New CtrlLib.DataLabel()
        Me.lblY = New CtrlLib.DataLabel()
        Me.lblX = New CtrlLib.DataLabel()
        Me.lblVertices = New CtrlLib.DataLabel()
        Me.lblAngle = New CtrlLib.DataLabel()
        Me.lblLineWidth = New CtrlLib.DataLabel()
        Me.lblEndEdge = New CtrlLib.ItemLabel()
        Me.lblTextAlign = New CtrlLib.ItemLabel()
        Me.lblStartEdge = New CtrlLib.ItemLabel()
        Me.lblType = New CtrlLib.ItemLabel()
        Me.tipDraw = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpFixed.SuspendLayout()
        CType(Me.numH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numYAdjust, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numXAdjust, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numVertices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numAngle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numLineWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDefault.SuspendLayout()
        Me.grpDevice.SuspendLayout()
        Me.pnlPreview.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpFixed
        '
        Me.grpFixed.Controls.Add(Me.numH)
        Me.grpFixed.Controls.Add(Me.numW)
        Me.grpFixed.Controls.Add(Me.numY)
        Me.grpFixed.Controls.Add(Me.numYAdjust)
        Me.grpFixed.Controls.Add(Me.numXAdjust)
        Me.grpFixed.Controls.Add(Me.numX)
        Me.grpFixed.Controls.Add(Me.numVertices)
        Me.grpFixed.Controls.Add(Me.numAngle)
        Me.grpFixed.Controls.Add(Me.numLineWidth)
        Me.grpFixed.Controls.Add(Me.btnH)
        Me.grpFixed.Controls.Add(Me.btnW)
        Me.grpFixed.Controls.Add(Me.btnLineColor)
        Me.grpFixed.Controls.Add(Me.btnYAdjust)
        Me.grpFixed.Controls.Add(Me.btnXAdjust)
        Me.grpFixed.Controls.Add(Me.btnY)
        Me.grpFixed.Controls.Add(Me.btnX)
        Me.grpFixed.Controls.Add(Me.btnVertices)
        Me.grpFixed.Controls.Add(Me.btnAngle)
        Me.grpFixed.Controls.Add(Me.btnLineWidth)
        Me.grpFixed.Controls.Add(Me.cmbEndEdge)
        Me.grpFixed.Controls.Add(Me.cmbTextAlign)
        Me.grpFixed.Controls.Add(Me.cmbStartEdge)
        Me.grpFixed.Controls.Add(Me.lblH)
        Me.grpFixed.Controls.Add(Me.lblW)
        Me.grpFixed.Controls.Add(Me.cmbType)
        Me.grpFixed.Controls.Add(Me.lblYAdjust)
        Me.grpFixed.Controls.Add(Me.lblXAdjust)
        Me.grpFixed.Controls.Add(Me.lblY)
        Me.grpFixed.Controls.Add(Me.lblX)
        Me.grpFixed.Controls.Add(Me.lblVertices)
        Me.grpFixed.Controls.Add(Me.lblAngle)
        Me.grpFixed.Controls.Add(Me.lblLineWidth)
        Me.grpFixed.Controls.Add(Me.Label3)
        Me.grpFixed.Controls.Add(Me.Label14)
        Me.grpFixed.Controls.Add(Me.Label18)
        Me.grpFixed.Controls.Add(Me.Label11)
        Me.grpFixed.Controls.Add(Me.Label13)
        Me.grpFixed.Controls.Add(Me.Label17)
        Me.grpFixed.Controls.Add(Me.Label10)
        Me.grpFixed.Controls.Add(Me.Label12)
        Me.grpFixed.Controls.Add(Me.Label8)
        Me.grpFixed.Controls.Add(Me.Label6)
        Me.grpFixed.Controls.Add(Me.Label7)
        Me.grpFixed.Controls.Add(Me.Label16)
        Me.grpFixed.Controls.Add(Me.Label15)
        Me.grpFixed.Controls.Add(Me.Label9)
        Me.grpFixed.Controls.Add(Me.Label4)
        Me.grpFixed.Controls.Add(Me.Label5)
        Me.grpFixed.Controls.Add(Me.lblViewLine)
        Me.grpFixed.Controls.Add(Me.lblEndEdge)
        Me.grpFixed.Controls.Add(Me.lblTextAlign)
        Me.grpFixed.Controls.Add(Me.Label2)
        Me.grpFixed.Controls.Add(Me.lblStartEdge)
        Me.grpFixed.Controls.Add(Me.Label1)
        Me.grpFixed.Controls.Add(Me.lblType)
        Me.grpFixed.Location = New System.Drawing.Point(4, 28)
        Me.grpFixed.Name = "grpFixed"
        Me.grpFixed.Size = New System.Drawing.Size(200, 412)
        Me.grpFixed.TabIndex = 0
        Me.grpFixed.TabStop = False
        Me.grpFixed.Text = "図形設定 (固定値)"
        '
        'numH
        '
        Me.numH.Location = New System.Drawing.Point(92, 299)
        Me.numH.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.numH.Name = "numH"
        Me.numH.Size = New System.Drawing.Size(80, 19)
        Me.numH.TabIndex = 16
        Me.numH.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'numW
        '
        Me.numW.Location = New System.Drawing.Point(92, 271)
        Me.numW.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.numW.Name = "numW"
        Me.numW.Size = New System.Drawing.Size(80, 19)
        Me.numW.TabIndex = 14
        Me.numW.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'numY
        '
        Me.numY.Location = New System.Drawing.Point(92, 243)
        Me.numY.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.numY.Minimum = New Decimal(New Integer() {32768, 0, 0, -2147483648})
        Me.numY.Name = "numY"
        Me.numY.Size = New System.Drawing.Size(80, 19)
        Me.numY.TabIndex = 12
        Me.numY.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'numYAdjust
        '
        Me.numYAdjust.Location = New System.Drawing.Point(92, 383)
        Me.numYAdjust.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.numYAdjust.Minimum = New Decimal(New Integer() {32768, 0, 0, -2147483648})
        Me.numYAdjust.Name = "numYAdjust"
        Me.numYAdjust.Size = New System.Drawing.Size(80, 19)
        Me.numYAdjust.TabIndex = 19
        '
        'numXAdjust
        '
        Me.numXAdjust.Location = New System.Drawing.Point(92, 355)
        Me.numXAdjust.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.numXAdjust.Minimum = New Decimal(New Integer() {32768, 0, 0, -2147483648})
        Me.numXAdjust.Name = "numXAdjust"
        Me.numXAdjust.Size = New System.Drawing.Size(80, 19)
        Me.numXAdjust.TabIndex = 19
        '
        'numX
        '
        Me.numX.Location = New System.Drawing.Point(92, 215)
        Me.numX.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.numX.Minimum = New Decimal(New Integer() {32768, 0, 0, -2147483648})
        Me.numX.Name = "numX"
        Me.numX.Size = New System.Drawing.Size(80, 19)
        Me.numX.TabIndex = 10
        Me.numX.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'numVertices
        '
        Me.numVertices.Location = New System.Drawing.Point(72, 103)
        Me.numVertices.Maximum = New Decimal(New Integer() {36, 0, 0, 0})
        Me.numVertices.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.numVertices.Name = "numVertices"
        Me.numVertices.Size = New System.Drawing.Size(100, 19)
        Me.numVertices.TabIndex = 4
        Me.numVertices.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'numAngle
        '
        Me.numAngle.DecimalPlaces = 1
        Me.numAngle.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numAngle.Location = New System.Drawing.Point(72, 131)
        Me.numAngle.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.numAngle.Minimum = New Decimal(New Integer() {360, 0, 0, -2147483648})
        Me.numAngle.Name = "numAngle"
        Me.numAngle.Size = New System.Drawing.Size(100, 19)
        Me.numAngle.TabIndex = 6
        '
        'numLineWidth
        '
        Me.numLineWidth.DecimalPlaces = 1
        Me.numLineWidth.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numLineWidth.Location = New System.Drawing.Point(72, 75)
        Me.numLineWidth.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.numLineWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numLineWidth.Name = "numLineWidth"
        Me.numLineWidth.Size = New System.Drawing.Size(100, 19)
        Me.numLineWidth.TabIndex = 2
        Me.numLineWidth.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cmbEndEdge
        '
        Me.cmbEndEdge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEndEdge.FormattingEnabled = True
        Me.cmbEndEdge.Location = New System.Drawing.Point(112, 186)
        Me.cmbEndEdge.Name = "cmbEndEdge"
        Me.cmbEndEdge.Size = New System.Drawing.Size(80, 20)
        Me.cmbEndEdge.TabIndex = 9
        '
        'cmbTextAlign
        '
        Me.cmbTextAlign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTextAlign.FormattingEnabled = True
        Me.cmbTextAlign.Location = New System.Drawing.Point(92, 326)
        Me.cmbTextAlign.Name = "cmbTextAlign"
        Me.cmbTextAlign.Size = New System.Drawing.Size(100, 20)
        Me.cmbTextAlign.TabIndex = 18
        '
        'cmbStartEdge
        '
        Me.cmbStartEdge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStartEdge.FormattingEnabled = True
        Me.cmbStartEdge.Location = New System.Drawing.Point(112, 158)
        Me.cmbStartEdge.Name = "cmbStartEdge"
        Me.cmbStartEdge.Size = New System.Drawing.Size(80, 20)
        Me.cmbStartEdge.TabIndex = 8
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(72, 18)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(120, 20)
        Me.cmbType.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "線幅"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(76, 302)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(13, 12)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "H"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(76, 386)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(12, 12)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Y"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(76, 246)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(12, 12)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Y"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(76, 274)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(14, 12)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "W"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(76, 358)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(12, 12)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "X"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(76, 218)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(12, 12)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "X"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 284)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 12)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "サイズ"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(72, 190)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 12)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "終点"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 176)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "端点形状"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(72, 162)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 12)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "始点"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 358)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 12)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "配置調整"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 330)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(65, 12)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "テキスト配置"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 232)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "描画位置"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "頂点数"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 134)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "回転角度"
        '
        'lblViewLine
        '
        Me.lblViewLine.BackColor = System.Drawing.Color.Black
        Me.lblViewLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblViewLine.Location = New System.Drawing.Point(72, 44)
        Me.lblViewLine.Name = "lblViewLine"
        Me.lblViewLine.Size = New System.Drawing.Size(72, 24)
        Me.lblViewLine.TabIndex = 0
        Me.lblViewLine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "線色"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "形状"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(8, 19)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(29, 12)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "文字"
        '
        'grpDefault
        '
        Me.grpDefault.Controls.Add(Me.btnText)
        Me.grpDefault.Controls.Add(Me.btnFore)
        Me.grpDefault.Controls.Add(Me.txtText)
        Me.grpDefault.Controls.Add(Me.btnFill)
        Me.grpDefault.Controls.Add(Me.Label19)
        Me.grpDefault.Controls.Add(Me.lblView)
        Me.grpDefault.Location = New System.Drawing.Point(4, 444)
        Me.grpDefault.Name = "grpDefault"
        Me.grpDefault.Size = New System.Drawing.Size(200, 72)
        Me.grpDefault.TabIndex = 30
        Me.grpDefault.TabStop = False
        Me.grpDefault.Text = "通常時の設定"
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(52, 16)
        Me.txtText.MaxLength = 64
        Me.txtText.Name = "txtText"
        Me.txtText.ReadOnly = True
        Me.txtText.Size = New System.Drawing.Size(120, 19)
        Me.txtText.TabIndex = 30
        '
        'lblView
        '
        Me.lblView.BackColor = System.Drawing.Color.White
        Me.lblView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblView.ForeColor = System.Drawing.Color.Black
        Me.lblView.Location = New System.Drawing.Point(8, 40)
        Me.lblView.Name = "lblView"
        Me.lblView.Size = New System.Drawing.Size(32, 24)
        Me.lblView.TabIndex = 0
        Me.lblView.Text = "色"
        Me.lblView.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpDevice
        '
        Me.grpDevice.Controls.Add(Me.ucInfo)
        Me.grpDevice.Location = New System.Drawing.Point(208, 28)
        Me.grpDevice.Name = "grpDevice"
        Me.grpDevice.Size = New System.Drawing.Size(472, 188)
        Me.grpDevice.TabIndex = 40
        Me.grpDevice.TabStop = False
        Me.grpDevice.Text = "デバイス設定"
        '
        'pnlPreview
        '
        Me.pnlPreview.AutoScroll = True
        Me.pnlPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPreview.Controls.Add(Me.lblDummy)
        Me.pnlPreview.Location = New System.Drawing.Point(208, 220)
        Me.pnlPreview.Name = "pnlPreview"
        Me.pnlPreview.Size = New System.Drawing.Size(472, 296)
        Me.pnlPreview.TabIndex = 61
        Me.tipDraw.SetToolTip(Me.pnlPreview, "ドラッグで移動" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Shift+ドラッグでサイズ変更" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+ドラッグで回転")
        '
        'lblDummy
        '
        Me.lblDummy.Location = New System.Drawing.Point(0, 0)
        Me.lblDummy.Name = "lblDummy"
        Me.lblDummy.Size = New System.Drawing.Size(1, 1)
        Me.lblDummy.TabIndex = 0
        Me.lblDummy.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(4, 7)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(63, 12)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "図形の名称"
        '
        'txtComment
        '
        Me.txtComment.Location = New System.Drawing.Point(72, 4)
        Me.txtComment.MaxLength = 64
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(160, 19)
        Me.txtComment.TabIndex = 70
        '
        'txtView
        '
        Me.txtView.Location = New System.Drawing.Point(332, 4)
        Me.txtView.MaxLength = 64
        Me.txtView.Name = "txtView"
        Me.txtView.ReadOnly = True
        Me.txtView.Size = New System.Drawing.Size(160, 19)
        Me.txtView.TabIndex = 73
        Me.txtView.TabStop = False
        '
        'btnView
        '
        Me.btnView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnView.Location = New System.Drawing.Point(268, 3)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(64, 20)
        Me.btnView.TabIndex = 72
        Me.btnView.Text = "表示条件"
        Me.btnView.UseVisualStyleBackColor = True
        '
        'btnComment
        '
        Me.btnComment.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnComment.Location = New System.Drawing.Point(232, 3)
        Me.btnComment.Name = "btnComment"
        Me.btnComment.Size = New System.Drawing.Size(20, 20)
        Me.btnComment.TabIndex = 71
        Me.btnComment.Text = "..."
        Me.btnComment.UseVisualStyleBackColor = True
        '
        'chkPreviewDev
        '
        Me.chkPreviewDev.AutoSize = True
        Me.chkPreviewDev.Location = New System.Drawing.Point(536, 8)
        Me.chkPreviewDev.Name = "chkPreviewDev"
        Me.chkPreviewDev.Size = New System.Drawing.Size(140, 16)
        Me.chkPreviewDev.TabIndex = 74
        Me.chkPreviewDev.Text = "デバイス設定でプレビュー"
        Me.chkPreviewDev.UseVisualStyleBackColor = True
        '
        'ucInfo
        '
        Me.ucInfo.Location = New System.Drawing.Point(4, 12)
        Me.ucInfo.Name = "ucInfo"
        Me.ucInfo.Size = New System.Drawing.Size(464, 172)
        Me.ucInfo.TabIndex = 40
        '
        'btnText
        '
        Me.btnText.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnText.Location = New System.Drawing.Point(172, 15)
        Me.btnText.Name = "btnText"
        Me.btnText.Size = New System.Drawing.Size(20, 20)
        Me.btnText.TabIndex = 31
        Me.btnText.Text = "..."
        Me.btnText.UseVisualStyleBackColor = True
        '
        'btnFore
        '
        Me.btnFore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFore.Location = New System.Drawing.Point(128, 40)
        Me.btnFore.Name = "btnFore"
        Me.btnFore.Size = New System.Drawing.Size(64, 24)
        Me.btnFore.TabIndex = 33
        Me.btnFore.Text = "文字色"
        Me.btnFore.UseVisualStyleBackColor = True
        '
        'btnFill
        '
        Me.btnFill.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFill.Location = New System.Drawing.Point(44, 40)
        Me.btnFill.Name = "btnFill"
        Me.btnFill.Size = New System.Drawing.Size(80, 24)
        Me.btnFill.TabIndex = 32
        Me.btnFill.Text = "塗りつぶし色"
        Me.btnFill.UseVisualStyleBackColor = True
        '
        'btnH
        '
        Me.btnH.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnH.Location = New System.Drawing.Point(172, 298)
        Me.btnH.Name = "btnH"
        Me.btnH.Size = New System.Drawing.Size(20, 20)
        Me.btnH.TabIndex = 17
        Me.btnH.Text = "..."
        Me.btnH.UseVisualStyleBackColor = True
        '
        'btnW
        '
        Me.btnW.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnW.Location = New System.Drawing.Point(172, 270)
        Me.btnW.Name = "btnW"
        Me.btnW.Size = New System.Drawing.Size(20, 20)
        Me.btnW.TabIndex = 15
        Me.btnW.Text = "..."
        Me.btnW.UseVisualStyleBackColor = True
        '
        'btnLineColor
        '
        Me.btnLineColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLineColor.Location = New System.Drawing.Point(144, 44)
        Me.btnLineColor.Name = "btnLineColor"
        Me.btnLineColor.Size = New System.Drawing.Size(48, 24)
        Me.btnLineColor.TabIndex = 1
        Me.btnLineColor.Text = "選択"
        Me.btnLineColor.UseVisualStyleBackColor = True
        '
        'btnYAdjust
        '
        Me.btnYAdjust.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnYAdjust.Location = New System.Drawing.Point(172, 382)
        Me.btnYAdjust.Name = "btnYAdjust"
        Me.btnYAdjust.Size = New System.Drawing.Size(20, 20)
        Me.btnYAdjust.TabIndex = 20
        Me.btnYAdjust.Text = "..."
        Me.btnYAdjust.UseVisualStyleBackColor = True
        '
        'btnXAdjust
        '
        Me.btnXAdjust.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnXAdjust.Location = New System.Drawing.Point(172, 354)
        Me.btnXAdjust.Name = "btnXAdjust"
        Me.btnXAdjust.Size = New System.Drawing.Size(20, 20)
        Me.btnXAdjust.TabIndex = 20
        Me.btnXAdjust.Text = "..."
        Me.btnXAdjust.UseVisualStyleBackColor = True
        '
        'btnY
        '
        Me.btnY.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnY.Location = New System.Drawing.Point(172, 242)
        Me.btnY.Name = "btnY"
        Me.btnY.Size = New System.Drawing.Size(20, 20)
        Me.btnY.TabIndex = 13
        Me.btnY.Text = "..."
        Me.btnY.UseVisualStyleBackColor = True
        '
        'btnX
        '
        Me.btnX.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnX.Location = New System.Drawing.Point(172, 214)
        Me.btnX.Name = "btnX"
        Me.btnX.Size = New System.Drawing.Size(20, 20)
        Me.btnX.TabIndex = 11
        Me.btnX.Text = "..."
        Me.btnX.UseVisualStyleBackColor = True
        '
        'btnVertices
        '
        Me.btnVertices.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnVertices.Location = New System.Drawing.Point(172, 102)
        Me.btnVertices.Name = "btnVertices"
        Me.btnVertices.Size = New System.Drawing.Size(20, 20)
        Me.btnVertices.TabIndex = 5
        Me.btnVertices.Text = "..."
        Me.btnVertices.UseVisualStyleBackColor = True
        '
        'btnAngle
        '
        Me.btnAngle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAngle.Location = New System.Drawing.Point(172, 130)
        Me.btnAngle.Name = "btnAngle"
        Me.btnAngle.Size = New System.Drawing.Size(20, 20)
        Me.btnAngle.TabIndex = 7
        Me.btnAngle.Text = "..."
        Me.btnAngle.UseVisualStyleBackColor = True
        '
        'btnLineWidth
        '
        Me.btnLineWidth.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLineWidth.Location = New System.Drawing.Point(172, 74)
        Me.btnLineWidth.Name = "btnLineWidth"
        Me.btnLineWidth.Size = New System.Drawing.Size(20, 20)
        Me.btnLineWidth.TabIndex = 3
        Me.btnLineWidth.Text = "..."
        Me.btnLineWidth.UseVisualStyleBackColor = True
        '
        'lblH
        '
        Me.lblH._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblH._Data.IsSettable = True
        Me.lblH._Data.Minimum = 1.0R
        Me.lblH._Data.Title = "描画サイズ 高さ"
        Me.lblH.BackColor = System.Drawing.SystemColors.Window
        Me.lblH.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblH.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblH.ForeColor = System.Drawing.Color.Blue
        Me.lblH.Location = New System.Drawing.Point(92, 296)
        Me.lblH.Name = "lblH"
        Me.lblH.Size = New System.Drawing.Size(100, 24)
        Me.lblH.TabIndex = 16
        Me.lblH.Text = "0"
        Me.lblH.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblH.Visible = False
        '
        'lblW
        '
        Me.lblW._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblW._Data.IsSettable = True
        Me.lblW._Data.Minimum = 1.0R
        Me.lblW._Data.Title = "描画サイズ 幅"
        Me.lblW.BackColor = System.Drawing.SystemColors.Window
        Me.lblW.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblW.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblW.ForeColor = System.Drawing.Color.Blue
        Me.lblW.Location = New System.Drawing.Point(92, 268)
        Me.lblW.Name = "lblW"
        Me.lblW.Size = New System.Drawing.Size(100, 24)
        Me.lblW.TabIndex = 14
        Me.lblW.Text = "0"
        Me.lblW.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblW.Visible = False
        '
        'lblYAdjust
        '
        Me.lblYAdjust._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblYAdjust._Data.IsSettable = True
        Me.lblYAdjust._Data.Minimum = -32768.0R
        Me.lblYAdjust._Data.Title = "テキスト配置調整 Y座標"
        Me.lblYAdjust.BackColor = System.Drawing.SystemColors.Window
        Me.lblYAdjust.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYAdjust.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblYAdjust.ForeColor = System.Drawing.Color.Blue
        Me.lblYAdjust.Location = New System.Drawing.Point(92, 380)
        Me.lblYAdjust.Name = "lblYAdjust"
        Me.lblYAdjust.Size = New System.Drawing.Size(100, 24)
        Me.lblYAdjust.TabIndex = 19
        Me.lblYAdjust.Text = "0"
        Me.lblYAdjust.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblYAdjust.Visible = False
        '
        'lblXAdjust
        '
        Me.lblXAdjust._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblXAdjust._Data.IsSettable = True
        Me.lblXAdjust._Data.Minimum = -32768.0R
        Me.lblXAdjust._Data.Title = "テキスト配置調整 X座標"
        Me.lblXAdjust.BackColor = System.Drawing.SystemColors.Window
        Me.lblXAdjust.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblXAdjust.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblXAdjust.ForeColor = System.Drawing.Color.Blue
        Me.lblXAdjust.Location = New System.Drawing.Point(92, 352)
        Me.lblXAdjust.Name = "lblXAdjust"
        Me.lblXAdjust.Size = New System.Drawing.Size(100, 24)
        Me.lblXAdjust.TabIndex = 19
        Me.lblXAdjust.Text = "0"
        Me.lblXAdjust.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblXAdjust.Visible = False
        '
        'lblY
        '
        Me.lblY._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblY._Data.IsSettable = True
        Me.lblY._Data.Minimum = -32768.0R
        Me.lblY._Data.Title = "描画中心位置 Y座標"
        Me.lblY.BackColor = System.Drawing.SystemColors.Window
        Me.lblY.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblY.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblY.ForeColor = System.Drawing.Color.Blue
        Me.lblY.Location = New System.Drawing.Point(92, 240)
        Me.lblY.Name = "lblY"
        Me.lblY.Size = New System.Drawing.Size(100, 24)
        Me.lblY.TabIndex = 12
        Me.lblY.Text = "0"
        Me.lblY.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblY.Visible = False
        '
        'lblX
        '
        Me.lblX._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblX._Data.IsSettable = True
        Me.lblX._Data.Minimum = -32768.0R
        Me.lblX._Data.Title = "描画中心位置 X座標"
        Me.lblX.BackColor = System.Drawing.SystemColors.Window
        Me.lblX.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblX.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblX.ForeColor = System.Drawing.Color.Blue
        Me.lblX.Location = New System.Drawing.Point(92, 212)
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(100, 24)
        Me.lblX.TabIndex = 10
        Me.lblX.Text = "0"
        Me.lblX.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblX.Visible = False
        '
        'lblVertices
        '
        Me.lblVertices._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblVertices._Data.IsSettable = True
        Me.lblVertices._Data.Maximum = 36.0R
        Me.lblVertices._Data.Minimum = 3.0R
        Me.lblVertices._Data.Title = "頂点数入力"
        Me.lblVertices.BackColor = System.Drawing.SystemColors.Window
        Me.lblVertices.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblVertices.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblVertices.ForeColor = System.Drawing.Color.Blue
        Me.lblVertices.Location = New System.Drawing.Point(72, 100)
        Me.lblVertices.Name = "lblVertices"
        Me.lblVertices.Size = New System.Drawing.Size(120, 24)
        Me.lblVertices.TabIndex = 4
        Me.lblVertices.Text = "0"
        Me.lblVertices.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblVertices.Visible = False
        '
        'lblAngle
        '
        Me.lblAngle._Data.DataType = CtrlLib.DevData.DatType.FLT
        Me.lblAngle._Data.DigitNumber = 1
        Me.lblAngle._Data.IsSettable = True
        Me.lblAngle._Data.Maximum = 360.0R
        Me.lblAngle._Data.Minimum = -360.0R
        Me.lblAngle._Data.Title = "回転角度入力"
        Me.lblAngle.BackColor = System.Drawing.SystemColors.Window
        Me.lblAngle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAngle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAngle.ForeColor = System.Drawing.Color.Blue
        Me.lblAngle.Location = New System.Drawing.Point(72, 128)
        Me.lblAngle.Name = "lblAngle"
        Me.lblAngle.Size = New System.Drawing.Size(120, 24)
        Me.lblAngle.TabIndex = 6
        Me.lblAngle.Text = "0.0"
        Me.lblAngle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblAngle.Visible = False
        '
        'lblLineWidth
        '
        Me.lblLineWidth._Data.DataType = CtrlLib.DevData.DatType.FLT
        Me.lblLineWidth._Data.DigitNumber = 1
        Me.lblLineWidth._Data.IsSettable = True
        Me.lblLineWidth._Data.Maximum = 16.0R
        Me.lblLineWidth._Data.Minimum = 1.0R
        Me.lblLineWidth._Data.Title = "線幅入力"
        Me.lblLineWidth.BackColor = System.Drawing.SystemColors.Window
        Me.lblLineWidth.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLineWidth.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLineWidth.ForeColor = System.Drawing.Color.Blue
        Me.lblLineWidth.Location = New System.Drawing.Point(72, 72)
        Me.lblLineWidth.Name = "lblLineWidth"
        Me.lblLineWidth.Size = New System.Drawing.Size(120, 24)
        Me.lblLineWidth.TabIndex = 2
        Me.lblLineWidth.Text = "0.0"
        Me.lblLineWidth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblLineWidth.Visible = False
        '
        'lblEndEdge
        '
        Me.lblEndEdge._Title = "終点形状を選択"
        Me.lblEndEdge.BackColor = System.Drawing.SystemColors.Window
        Me.lblEndEdge.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEndEdge.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblEndEdge.Location = New System.Drawing.Point(112, 184)
        Me.lblEndEdge.Name = "lblEndEdge"
        Me.lblEndEdge.Size = New System.Drawing.Size(80, 24)
        Me.lblEndEdge.TabIndex = 9
        Me.lblEndEdge.Text = "通常"
        Me.lblEndEdge.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblEndEdge.Visible = False
        '
        'lblTextAlign
        '
        Me.lblTextAlign._Title = "テキスト配置を選択"
        Me.lblTextAlign.BackColor = System.Drawing.SystemColors.Window
        Me.lblTextAlign.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTextAlign.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTextAlign.Location = New System.Drawing.Point(92, 324)
        Me.lblTextAlign.Name = "lblTextAlign"
        Me.lblTextAlign.Size = New System.Drawing.Size(100, 24)
        Me.lblTextAlign.TabIndex = 18
        Me.lblTextAlign.Text = "MiddleCenter"
        Me.lblTextAlign.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTextAlign.Visible = False
        '
        'lblStartEdge
        '
        Me.lblStartEdge._Title = "始点形状を選択"
        Me.lblStartEdge.BackColor = System.Drawing.SystemColors.Window
        Me.lblStartEdge.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStartEdge.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblStartEdge.Location = New System.Drawing.Point(112, 156)
        Me.lblStartEdge.Name = "lblStartEdge"
        Me.lblStartEdge.Size = New System.Drawing.Size(80, 24)
        Me.lblStartEdge.TabIndex = 8
        Me.lblStartEdge.Text = "通常"
        Me.lblStartEdge.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblStartEdge.Visible = False
        '
        'lblType
        '
        Me.lblType._Title = "図形を選択"
        Me.lblType.BackColor = System.Drawing.SystemColors.Window
        Me.lblType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblType.Location = New System.Drawing.Point(72, 16)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(120, 24)
        Me.lblType.TabIndex = 0
        Me.lblType.Text = "パイプ(水平→垂直)"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblType.Visible = False
        '
        'ShapeDataControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.btnView)
        Me.Controls.Add(Me.btnComment)
        Me.Controls.Add(Me.pnlPreview)
        Me.Controls.Add(Me.chkPreviewDev)
        Me.Controls.Add(Me.txtView)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.grpDevice)
        Me.Controls.Add(Me.grpDefault)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.grpFixed)
        Me.Name = "ShapeDataControl"
        Me.Size = New System.Drawing.Size(684, 520)
        Me.grpFixed.ResumeLayout(False)
        Me.grpFixed.PerformLayout()
        CType(Me.numH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numYAdjust, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numXAdjust, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numVertices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numAngle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numLineWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDefault.ResumeLayout(False)
        Me.grpDefault.PerformLayout()
        Me.grpDevice.ResumeLayout(False)
        Me.pnlPreview.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpFixed As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents lblType As CtrlLib.ItemLabel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnLineWidth As CtrlLib.UnselectButton
    Friend WithEvents lblLineWidth As CtrlLib.DataLabel
    Friend WithEvents btnFill As CtrlLib.UnselectButton
    Friend WithEvents btnLineColor As CtrlLib.UnselectButton
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnAngle As CtrlLib.UnselectButton
    Friend WithEvents lblAngle As CtrlLib.DataLabel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblViewLine As System.Windows.Forms.Label
    Friend WithEvents grpDefault As System.Windows.Forms.GroupBox
    Friend WithEvents numLineWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents numAngle As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblVertices As CtrlLib.DataLabel
    Friend WithEvents numVertices As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnVertices As CtrlLib.UnselectButton
    Friend WithEvents cmbStartEdge As System.Windows.Forms.ComboBox
    Friend WithEvents lblStartEdge As CtrlLib.ItemLabel
    Friend WithEvents cmbEndEdge As System.Windows.Forms.ComboBox
    Friend WithEvents lblEndEdge As CtrlLib.ItemLabel
    Friend WithEvents numX As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblX As CtrlLib.DataLabel
    Friend WithEvents btnX As CtrlLib.UnselectButton
    Friend WithEvents cmbTextAlign As System.Windows.Forms.ComboBox
    Friend WithEvents lblTextAlign As CtrlLib.ItemLabel
    Friend WithEvents numH As System.Windows.Forms.NumericUpDown
    Friend WithEvents numW As System.Windows.Forms.NumericUpDown
    Friend WithEvents numY As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnH As CtrlLib.UnselectButton
    Friend WithEvents btnW As CtrlLib.UnselectButton
    Friend WithEvents btnY As CtrlLib.UnselectButton
    Friend WithEvents lblH As CtrlLib.DataLabel
    Friend WithEvents lblW As CtrlLib.DataLabel
    Friend WithEvents lblY As CtrlLib.DataLabel
    Friend WithEvents numYAdjust As System.Windows.Forms.NumericUpDown
    Friend WithEvents numXAdjust As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnYAdjust As CtrlLib.UnselectButton
    Friend WithEvents btnXAdjust As CtrlLib.UnselectButton
    Friend WithEvents lblYAdjust As CtrlLib.DataLabel
    Friend WithEvents lblXAdjust As CtrlLib.DataLabel
    Friend WithEvents btnFore As CtrlLib.UnselectButton
    Friend WithEvents lblView As System.Windows.Forms.Label
    Friend WithEvents btnText As CtrlLib.UnselectButton
    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents grpDevice As System.Windows.Forms.GroupBox
    Friend WithEvents chkPreviewDev As CtrlLib.UnselectCheck
    Friend WithEvents pnlPreview As System.Windows.Forms.Panel
    Friend WithEvents lblDummy As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents btnComment As CtrlLib.UnselectButton
    Friend WithEvents btnView As CtrlLib.UnselectButton
    Friend WithEvents txtView As System.Windows.Forms.TextBox
    Friend WithEvents ucInfo As CtrlLib.CompareDrawInfoControl
    Friend WithEvents tipDraw As System.Windows.Forms.ToolTip

End Class
