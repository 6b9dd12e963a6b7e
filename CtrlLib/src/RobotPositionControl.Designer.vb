<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RobotPositionControl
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
        Me.grpInfo = New System.Windows.Forms.GroupBox
        Me.numR2 = New System.Windows.Forms.NumericUpDown
        Me.numT = New System.Windows.Forms.NumericUpDown
        Me.numR1 = New System.Windows.Forms.NumericUpDown
        Me.btnR2 = New CtrlLib.UnselectButton
        Me.btnT = New CtrlLib.UnselectButton
        Me.btnR1 = New CtrlLib.UnselectButton
        Me.btnJudgeValue = New CtrlLib.UnselectButton
        Me.txtJudgeValue = New System.Windows.Forms.TextBox
        Me.cmbMatch = New System.Windows.Forms.ComboBox
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.lblT = New CtrlLib.DataLabel
        Me.lblR2 = New CtrlLib.DataLabel
        Me.lblR1 = New CtrlLib.DataLabel
        Me.lblJudgeValue = New CtrlLib.DataLabel
        Me.lblMatch = New CtrlLib.ItemLabel
        Me.lblType = New CtrlLib.ItemLabel
        Me.btnDevice = New CtrlLib.UnselectButton
        Me.txtDevice = New System.Windows.Forms.TextBox
        Me.lbl = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lstInfo = New System.Windows.Forms.ListBox
        Me.btnApply = New CtrlLib.UnselectButton
        Me.btnRemove = New CtrlLib.UnselectButton
        Me.btnCopy = New CtrlLib.UnselectButton
        Me.btnAdd = New CtrlLib.UnselectButton
        Me.btnDown = New CtrlLib.UnselectButton
        Me.btnUp = New CtrlLib.UnselectButton
        Me.chkUse = New CtrlLib.UnselectCheck
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblX = New CtrlLib.DataLabel
        Me.btnX = New CtrlLib.UnselectButton
        Me.numX = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblY = New CtrlLib.DataLabel
        Me.btnY = New CtrlLib.UnselectButton
        Me.numY = New System.Windows.Forms.NumericUpDown
        Me.grpInfo.SuspendLayout()
        CType(Me.numR2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numR1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpInfo
        '
        Me.grpInfo.Controls.Add(Me.numR2)
        Me.grpInfo.Controls.Add(Me.numY)
        Me.grpInfo.Controls.Add(Me.numX)
        Me.grpInfo.Controls.Add(Me.numT)
        Me.grpInfo.Controls.Add(Me.numR1)
        Me.grpInfo.Controls.Add(Me.btnR2)
        Me.grpInfo.Controls.Add(Me.btnY)
        Me.grpInfo.Controls.Add(Me.btnX)
        Me.grpInfo.Controls.Add(Me.btnT)
        Me.grpInfo.Controls.Add(Me.btnR1)
        Me.grpInfo.Controls.Add(Me.btnJudgeValue)
        Me.grpInfo.Controls.Add(Me.txtJudgeValue)
        Me.grpInfo.Controls.Add(Me.lblY)
        Me.grpInfo.Controls.Add(Me.cmbMatch)
        Me.grpInfo.Controls.Add(Me.lblX)
        Me.grpInfo.Controls.Add(Me.cmbType)
        Me.grpInfo.Controls.Add(Me.lblT)
        Me.grpInfo.Controls.Add(Me.lblR2)
        Me.grpInfo.Controls.Add(Me.lblR1)
        Me.grpInfo.Controls.Add(Me.lblJudgeValue)
        Me.grpInfo.Controls.Add(Me.lblMatch)
        Me.grpInfo.Controls.Add(Me.lblType)
        Me.grpInfo.Controls.Add(Me.btnDevice)
        Me.grpInfo.Controls.Add(Me.txtDevice)
        Me.grpInfo.Controls.Add(Me.lbl)
        Me.grpInfo.Controls.Add(Me.Label7)
        Me.grpInfo.Controls.Add(Me.Label3)
        Me.grpInfo.Controls.Add(Me.Label6)
        Me.grpInfo.Controls.Add(Me.Label4)
        Me.grpInfo.Controls.Add(Me.Label5)
        Me.grpInfo.Controls.Add(Me.Label2)
        Me.grpInfo.Controls.Add(Me.Label1)
        Me.grpInfo.Location = New System.Drawing.Point(228, 20)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(232, 180)
        Me.grpInfo.TabIndex = 10
        Me.grpInfo.TabStop = False
        '
        'numR2
        '
        Me.numR2.DecimalPlaces = 3
        Me.numR2.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numR2.Location = New System.Drawing.Point(144, 93)
        Me.numR2.Maximum = New Decimal(New Integer() {1000, 0, 0, 196608})
        Me.numR2.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147287040})
        Me.numR2.Name = "numR2"
        Me.numR2.Size = New System.Drawing.Size(60, 19)
        Me.numR2.TabIndex = 19
        '
        'numT
        '
        Me.numT.DecimalPlaces = 1
        Me.numT.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numT.Location = New System.Drawing.Point(32, 121)
        Me.numT.Maximum = New Decimal(New Integer() {3600, 0, 0, 65536})
        Me.numT.Minimum = New Decimal(New Integer() {3600, 0, 0, -2147418112})
        Me.numT.Name = "numT"
        Me.numT.Size = New System.Drawing.Size(60, 19)
        Me.numT.TabIndex = 21
        '
        'numR1
        '
        Me.numR1.DecimalPlaces = 3
        Me.numR1.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numR1.Location = New System.Drawing.Point(32, 93)
        Me.numR1.Maximum = New Decimal(New Integer() {1000, 0, 0, 196608})
        Me.numR1.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147287040})
        Me.numR1.Name = "numR1"
        Me.numR1.Size = New System.Drawing.Size(60, 19)
        Me.numR1.TabIndex = 17
        '
        'btnR2
        '
        Me.btnR2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnR2.Location = New System.Drawing.Point(204, 92)
        Me.btnR2.Name = "btnR2"
        Me.btnR2.Size = New System.Drawing.Size(20, 20)
        Me.btnR2.TabIndex = 20
        Me.btnR2.Text = "..."
        Me.btnR2.UseVisualStyleBackColor = True
        '
        'btnT
        '
        Me.btnT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnT.Location = New System.Drawing.Point(92, 120)
        Me.btnT.Name = "btnT"
        Me.btnT.Size = New System.Drawing.Size(20, 20)
        Me.btnT.TabIndex = 22
        Me.btnT.Text = "..."
        Me.btnT.UseVisualStyleBackColor = True
        '
        'btnR1
        '
        Me.btnR1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnR1.Location = New System.Drawing.Point(92, 92)
        Me.btnR1.Name = "btnR1"
        Me.btnR1.Size = New System.Drawing.Size(20, 20)
        Me.btnR1.TabIndex = 18
        Me.btnR1.Text = "..."
        Me.btnR1.UseVisualStyleBackColor = True
        '
        'btnJudgeValue
        '
        Me.btnJudgeValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnJudgeValue.Location = New System.Drawing.Point(204, 65)
        Me.btnJudgeValue.Name = "btnJudgeValue"
        Me.btnJudgeValue.Size = New System.Drawing.Size(20, 20)
        Me.btnJudgeValue.TabIndex = 16
        Me.btnJudgeValue.Text = "..."
        Me.btnJudgeValue.UseVisualStyleBackColor = True
        '
        'txtJudgeValue
        '
        Me.txtJudgeValue.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtJudgeValue.Location = New System.Drawing.Point(104, 66)
        Me.txtJudgeValue.MaxLength = 32
        Me.txtJudgeValue.Name = "txtJudgeValue"
        Me.txtJudgeValue.Size = New System.Drawing.Size(100, 19)
        Me.txtJudgeValue.TabIndex = 15
        '
        'cmbMatch
        '
        Me.cmbMatch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMatch.FormattingEnabled = True
        Me.cmbMatch.Location = New System.Drawing.Point(68, 65)
        Me.cmbMatch.Name = "cmbMatch"
        Me.cmbMatch.Size = New System.Drawing.Size(36, 20)
        Me.cmbMatch.TabIndex = 14
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(68, 37)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(156, 20)
        Me.cmbType.TabIndex = 13
        '
        'lblT
        '
        Me.lblT._Data.DataType = CtrlLib.DevData.DatType.FLT
        Me.lblT._Data.DigitNumber = 1
        Me.lblT._Data.IsSettable = True
        Me.lblT._Data.Maximum = 360
        Me.lblT._Data.Minimum = -360
        Me.lblT._Data.Title = "旋回角度入力"
        Me.lblT.BackColor = System.Drawing.SystemColors.Window
        Me.lblT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblT.ForeColor = System.Drawing.Color.Blue
        Me.lblT.Location = New System.Drawing.Point(32, 118)
        Me.lblT.Name = "lblT"
        Me.lblT.Size = New System.Drawing.Size(80, 24)
        Me.lblT.TabIndex = 21
        Me.lblT.Text = "0.0"
        Me.lblT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblT.Visible = False
        '
        'lblR2
        '
        Me.lblR2._Data.DataType = CtrlLib.DevData.DatType.FLT
        Me.lblR2._Data.DigitNumber = 3
        Me.lblR2._Data.IsSettable = True
        Me.lblR2._Data.Maximum = 1
        Me.lblR2._Data.Minimum = -1
        Me.lblR2._Data.Title = "R2(アーム2)伸縮比率入力"
        Me.lblR2.BackColor = System.Drawing.SystemColors.Window
        Me.lblR2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblR2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblR2.ForeColor = System.Drawing.Color.Blue
        Me.lblR2.Location = New System.Drawing.Point(144, 90)
        Me.lblR2.Name = "lblR2"
        Me.lblR2.Size = New System.Drawing.Size(80, 24)
        Me.lblR2.TabIndex = 19
        Me.lblR2.Text = "0.000"
        Me.lblR2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblR2.Visible = False
        '
        'lblR1
        '
        Me.lblR1._Data.DataType = CtrlLib.DevData.DatType.FLT
        Me.lblR1._Data.DigitNumber = 3
        Me.lblR1._Data.IsSettable = True
        Me.lblR1._Data.Maximum = 1
        Me.lblR1._Data.Minimum = -1
        Me.lblR1._Data.Title = "R1(アーム1)伸縮比率入力"
        Me.lblR1.BackColor = System.Drawing.SystemColors.Window
        Me.lblR1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblR1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblR1.ForeColor = System.Drawing.Color.Blue
        Me.lblR1.Location = New System.Drawing.Point(32, 90)
        Me.lblR1.Name = "lblR1"
        Me.lblR1.Size = New System.Drawing.Size(80, 24)
        Me.lblR1.TabIndex = 17
        Me.lblR1.Text = "0.000"
        Me.lblR1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblR1.Visible = False
        '
        'lblJudgeValue
        '
        Me.lblJudgeValue._Data.IsSettable = True
        Me.lblJudgeValue._Data.Title = "判定値入力"
        Me.lblJudgeValue.BackColor = System.Drawing.SystemColors.Window
        Me.lblJudgeValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJudgeValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblJudgeValue.ForeColor = System.Drawing.Color.Blue
        Me.lblJudgeValue.Location = New System.Drawing.Point(100, 63)
        Me.lblJudgeValue.Name = "lblJudgeValue"
        Me.lblJudgeValue.Size = New System.Drawing.Size(124, 24)
        Me.lblJudgeValue.TabIndex = 15
        Me.lblJudgeValue.Text = "0"
        Me.lblJudgeValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblJudgeValue.Visible = False
        '
        'lblMatch
        '
        Me.lblMatch._Title = "比較条件を選択"
        Me.lblMatch.BackColor = System.Drawing.SystemColors.Window
        Me.lblMatch.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMatch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMatch.Location = New System.Drawing.Point(68, 63)
        Me.lblMatch.Name = "lblMatch"
        Me.lblMatch.Size = New System.Drawing.Size(32, 24)
        Me.lblMatch.TabIndex = 14
        Me.lblMatch.Text = "="
        Me.lblMatch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMatch.Visible = False
        '
        'lblType
        '
        Me.lblType._Title = "データ型を選択"
        Me.lblType.BackColor = System.Drawing.SystemColors.Window
        Me.lblType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblType.Location = New System.Drawing.Point(68, 35)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(156, 24)
        Me.lblType.TabIndex = 13
        Me.lblType.Text = "符号付2Byte整数"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblType.Visible = False
        '
        'btnDevice
        '
        Me.btnDevice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDevice.Location = New System.Drawing.Point(204, 12)
        Me.btnDevice.Name = "btnDevice"
        Me.btnDevice.Size = New System.Drawing.Size(20, 20)
        Me.btnDevice.TabIndex = 12
        Me.btnDevice.Text = "..."
        Me.btnDevice.UseVisualStyleBackColor = True
        '
        'txtDevice
        '
        Me.txtDevice.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDevice.Location = New System.Drawing.Point(68, 13)
        Me.txtDevice.MaxLength = 32
        Me.txtDevice.Name = "txtDevice"
        Me.txtDevice.Size = New System.Drawing.Size(136, 19)
        Me.txtDevice.TabIndex = 11
        '
        'lbl
        '
        Me.lbl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl.Location = New System.Drawing.Point(8, 65)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(60, 20)
        Me.lbl.TabIndex = 17
        Me.lbl.Text = "デバイス値"
        Me.lbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 12)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "データ型"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 12)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "デバイス"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(12, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "T"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(120, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(19, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "R2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(19, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "R1"
        '
        'lstInfo
        '
        Me.lstInfo.FormattingEnabled = True
        Me.lstInfo.HorizontalScrollbar = True
        Me.lstInfo.ItemHeight = 12
        Me.lstInfo.Location = New System.Drawing.Point(4, 4)
        Me.lstInfo.Name = "lstInfo"
        Me.lstInfo.Size = New System.Drawing.Size(160, 196)
        Me.lstInfo.TabIndex = 0
        '
        'btnApply
        '
        Me.btnApply.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnApply.Location = New System.Drawing.Point(260, 168)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(80, 24)
        Me.btnApply.TabIndex = 27
        Me.btnApply.Text = "適用"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRemove.Location = New System.Drawing.Point(164, 172)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(60, 28)
        Me.btnRemove.TabIndex = 5
        Me.btnRemove.Text = "削除"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnCopy
        '
        Me.btnCopy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCopy.Location = New System.Drawing.Point(164, 124)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(60, 28)
        Me.btnCopy.TabIndex = 4
        Me.btnCopy.Text = "コピー"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdd.Location = New System.Drawing.Point(164, 92)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(60, 28)
        Me.btnAdd.TabIndex = 3
        Me.btnAdd.Text = "追加"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDown.Location = New System.Drawing.Point(164, 36)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(60, 28)
        Me.btnDown.TabIndex = 2
        Me.btnDown.Text = "下へ"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUp.Location = New System.Drawing.Point(164, 4)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(60, 28)
        Me.btnUp.TabIndex = 1
        Me.btnUp.Text = "上へ"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'chkUse
        '
        Me.chkUse.AutoSize = True
        Me.chkUse.Location = New System.Drawing.Point(232, 4)
        Me.chkUse.Name = "chkUse"
        Me.chkUse.Size = New System.Drawing.Size(124, 16)
        Me.chkUse.TabIndex = 10
        Me.chkUse.Text = "位置設定を使用する"
        Me.chkUse.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(124, 124)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(12, 12)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "X"
        '
        'lblX
        '
        Me.lblX._Data.DataType = CtrlLib.DevData.DatType.FLT
        Me.lblX._Data.DigitNumber = 1
        Me.lblX._Data.IsSettable = True
        Me.lblX._Data.Maximum = 2000
        Me.lblX._Data.Minimum = -2000
        Me.lblX._Data.Title = "X座標オフセット入力"
        Me.lblX.BackColor = System.Drawing.SystemColors.Window
        Me.lblX.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblX.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblX.ForeColor = System.Drawing.Color.Blue
        Me.lblX.Location = New System.Drawing.Point(144, 118)
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(80, 24)
        Me.lblX.TabIndex = 23
        Me.lblX.Text = "0.0"
        Me.lblX.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblX.Visible = False
        '
        'btnX
        '
        Me.btnX.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnX.Location = New System.Drawing.Point(204, 120)
        Me.btnX.Name = "btnX"
        Me.btnX.Size = New System.Drawing.Size(20, 20)
        Me.btnX.TabIndex = 24
        Me.btnX.Text = "..."
        Me.btnX.UseVisualStyleBackColor = True
        '
        'numX
        '
        Me.numX.DecimalPlaces = 1
        Me.numX.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numX.Location = New System.Drawing.Point(144, 121)
        Me.numX.Maximum = New Decimal(New Integer() {20000, 0, 0, 65536})
        Me.numX.Minimum = New Decimal(New Integer() {20000, 0, 0, -2147418112})
        Me.numX.Name = "numX"
        Me.numX.Size = New System.Drawing.Size(60, 19)
        Me.numX.TabIndex = 23
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(124, 152)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(12, 12)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Y"
        '
        'lblY
        '
        Me.lblY._Data.DataType = CtrlLib.DevData.DatType.FLT
        Me.lblY._Data.DigitNumber = 1
        Me.lblY._Data.IsSettable = True
        Me.lblY._Data.Maximum = 2000
        Me.lblY._Data.Minimum = -2000
        Me.lblY._Data.Title = "Y座標オフセット入力"
        Me.lblY.BackColor = System.Drawing.SystemColors.Window
        Me.lblY.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblY.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblY.ForeColor = System.Drawing.Color.Blue
        Me.lblY.Location = New System.Drawing.Point(144, 146)
        Me.lblY.Name = "lblY"
        Me.lblY.Size = New System.Drawing.Size(80, 24)
        Me.lblY.TabIndex = 25
        Me.lblY.Text = "0.0"
        Me.lblY.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblY.Visible = False
        '
        'btnY
        '
        Me.btnY.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnY.Location = New System.Drawing.Point(204, 148)
        Me.btnY.Name = "btnY"
        Me.btnY.Size = New System.Drawing.Size(20, 20)
        Me.btnY.TabIndex = 26
        Me.btnY.Text = "..."
        Me.btnY.UseVisualStyleBackColor = True
        '
        'numY
        '
        Me.numY.DecimalPlaces = 1
        Me.numY.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numY.Location = New System.Drawing.Point(144, 149)
        Me.numY.Maximum = New Decimal(New Integer() {20000, 0, 0, 65536})
        Me.numY.Minimum = New Decimal(New Integer() {20000, 0, 0, -2147418112})
        Me.numY.Name = "numY"
        Me.numY.Size = New System.Drawing.Size(60, 19)
        Me.numY.TabIndex = 25
        '
        'RobotPositionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 12!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.grpInfo)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.lstInfo)
        Me.Controls.Add(Me.chkUse)
        Me.Name = "RobotPositionControl"
        Me.Size = New System.Drawing.Size(464, 205)
        Me.grpInfo.ResumeLayout(False)
        Me.grpInfo.PerformLayout()
        CType(Me.numR2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpInfo As System.Windows.Forms.GroupBox
    Friend WithEvents btnR1 As CtrlLib.UnselectButton
    Friend WithEvents btnJudgeValue As CtrlLib.UnselectButton
    Friend WithEvents txtJudgeValue As System.Windows.Forms.TextBox
    Friend WithEvents cmbMatch As System.Windows.Forms.ComboBox
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents lblJudgeValue As CtrlLib.DataLabel
    Friend WithEvents lblMatch As CtrlLib.ItemLabel
    Friend WithEvents lblType As CtrlLib.ItemLabel
    Friend WithEvents btnDevice As CtrlLib.UnselectButton
    Friend WithEvents txtDevice As System.Windows.Forms.TextBox
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnRemove As CtrlLib.UnselectButton
    Friend WithEvents btnAdd As CtrlLib.UnselectButton
    Friend WithEvents btnDown As CtrlLib.UnselectButton
    Friend WithEvents btnUp As CtrlLib.UnselectButton
    Friend WithEvents lstInfo As System.Windows.Forms.ListBox
    Friend WithEvents chkUse As CtrlLib.UnselectCheck
    Friend WithEvents btnApply As CtrlLib.UnselectButton
    Friend WithEvents lblR1 As CtrlLib.DataLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblT As CtrlLib.DataLabel
    Friend WithEvents lblR2 As CtrlLib.DataLabel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents numR1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents numR2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents numT As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnR2 As CtrlLib.UnselectButton
    Friend WithEvents btnT As CtrlLib.UnselectButton
    Friend WithEvents btnCopy As CtrlLib.UnselectButton
    Friend WithEvents numX As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnX As CtrlLib.UnselectButton
    Friend WithEvents lblX As CtrlLib.DataLabel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents numY As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnY As CtrlLib.UnselectButton
    Friend WithEvents lblY As CtrlLib.DataLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label

End Class
