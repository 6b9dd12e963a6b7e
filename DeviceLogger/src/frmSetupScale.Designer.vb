<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetupScale
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.grpType = New System.Windows.Forms.GroupBox
        Me.rdoType2 = New CtrlLib.UnselectRadio
        Me.rdoType1 = New CtrlLib.UnselectRadio
        Me.rdoType0 = New CtrlLib.UnselectRadio
        Me.grpFormat = New System.Windows.Forms.GroupBox
        Me.btnDigit = New CtrlLib.UnselectButton
        Me.txtDigit = New System.Windows.Forms.TextBox
        Me.lblDigit = New CtrlLib.DataLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.rdoFormat1 = New CtrlLib.UnselectRadio
        Me.rdoFormat0 = New CtrlLib.UnselectRadio
        Me.grpData = New System.Windows.Forms.GroupBox
        Me.cmbSign2 = New System.Windows.Forms.ComboBox
        Me.txtCalcValA = New System.Windows.Forms.TextBox
        Me.cmbSign1 = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.btnCalcValB = New CtrlLib.UnselectButton
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnCalcValA = New CtrlLib.UnselectButton
        Me.lblSign1 = New CtrlLib.ItemLabel
        Me.txtCalcValB = New System.Windows.Forms.TextBox
        Me.lblSign2 = New CtrlLib.ItemLabel
        Me.lblCalcValB = New CtrlLib.DataLabel
        Me.lblCalcValA = New CtrlLib.DataLabel
        Me.btnOK = New CtrlLib.UnselectButton
        Me.btnCancel = New CtrlLib.UnselectButton
        Me.grpType.SuspendLayout()
        Me.grpFormat.SuspendLayout()
        Me.grpData.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpType
        '
        Me.grpType.Controls.Add(Me.rdoType2)
        Me.grpType.Controls.Add(Me.rdoType1)
        Me.grpType.Controls.Add(Me.rdoType0)
        Me.grpType.Location = New System.Drawing.Point(8, 8)
        Me.grpType.Name = "grpType"
        Me.grpType.Size = New System.Drawing.Size(128, 84)
        Me.grpType.TabIndex = 0
        Me.grpType.TabStop = False
        Me.grpType.Text = "演算種別"
        '
        'rdoType2
        '
        Me.rdoType2.AutoSize = True
        Me.rdoType2.Location = New System.Drawing.Point(12, 60)
        Me.rdoType2.Name = "rdoType2"
        Me.rdoType2.Size = New System.Drawing.Size(109, 16)
        Me.rdoType2.TabIndex = 2
        Me.rdoType2.TabStop = True
        Me.rdoType2.Text = "(デバイス値・A)・B"
        Me.rdoType2.UseVisualStyleBackColor = True
        '
        'rdoType1
        '
        Me.rdoType1.AutoSize = True
        Me.rdoType1.Location = New System.Drawing.Point(12, 40)
        Me.rdoType1.Name = "rdoType1"
        Me.rdoType1.Size = New System.Drawing.Size(87, 16)
        Me.rdoType1.TabIndex = 1
        Me.rdoType1.TabStop = True
        Me.rdoType1.Text = "デバイス値・A"
        Me.rdoType1.UseVisualStyleBackColor = True
        '
        'rdoType0
        '
        Me.rdoType0.AutoSize = True
        Me.rdoType0.Location = New System.Drawing.Point(12, 20)
        Me.rdoType0.Name = "rdoType0"
        Me.rdoType0.Size = New System.Drawing.Size(42, 16)
        Me.rdoType0.TabIndex = 0
        Me.rdoType0.TabStop = True
        Me.rdoType0.Text = "なし"
        Me.rdoType0.UseVisualStyleBackColor = True
        '
        'grpFormat
        '
        Me.grpFormat.Controls.Add(Me.btnDigit)
        Me.grpFormat.Controls.Add(Me.txtDigit)
        Me.grpFormat.Controls.Add(Me.lblDigit)
        Me.grpFormat.Controls.Add(Me.Label1)
        Me.grpFormat.Controls.Add(Me.rdoFormat1)
        Me.grpFormat.Controls.Add(Me.rdoFormat0)
        Me.grpFormat.Location = New System.Drawing.Point(144, 8)
        Me.grpFormat.Name = "grpFormat"
        Me.grpFormat.Size = New System.Drawing.Size(168, 84)
        Me.grpFormat.TabIndex = 10
        Me.grpFormat.TabStop = False
        Me.grpFormat.Text = "ログデータ形式"
        '
        'btnDigit
        '
        Me.btnDigit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDigit.Location = New System.Drawing.Point(120, 48)
        Me.btnDigit.Name = "btnDigit"
        Me.btnDigit.Size = New System.Drawing.Size(20, 20)
        Me.btnDigit.TabIndex = 13
        Me.btnDigit.Text = "..."
        Me.btnDigit.UseVisualStyleBackColor = True
        '
        'txtDigit
        '
        Me.txtDigit.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDigit.Location = New System.Drawing.Point(76, 49)
        Me.txtDigit.MaxLength = 4
        Me.txtDigit.Name = "txtDigit"
        Me.txtDigit.Size = New System.Drawing.Size(44, 19)
        Me.txtDigit.TabIndex = 12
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
        Me.lblDigit.Location = New System.Drawing.Point(76, 46)
        Me.lblDigit.Name = "lblDigit"
        Me.lblDigit.Size = New System.Drawing.Size(64, 24)
        Me.lblDigit.TabIndex = 12
        Me.lblDigit.Text = "0"
        Me.lblDigit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblDigit.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "小数桁"
        '
        'rdoFormat1
        '
        Me.rdoFormat1.AutoSize = True
        Me.rdoFormat1.Location = New System.Drawing.Point(88, 20)
        Me.rdoFormat1.Name = "rdoFormat1"
        Me.rdoFormat1.Size = New System.Drawing.Size(71, 16)
        Me.rdoFormat1.TabIndex = 11
        Me.rdoFormat1.TabStop = True
        Me.rdoFormat1.Text = "指数形式"
        Me.rdoFormat1.UseVisualStyleBackColor = True
        '
        'rdoFormat0
        '
        Me.rdoFormat0.AutoSize = True
        Me.rdoFormat0.Location = New System.Drawing.Point(12, 20)
        Me.rdoFormat0.Name = "rdoFormat0"
        Me.rdoFormat0.Size = New System.Drawing.Size(71, 16)
        Me.rdoFormat0.TabIndex = 10
        Me.rdoFormat0.TabStop = True
        Me.rdoFormat0.Text = "小数形式"
        Me.rdoFormat0.UseVisualStyleBackColor = True
        '
        'grpData
        '
        Me.grpData.Controls.Add(Me.cmbSign2)
        Me.grpData.Controls.Add(Me.txtCalcValA)
        Me.grpData.Controls.Add(Me.cmbSign1)
        Me.grpData.Controls.Add(Me.Label10)
        Me.grpData.Controls.Add(Me.btnCalcValB)
        Me.grpData.Controls.Add(Me.Label9)
        Me.grpData.Controls.Add(Me.btnCalcValA)
        Me.grpData.Controls.Add(Me.lblSign1)
        Me.grpData.Controls.Add(Me.txtCalcValB)
        Me.grpData.Controls.Add(Me.lblSign2)
        Me.grpData.Controls.Add(Me.lblCalcValB)
        Me.grpData.Controls.Add(Me.lblCalcValA)
        Me.grpData.Location = New System.Drawing.Point(8, 96)
        Me.grpData.Name = "grpData"
        Me.grpData.Size = New System.Drawing.Size(304, 48)
        Me.grpData.TabIndex = 20
        Me.grpData.TabStop = False
        '
        'cmbSign2
        '
        Me.cmbSign2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSign2.FormattingEnabled = True
        Me.cmbSign2.Location = New System.Drawing.Point(160, 15)
        Me.cmbSign2.Name = "cmbSign2"
        Me.cmbSign2.Size = New System.Drawing.Size(36, 20)
        Me.cmbSign2.TabIndex = 23
        '
        'txtCalcValA
        '
        Me.txtCalcValA.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCalcValA.Location = New System.Drawing.Point(48, 16)
        Me.txtCalcValA.MaxLength = 32
        Me.txtCalcValA.Name = "txtCalcValA"
        Me.txtCalcValA.Size = New System.Drawing.Size(80, 19)
        Me.txtCalcValA.TabIndex = 21
        '
        'cmbSign1
        '
        Me.cmbSign1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSign1.FormattingEnabled = True
        Me.cmbSign1.Location = New System.Drawing.Point(12, 15)
        Me.cmbSign1.Name = "cmbSign1"
        Me.cmbSign1.Size = New System.Drawing.Size(36, 20)
        Me.cmbSign1.TabIndex = 20
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(147, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(15, 19)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = ")"
        '
        'btnCalcValB
        '
        Me.btnCalcValB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCalcValB.Location = New System.Drawing.Point(276, 15)
        Me.btnCalcValB.Name = "btnCalcValB"
        Me.btnCalcValB.Size = New System.Drawing.Size(20, 20)
        Me.btnCalcValB.TabIndex = 25
        Me.btnCalcValB.Text = "..."
        Me.btnCalcValB.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(2, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(15, 19)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "("
        '
        'btnCalcValA
        '
        Me.btnCalcValA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCalcValA.Location = New System.Drawing.Point(128, 15)
        Me.btnCalcValA.Name = "btnCalcValA"
        Me.btnCalcValA.Size = New System.Drawing.Size(20, 20)
        Me.btnCalcValA.TabIndex = 22
        Me.btnCalcValA.Text = "..."
        Me.btnCalcValA.UseVisualStyleBackColor = True
        '
        'lblSign1
        '
        Me.lblSign1._Title = "演算子(1)を選択"
        Me.lblSign1.BackColor = System.Drawing.SystemColors.Window
        Me.lblSign1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSign1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSign1.Location = New System.Drawing.Point(12, 13)
        Me.lblSign1.Name = "lblSign1"
        Me.lblSign1.Size = New System.Drawing.Size(32, 24)
        Me.lblSign1.TabIndex = 20
        Me.lblSign1.Text = "+"
        Me.lblSign1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSign1.Visible = False
        '
        'txtCalcValB
        '
        Me.txtCalcValB.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCalcValB.Location = New System.Drawing.Point(196, 16)
        Me.txtCalcValB.MaxLength = 32
        Me.txtCalcValB.Name = "txtCalcValB"
        Me.txtCalcValB.Size = New System.Drawing.Size(80, 19)
        Me.txtCalcValB.TabIndex = 24
        '
        'lblSign2
        '
        Me.lblSign2._Title = "演算子(2)を選択"
        Me.lblSign2.BackColor = System.Drawing.SystemColors.Window
        Me.lblSign2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSign2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSign2.Location = New System.Drawing.Point(160, 13)
        Me.lblSign2.Name = "lblSign2"
        Me.lblSign2.Size = New System.Drawing.Size(32, 24)
        Me.lblSign2.TabIndex = 23
        Me.lblSign2.Text = "+"
        Me.lblSign2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSign2.Visible = False
        '
        'lblCalcValB
        '
        Me.lblCalcValB._Data.DataType = CtrlLib.DevData.DatType.LFLT
        Me.lblCalcValB._Data.DigitNumber = 17
        Me.lblCalcValB._Data.IsSettable = True
        Me.lblCalcValB._Data.Title = "計算値(B)入力"
        Me.lblCalcValB.BackColor = System.Drawing.SystemColors.Window
        Me.lblCalcValB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCalcValB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCalcValB.ForeColor = System.Drawing.Color.Blue
        Me.lblCalcValB.Location = New System.Drawing.Point(192, 13)
        Me.lblCalcValB.Name = "lblCalcValB"
        Me.lblCalcValB.Size = New System.Drawing.Size(104, 24)
        Me.lblCalcValB.TabIndex = 24
        Me.lblCalcValB.Text = "0.00000000000000000"
        Me.lblCalcValB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblCalcValB.Visible = False
        '
        'lblCalcValA
        '
        Me.lblCalcValA._Data.DataType = CtrlLib.DevData.DatType.LFLT
        Me.lblCalcValA._Data.DigitNumber = 17
        Me.lblCalcValA._Data.IsSettable = True
        Me.lblCalcValA._Data.Title = "計算値(A)入力"
        Me.lblCalcValA.BackColor = System.Drawing.SystemColors.Window
        Me.lblCalcValA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCalcValA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCalcValA.ForeColor = System.Drawing.Color.Blue
        Me.lblCalcValA.Location = New System.Drawing.Point(44, 13)
        Me.lblCalcValA.Name = "lblCalcValA"
        Me.lblCalcValA.Size = New System.Drawing.Size(104, 24)
        Me.lblCalcValA.TabIndex = 21
        Me.lblCalcValA.Text = "0.00000000000000000"
        Me.lblCalcValA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblCalcValA.Visible = False
        '
        'btnOK
        '
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOK.Location = New System.Drawing.Point(8, 152)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(140, 28)
        Me.btnOK.TabIndex = 30
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(172, 152)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(140, 28)
        Me.btnCancel.TabIndex = 31
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmSetupScale
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(322, 191)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpData)
        Me.Controls.Add(Me.grpFormat)
        Me.Controls.Add(Me.grpType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetupScale"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "演算設定 - 簡易スケーリング"
        Me.grpType.ResumeLayout(False)
        Me.grpType.PerformLayout()
        Me.grpFormat.ResumeLayout(False)
        Me.grpFormat.PerformLayout()
        Me.grpData.ResumeLayout(False)
        Me.grpData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpType As System.Windows.Forms.GroupBox
    Friend WithEvents rdoType2 As CtrlLib.UnselectRadio
    Friend WithEvents rdoType1 As CtrlLib.UnselectRadio
    Friend WithEvents rdoType0 As CtrlLib.UnselectRadio
    Friend WithEvents grpFormat As System.Windows.Forms.GroupBox
    Friend WithEvents rdoFormat1 As CtrlLib.UnselectRadio
    Friend WithEvents rdoFormat0 As CtrlLib.UnselectRadio
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnDigit As CtrlLib.UnselectButton
    Friend WithEvents txtDigit As System.Windows.Forms.TextBox
    Friend WithEvents lblDigit As CtrlLib.DataLabel
    Friend WithEvents grpData As System.Windows.Forms.GroupBox
    Friend WithEvents cmbSign2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtCalcValA As System.Windows.Forms.TextBox
    Friend WithEvents cmbSign1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnCalcValB As CtrlLib.UnselectButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnCalcValA As CtrlLib.UnselectButton
    Friend WithEvents lblSign1 As CtrlLib.ItemLabel
    Friend WithEvents txtCalcValB As System.Windows.Forms.TextBox
    Friend WithEvents lblSign2 As CtrlLib.ItemLabel
    Friend WithEvents lblCalcValB As CtrlLib.DataLabel
    Friend WithEvents lblCalcValA As CtrlLib.DataLabel
    Friend WithEvents btnOK As CtrlLib.UnselectButton
    Friend WithEvents btnCancel As CtrlLib.UnselectButton
End Class
