<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DevDataControl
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtDevice = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.grpSetting = New System.Windows.Forms.GroupBox
        Me.btnTitle = New CtrlLib.UnselectButton
        Me.btnMax = New CtrlLib.UnselectButton
        Me.txtMax = New System.Windows.Forms.TextBox
        Me.txtMin = New System.Windows.Forms.TextBox
        Me.lblMax = New CtrlLib.DataLabel
        Me.btnMin = New CtrlLib.UnselectButton
        Me.lblMin = New CtrlLib.DataLabel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.grpDecimal = New System.Windows.Forms.GroupBox
        Me.btnDigit = New CtrlLib.UnselectButton
        Me.txtDigit = New System.Windows.Forms.TextBox
        Me.rdoDec = New CtrlLib.UnselectRadio
        Me.lblDigit = New CtrlLib.DataLabel
        Me.rdoExp = New CtrlLib.UnselectRadio
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtDevice2 = New System.Windows.Forms.TextBox
        Me.grpCalculation = New System.Windows.Forms.GroupBox
        Me.cmbSign2 = New System.Windows.Forms.ComboBox
        Me.cmbSign1 = New System.Windows.Forms.ComboBox
        Me.chkExp = New CtrlLib.UnselectCheck
        Me.btnCalcValB = New CtrlLib.UnselectButton
        Me.btnCalcValA = New CtrlLib.UnselectButton
        Me.txtCalcValB = New System.Windows.Forms.TextBox
        Me.lblCalcValB = New CtrlLib.DataLabel
        Me.txtCalcValA = New System.Windows.Forms.TextBox
        Me.lblCalcValA = New CtrlLib.DataLabel
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblSign2 = New CtrlLib.ItemLabel
        Me.lblSign1 = New CtrlLib.ItemLabel
        Me.cmbCalcType = New System.Windows.Forms.ComboBox
        Me.lblCalcType = New CtrlLib.ItemLabel
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.chkHEX = New CtrlLib.UnselectCheck
        Me.chkSettable = New CtrlLib.UnselectCheck
        Me.lblType = New CtrlLib.ItemLabel
        Me.btnDevice2 = New CtrlLib.UnselectButton
        Me.btnDevice = New CtrlLib.UnselectButton
        Me.grpSetting.SuspendLayout()
        Me.grpDecimal.SuspendLayout()
        Me.grpCalculation.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtDevice
        '
        Me.txtDevice.Location = New System.Drawing.Point(88, 4)
        Me.txtDevice.MaxLength = 32
        Me.txtDevice.Name = "txtDevice"
        Me.txtDevice.Size = New System.Drawing.Size(100, 19)
        Me.txtDevice.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "データ型"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "デバイス"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(8, 60)
        Me.txtTitle.MaxLength = 256
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(288, 19)
        Me.txtTitle.TabIndex = 34
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 44)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(225, 12)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "書込許可時のタイトル *ダイアログ表示文字列"
        '
        'grpSetting
        '
        Me.grpSetting.Controls.Add(Me.btnTitle)
        Me.grpSetting.Controls.Add(Me.btnMax)
        Me.grpSetting.Controls.Add(Me.txtMax)
        Me.grpSetting.Controls.Add(Me.txtMin)
        Me.grpSetting.Controls.Add(Me.lblMax)
        Me.grpSetting.Controls.Add(Me.txtTitle)
        Me.grpSetting.Controls.Add(Me.btnMin)
        Me.grpSetting.Controls.Add(Me.lblMin)
        Me.grpSetting.Controls.Add(Me.Label5)
        Me.grpSetting.Controls.Add(Me.Label4)
        Me.grpSetting.Controls.Add(Me.Label6)
        Me.grpSetting.Enabled = False
        Me.grpSetting.Location = New System.Drawing.Point(8, 148)
        Me.grpSetting.Name = "grpSetting"
        Me.grpSetting.Size = New System.Drawing.Size(304, 88)
        Me.grpSetting.TabIndex = 30
        Me.grpSetting.TabStop = False
        '
        'btnTitle
        '
        Me.btnTitle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTitle.Location = New System.Drawing.Point(276, 40)
        Me.btnTitle.Name = "btnTitle"
        Me.btnTitle.Size = New System.Drawing.Size(20, 20)
        Me.btnTitle.TabIndex = 35
        Me.btnTitle.Text = "..."
        Me.btnTitle.UseVisualStyleBackColor = True
        '
        'btnMax
        '
        Me.btnMax.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMax.Location = New System.Drawing.Point(276, 14)
        Me.btnMax.Name = "btnMax"
        Me.btnMax.Size = New System.Drawing.Size(20, 20)
        Me.btnMax.TabIndex = 33
        Me.btnMax.Text = "..."
        Me.btnMax.UseVisualStyleBackColor = True
        '
        'txtMax
        '
        Me.txtMax.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtMax.Location = New System.Drawing.Point(196, 15)
        Me.txtMax.MaxLength = 32
        Me.txtMax.Name = "txtMax"
        Me.txtMax.Size = New System.Drawing.Size(80, 19)
        Me.txtMax.TabIndex = 32
        Me.txtMax.Text = "32767"
        '
        'txtMin
        '
        Me.txtMin.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtMin.Location = New System.Drawing.Point(48, 15)
        Me.txtMin.MaxLength = 32
        Me.txtMin.Name = "txtMin"
        Me.txtMin.Size = New System.Drawing.Size(80, 19)
        Me.txtMin.TabIndex = 30
        '
        'lblMax
        '
        Me.lblMax._Data.DataType = CtrlLib.DevData.DatType.LFLT
        Me.lblMax._Data.DigitNumber = 6
        Me.lblMax._Data.IsSettable = True
        Me.lblMax._Data.Minimum = -32768
        Me.lblMax._Data.Title = "最大値入力"
        Me.lblMax._Data.ValueSub = 1088421824
        Me.lblMax.BackColor = System.Drawing.SystemColors.Window
        Me.lblMax.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMax.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMax.ForeColor = System.Drawing.Color.Blue
        Me.lblMax.Location = New System.Drawing.Point(196, 12)
        Me.lblMax.Name = "lblMax"
        Me.lblMax.Size = New System.Drawing.Size(100, 24)
        Me.lblMax.TabIndex = 32
        Me.lblMax.Text = "32767.000000"
        Me.lblMax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMax.Visible = False
        '
        'btnMin
        '
        Me.btnMin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMin.Location = New System.Drawing.Point(128, 14)
        Me.btnMin.Name = "btnMin"
        Me.btnMin.Size = New System.Drawing.Size(20, 20)
        Me.btnMin.TabIndex = 31
        Me.btnMin.Text = "..."
        Me.btnMin.UseVisualStyleBackColor = True
        '
        'lblMin
        '
        Me.lblMin._Data.DataType = CtrlLib.DevData.DatType.LFLT
        Me.lblMin._Data.DigitNumber = 6
        Me.lblMin._Data.IsSettable = True
        Me.lblMin._Data.Minimum = -32768
        Me.lblMin._Data.Title = "最小値入力"
        Me.lblMin.BackColor = System.Drawing.SystemColors.Window
        Me.lblMin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMin.ForeColor = System.Drawing.Color.Blue
        Me.lblMin.Location = New System.Drawing.Point(48, 12)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(100, 24)
        Me.lblMin.TabIndex = 30
        Me.lblMin.Text = "0.000000"
        Me.lblMin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMin.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(156, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "最大値"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "最小値"
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(88, 54)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(180, 20)
        Me.cmbType.TabIndex = 4
        '
        'grpDecimal
        '
        Me.grpDecimal.Controls.Add(Me.btnDigit)
        Me.grpDecimal.Controls.Add(Me.txtDigit)
        Me.grpDecimal.Controls.Add(Me.rdoDec)
        Me.grpDecimal.Controls.Add(Me.lblDigit)
        Me.grpDecimal.Controls.Add(Me.rdoExp)
        Me.grpDecimal.Controls.Add(Me.Label7)
        Me.grpDecimal.Enabled = False
        Me.grpDecimal.Location = New System.Drawing.Point(8, 104)
        Me.grpDecimal.Name = "grpDecimal"
        Me.grpDecimal.Size = New System.Drawing.Size(304, 44)
        Me.grpDecimal.TabIndex = 20
        Me.grpDecimal.TabStop = False
        '
        'btnDigit
        '
        Me.btnDigit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDigit.Location = New System.Drawing.Point(276, 14)
        Me.btnDigit.Name = "btnDigit"
        Me.btnDigit.Size = New System.Drawing.Size(20, 20)
        Me.btnDigit.TabIndex = 23
        Me.btnDigit.Text = "..."
        Me.btnDigit.UseVisualStyleBackColor = True
        '
        'txtDigit
        '
        Me.txtDigit.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDigit.Location = New System.Drawing.Point(232, 15)
        Me.txtDigit.MaxLength = 4
        Me.txtDigit.Name = "txtDigit"
        Me.txtDigit.Size = New System.Drawing.Size(44, 19)
        Me.txtDigit.TabIndex = 22
        '
        'rdoDec
        '
        Me.rdoDec.AutoSize = True
        Me.rdoDec.Checked = True
        Me.rdoDec.Location = New System.Drawing.Point(8, 16)
        Me.rdoDec.Name = "rdoDec"
        Me.rdoDec.Size = New System.Drawing.Size(71, 16)
        Me.rdoDec.TabIndex = 20
        Me.rdoDec.TabStop = True
        Me.rdoDec.Text = "小数形式"
        Me.rdoDec.UseVisualStyleBackColor = True
        '
        'lblDigit
        '
        Me.lblDigit._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblDigit._Data.IsSettable = True
        Me.lblDigit._Data.Maximum = 17
        Me.lblDigit._Data.Title = "小数点桁数入力"
        Me.lblDigit.BackColor = System.Drawing.SystemColors.Window
        Me.lblDigit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDigit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDigit.ForeColor = System.Drawing.Color.Blue
        Me.lblDigit.Location = New System.Drawing.Point(232, 12)
        Me.lblDigit.Name = "lblDigit"
        Me.lblDigit.Size = New System.Drawing.Size(64, 24)
        Me.lblDigit.TabIndex = 22
        Me.lblDigit.Text = "0"
        Me.lblDigit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblDigit.Visible = False
        '
        'rdoExp
        '
        Me.rdoExp.AutoSize = True
        Me.rdoExp.Location = New System.Drawing.Point(96, 16)
        Me.rdoExp.Name = "rdoExp"
        Me.rdoExp.Size = New System.Drawing.Size(71, 16)
        Me.rdoExp.TabIndex = 21
        Me.rdoExp.Text = "指数形式"
        Me.rdoExp.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(184, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 12)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "小数桁"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Enabled = False
        Me.Label2.Location = New System.Drawing.Point(8, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "デバイス(予約)"
        '
        'txtDevice2
        '
        Me.txtDevice2.Enabled = False
        Me.txtDevice2.Location = New System.Drawing.Point(88, 28)
        Me.txtDevice2.MaxLength = 32
        Me.txtDevice2.Name = "txtDevice2"
        Me.txtDevice2.Size = New System.Drawing.Size(100, 19)
        Me.txtDevice2.TabIndex = 2
        '
        'grpCalculation
        '
        Me.grpCalculation.Controls.Add(Me.cmbSign2)
        Me.grpCalculation.Controls.Add(Me.cmbSign1)
        Me.grpCalculation.Controls.Add(Me.chkExp)
        Me.grpCalculation.Controls.Add(Me.btnCalcValB)
        Me.grpCalculation.Controls.Add(Me.btnCalcValA)
        Me.grpCalculation.Controls.Add(Me.txtCalcValB)
        Me.grpCalculation.Controls.Add(Me.lblCalcValB)
        Me.grpCalculation.Controls.Add(Me.txtCalcValA)
        Me.grpCalculation.Controls.Add(Me.lblCalcValA)
        Me.grpCalculation.Controls.Add(Me.Label8)
        Me.grpCalculation.Controls.Add(Me.lblSign2)
        Me.grpCalculation.Controls.Add(Me.lblSign1)
        Me.grpCalculation.Controls.Add(Me.cmbCalcType)
        Me.grpCalculation.Controls.Add(Me.lblCalcType)
        Me.grpCalculation.Controls.Add(Me.Label9)
        Me.grpCalculation.Controls.Add(Me.Label10)
        Me.grpCalculation.Enabled = False
        Me.grpCalculation.Location = New System.Drawing.Point(8, 236)
        Me.grpCalculation.Name = "grpCalculation"
        Me.grpCalculation.Size = New System.Drawing.Size(304, 76)
        Me.grpCalculation.TabIndex = 40
        Me.grpCalculation.TabStop = False
        '
        'cmbSign2
        '
        Me.cmbSign2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSign2.FormattingEnabled = True
        Me.cmbSign2.Location = New System.Drawing.Point(160, 46)
        Me.cmbSign2.Name = "cmbSign2"
        Me.cmbSign2.Size = New System.Drawing.Size(36, 20)
        Me.cmbSign2.TabIndex = 44
        '
        'cmbSign1
        '
        Me.cmbSign1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSign1.FormattingEnabled = True
        Me.cmbSign1.Location = New System.Drawing.Point(12, 46)
        Me.cmbSign1.Name = "cmbSign1"
        Me.cmbSign1.Size = New System.Drawing.Size(36, 20)
        Me.cmbSign1.TabIndex = 41
        '
        'chkExp
        '
        Me.chkExp.AutoSize = True
        Me.chkExp.Location = New System.Drawing.Point(216, 16)
        Me.chkExp.Name = "chkExp"
        Me.chkExp.Size = New System.Drawing.Size(72, 16)
        Me.chkExp.TabIndex = 47
        Me.chkExp.Text = "指数表記"
        Me.chkExp.UseVisualStyleBackColor = True
        '
        'btnCalcValB
        '
        Me.btnCalcValB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCalcValB.Location = New System.Drawing.Point(276, 46)
        Me.btnCalcValB.Name = "btnCalcValB"
        Me.btnCalcValB.Size = New System.Drawing.Size(20, 20)
        Me.btnCalcValB.TabIndex = 46
        Me.btnCalcValB.Text = "..."
        Me.btnCalcValB.UseVisualStyleBackColor = True
        '
        'btnCalcValA
        '
        Me.btnCalcValA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCalcValA.Location = New System.Drawing.Point(128, 46)
        Me.btnCalcValA.Name = "btnCalcValA"
        Me.btnCalcValA.Size = New System.Drawing.Size(20, 20)
        Me.btnCalcValA.TabIndex = 43
        Me.btnCalcValA.Text = "..."
        Me.btnCalcValA.UseVisualStyleBackColor = True
        '
        'txtCalcValB
        '
        Me.txtCalcValB.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCalcValB.Location = New System.Drawing.Point(196, 47)
        Me.txtCalcValB.MaxLength = 32
        Me.txtCalcValB.Name = "txtCalcValB"
        Me.txtCalcValB.Size = New System.Drawing.Size(80, 19)
        Me.txtCalcValB.TabIndex = 45
        '
        'lblCalcValB
        '
        Me.lblCalcValB._Data.DataType = CtrlLib.DevData.DatType.LFLT
        Me.lblCalcValB._Data.DigitNumber = 6
        Me.lblCalcValB._Data.IsSettable = True
        Me.lblCalcValB._Data.Title = "計算値(A)入力"
        Me.lblCalcValB.BackColor = System.Drawing.SystemColors.Window
        Me.lblCalcValB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCalcValB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCalcValB.ForeColor = System.Drawing.Color.Blue
        Me.lblCalcValB.Location = New System.Drawing.Point(192, 44)
        Me.lblCalcValB.Name = "lblCalcValB"
        Me.lblCalcValB.Size = New System.Drawing.Size(104, 24)
        Me.lblCalcValB.TabIndex = 45
        Me.lblCalcValB.Text = "0.000000"
        Me.lblCalcValB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblCalcValB.Visible = False
        '
        'txtCalcValA
        '
        Me.txtCalcValA.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCalcValA.Location = New System.Drawing.Point(48, 47)
        Me.txtCalcValA.MaxLength = 32
        Me.txtCalcValA.Name = "txtCalcValA"
        Me.txtCalcValA.Size = New System.Drawing.Size(80, 19)
        Me.txtCalcValA.TabIndex = 42
        '
        'lblCalcValA
        '
        Me.lblCalcValA._Data.DataType = CtrlLib.DevData.DatType.LFLT
        Me.lblCalcValA._Data.DigitNumber = 6
        Me.lblCalcValA._Data.IsSettable = True
        Me.lblCalcValA._Data.Title = "計算値(A)入力"
        Me.lblCalcValA.BackColor = System.Drawing.SystemColors.Window
        Me.lblCalcValA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCalcValA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCalcValA.ForeColor = System.Drawing.Color.Blue
        Me.lblCalcValA.Location = New System.Drawing.Point(44, 44)
        Me.lblCalcValA.Name = "lblCalcValA"
        Me.lblCalcValA.Size = New System.Drawing.Size(104, 24)
        Me.lblCalcValA.TabIndex = 42
        Me.lblCalcValA.Text = "0.000000"
        Me.lblCalcValA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblCalcValA.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 12)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "演算形式"
        '
        'lblSign2
        '
        Me.lblSign2._Title = "演算子(2)を選択"
        Me.lblSign2.BackColor = System.Drawing.SystemColors.Window
        Me.lblSign2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSign2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSign2.Location = New System.Drawing.Point(160, 44)
        Me.lblSign2.Name = "lblSign2"
        Me.lblSign2.Size = New System.Drawing.Size(32, 24)
        Me.lblSign2.TabIndex = 44
        Me.lblSign2.Text = "+"
        Me.lblSign2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSign2.Visible = False
        '
        'lblSign1
        '
        Me.lblSign1._Title = "演算子(1)を選択"
        Me.lblSign1.BackColor = System.Drawing.SystemColors.Window
        Me.lblSign1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSign1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSign1.Location = New System.Drawing.Point(12, 44)
        Me.lblSign1.Name = "lblSign1"
        Me.lblSign1.Size = New System.Drawing.Size(32, 24)
        Me.lblSign1.TabIndex = 41
        Me.lblSign1.Text = "+"
        Me.lblSign1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSign1.Visible = False
        '
        'cmbCalcType
        '
        Me.cmbCalcType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcType.FormattingEnabled = True
        Me.cmbCalcType.Items.AddRange(New Object() {"---", "デバイス値・A", "(デバイス値・A)・B"})
        Me.cmbCalcType.Location = New System.Drawing.Point(68, 14)
        Me.cmbCalcType.Name = "cmbCalcType"
        Me.cmbCalcType.Size = New System.Drawing.Size(120, 20)
        Me.cmbCalcType.TabIndex = 40
        '
        'lblCalcType
        '
        Me.lblCalcType._Item = New String() {"---", "デバイス値・A", "(デバイス値・A)・B"}
        Me.lblCalcType._SelectedIndex = 0
        Me.lblCalcType._Title = "データ型を選択"
        Me.lblCalcType.BackColor = System.Drawing.SystemColors.Window
        Me.lblCalcType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCalcType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCalcType.Location = New System.Drawing.Point(68, 12)
        Me.lblCalcType.Name = "lblCalcType"
        Me.lblCalcType.Size = New System.Drawing.Size(120, 24)
        Me.lblCalcType.TabIndex = 40
        Me.lblCalcType.Text = "---"
        Me.lblCalcType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblCalcType.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(2, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(15, 19)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "("
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(147, 47)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(15, 19)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = ")"
        '
        'chkHEX
        '
        Me.chkHEX.AutoSize = True
        Me.chkHEX.Checked = True
        Me.chkHEX.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHEX.Enabled = False
        Me.chkHEX.Location = New System.Drawing.Point(112, 84)
        Me.chkHEX.Name = "chkHEX"
        Me.chkHEX.Size = New System.Drawing.Size(183, 16)
        Me.chkHEX.TabIndex = 11
        Me.chkHEX.Text = "16進数プリフィックス表示(0x****)"
        Me.chkHEX.UseVisualStyleBackColor = True
        '
        'chkSettable
        '
        Me.chkSettable.AutoSize = True
        Me.chkSettable.Location = New System.Drawing.Point(16, 84)
        Me.chkSettable.Name = "chkSettable"
        Me.chkSettable.Size = New System.Drawing.Size(72, 16)
        Me.chkSettable.TabIndex = 10
        Me.chkSettable.Text = "書込許可"
        Me.chkSettable.UseVisualStyleBackColor = True
        '
        'lblType
        '
        Me.lblType._Title = "データ型を選択"
        Me.lblType.BackColor = System.Drawing.SystemColors.Window
        Me.lblType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblType.Location = New System.Drawing.Point(88, 52)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(180, 24)
        Me.lblType.TabIndex = 4
        Me.lblType.Text = "符号付2Byte整数"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblType.Visible = False
        '
        'btnDevice2
        '
        Me.btnDevice2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDevice2.Enabled = False
        Me.btnDevice2.Location = New System.Drawing.Point(188, 28)
        Me.btnDevice2.Name = "btnDevice2"
        Me.btnDevice2.Size = New System.Drawing.Size(20, 20)
        Me.btnDevice2.TabIndex = 3
        Me.btnDevice2.Text = "..."
        Me.btnDevice2.UseVisualStyleBackColor = True
        '
        'btnDevice
        '
        Me.btnDevice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDevice.Location = New System.Drawing.Point(188, 4)
        Me.btnDevice.Name = "btnDevice"
        Me.btnDevice.Size = New System.Drawing.Size(20, 20)
        Me.btnDevice.TabIndex = 1
        Me.btnDevice.Text = "..."
        Me.btnDevice.UseVisualStyleBackColor = True
        '
        'DevDataControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.grpCalculation)
        Me.Controls.Add(Me.grpDecimal)
        Me.Controls.Add(Me.cmbType)
        Me.Controls.Add(Me.grpSetting)
        Me.Controls.Add(Me.chkHEX)
        Me.Controls.Add(Me.chkSettable)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.btnDevice2)
        Me.Controls.Add(Me.txtDevice2)
        Me.Controls.Add(Me.btnDevice)
        Me.Controls.Add(Me.txtDevice)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "DevDataControl"
        Me.Size = New System.Drawing.Size(320, 320)
        Me.grpSetting.ResumeLayout(False)
        Me.grpSetting.PerformLayout()
        Me.grpDecimal.ResumeLayout(False)
        Me.grpDecimal.PerformLayout()
        Me.grpCalculation.ResumeLayout(False)
        Me.grpCalculation.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblType As ItemLabel
    Friend WithEvents btnDevice As UnselectButton
    Friend WithEvents txtDevice As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents chkHEX As UnselectCheck
    Friend WithEvents chkSettable As UnselectCheck
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents grpSetting As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblMax As DataLabel
    Friend WithEvents lblMin As DataLabel
    Friend WithEvents txtMax As System.Windows.Forms.TextBox
    Friend WithEvents txtMin As System.Windows.Forms.TextBox
    Friend WithEvents btnMin As UnselectButton
    Friend WithEvents btnMax As UnselectButton
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents rdoDec As UnselectRadio
    Friend WithEvents rdoExp As UnselectRadio
    Friend WithEvents grpDecimal As System.Windows.Forms.GroupBox
    Friend WithEvents txtDigit As System.Windows.Forms.TextBox
    Friend WithEvents lblDigit As DataLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnDigit As UnselectButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDevice2 As System.Windows.Forms.TextBox
    Friend WithEvents btnDevice2 As UnselectButton
    Friend WithEvents grpCalculation As System.Windows.Forms.GroupBox
    Friend WithEvents cmbCalcType As System.Windows.Forms.ComboBox
    Friend WithEvents lblCalcType As ItemLabel
    Friend WithEvents cmbSign1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblSign1 As ItemLabel
    Friend WithEvents btnCalcValA As UnselectButton
    Friend WithEvents txtCalcValA As System.Windows.Forms.TextBox
    Friend WithEvents lblCalcValA As DataLabel
    Friend WithEvents cmbSign2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblSign2 As ItemLabel
    Friend WithEvents btnCalcValB As UnselectButton
    Friend WithEvents txtCalcValB As System.Windows.Forms.TextBox
    Friend WithEvents lblCalcValB As DataLabel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkExp As UnselectCheck
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnTitle As UnselectButton

End Class
