Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.ComponentModel

Partial Class RobotDataControl
    Inherits System.Windows.Forms.UserControl

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpFixed = New System.Windows.Forms.GroupBox()
        Me.grpWork = New System.Windows.Forms.GroupBox()
        Me.cmbWorkType = New System.Windows.Forms.ComboBox()
        Me.lblWorkType = New CtrlLib.ItemLabel()
        Me.btnWorkRadius = New CtrlLib.UnselectButton()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.numWorkRadius = New System.Windows.Forms.NumericUpDown()
        Me.lblWorkRadius = New CtrlLib.DataLabel()
        Me.cmbType = New System.Windows.Forms.ComboBox()
        Me.grpHArm = New System.Windows.Forms.GroupBox()
        Me.btnHArmLength = New CtrlLib.UnselectButton()
        Me.numHArmLength = New System.Windows.Forms.NumericUpDown()
        Me.btnHArmWidth = New CtrlLib.UnselectButton()
        Me.numHArmWidth = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblHArmWidth = New CtrlLib.DataLabel()
        Me.lblHArmLength = New CtrlLib.DataLabel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.numY = New System.Windows.Forms.NumericUpDown()
        Me.grpRatio = New System.Windows.Forms.GroupBox()
        Me.btnArmRatio = New CtrlLib.UnselectButton()
        Me.numArmRatio = New System.Windows.Forms.NumericUpDown()
        Me.btnRatio = New CtrlLib.UnselectButton()
        Me.numRatio = New System.Windows.Forms.NumericUpDown()
        Me.lblRatio = New CtrlLib.DataLabel()
        Me.lblArmRatio = New CtrlLib.DataLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grpColor = New System.Windows.Forms.GroupBox()
        Me.btnHand2Color = New CtrlLib.UnselectButton()
        Me.btnHand1Color = New CtrlLib.UnselectButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnArmColor = New CtrlLib.UnselectButton()
        Me.lblHand2Color = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblHand1Color = New System.Windows.Forms.Label()
        Me.btnBodyColor = New CtrlLib.UnselectButton()
        Me.lblArmColor = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblBodyColor = New System.Windows.Forms.Label()
        Me.numX = New System.Windows.Forms.NumericUpDown()
        Me.btnY = New CtrlLib.UnselectButton()
        Me.chkJoint = New CtrlLib.UnselectCheck()
        Me.btnX = New CtrlLib.UnselectButton()
        Me.lblY = New CtrlLib.DataLabel()
        Me.lblX = New CtrlLib.DataLabel()
        Me.numArm2Offset = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnArm2Offset = New CtrlLib.UnselectButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblArm2Offset = New CtrlLib.DataLabel()
        Me.lblType = New CtrlLib.ItemLabel()
        Me.grpDefault = New System.Windows.Forms.GroupBox()
        Me.numR2 = New System.Windows.Forms.NumericUpDown()
        Me.numYOfs = New System.Windows.Forms.NumericUpDown()
        Me.numXOfs = New System.Windows.Forms.NumericUpDown()
        Me.numT = New System.Windows.Forms.NumericUpDown()
        Me.btnYOfs = New CtrlLib.UnselectButton()
        Me.numR1 = New System.Windows.Forms.NumericUpDown()
        Me.btnXOfs = New CtrlLib.UnselectButton()
        Me.btnR2 = New CtrlLib.UnselectButton()
        Me.lblYOfs = New CtrlLib.DataLabel()
        Me.btnT = New CtrlLib.UnselectButton()
        Me.lblXOfs = New CtrlLib.DataLabel()
        Me.btnR1 = New CtrlLib.UnselectButton()
        Me.lblT = New CtrlLib.DataLabel()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.lblR2 = New CtrlLib.DataLabel()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lblR1 = New CtrlLib.DataLabel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.grpDevice = New System.Windows.Forms.GroupBox()
        Me.grpWorkInfo = New System.Windows.Forms.GroupBox()
        Me.btnCopy22 = New CtrlLib.UnselectButton()
        Me.btnCopy21 = New CtrlLib.UnselectButton()
        Me.btnCopy12 = New CtrlLib.UnselectButton()
        Me.txtWork22 = New System.Windows.Forms.TextBox()
        Me.txtWork21 = New System.Windows.Forms.TextBox()
        Me.txtWork12 = New System.Windows.Forms.TextBox()
        Me.txtWork11 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnInfo22 = New CtrlLib.UnselectButton()
        Me.btnInfo21 = New CtrlLib.UnselectButton()
        Me.btnInfo12 = New CtrlLib.UnselectButton()
        Me.btnInfo11 = New CtrlLib.UnselectButton()
        Me.btnWork22 = New CtrlLib.UnselectButton()
        Me.btnWork21 = New CtrlLib.UnselectButton()
        Me.btnWork12 = New CtrlLib.UnselectButton()
        Me.btnWork11 = New CtrlLib.UnselectButton()
        Me.grpPosition = New System.Windows.Forms.GroupBox()
        Me.btnCopyPos = New CtrlLib.UnselectButton()
        Me.ucInfo = New CtrlLib.RobotPositionControl()
        Me.grpPreview = New System.Windows.Forms.GroupBox()
        Me.lblPrevWork22 = New System.Windows.Forms.Label()
        Me.numPrevYOfs = New System.Windows.Forms.NumericUpDown()
        Me.lblPrevWork21 = New System.Windows.Forms.Label()
        Me.numPrevXOfs = New System.Windows.Forms.NumericUpDown()
        Me.btnPrevYOfs = New CtrlLib.UnselectButton()
        Me.lblPrevWork12 = New System.Windows.Forms.Label()
        Me.lblPrevWork11 = New System.Windows.Forms.Label()
        Me.txtPrevWork22 = New System.Windows.Forms.TextBox()
        Me.btnPrevXOfs = New CtrlLib.UnselectButton()
        Me.lblPrevYOfs = New CtrlLib.DataLabel()
        Me.txtPrevWork21 = New System.Windows.Forms.TextBox()
        Me.txtPrevWork12 = New System.Windows.Forms.TextBox()
        Me.txtPrevWork11 = New System.Windows.Forms.TextBox()
        Me.chkPrevWork22 = New CtrlLib.UnselectCheck()
        Me.lblPrevXOfs = New CtrlLib.DataLabel()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.chkPrevWork21 = New CtrlLib.UnselectCheck()
        Me.chkPrevWork12 = New CtrlLib.UnselectCheck()
        Me.chkPrevWork11 = New CtrlLib.UnselectCheck()
        Me.numPrevR2 = New System.Windows.Forms.NumericUpDown()
        Me.numPrevT = New System.Windows.Forms.NumericUpDown()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.numPrevR1 = New System.Windows.Forms.NumericUpDown()
        Me.btnPrevR2 = New CtrlLib.UnselectButton()
        Me.btnPrevT = New CtrlLib.UnselectButton()
        Me.btnPrevWork22Fore = New CtrlLib.UnselectButton()
        Me.btnPrevWork21Fore = New CtrlLib.UnselectButton()
        Me.btnPrevWork12Fore = New CtrlLib.UnselectButton()
        Me.btnPrevWork11Fore = New CtrlLib.UnselectButton()
        Me.btnPrevWork22Back = New CtrlLib.UnselectButton()
        Me.btnPrevWork21Back = New CtrlLib.UnselectButton()
        Me.btnPrevWork12Back = New CtrlLib.UnselectButton()
        Me.btnPrevWork11Back = New CtrlLib.UnselectButton()
        Me.btnPrevR1 = New CtrlLib.UnselectButton()
        Me.lblPrevT = New CtrlLib.DataLabel()
        Me.lblPrevR2 = New CtrlLib.DataLabel()
        Me.lblPrevR1 = New CtrlLib.DataLabel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.pnlPreview = New System.Windows.Forms.Panel()
        Me.lblDummy = New System.Windows.Forms.Label()
        Me.txtView = New System.Windows.Forms.TextBox()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.tipDraw = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnView = New CtrlLib.UnselectButton()
        Me.btnComment = New CtrlLib.UnselectButton()
        Me.grpFixed.SuspendLayout()
        Me.grpWork.SuspendLayout()
        CType(Me.numWorkRadius, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHArm.SuspendLayout()
        CType(Me.numHArmLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numHArmWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRatio.SuspendLayout()
        CType(Me.numArmRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpColor.SuspendLayout()
        CType(Me.numX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numArm2Offset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDefault.SuspendLayout()
        CType(Me.numR2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numYOfs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numXOfs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numR1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDevice.SuspendLayout()
        Me.grpWorkInfo.SuspendLayout()
        Me.grpPosition.SuspendLayout()
        Me.grpPreview.SuspendLayout()
        CType(Me.numPrevYOfs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numPrevXOfs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numPrevR2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numPrevT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numPrevR1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPreview.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "形状"
        '
        'grpFixed
        '
        Me.grpFixed.Controls.Add(Me.grpWork)
        Me.grpFixed.Controls.Add(Me.cmbType)
        Me.grpFixed.Controls.Add(Me.grpHArm)
        Me.grpFixed.Controls.Add(Me.numY)
        Me.grpFixed.Controls.Add(Me.grpRatio)
        Me.grpFixed.Controls.Add(Me.grpColor)
        Me.grpFixed.Controls.Add(Me.numX)
        Me.grpFixed.Controls.Add(Me.btnY)
        Me.grpFixed.Controls.Add(Me.chkJoint)
        Me.grpFixed.Controls.Add(Me.btnX)
        Me.grpFixed.Controls.Add(Me.lblY)
        Me.grpFixed.Controls.Add(Me.lblX)
        Me.grpFixed.Controls.Add(Me.numArm2Offset)
        Me.grpFixed.Controls.Add(Me.Label8)
        Me.grpFixed.Controls.Add(Me.Label12)
        Me.grpFixed.Controls.Add(Me.Label1)
        Me.grpFixed.Controls.Add(Me.Label13)
        Me.grpFixed.Controls.Add(Me.btnArm2Offset)
        Me.grpFixed.Controls.Add(Me.Label4)
        Me.grpFixed.Controls.Add(Me.lblArm2Offset)
        Me.grpFixed.Controls.Add(Me.lblType)
        Me.grpFixed.Location = New System.Drawing.Point(4, 28)
        Me.grpFixed.Name = "grpFixed"
        Me.grpFixed.Size = New System.Drawing.Size(240, 392)
        Me.grpFixed.TabIndex = 0
        Me.grpFixed.TabStop = False
        Me.grpFixed.Text = "ロボット設定 (固定値)"
        '
        'grpWork
        '
        Me.grpWork.Controls.Add(Me.cmbWorkType)
        Me.grpWork.Controls.Add(Me.lblWorkType)
        Me.grpWork.Controls.Add(Me.btnWorkRadius)
        Me.grpWork.Controls.Add(Me.Label15)
        Me.grpWork.Controls.Add(Me.Label14)
        Me.grpWork.Controls.Add(Me.numWorkRadius)
        Me.grpWork.Controls.Add(Me.lblWorkRadius)
        Me.grpWork.Location = New System.Drawing.Point(8, 336)
        Me.grpWork.Name = "grpWork"
        Me.grpWork.Size = New System.Drawing.Size(224, 48)
        Me.grpWork.TabIndex = 20
        Me.grpWork.TabStop = False
        Me.grpWork.Text = "ワーク"
        '
        'cmbWorkType
        '
        Me.cmbWorkType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWorkType.FormattingEnabled = True
        Me.cmbWorkType.Location = New System.Drawing.Point(36, 18)
        Me.cmbWorkType.Name = "cmbWorkType"
        Me.cmbWorkType.Size = New System.Drawing.Size(72, 20)
        Me.cmbWorkType.TabIndex = 20
        '
        'lblWorkType
        '
        Me.lblWorkType._Title = "図形を選択"
        Me.lblWorkType.BackColor = System.Drawing.SystemColors.Window
        Me.lblWorkType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWorkType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblWorkType.Location = New System.Drawing.Point(36, 16)
        Me.lblWorkType.Name = "lblWorkType"
        Me.lblWorkType.Size = New System.Drawing.Size(72, 24)
        Me.lblWorkType.TabIndex = 20
        Me.lblWorkType.Text = "丸型"
        Me.lblWorkType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblWorkType.Visible = False
        '
        'btnWorkRadius
        '
        Me.btnWorkRadius.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnWorkRadius.Location = New System.Drawing.Point(196, 18)
        Me.btnWorkRadius.Name = "btnWorkRadius"
        Me.btnWorkRadius.Size = New System.Drawing.Size(20, 20)
        Me.btnWorkRadius.TabIndex = 22
        Me.btnWorkRadius.Text = "..."
        Me.btnWorkRadius.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(112, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(29, 12)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "半径"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(4, 22)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(29, 12)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "形状"
        '
        'numWorkRadius
        '
        Me.numWorkRadius.DecimalPlaces = 1
        Me.numWorkRadius.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numWorkRadius.Location = New System.Drawing.Point(144, 19)
        Me.numWorkRadius.Minimum = New Decimal(New Integer() {10, 0, 0, 65536})
        Me.numWorkRadius.Name = "numWorkRadius"
        Me.numWorkRadius.Size = New System.Drawing.Size(52, 19)
        Me.numWorkRadius.TabIndex = 21
        Me.numWorkRadius.Value = New Decimal(New Integer() {200, 0, 0, 65536})
        '
        'lblWorkRadius
        '
        Me.lblWorkRadius._Data.DataType = DevData.DatType.FLT
        Me.lblWorkRadius._Data.DigitNumber = 1
        Me.lblWorkRadius._Data.IsSettable = True
        Me.lblWorkRadius._Data.Maximum = 100.0R
        Me.lblWorkRadius._Data.Minimum = 1.0R
        Me.lblWorkRadius._Data.Title = "ワークの半径入力"
        Me.lblWorkRadius.BackColor = System.Drawing.SystemColors.Window
        Me.lblWorkRadius.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWorkRadius.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblWorkRadius.ForeColor = System.Drawing.Color.Blue
        Me.lblWorkRadius.Location = New System.Drawing.Point(144, 16)
        Me.lblWorkRadius.Name = "lblWorkRadius"
        Me.lblWorkRadius.Size = New System.Drawing.Size(72, 24)
        Me.lblWorkRadius.TabIndex = 21
        Me.lblWorkRadius.Text = "20.0"
        Me.lblWorkRadius.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblWorkRadius.Visible = False
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(52, 18)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(180, 20)
        Me.cmbType.TabIndex = 0
        '
        'grpHArm
        '
        Me.grpHArm.Controls.Add(Me.btnHArmLength)
        Me.grpHArm.Controls.Add(Me.numHArmLength)
        Me.grpHArm.Controls.Add(Me.btnHArmWidth)
        Me.grpHArm.Controls.Add(Me.numHArmWidth)
        Me.grpHArm.Controls.Add(Me.Label5)
        Me.grpHArm.Controls.Add(Me.lblHArmWidth)
        Me.grpHArm.Controls.Add(Me.lblHArmLength)
        Me.grpHArm.Controls.Add(Me.Label6)
        Me.grpHArm.Location = New System.Drawing.Point(8, 204)
        Me.grpHArm.Name = "grpHArm"
        Me.grpHArm.Size = New System.Drawing.Size(224, 48)
        Me.grpHArm.TabIndex = 12
        Me.grpHArm.TabStop = False
        Me.grpHArm.Text = "H型アーム"
        '
        'btnHArmLength
        '
        Me.btnHArmLength.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnHArmLength.Location = New System.Drawing.Point(196, 18)
        Me.btnHArmLength.Name = "btnHArmLength"
        Me.btnHArmLength.Size = New System.Drawing.Size(20, 20)
        Me.btnHArmLength.TabIndex = 15
        Me.btnHArmLength.Text = "..."
        Me.btnHArmLength.UseVisualStyleBackColor = True
        '
        'numHArmLength
        '
        Me.numHArmLength.DecimalPlaces = 1
        Me.numHArmLength.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numHArmLength.Location = New System.Drawing.Point(144, 19)
        Me.numHArmLength.Maximum = New Decimal(New Integer() {2000, 0, 0, 65536})
        Me.numHArmLength.Minimum = New Decimal(New Integer() {200, 0, 0, 65536})
        Me.numHArmLength.Name = "numHArmLength"
        Me.numHArmLength.Size = New System.Drawing.Size(52, 19)
        Me.numHArmLength.TabIndex = 14
        Me.numHArmLength.Value = New Decimal(New Integer() {700, 0, 0, 65536})
        '
        'btnHArmWidth
        '
        Me.btnHArmWidth.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnHArmWidth.Location = New System.Drawing.Point(88, 18)
        Me.btnHArmWidth.Name = "btnHArmWidth"
        Me.btnHArmWidth.Size = New System.Drawing.Size(20, 20)
        Me.btnHArmWidth.TabIndex = 13
        Me.btnHArmWidth.Text = "..."
        Me.btnHArmWidth.UseVisualStyleBackColor = True
        '
        'numHArmWidth
        '
        Me.numHArmWidth.DecimalPlaces = 1
        Me.numHArmWidth.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numHArmWidth.Location = New System.Drawing.Point(36, 19)
        Me.numHArmWidth.Maximum = New Decimal(New Integer() {2000, 0, 0, 65536})
        Me.numHArmWidth.Minimum = New Decimal(New Integer() {200, 0, 0, 65536})
        Me.numHArmWidth.Name = "numHArmWidth"
        Me.numHArmWidth.Size = New System.Drawing.Size(52, 19)
        Me.numHArmWidth.TabIndex = 12
        Me.numHArmWidth.Value = New Decimal(New Integer() {500, 0, 0, 65536})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "幅"
        '
        'lblHArmWidth
        '
        Me.lblHArmWidth._Data.DataType = DevData.DatType.FLT
        Me.lblHArmWidth._Data.DigitNumber = 1
        Me.lblHArmWidth._Data.IsSettable = True
        Me.lblHArmWidth._Data.Maximum = 200.0R
        Me.lblHArmWidth._Data.Minimum = 20.0R
        Me.lblHArmWidth._Data.Title = "H型アームの幅入力"
        Me.lblHArmWidth.BackColor = System.Drawing.SystemColors.Window
        Me.lblHArmWidth.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHArmWidth.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblHArmWidth.ForeColor = System.Drawing.Color.Blue
        Me.lblHArmWidth.Location = New System.Drawing.Point(36, 16)
        Me.lblHArmWidth.Name = "lblHArmWidth"
        Me.lblHArmWidth.Size = New System.Drawing.Size(72, 24)
        Me.lblHArmWidth.TabIndex = 12
        Me.lblHArmWidth.Text = "50.0"
        Me.lblHArmWidth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHArmWidth.Visible = False
        '
        'lblHArmLength
        '
        Me.lblHArmLength._Data.DataType = DevData.DatType.FLT
        Me.lblHArmLength._Data.DigitNumber = 1
        Me.lblHArmLength._Data.IsSettable = True
        Me.lblHArmLength._Data.Maximum = 200.0R
        Me.lblHArmLength._Data.Minimum = 20.0R
        Me.lblHArmLength._Data.Title = "H型アームの長さ入力"
        Me.lblHArmLength.BackColor = System.Drawing.SystemColors.Window
        Me.lblHArmLength.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHArmLength.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblHArmLength.ForeColor = System.Drawing.Color.Blue
        Me.lblHArmLength.Location = New System.Drawing.Point(144, 16)
        Me.lblHArmLength.Name = "lblHArmLength"
        Me.lblHArmLength.Size = New System.Drawing.Size(72, 24)
        Me.lblHArmLength.TabIndex = 14
        Me.lblHArmLength.Text = "70.0"
        Me.lblHArmLength.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHArmLength.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(120, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(25, 12)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "長さ"
        '
        'numY
        '
        Me.numY.Location = New System.Drawing.Point(132, 151)
        Me.numY.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.numY.Minimum = New Decimal(New Integer() {32768, 0, 0, -2147483648})
        Me.numY.Name = "numY"
        Me.numY.Size = New System.Drawing.Size(80, 19)
        Me.numY.TabIndex = 8
        Me.numY.Value = New Decimal(New Integer() {200, 0, 0, 0})
        '
        'grpRatio
        '
        Me.grpRatio.Controls.Add(Me.btnArmRatio)
        Me.grpRatio.Controls.Add(Me.numArmRatio)
        Me.grpRatio.Controls.Add(Me.btnRatio)
        Me.grpRatio.Controls.Add(Me.numRatio)
        Me.grpRatio.Controls.Add(Me.lblRatio)
        Me.grpRatio.Controls.Add(Me.lblArmRatio)
        Me.grpRatio.Controls.Add(Me.Label2)
        Me.grpRatio.Controls.Add(Me.Label3)
        Me.grpRatio.Location = New System.Drawing.Point(8, 64)
        Me.grpRatio.Name = "grpRatio"
        Me.grpRatio.Size = New System.Drawing.Size(224, 48)
        Me.grpRatio.TabIndex = 2
        Me.grpRatio.TabStop = False
        Me.grpRatio.Text = "サイズ比率"
        '
        'btnArmRatio
        '
        Me.btnArmRatio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnArmRatio.Location = New System.Drawing.Point(196, 18)
        Me.btnArmRatio.Name = "btnArmRatio"
        Me.btnArmRatio.Size = New System.Drawing.Size(20, 20)
        Me.btnArmRatio.TabIndex = 5
        Me.btnArmRatio.Text = "..."
        Me.btnArmRatio.UseVisualStyleBackColor = True
        '
        'numArmRatio
        '
        Me.numArmRatio.DecimalPlaces = 3
        Me.numArmRatio.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numArmRatio.Location = New System.Drawing.Point(144, 19)
        Me.numArmRatio.Maximum = New Decimal(New Integer() {5000, 0, 0, 196608})
        Me.numArmRatio.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numArmRatio.Name = "numArmRatio"
        Me.numArmRatio.Size = New System.Drawing.Size(52, 19)
        Me.numArmRatio.TabIndex = 4
        Me.numArmRatio.Value = New Decimal(New Integer() {1000, 0, 0, 196608})
        '
        'btnRatio
        '
        Me.btnRatio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRatio.Location = New System.Drawing.Point(88, 18)
        Me.btnRatio.Name = "btnRatio"
        Me.btnRatio.Size = New System.Drawing.Size(20, 20)
        Me.btnRatio.TabIndex = 3
        Me.btnRatio.Text = "..."
        Me.btnRatio.UseVisualStyleBackColor = True
        '
        'numRatio
        '
        Me.numRatio.DecimalPlaces = 3
        Me.numRatio.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numRatio.Location = New System.Drawing.Point(36, 19)
        Me.numRatio.Maximum = New Decimal(New Integer() {5000, 0, 0, 196608})
        Me.numRatio.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numRatio.Name = "numRatio"
        Me.numRatio.Size = New System.Drawing.Size(52, 19)
        Me.numRatio.TabIndex = 2
        Me.numRatio.Value = New Decimal(New Integer() {1000, 0, 0, 196608})
        '
        'lblRatio
        '
        Me.lblRatio._Data.DataType = DevData.DatType.FLT
        Me.lblRatio._Data.DigitNumber = 3
        Me.lblRatio._Data.IsSettable = True
        Me.lblRatio._Data.Maximum = 5.0R
        Me.lblRatio._Data.Minimum = 0.001R
        Me.lblRatio._Data.Title = "全体のサイズ比率入力"
        Me.lblRatio.BackColor = System.Drawing.SystemColors.Window
        Me.lblRatio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRatio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRatio.ForeColor = System.Drawing.Color.Blue
        Me.lblRatio.Location = New System.Drawing.Point(36, 16)
        Me.lblRatio.Name = "lblRatio"
        Me.lblRatio.Size = New System.Drawing.Size(72, 24)
        Me.lblRatio.TabIndex = 2
        Me.lblRatio.Text = "1.000"
        Me.lblRatio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRatio.Visible = False
        '
        'lblArmRatio
        '
        Me.lblArmRatio._Data.DataType = DevData.DatType.FLT
        Me.lblArmRatio._Data.DigitNumber = 3
        Me.lblArmRatio._Data.IsSettable = True
        Me.lblArmRatio._Data.Maximum = 5.0R
        Me.lblArmRatio._Data.Minimum = 0.001R
        Me.lblArmRatio._Data.Title = "アームのサイズ比率入力"
        Me.lblArmRatio.BackColor = System.Drawing.SystemColors.Window
        Me.lblArmRatio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArmRatio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblArmRatio.ForeColor = System.Drawing.Color.Blue
        Me.lblArmRatio.Location = New System.Drawing.Point(144, 16)
        Me.lblArmRatio.Name = "lblArmRatio"
        Me.lblArmRatio.Size = New System.Drawing.Size(72, 24)
        Me.lblArmRatio.TabIndex = 4
        Me.lblArmRatio.Text = "1.000"
        Me.lblArmRatio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblArmRatio.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "全体"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(112, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "アーム"
        '
        'grpColor
        '
        Me.grpColor.Controls.Add(Me.btnHand2Color)
        Me.grpColor.Controls.Add(Me.btnHand1Color)
        Me.grpColor.Controls.Add(Me.Label11)
        Me.grpColor.Controls.Add(Me.Label10)
        Me.grpColor.Controls.Add(Me.btnArmColor)
        Me.grpColor.Controls.Add(Me.lblHand2Color)
        Me.grpColor.Controls.Add(Me.Label9)
        Me.grpColor.Controls.Add(Me.lblHand1Color)
        Me.grpColor.Controls.Add(Me.btnBodyColor)
        Me.grpColor.Controls.Add(Me.lblArmColor)
        Me.grpColor.Controls.Add(Me.Label7)
        Me.grpColor.Controls.Add(Me.lblBodyColor)
        Me.grpColor.Location = New System.Drawing.Point(8, 256)
        Me.grpColor.Name = "grpColor"
        Me.grpColor.Size = New System.Drawing.Size(224, 76)
        Me.grpColor.TabIndex = 16
        Me.grpColor.TabStop = False
        Me.grpColor.Text = "色"
        '
        'btnHand2Color
        '
        Me.btnHand2Color.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnHand2Color.Location = New System.Drawing.Point(176, 44)
        Me.btnHand2Color.Name = "btnHand2Color"
        Me.btnHand2Color.Size = New System.Drawing.Size(40, 24)
        Me.btnHand2Color.TabIndex = 19
        Me.btnHand2Color.Text = "選択"
        Me.btnHand2Color.UseVisualStyleBackColor = True
        '
        'btnHand1Color
        '
        Me.btnHand1Color.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnHand1Color.Location = New System.Drawing.Point(68, 44)
        Me.btnHand1Color.Name = "btnHand1Color"
        Me.btnHand1Color.Size = New System.Drawing.Size(40, 24)
        Me.btnHand1Color.TabIndex = 18
        Me.btnHand1Color.Text = "選択"
        Me.btnHand1Color.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(112, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 12)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "ハンド2"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(4, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 12)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "ハンド1"
        '
        'btnArmColor
        '
        Me.btnArmColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnArmColor.Location = New System.Drawing.Point(176, 16)
        Me.btnArmColor.Name = "btnArmColor"
        Me.btnArmColor.Size = New System.Drawing.Size(40, 24)
        Me.btnArmColor.TabIndex = 17
        Me.btnArmColor.Text = "選択"
        Me.btnArmColor.UseVisualStyleBackColor = True
        '
        'lblHand2Color
        '
        Me.lblHand2Color.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblHand2Color.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHand2Color.Location = New System.Drawing.Point(152, 44)
        Me.lblHand2Color.Name = "lblHand2Color"
        Me.lblHand2Color.Size = New System.Drawing.Size(24, 24)
        Me.lblHand2Color.TabIndex = 0
        Me.lblHand2Color.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(116, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 12)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "アーム"
        '
        'lblHand1Color
        '
        Me.lblHand1Color.BackColor = System.Drawing.Color.LightYellow
        Me.lblHand1Color.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHand1Color.Location = New System.Drawing.Point(44, 44)
        Me.lblHand1Color.Name = "lblHand1Color"
        Me.lblHand1Color.Size = New System.Drawing.Size(24, 24)
        Me.lblHand1Color.TabIndex = 0
        Me.lblHand1Color.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnBodyColor
        '
        Me.btnBodyColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBodyColor.Location = New System.Drawing.Point(68, 16)
        Me.btnBodyColor.Name = "btnBodyColor"
        Me.btnBodyColor.Size = New System.Drawing.Size(40, 24)
        Me.btnBodyColor.TabIndex = 16
        Me.btnBodyColor.Text = "選択"
        Me.btnBodyColor.UseVisualStyleBackColor = True
        '
        'lblArmColor
        '
        Me.lblArmColor.BackColor = System.Drawing.Color.Silver
        Me.lblArmColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArmColor.Location = New System.Drawing.Point(152, 16)
        Me.lblArmColor.Name = "lblArmColor"
        Me.lblArmColor.Size = New System.Drawing.Size(24, 24)
        Me.lblArmColor.TabIndex = 0
        Me.lblArmColor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 12)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "ボディ"
        '
        'lblBodyColor
        '
        Me.lblBodyColor.BackColor = System.Drawing.Color.Silver
        Me.lblBodyColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBodyColor.Location = New System.Drawing.Point(44, 16)
        Me.lblBodyColor.Name = "lblBodyColor"
        Me.lblBodyColor.Size = New System.Drawing.Size(24, 24)
        Me.lblBodyColor.TabIndex = 0
        Me.lblBodyColor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numX
        '
        Me.numX.Location = New System.Drawing.Point(132, 123)
        Me.numX.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.numX.Minimum = New Decimal(New Integer() {32768, 0, 0, -2147483648})
        Me.numX.Name = "numX"
        Me.numX.Size = New System.Drawing.Size(80, 19)
        Me.numX.TabIndex = 6
        Me.numX.Value = New Decimal(New Integer() {200, 0, 0, 0})
        '
        'btnY
        '
        Me.btnY.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnY.Location = New System.Drawing.Point(212, 150)
        Me.btnY.Name = "btnY"
        Me.btnY.Size = New System.Drawing.Size(20, 20)
        Me.btnY.TabIndex = 9
        Me.btnY.Text = "..."
        Me.btnY.UseVisualStyleBackColor = True
        '
        'chkJoint
        '
        Me.chkJoint.AutoSize = True
        Me.chkJoint.Location = New System.Drawing.Point(52, 44)
        Me.chkJoint.Name = "chkJoint"
        Me.chkJoint.Size = New System.Drawing.Size(94, 16)
        Me.chkJoint.TabIndex = 1
        Me.chkJoint.Text = "関節部の表示"
        Me.chkJoint.UseVisualStyleBackColor = True
        '
        'btnX
        '
        Me.btnX.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnX.Location = New System.Drawing.Point(212, 122)
        Me.btnX.Name = "btnX"
        Me.btnX.Size = New System.Drawing.Size(20, 20)
        Me.btnX.TabIndex = 7
        Me.btnX.Text = "..."
        Me.btnX.UseVisualStyleBackColor = True
        '
        'lblY
        '
        Me.lblY._Data.DataType = DevData.DatType.INT32
        Me.lblY._Data.IsSettable = True
        Me.lblY._Data.Minimum = -32768.0R
        Me.lblY._Data.Title = "描画中心位置 Y座標"
        Me.lblY.BackColor = System.Drawing.SystemColors.Window
        Me.lblY.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblY.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblY.ForeColor = System.Drawing.Color.Blue
        Me.lblY.Location = New System.Drawing.Point(132, 148)
        Me.lblY.Name = "lblY"
        Me.lblY.Size = New System.Drawing.Size(100, 24)
        Me.lblY.TabIndex = 8
        Me.lblY.Text = "200"
        Me.lblY.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblY.Visible = False
        '
        'lblX
        '
        Me.lblX._Data.DataType = DevData.DatType.INT32
        Me.lblX._Data.IsSettable = True
        Me.lblX._Data.Minimum = -32768.0R
        Me.lblX._Data.Title = "描画中心位置 X座標"
        Me.lblX.BackColor = System.Drawing.SystemColors.Window
        Me.lblX.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblX.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblX.ForeColor = System.Drawing.Color.Blue
        Me.lblX.Location = New System.Drawing.Point(132, 120)
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(100, 24)
        Me.lblX.TabIndex = 6
        Me.lblX.Text = "200"
        Me.lblX.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblX.Visible = False
        '
        'numArm2Offset
        '
        Me.numArm2Offset.DecimalPlaces = 1
        Me.numArm2Offset.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numArm2Offset.Location = New System.Drawing.Point(132, 179)
        Me.numArm2Offset.Maximum = New Decimal(New Integer() {3600, 0, 0, 65536})
        Me.numArm2Offset.Minimum = New Decimal(New Integer() {3600, 0, 0, -2147418112})
        Me.numArm2Offset.Name = "numArm2Offset"
        Me.numArm2Offset.Size = New System.Drawing.Size(80, 19)
        Me.numArm2Offset.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(112, 154)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(12, 12)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Y"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(112, 126)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(12, 12)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "X"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 140)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(77, 12)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "描画中心位置"
        '
        'btnArm2Offset
        '
        Me.btnArm2Offset.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnArm2Offset.Location = New System.Drawing.Point(212, 178)
        Me.btnArm2Offset.Name = "btnArm2Offset"
        Me.btnArm2Offset.Size = New System.Drawing.Size(20, 20)
        Me.btnArm2Offset.TabIndex = 11
        Me.btnArm2Offset.Text = "..."
        Me.btnArm2Offset.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 182)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(116, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "アーム2の角度オフセット"
        '
        'lblArm2Offset
        '
        Me.lblArm2Offset._Data.DataType = DevData.DatType.FLT
        Me.lblArm2Offset._Data.DigitNumber = 1
        Me.lblArm2Offset._Data.IsSettable = True
        Me.lblArm2Offset._Data.Maximum = 360.0R
        Me.lblArm2Offset._Data.Minimum = -360.0R
        Me.lblArm2Offset._Data.Title = "アーム2のオフセット角度入力"
        Me.lblArm2Offset.BackColor = System.Drawing.SystemColors.Window
        Me.lblArm2Offset.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArm2Offset.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblArm2Offset.ForeColor = System.Drawing.Color.Blue
        Me.lblArm2Offset.Location = New System.Drawing.Point(132, 176)
        Me.lblArm2Offset.Name = "lblArm2Offset"
        Me.lblArm2Offset.Size = New System.Drawing.Size(100, 24)
        Me.lblArm2Offset.TabIndex = 10
        Me.lblArm2Offset.Text = "0.0"
        Me.lblArm2Offset.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblArm2Offset.Visible = False
        '
        'lblType
        '
        Me.lblType._Title = "図形を選択"
        Me.lblType.BackColor = System.Drawing.SystemColors.Window
        Me.lblType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblType.Location = New System.Drawing.Point(52, 16)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(180, 24)
        Me.lblType.TabIndex = 0
        Me.lblType.Text = "シングルアーム(対称型), 2ハンド"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblType.Visible = False
        '
        'grpDefault
        '
        Me.grpDefault.Controls.Add(Me.numR2)
        Me.grpDefault.Controls.Add(Me.numYOfs)
        Me.grpDefault.Controls.Add(Me.numXOfs)
        Me.grpDefault.Controls.Add(Me.numT)
        Me.grpDefault.Controls.Add(Me.btnYOfs)
        Me.grpDefault.Controls.Add(Me.numR1)
        Me.grpDefault.Controls.Add(Me.btnXOfs)
        Me.grpDefault.Controls.Add(Me.btnR2)
        Me.grpDefault.Controls.Add(Me.lblYOfs)
        Me.grpDefault.Controls.Add(Me.btnT)
        Me.grpDefault.Controls.Add(Me.lblXOfs)
        Me.grpDefault.Controls.Add(Me.btnR1)
        Me.grpDefault.Controls.Add(Me.lblT)
        Me.grpDefault.Controls.Add(Me.Label28)
        Me.grpDefault.Controls.Add(Me.lblR2)
        Me.grpDefault.Controls.Add(Me.Label27)
        Me.grpDefault.Controls.Add(Me.lblR1)
        Me.grpDefault.Controls.Add(Me.Label16)
        Me.grpDefault.Controls.Add(Me.Label17)
        Me.grpDefault.Controls.Add(Me.Label18)
        Me.grpDefault.Location = New System.Drawing.Point(4, 428)
        Me.grpDefault.Name = "grpDefault"
        Me.grpDefault.Size = New System.Drawing.Size(240, 104)
        Me.grpDefault.TabIndex = 30
        Me.grpDefault.TabStop = False
        Me.grpDefault.Text = "通常時の位置"
        '
        'numR2
        '
        Me.numR2.DecimalPlaces = 3
        Me.numR2.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numR2.Location = New System.Drawing.Point(144, 20)
        Me.numR2.Maximum = New Decimal(New Integer() {1000, 0, 0, 196608})
        Me.numR2.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147287040})
        Me.numR2.Name = "numR2"
        Me.numR2.Size = New System.Drawing.Size(60, 19)
        Me.numR2.TabIndex = 30
        '
        'numYOfs
        '
        Me.numYOfs.DecimalPlaces = 1
        Me.numYOfs.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numYOfs.Location = New System.Drawing.Point(144, 76)
        Me.numYOfs.Maximum = New Decimal(New Integer() {20000, 0, 0, 65536})
        Me.numYOfs.Minimum = New Decimal(New Integer() {20000, 0, 0, -2147418112})
        Me.numYOfs.Name = "numYOfs"
        Me.numYOfs.Size = New System.Drawing.Size(60, 19)
        Me.numYOfs.TabIndex = 38
        '
        'numXOfs
        '
        Me.numXOfs.DecimalPlaces = 1
        Me.numXOfs.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numXOfs.Location = New System.Drawing.Point(144, 48)
        Me.numXOfs.Maximum = New Decimal(New Integer() {20000, 0, 0, 65536})
        Me.numXOfs.Minimum = New Decimal(New Integer() {20000, 0, 0, -2147418112})
        Me.numXOfs.Name = "numXOfs"
        Me.numXOfs.Size = New System.Drawing.Size(60, 19)
        Me.numXOfs.TabIndex = 35
        '
        'numT
        '
        Me.numT.DecimalPlaces = 1
        Me.numT.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numT.Location = New System.Drawing.Point(32, 48)
        Me.numT.Maximum = New Decimal(New Integer() {3600, 0, 0, 65536})
        Me.numT.Minimum = New Decimal(New Integer() {3600, 0, 0, -2147418112})
        Me.numT.Name = "numT"
        Me.numT.Size = New System.Drawing.Size(60, 19)
        Me.numT.TabIndex = 32
        '
        'btnYOfs
        '
        Me.btnYOfs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnYOfs.Location = New System.Drawing.Point(204, 75)
        Me.btnYOfs.Name = "btnYOfs"
        Me.btnYOfs.Size = New System.Drawing.Size(20, 20)
        Me.btnYOfs.TabIndex = 40
        Me.btnYOfs.Text = "..."
        Me.btnYOfs.UseVisualStyleBackColor = True
        '
        'numR1
        '
        Me.numR1.DecimalPlaces = 3
        Me.numR1.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numR1.Location = New System.Drawing.Point(32, 20)
        Me.numR1.Maximum = New Decimal(New Integer() {1000, 0, 0, 196608})
        Me.numR1.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147287040})
        Me.numR1.Name = "numR1"
        Me.numR1.Size = New System.Drawing.Size(60, 19)
        Me.numR1.TabIndex = 27
        '
        'btnXOfs
        '
        Me.btnXOfs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnXOfs.Location = New System.Drawing.Point(204, 47)
        Me.btnXOfs.Name = "btnXOfs"
        Me.btnXOfs.Size = New System.Drawing.Size(20, 20)
        Me.btnXOfs.TabIndex = 37
        Me.btnXOfs.Text = "..."
        Me.btnXOfs.UseVisualStyleBackColor = True
        '
        'btnR2
        '
        Me.btnR2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnR2.Location = New System.Drawing.Point(204, 19)
        Me.btnR2.Name = "btnR2"
        Me.btnR2.Size = New System.Drawing.Size(20, 20)
        Me.btnR2.TabIndex = 31
        Me.btnR2.Text = "..."
        Me.btnR2.UseVisualStyleBackColor = True
        '
        'lblYOfs
        '
        Me.lblYOfs._Data.DataType = DevData.DatType.FLT
        Me.lblYOfs._Data.DigitNumber = 1
        Me.lblYOfs._Data.IsSettable = True
        Me.lblYOfs._Data.Maximum = 2000.0R
        Me.lblYOfs._Data.Minimum = -2000.0R
        Me.lblYOfs._Data.Title = "Y座標オフセット入力"
        Me.lblYOfs.BackColor = System.Drawing.SystemColors.Window
        Me.lblYOfs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYOfs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblYOfs.ForeColor = System.Drawing.Color.Blue
        Me.lblYOfs.Location = New System.Drawing.Point(144, 73)
        Me.lblYOfs.Name = "lblYOfs"
        Me.lblYOfs.Size = New System.Drawing.Size(80, 24)
        Me.lblYOfs.TabIndex = 39
        Me.lblYOfs.Text = "0.0"
        Me.lblYOfs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblYOfs.Visible = False
        '
        'btnT
        '
        Me.btnT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnT.Location = New System.Drawing.Point(92, 47)
        Me.btnT.Name = "btnT"
        Me.btnT.Size = New System.Drawing.Size(20, 20)
        Me.btnT.TabIndex = 34
        Me.btnT.Text = "..."
        Me.btnT.UseVisualStyleBackColor = True
        '
        'lblXOfs
        '
        Me.lblXOfs._Data.DataType = DevData.DatType.FLT
        Me.lblXOfs._Data.DigitNumber = 1
        Me.lblXOfs._Data.IsSettable = True
        Me.lblXOfs._Data.Maximum = 2000.0R
        Me.lblXOfs._Data.Minimum = -2000.0R
        Me.lblXOfs._Data.Title = "X座標オフセット入力"
        Me.lblXOfs.BackColor = System.Drawing.SystemColors.Window
        Me.lblXOfs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblXOfs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblXOfs.ForeColor = System.Drawing.Color.Blue
        Me.lblXOfs.Location = New System.Drawing.Point(144, 45)
        Me.lblXOfs.Name = "lblXOfs"
        Me.lblXOfs.Size = New System.Drawing.Size(80, 24)
        Me.lblXOfs.TabIndex = 36
        Me.lblXOfs.Text = "0.0"
        Me.lblXOfs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblXOfs.Visible = False
        '
        'btnR1
        '
        Me.btnR1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnR1.Location = New System.Drawing.Point(92, 19)
        Me.btnR1.Name = "btnR1"
        Me.btnR1.Size = New System.Drawing.Size(20, 20)
        Me.btnR1.TabIndex = 28
        Me.btnR1.Text = "..."
        Me.btnR1.UseVisualStyleBackColor = True
        '
        'lblT
        '
        Me.lblT._Data.DataType = DevData.DatType.FLT
        Me.lblT._Data.DigitNumber = 1
        Me.lblT._Data.IsSettable = True
        Me.lblT._Data.Maximum = 360.0R
        Me.lblT._Data.Minimum = -360.0R
        Me.lblT._Data.Title = "旋回角度入力"
        Me.lblT.BackColor = System.Drawing.SystemColors.Window
        Me.lblT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblT.ForeColor = System.Drawing.Color.Blue
        Me.lblT.Location = New System.Drawing.Point(32, 45)
        Me.lblT.Name = "lblT"
        Me.lblT.Size = New System.Drawing.Size(80, 24)
        Me.lblT.TabIndex = 33
        Me.lblT.Text = "0.0"
        Me.lblT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblT.Visible = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(124, 79)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(12, 12)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Y"
        '
        'lblR2
        '
        Me.lblR2._Data.DataType = DevData.DatType.FLT
        Me.lblR2._Data.DigitNumber = 3
        Me.lblR2._Data.IsSettable = True
        Me.lblR2._Data.Maximum = 1.0R
        Me.lblR2._Data.Minimum = -1.0R
        Me.lblR2._Data.Title = "R2(アーム2)伸縮比率入力"
        Me.lblR2.BackColor = System.Drawing.SystemColors.Window
        Me.lblR2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblR2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblR2.ForeColor = System.Drawing.Color.Blue
        Me.lblR2.Location = New System.Drawing.Point(144, 17)
        Me.lblR2.Name = "lblR2"
        Me.lblR2.Size = New System.Drawing.Size(80, 24)
        Me.lblR2.TabIndex = 29
        Me.lblR2.Text = "0.000"
        Me.lblR2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblR2.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(124, 51)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(12, 12)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "X"
        '
        'lblR1
        '
        Me.lblR1._Data.DataType = DevData.DatType.FLT
        Me.lblR1._Data.DigitNumber = 3
        Me.lblR1._Data.IsSettable = True
        Me.lblR1._Data.Maximum = 1.0R
        Me.lblR1._Data.Minimum = -1.0R
        Me.lblR1._Data.Title = "R1(アーム1)伸縮比率入力"
        Me.lblR1.BackColor = System.Drawing.SystemColors.Window
        Me.lblR1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblR1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblR1.ForeColor = System.Drawing.Color.Blue
        Me.lblR1.Location = New System.Drawing.Point(32, 17)
        Me.lblR1.Name = "lblR1"
        Me.lblR1.Size = New System.Drawing.Size(80, 24)
        Me.lblR1.TabIndex = 26
        Me.lblR1.Text = "0.000"
        Me.lblR1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblR1.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 51)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(12, 12)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "T"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(120, 23)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(19, 12)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "R2"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(8, 23)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(19, 12)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "R1"
        '
        'grpDevice
        '
        Me.grpDevice.Controls.Add(Me.grpWorkInfo)
        Me.grpDevice.Controls.Add(Me.grpPosition)
        Me.grpDevice.Location = New System.Drawing.Point(248, 28)
        Me.grpDevice.Name = "grpDevice"
        Me.grpDevice.Size = New System.Drawing.Size(680, 248)
        Me.grpDevice.TabIndex = 40
        Me.grpDevice.TabStop = False
        Me.grpDevice.Text = "デバイス設定"
        '
        'grpWorkInfo
        '
        Me.grpWorkInfo.Controls.Add(Me.btnCopy22)
        Me.grpWorkInfo.Controls.Add(Me.btnCopy21)
        Me.grpWorkInfo.Controls.Add(Me.btnCopy12)
        Me.grpWorkInfo.Controls.Add(Me.txtWork22)
        Me.grpWorkInfo.Controls.Add(Me.txtWork21)
        Me.grpWorkInfo.Controls.Add(Me.txtWork12)
        Me.grpWorkInfo.Controls.Add(Me.txtWork11)
        Me.grpWorkInfo.Controls.Add(Me.Label22)
        Me.grpWorkInfo.Controls.Add(Me.Label21)
        Me.grpWorkInfo.Controls.Add(Me.Label20)
        Me.grpWorkInfo.Controls.Add(Me.Label19)
        Me.grpWorkInfo.Controls.Add(Me.btnInfo22)
        Me.grpWorkInfo.Controls.Add(Me.btnInfo21)
        Me.grpWorkInfo.Controls.Add(Me.btnInfo12)
        Me.grpWorkInfo.Controls.Add(Me.btnInfo11)
        Me.grpWorkInfo.Controls.Add(Me.btnWork22)
        Me.grpWorkInfo.Controls.Add(Me.btnWork21)
        Me.grpWorkInfo.Controls.Add(Me.btnWork12)
        Me.grpWorkInfo.Controls.Add(Me.btnWork11)
        Me.grpWorkInfo.Location = New System.Drawing.Point(484, 16)
        Me.grpWorkInfo.Name = "grpWorkInfo"
        Me.grpWorkInfo.Size = New System.Drawing.Size(188, 224)
        Me.grpWorkInfo.TabIndex = 50
        Me.grpWorkInfo.TabStop = False
        Me.grpWorkInfo.Text = "ワーク情報"
        '
        'btnCopy22
        '
        Me.btnCopy22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCopy22.Location = New System.Drawing.Point(132, 172)
        Me.btnCopy22.Name = "btnCopy22"
        Me.btnCopy22.Size = New System.Drawing.Size(48, 24)
        Me.btnCopy22.TabIndex = 63
        Me.btnCopy22.Text = "コピー"
        Me.btnCopy22.UseVisualStyleBackColor = True
        '
        'btnCopy21
        '
        Me.btnCopy21.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCopy21.Location = New System.Drawing.Point(132, 120)
        Me.btnCopy21.Name = "btnCopy21"
        Me.btnCopy21.Size = New System.Drawing.Size(48, 24)
        Me.btnCopy21.TabIndex = 59
        Me.btnCopy21.Text = "コピー"
        Me.btnCopy21.UseVisualStyleBackColor = True
        '
        'btnCopy12
        '
        Me.btnCopy12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCopy12.Location = New System.Drawing.Point(132, 68)
        Me.btnCopy12.Name = "btnCopy12"
        Me.btnCopy12.Size = New System.Drawing.Size(48, 24)
        Me.btnCopy12.TabIndex = 55
        Me.btnCopy12.Text = "コピー"
        Me.btnCopy12.UseVisualStyleBackColor = True
        '
        'txtWork22
        '
        Me.txtWork22.Location = New System.Drawing.Point(8, 196)
        Me.txtWork22.Name = "txtWork22"
        Me.txtWork22.ReadOnly = True
        Me.txtWork22.Size = New System.Drawing.Size(172, 19)
        Me.txtWork22.TabIndex = 64
        Me.txtWork22.TabStop = False
        '
        'txtWork21
        '
        Me.txtWork21.Location = New System.Drawing.Point(8, 144)
        Me.txtWork21.Name = "txtWork21"
        Me.txtWork21.ReadOnly = True
        Me.txtWork21.Size = New System.Drawing.Size(172, 19)
        Me.txtWork21.TabIndex = 60
        Me.txtWork21.TabStop = False
        '
        'txtWork12
        '
        Me.txtWork12.Location = New System.Drawing.Point(8, 92)
        Me.txtWork12.Name = "txtWork12"
        Me.txtWork12.ReadOnly = True
        Me.txtWork12.Size = New System.Drawing.Size(172, 19)
        Me.txtWork12.TabIndex = 56
        Me.txtWork12.TabStop = False
        '
        'txtWork11
        '
        Me.txtWork11.Location = New System.Drawing.Point(8, 40)
        Me.txtWork11.Name = "txtWork11"
        Me.txtWork11.ReadOnly = True
        Me.txtWork11.Size = New System.Drawing.Size(172, 19)
        Me.txtWork11.TabIndex = 52
        Me.txtWork11.TabStop = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(8, 172)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(40, 24)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "アーム2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ハンド2"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(8, 120)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(40, 24)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "アーム2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ハンド1"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(8, 68)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(40, 24)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "アーム1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ハンド2"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(8, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(40, 24)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "アーム1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ハンド1"
        '
        'btnInfo22
        '
        Me.btnInfo22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnInfo22.Location = New System.Drawing.Point(92, 172)
        Me.btnInfo22.Name = "btnInfo22"
        Me.btnInfo22.Size = New System.Drawing.Size(40, 24)
        Me.btnInfo22.TabIndex = 62
        Me.btnInfo22.Text = "情報"
        Me.btnInfo22.UseVisualStyleBackColor = True
        '
        'btnInfo21
        '
        Me.btnInfo21.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnInfo21.Location = New System.Drawing.Point(92, 120)
        Me.btnInfo21.Name = "btnInfo21"
        Me.btnInfo21.Size = New System.Drawing.Size(40, 24)
        Me.btnInfo21.TabIndex = 58
        Me.btnInfo21.Text = "情報"
        Me.btnInfo21.UseVisualStyleBackColor = True
        '
        'btnInfo12
        '
        Me.btnInfo12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnInfo12.Location = New System.Drawing.Point(92, 68)
        Me.btnInfo12.Name = "btnInfo12"
        Me.btnInfo12.Size = New System.Drawing.Size(40, 24)
        Me.btnInfo12.TabIndex = 54
        Me.btnInfo12.Text = "情報"
        Me.btnInfo12.UseVisualStyleBackColor = True
        '
        'btnInfo11
        '
        Me.btnInfo11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnInfo11.Location = New System.Drawing.Point(116, 16)
        Me.btnInfo11.Name = "btnInfo11"
        Me.btnInfo11.Size = New System.Drawing.Size(64, 24)
        Me.btnInfo11.TabIndex = 51
        Me.btnInfo11.Text = "情報設定"
        Me.btnInfo11.UseVisualStyleBackColor = True
        '
        'btnWork22
        '
        Me.btnWork22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnWork22.Location = New System.Drawing.Point(52, 172)
        Me.btnWork22.Name = "btnWork22"
        Me.btnWork22.Size = New System.Drawing.Size(40, 24)
        Me.btnWork22.TabIndex = 61
        Me.btnWork22.Text = "有無"
        Me.btnWork22.UseVisualStyleBackColor = True
        '
        'btnWork21
        '
        Me.btnWork21.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnWork21.Location = New System.Drawing.Point(52, 120)
        Me.btnWork21.Name = "btnWork21"
        Me.btnWork21.Size = New System.Drawing.Size(40, 24)
        Me.btnWork21.TabIndex = 57
        Me.btnWork21.Text = "有無"
        Me.btnWork21.UseVisualStyleBackColor = True
        '
        'btnWork12
        '
        Me.btnWork12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnWork12.Location = New System.Drawing.Point(52, 68)
        Me.btnWork12.Name = "btnWork12"
        Me.btnWork12.Size = New System.Drawing.Size(40, 24)
        Me.btnWork12.TabIndex = 53
        Me.btnWork12.Text = "有無"
        Me.btnWork12.UseVisualStyleBackColor = True
        '
        'btnWork11
        '
        Me.btnWork11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnWork11.Location = New System.Drawing.Point(52, 16)
        Me.btnWork11.Name = "btnWork11"
        Me.btnWork11.Size = New System.Drawing.Size(64, 24)
        Me.btnWork11.TabIndex = 50
        Me.btnWork11.Text = "有無設定"
        Me.btnWork11.UseVisualStyleBackColor = True
        '
        'grpPosition
        '
        Me.grpPosition.Controls.Add(Me.btnCopyPos)
        Me.grpPosition.Controls.Add(Me.ucInfo)
        Me.grpPosition.Location = New System.Drawing.Point(8, 16)
        Me.grpPosition.Name = "grpPosition"
        Me.grpPosition.Size = New System.Drawing.Size(472, 224)
        Me.grpPosition.TabIndex = 40
        Me.grpPosition.TabStop = False
        Me.grpPosition.Text = "位置"
        '
        'btnCopyPos
        '
        Me.btnCopyPos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCopyPos.Location = New System.Drawing.Point(360, 8)
        Me.btnCopyPos.Name = "btnCopyPos"
        Me.btnCopyPos.Size = New System.Drawing.Size(108, 24)
        Me.btnCopyPos.TabIndex = 50
        Me.btnCopyPos.Text = "プレビュー位置取得"
        Me.btnCopyPos.UseVisualStyleBackColor = True
        '
        'ucInfo
        '
        Me.ucInfo.Location = New System.Drawing.Point(4, 12)
        Me.ucInfo.Name = "ucInfo"
        Me.ucInfo.Size = New System.Drawing.Size(464, 204)
        Me.ucInfo.TabIndex = 40
        '
        'grpPreview
        '
        Me.grpPreview.Controls.Add(Me.lblPrevWork22)
        Me.grpPreview.Controls.Add(Me.numPrevYOfs)
        Me.grpPreview.Controls.Add(Me.lblPrevWork21)
        Me.grpPreview.Controls.Add(Me.numPrevXOfs)
        Me.grpPreview.Controls.Add(Me.btnPrevYOfs)
        Me.grpPreview.Controls.Add(Me.lblPrevWork12)
        Me.grpPreview.Controls.Add(Me.lblPrevWork11)
        Me.grpPreview.Controls.Add(Me.txtPrevWork22)
        Me.grpPreview.Controls.Add(Me.btnPrevXOfs)
        Me.grpPreview.Controls.Add(Me.lblPrevYOfs)
        Me.grpPreview.Controls.Add(Me.txtPrevWork21)
        Me.grpPreview.Controls.Add(Me.txtPrevWork12)
        Me.grpPreview.Controls.Add(Me.txtPrevWork11)
        Me.grpPreview.Controls.Add(Me.chkPrevWork22)
        Me.grpPreview.Controls.Add(Me.lblPrevXOfs)
        Me.grpPreview.Controls.Add(Me.Label30)
        Me.grpPreview.Controls.Add(Me.chkPrevWork21)
        Me.grpPreview.Controls.Add(Me.chkPrevWork12)
        Me.grpPreview.Controls.Add(Me.chkPrevWork11)
        Me.grpPreview.Controls.Add(Me.numPrevR2)
        Me.grpPreview.Controls.Add(Me.numPrevT)
        Me.grpPreview.Controls.Add(Me.Label29)
        Me.grpPreview.Controls.Add(Me.numPrevR1)
        Me.grpPreview.Controls.Add(Me.btnPrevR2)
        Me.grpPreview.Controls.Add(Me.btnPrevT)
        Me.grpPreview.Controls.Add(Me.btnPrevWork22Fore)
        Me.grpPreview.Controls.Add(Me.btnPrevWork21Fore)
        Me.grpPreview.Controls.Add(Me.btnPrevWork12Fore)
        Me.grpPreview.Controls.Add(Me.btnPrevWork11Fore)
        Me.grpPreview.Controls.Add(Me.btnPrevWork22Back)
        Me.grpPreview.Controls.Add(Me.btnPrevWork21Back)
        Me.grpPreview.Controls.Add(Me.btnPrevWork12Back)
        Me.grpPreview.Controls.Add(Me.btnPrevWork11Back)
        Me.grpPreview.Controls.Add(Me.btnPrevR1)
        Me.grpPreview.Controls.Add(Me.lblPrevT)
        Me.grpPreview.Controls.Add(Me.lblPrevR2)
        Me.grpPreview.Controls.Add(Me.lblPrevR1)
        Me.grpPreview.Controls.Add(Me.Label23)
        Me.grpPreview.Controls.Add(Me.Label24)
        Me.grpPreview.Controls.Add(Me.Label25)
        Me.grpPreview.Location = New System.Drawing.Point(4, 540)
        Me.grpPreview.Name = "grpPreview"
        Me.grpPreview.Size = New System.Drawing.Size(240, 220)
        Me.grpPreview.TabIndex = 70
        Me.grpPreview.TabStop = False
        Me.grpPreview.Text = "プレビュー"
        '
        'lblPrevWork22
        '
        Me.lblPrevWork22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPrevWork22.Location = New System.Drawing.Point(160, 188)
        Me.lblPrevWork22.Name = "lblPrevWork22"
        Me.lblPrevWork22.Size = New System.Drawing.Size(24, 24)
        Me.lblPrevWork22.TabIndex = 0
        Me.lblPrevWork22.Text = "色"
        Me.lblPrevWork22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numPrevYOfs
        '
        Me.numPrevYOfs.DecimalPlaces = 1
        Me.numPrevYOfs.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numPrevYOfs.Location = New System.Drawing.Point(144, 76)
        Me.numPrevYOfs.Maximum = New Decimal(New Integer() {20000, 0, 0, 65536})
        Me.numPrevYOfs.Minimum = New Decimal(New Integer() {20000, 0, 0, -2147418112})
        Me.numPrevYOfs.Name = "numPrevYOfs"
        Me.numPrevYOfs.Size = New System.Drawing.Size(60, 19)
        Me.numPrevYOfs.TabIndex = 78
        '
        'lblPrevWork21
        '
        Me.lblPrevWork21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPrevWork21.Location = New System.Drawing.Point(160, 160)
        Me.lblPrevWork21.Name = "lblPrevWork21"
        Me.lblPrevWork21.Size = New System.Drawing.Size(24, 24)
        Me.lblPrevWork21.TabIndex = 0
        Me.lblPrevWork21.Text = "色"
        Me.lblPrevWork21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numPrevXOfs
        '
        Me.numPrevXOfs.DecimalPlaces = 1
        Me.numPrevXOfs.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numPrevXOfs.Location = New System.Drawing.Point(144, 48)
        Me.numPrevXOfs.Maximum = New Decimal(New Integer() {20000, 0, 0, 65536})
        Me.numPrevXOfs.Minimum = New Decimal(New Integer() {20000, 0, 0, -2147418112})
        Me.numPrevXOfs.Name = "numPrevXOfs"
        Me.numPrevXOfs.Size = New System.Drawing.Size(60, 19)
        Me.numPrevXOfs.TabIndex = 76
        '
        'btnPrevYOfs
        '
        Me.btnPrevYOfs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrevYOfs.Location = New System.Drawing.Point(204, 75)
        Me.btnPrevYOfs.Name = "btnPrevYOfs"
        Me.btnPrevYOfs.Size = New System.Drawing.Size(20, 20)
        Me.btnPrevYOfs.TabIndex = 79
        Me.btnPrevYOfs.Text = "..."
        Me.btnPrevYOfs.UseVisualStyleBackColor = True
        '
        'lblPrevWork12
        '
        Me.lblPrevWork12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPrevWork12.Location = New System.Drawing.Point(160, 132)
        Me.lblPrevWork12.Name = "lblPrevWork12"
        Me.lblPrevWork12.Size = New System.Drawing.Size(24, 24)
        Me.lblPrevWork12.TabIndex = 0
        Me.lblPrevWork12.Text = "色"
        Me.lblPrevWork12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPrevWork11
        '
        Me.lblPrevWork11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPrevWork11.Location = New System.Drawing.Point(160, 104)
        Me.lblPrevWork11.Name = "lblPrevWork11"
        Me.lblPrevWork11.Size = New System.Drawing.Size(24, 24)
        Me.lblPrevWork11.TabIndex = 0
        Me.lblPrevWork11.Text = "色"
        Me.lblPrevWork11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPrevWork22
        '
        Me.txtPrevWork22.Location = New System.Drawing.Point(80, 191)
        Me.txtPrevWork22.MaxLength = 8
        Me.txtPrevWork22.Name = "txtPrevWork22"
        Me.txtPrevWork22.Size = New System.Drawing.Size(80, 19)
        Me.txtPrevWork22.TabIndex = 93
        '
        'btnPrevXOfs
        '
        Me.btnPrevXOfs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrevXOfs.Location = New System.Drawing.Point(204, 47)
        Me.btnPrevXOfs.Name = "btnPrevXOfs"
        Me.btnPrevXOfs.Size = New System.Drawing.Size(20, 20)
        Me.btnPrevXOfs.TabIndex = 77
        Me.btnPrevXOfs.Text = "..."
        Me.btnPrevXOfs.UseVisualStyleBackColor = True
        '
        'lblPrevYOfs
        '
        Me.lblPrevYOfs._Data.DataType = DevData.DatType.FLT
        Me.lblPrevYOfs._Data.DigitNumber = 1
        Me.lblPrevYOfs._Data.IsSettable = True
        Me.lblPrevYOfs._Data.Maximum = 2000.0R
        Me.lblPrevYOfs._Data.Minimum = -2000.0R
        Me.lblPrevYOfs._Data.Title = "Y座標オフセット入力"
        Me.lblPrevYOfs.BackColor = System.Drawing.SystemColors.Window
        Me.lblPrevYOfs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPrevYOfs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPrevYOfs.ForeColor = System.Drawing.Color.Blue
        Me.lblPrevYOfs.Location = New System.Drawing.Point(144, 73)
        Me.lblPrevYOfs.Name = "lblPrevYOfs"
        Me.lblPrevYOfs.Size = New System.Drawing.Size(80, 24)
        Me.lblPrevYOfs.TabIndex = 78
        Me.lblPrevYOfs.Text = "0.0"
        Me.lblPrevYOfs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPrevYOfs.Visible = False
        '
        'txtPrevWork21
        '
        Me.txtPrevWork21.Location = New System.Drawing.Point(80, 163)
        Me.txtPrevWork21.MaxLength = 8
        Me.txtPrevWork21.Name = "txtPrevWork21"
        Me.txtPrevWork21.Size = New System.Drawing.Size(80, 19)
        Me.txtPrevWork21.TabIndex = 89
        '
        'txtPrevWork12
        '
        Me.txtPrevWork12.Location = New System.Drawing.Point(80, 135)
        Me.txtPrevWork12.MaxLength = 8
        Me.txtPrevWork12.Name = "txtPrevWork12"
        Me.txtPrevWork12.Size = New System.Drawing.Size(80, 19)
        Me.txtPrevWork12.TabIndex = 85
        '
        'txtPrevWork11
        '
        Me.txtPrevWork11.Location = New System.Drawing.Point(80, 107)
        Me.txtPrevWork11.MaxLength = 8
        Me.txtPrevWork11.Name = "txtPrevWork11"
        Me.txtPrevWork11.Size = New System.Drawing.Size(80, 19)
        Me.txtPrevWork11.TabIndex = 81
        '
        'chkPrevWork22
        '
        Me.chkPrevWork22.AutoSize = True
        Me.chkPrevWork22.Location = New System.Drawing.Point(8, 192)
        Me.chkPrevWork22.Name = "chkPrevWork22"
        Me.chkPrevWork22.Size = New System.Drawing.Size(69, 16)
        Me.chkPrevWork22.TabIndex = 92
        Me.chkPrevWork22.Text = "ワーク2-2"
        Me.chkPrevWork22.UseVisualStyleBackColor = True
        '
        'lblPrevXOfs
        '
        Me.lblPrevXOfs._Data.DataType = DevData.DatType.FLT
        Me.lblPrevXOfs._Data.DigitNumber = 1
        Me.lblPrevXOfs._Data.IsSettable = True
        Me.lblPrevXOfs._Data.Maximum = 2000.0R
        Me.lblPrevXOfs._Data.Minimum = -2000.0R
        Me.lblPrevXOfs._Data.Title = "X座標オフセット入力"
        Me.lblPrevXOfs.BackColor = System.Drawing.SystemColors.Window
        Me.lblPrevXOfs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPrevXOfs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPrevXOfs.ForeColor = System.Drawing.Color.Blue
        Me.lblPrevXOfs.Location = New System.Drawing.Point(144, 45)
        Me.lblPrevXOfs.Name = "lblPrevXOfs"
        Me.lblPrevXOfs.Size = New System.Drawing.Size(80, 24)
        Me.lblPrevXOfs.TabIndex = 76
        Me.lblPrevXOfs.Text = "0.0"
        Me.lblPrevXOfs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPrevXOfs.Visible = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(124, 79)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(12, 12)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "Y"
        '
        'chkPrevWork21
        '
        Me.chkPrevWork21.AutoSize = True
        Me.chkPrevWork21.Location = New System.Drawing.Point(8, 164)
        Me.chkPrevWork21.Name = "chkPrevWork21"
        Me.chkPrevWork21.Size = New System.Drawing.Size(69, 16)
        Me.chkPrevWork21.TabIndex = 88
        Me.chkPrevWork21.Text = "ワーク2-1"
        Me.chkPrevWork21.UseVisualStyleBackColor = True
        '
        'chkPrevWork12
        '
        Me.chkPrevWork12.AutoSize = True
        Me.chkPrevWork12.Location = New System.Drawing.Point(8, 136)
        Me.chkPrevWork12.Name = "chkPrevWork12"
        Me.chkPrevWork12.Size = New System.Drawing.Size(69, 16)
        Me.chkPrevWork12.TabIndex = 84
        Me.chkPrevWork12.Text = "ワーク1-2"
        Me.chkPrevWork12.UseVisualStyleBackColor = True
        '
        'chkPrevWork11
        '
        Me.chkPrevWork11.AutoSize = True
        Me.chkPrevWork11.Location = New System.Drawing.Point(8, 108)
        Me.chkPrevWork11.Name = "chkPrevWork11"
        Me.chkPrevWork11.Size = New System.Drawing.Size(69, 16)
        Me.chkPrevWork11.TabIndex = 80
        Me.chkPrevWork11.Text = "ワーク1-1"
        Me.chkPrevWork11.UseVisualStyleBackColor = True
        '
        'numPrevR2
        '
        Me.numPrevR2.DecimalPlaces = 3
        Me.numPrevR2.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numPrevR2.Location = New System.Drawing.Point(144, 20)
        Me.numPrevR2.Maximum = New Decimal(New Integer() {1000, 0, 0, 196608})
        Me.numPrevR2.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147287040})
        Me.numPrevR2.Name = "numPrevR2"
        Me.numPrevR2.Size = New System.Drawing.Size(60, 19)
        Me.numPrevR2.TabIndex = 72
        '
        'numPrevT
        '
        Me.numPrevT.DecimalPlaces = 1
        Me.numPrevT.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numPrevT.Location = New System.Drawing.Point(32, 48)
        Me.numPrevT.Maximum = New Decimal(New Integer() {3600, 0, 0, 65536})
        Me.numPrevT.Minimum = New Decimal(New Integer() {3600, 0, 0, -2147418112})
        Me.numPrevT.Name = "numPrevT"
        Me.numPrevT.Size = New System.Drawing.Size(60, 19)
        Me.numPrevT.TabIndex = 74
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(124, 51)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(12, 12)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "X"
        '
        'numPrevR1
        '
        Me.numPrevR1.DecimalPlaces = 3
        Me.numPrevR1.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numPrevR1.Location = New System.Drawing.Point(32, 20)
        Me.numPrevR1.Maximum = New Decimal(New Integer() {1000, 0, 0, 196608})
        Me.numPrevR1.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147287040})
        Me.numPrevR1.Name = "numPrevR1"
        Me.numPrevR1.Size = New System.Drawing.Size(60, 19)
        Me.numPrevR1.TabIndex = 70
        '
        'btnPrevR2
        '
        Me.btnPrevR2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrevR2.Location = New System.Drawing.Point(204, 19)
        Me.btnPrevR2.Name = "btnPrevR2"
        Me.btnPrevR2.Size = New System.Drawing.Size(20, 20)
        Me.btnPrevR2.TabIndex = 73
        Me.btnPrevR2.Text = "..."
        Me.btnPrevR2.UseVisualStyleBackColor = True
        '
        'btnPrevT
        '
        Me.btnPrevT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrevT.Location = New System.Drawing.Point(92, 47)
        Me.btnPrevT.Name = "btnPrevT"
        Me.btnPrevT.Size = New System.Drawing.Size(20, 20)
        Me.btnPrevT.TabIndex = 75
        Me.btnPrevT.Text = "..."
        Me.btnPrevT.UseVisualStyleBackColor = True
        '
        'btnPrevWork22Fore
        '
        Me.btnPrevWork22Fore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrevWork22Fore.Location = New System.Drawing.Point(208, 188)
        Me.btnPrevWork22Fore.Name = "btnPrevWork22Fore"
        Me.btnPrevWork22Fore.Size = New System.Drawing.Size(24, 24)
        Me.btnPrevWork22Fore.TabIndex = 95
        Me.btnPrevWork22Fore.Text = "文"
        Me.btnPrevWork22Fore.UseVisualStyleBackColor = True
        '
        'btnPrevWork21Fore
        '
        Me.btnPrevWork21Fore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrevWork21Fore.Location = New System.Drawing.Point(208, 160)
        Me.btnPrevWork21Fore.Name = "btnPrevWork21Fore"
        Me.btnPrevWork21Fore.Size = New System.Drawing.Size(24, 24)
        Me.btnPrevWork21Fore.TabIndex = 91
        Me.btnPrevWork21Fore.Text = "文"
        Me.btnPrevWork21Fore.UseVisualStyleBackColor = True
        '
        'btnPrevWork12Fore
        '
        Me.btnPrevWork12Fore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrevWork12Fore.Location = New System.Drawing.Point(208, 132)
        Me.btnPrevWork12Fore.Name = "btnPrevWork12Fore"
        Me.btnPrevWork12Fore.Size = New System.Drawing.Size(24, 24)
        Me.btnPrevWork12Fore.TabIndex = 87
        Me.btnPrevWork12Fore.Text = "文"
        Me.btnPrevWork12Fore.UseVisualStyleBackColor = True
        '
        'btnPrevWork11Fore
        '
        Me.btnPrevWork11Fore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrevWork11Fore.Location = New System.Drawing.Point(208, 104)
        Me.btnPrevWork11Fore.Name = "btnPrevWork11Fore"
        Me.btnPrevWork11Fore.Size = New System.Drawing.Size(24, 24)
        Me.btnPrevWork11Fore.TabIndex = 83
        Me.btnPrevWork11Fore.Text = "文"
        Me.btnPrevWork11Fore.UseVisualStyleBackColor = True
        '
        'btnPrevWork22Back
        '
        Me.btnPrevWork22Back.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrevWork22Back.Location = New System.Drawing.Point(184, 188)
        Me.btnPrevWork22Back.Name = "btnPrevWork22Back"
        Me.btnPrevWork22Back.Size = New System.Drawing.Size(24, 24)
        Me.btnPrevWork22Back.TabIndex = 94
        Me.btnPrevWork22Back.Text = "背"
        Me.btnPrevWork22Back.UseVisualStyleBackColor = True
        '
        'btnPrevWork21Back
        '
        Me.btnPrevWork21Back.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrevWork21Back.Location = New System.Drawing.Point(184, 160)
        Me.btnPrevWork21Back.Name = "btnPrevWork21Back"
        Me.btnPrevWork21Back.Size = New System.Drawing.Size(24, 24)
        Me.btnPrevWork21Back.TabIndex = 90
        Me.btnPrevWork21Back.Text = "背"
        Me.btnPrevWork21Back.UseVisualStyleBackColor = True
        '
        'btnPrevWork12Back
        '
        Me.btnPrevWork12Back.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrevWork12Back.Location = New System.Drawing.Point(184, 132)
        Me.btnPrevWork12Back.Name = "btnPrevWork12Back"
        Me.btnPrevWork12Back.Size = New System.Drawing.Size(24, 24)
        Me.btnPrevWork12Back.TabIndex = 86
        Me.btnPrevWork12Back.Text = "背"
        Me.btnPrevWork12Back.UseVisualStyleBackColor = True
        '
        'btnPrevWork11Back
        '
        Me.btnPrevWork11Back.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrevWork11Back.Location = New System.Drawing.Point(184, 104)
        Me.btnPrevWork11Back.Name = "btnPrevWork11Back"
        Me.btnPrevWork11Back.Size = New System.Drawing.Size(24, 24)
        Me.btnPrevWork11Back.TabIndex = 82
        Me.btnPrevWork11Back.Text = "背"
        Me.btnPrevWork11Back.UseVisualStyleBackColor = True
        '
        'btnPrevR1
        '
        Me.btnPrevR1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrevR1.Location = New System.Drawing.Point(92, 19)
        Me.btnPrevR1.Name = "btnPrevR1"
        Me.btnPrevR1.Size = New System.Drawing.Size(20, 20)
        Me.btnPrevR1.TabIndex = 71
        Me.btnPrevR1.Text = "..."
        Me.btnPrevR1.UseVisualStyleBackColor = True
        '
        'lblPrevT
        '
        Me.lblPrevT._Data.DataType = DevData.DatType.FLT
        Me.lblPrevT._Data.DigitNumber = 1
        Me.lblPrevT._Data.IsSettable = True
        Me.lblPrevT._Data.Maximum = 360.0R
        Me.lblPrevT._Data.Minimum = -360.0R
        Me.lblPrevT._Data.Title = "プレビュー用 旋回角度入力"
        Me.lblPrevT.BackColor = System.Drawing.SystemColors.Window
        Me.lblPrevT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPrevT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPrevT.ForeColor = System.Drawing.Color.Blue
        Me.lblPrevT.Location = New System.Drawing.Point(32, 45)
        Me.lblPrevT.Name = "lblPrevT"
        Me.lblPrevT.Size = New System.Drawing.Size(80, 24)
        Me.lblPrevT.TabIndex = 74
        Me.lblPrevT.Text = "0.0"
        Me.lblPrevT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPrevT.Visible = False
        '
        'lblPrevR2
        '
        Me.lblPrevR2._Data.DataType = DevData.DatType.FLT
        Me.lblPrevR2._Data.DigitNumber = 3
        Me.lblPrevR2._Data.IsSettable = True
        Me.lblPrevR2._Data.Maximum = 1.0R
        Me.lblPrevR2._Data.Minimum = -1.0R
        Me.lblPrevR2._Data.Title = "プレビュー用 R2(アーム2)伸縮比率入力"
        Me.lblPrevR2.BackColor = System.Drawing.SystemColors.Window
        Me.lblPrevR2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPrevR2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPrevR2.ForeColor = System.Drawing.Color.Blue
        Me.lblPrevR2.Location = New System.Drawing.Point(144, 17)
        Me.lblPrevR2.Name = "lblPrevR2"
        Me.lblPrevR2.Size = New System.Drawing.Size(80, 24)
        Me.lblPrevR2.TabIndex = 72
        Me.lblPrevR2.Text = "0.000"
        Me.lblPrevR2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPrevR2.Visible = False
        '
        'lblPrevR1
        '
        Me.lblPrevR1._Data.DataType = DevData.DatType.FLT
        Me.lblPrevR1._Data.DigitNumber = 3
        Me.lblPrevR1._Data.IsSettable = True
        Me.lblPrevR1._Data.Maximum = 1.0R
        Me.lblPrevR1._Data.Minimum = -1.0R
        Me.lblPrevR1._Data.Title = "プレビュー用 R1(アーム1)伸縮比率入力"
        Me.lblPrevR1.BackColor = System.Drawing.SystemColors.Window
        Me.lblPrevR1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPrevR1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPrevR1.ForeColor = System.Drawing.Color.Blue
        Me.lblPrevR1.Location = New System.Drawing.Point(32, 17)
        Me.lblPrevR1.Name = "lblPrevR1"
        Me.lblPrevR1.Size = New System.Drawing.Size(80, 24)
        Me.lblPrevR1.TabIndex = 70
        Me.lblPrevR1.Text = "0.000"
        Me.lblPrevR1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPrevR1.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(12, 51)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(12, 12)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "T"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(120, 23)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(19, 12)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "R2"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(8, 23)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(19, 12)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "R1"
        '
        'pnlPreview
        '
        Me.pnlPreview.AutoScroll = True
        Me.pnlPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPreview.Controls.Add(Me.lblDummy)
        Me.pnlPreview.Location = New System.Drawing.Point(248, 280)
        Me.pnlPreview.Name = "pnlPreview"
        Me.pnlPreview.Size = New System.Drawing.Size(680, 480)
        Me.pnlPreview.TabIndex = 95
        Me.tipDraw.SetToolTip(Me.pnlPreview, "ドラッグで移動" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Shift+左ドラッグで全体サイズ変更" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Shift+右ドラ" & _
                "ッグでアームサイズ変更" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+Shift+左ドラッグでR1比率変更" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+Shift+" & _
                "右ドラッグでR2比率変更" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+ドラッグで回転")
        '
        'lblDummy
        '
        Me.lblDummy.Location = New System.Drawing.Point(0, 0)
        Me.lblDummy.Name = "lblDummy"
        Me.lblDummy.Size = New System.Drawing.Size(1, 1)
        Me.lblDummy.TabIndex = 0
        Me.lblDummy.Visible = False
        '
        'txtView
        '
        Me.txtView.Location = New System.Drawing.Point(344, 4)
        Me.txtView.MaxLength = 64
        Me.txtView.Name = "txtView"
        Me.txtView.ReadOnly = True
        Me.txtView.Size = New System.Drawing.Size(160, 19)
        Me.txtView.TabIndex = 103
        Me.txtView.TabStop = False
        '
        'txtComment
        '
        Me.txtComment.Location = New System.Drawing.Point(80, 4)
        Me.txtComment.MaxLength = 64
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(160, 19)
        Me.txtComment.TabIndex = 100
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(4, 7)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(73, 12)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "ロボットの名称"
        '
        'btnView
        '
        Me.btnView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnView.Location = New System.Drawing.Point(280, 3)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(64, 20)
        Me.btnView.TabIndex = 102
        Me.btnView.Text = "表示条件"
        Me.btnView.UseVisualStyleBackColor = True
        '
        'btnComment
        '
        Me.btnComment.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnComment.Location = New System.Drawing.Point(240, 3)
        Me.btnComment.Name = "btnComment"
        Me.btnComment.Size = New System.Drawing.Size(20, 20)
        Me.btnComment.TabIndex = 101
        Me.btnComment.Text = "..."
        Me.btnComment.UseVisualStyleBackColor = True
        '
        'RobotDataControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.btnView)
        Me.Controls.Add(Me.btnComment)
        Me.Controls.Add(Me.txtView)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.pnlPreview)
        Me.Controls.Add(Me.grpDevice)
        Me.Controls.Add(Me.grpPreview)
        Me.Controls.Add(Me.grpDefault)
        Me.Controls.Add(Me.grpFixed)
        Me.Name = "RobotDataControl"
        Me.Size = New System.Drawing.Size(932, 764)
        Me.grpFixed.ResumeLayout(False)
        Me.grpFixed.PerformLayout()
        Me.grpWork.ResumeLayout(False)
        Me.grpWork.PerformLayout()
        CType(Me.numWorkRadius, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHArm.ResumeLayout(False)
        Me.grpHArm.PerformLayout()
        CType(Me.numHArmLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numHArmWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRatio.ResumeLayout(False)
        Me.grpRatio.PerformLayout()
        CType(Me.numArmRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRatio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpColor.ResumeLayout(False)
        Me.grpColor.PerformLayout()
        CType(Me.numX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numArm2Offset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDefault.ResumeLayout(False)
        Me.grpDefault.PerformLayout()
        CType(Me.numR2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numYOfs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numXOfs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numR1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDevice.ResumeLayout(False)
        Me.grpWorkInfo.ResumeLayout(False)
        Me.grpWorkInfo.PerformLayout()
        Me.grpPosition.ResumeLayout(False)
        Me.grpPreview.ResumeLayout(False)
        Me.grpPreview.PerformLayout()
        CType(Me.numPrevYOfs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numPrevXOfs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numPrevR2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numPrevT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numPrevR1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPreview.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
