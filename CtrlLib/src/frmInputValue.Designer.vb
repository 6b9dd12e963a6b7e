<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInputValue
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
        Me.grpData = New System.Windows.Forms.GroupBox
        Me.txtNewData = New System.Windows.Forms.TextBox
        Me.lblCurrentData = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpNum = New System.Windows.Forms.GroupBox
        Me.rdoHEX = New CtrlLib.UnselectRadioButton
        Me.rdoDEC = New CtrlLib.UnselectRadioButton
        Me.btnNumF = New CtrlLib.UnselectButton
        Me.btnNumE = New CtrlLib.UnselectButton
        Me.btnNumD = New CtrlLib.UnselectButton
        Me.btnNumC = New CtrlLib.UnselectButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblMin = New System.Windows.Forms.Label
        Me.lblMax = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnNum9 = New CtrlLib.UnselectButton
        Me.btnNum8 = New CtrlLib.UnselectButton
        Me.btnNumB = New CtrlLib.UnselectButton
        Me.btnNumA = New CtrlLib.UnselectButton
        Me.btnNum7 = New CtrlLib.UnselectButton
        Me.btnNum6 = New CtrlLib.UnselectButton
        Me.btnNum5 = New CtrlLib.UnselectButton
        Me.btnNum4 = New CtrlLib.UnselectButton
        Me.btnNum3 = New CtrlLib.UnselectButton
        Me.btnNum2 = New CtrlLib.UnselectButton
        Me.btnNum1 = New CtrlLib.UnselectButton
        Me.btnClear = New CtrlLib.UnselectButton
        Me.btnBack = New CtrlLib.UnselectButton
        Me.btnSign = New CtrlLib.UnselectButton
        Me.btnDot = New CtrlLib.UnselectButton
        Me.btnNum0 = New CtrlLib.UnselectButton
        Me.btnCancel = New CtrlLib.UnselectButton
        Me.btnOK = New CtrlLib.UnselectButton
        Me.grpData.SuspendLayout()
        Me.grpNum.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpData
        '
        Me.grpData.Controls.Add(Me.txtNewData)
        Me.grpData.Controls.Add(Me.lblCurrentData)
        Me.grpData.Controls.Add(Me.Label2)
        Me.grpData.Controls.Add(Me.Label1)
        Me.grpData.Location = New System.Drawing.Point(8, 0)
        Me.grpData.Name = "grpData"
        Me.grpData.Size = New System.Drawing.Size(280, 80)
        Me.grpData.TabIndex = 0
        Me.grpData.TabStop = False
        '
        'txtNewData
        '
        Me.txtNewData.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtNewData.Location = New System.Drawing.Point(68, 44)
        Me.txtNewData.MaxLength = 10
        Me.txtNewData.Name = "txtNewData"
        Me.txtNewData.Size = New System.Drawing.Size(200, 26)
        Me.txtNewData.TabIndex = 1
        '
        'lblCurrentData
        '
        Me.lblCurrentData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCurrentData.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCurrentData.Location = New System.Drawing.Point(68, 12)
        Me.lblCurrentData.Name = "lblCurrentData"
        Me.lblCurrentData.Size = New System.Drawing.Size(200, 28)
        Me.lblCurrentData.TabIndex = 0
        Me.lblCurrentData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "入力値"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "現在値"
        '
        'grpNum
        '
        Me.grpNum.Controls.Add(Me.rdoHEX)
        Me.grpNum.Controls.Add(Me.rdoDEC)
        Me.grpNum.Controls.Add(Me.btnNumF)
        Me.grpNum.Controls.Add(Me.btnNumE)
        Me.grpNum.Controls.Add(Me.btnNumD)
        Me.grpNum.Controls.Add(Me.btnNumC)
        Me.grpNum.Controls.Add(Me.Label4)
        Me.grpNum.Controls.Add(Me.lblMin)
        Me.grpNum.Controls.Add(Me.lblMax)
        Me.grpNum.Controls.Add(Me.Label3)
        Me.grpNum.Controls.Add(Me.btnNum9)
        Me.grpNum.Controls.Add(Me.btnNum8)
        Me.grpNum.Controls.Add(Me.btnNumB)
        Me.grpNum.Controls.Add(Me.btnNumA)
        Me.grpNum.Controls.Add(Me.btnNum7)
        Me.grpNum.Controls.Add(Me.btnNum6)
        Me.grpNum.Controls.Add(Me.btnNum5)
        Me.grpNum.Controls.Add(Me.btnNum4)
        Me.grpNum.Controls.Add(Me.btnNum3)
        Me.grpNum.Controls.Add(Me.btnNum2)
        Me.grpNum.Controls.Add(Me.btnNum1)
        Me.grpNum.Controls.Add(Me.btnClear)
        Me.grpNum.Controls.Add(Me.btnBack)
        Me.grpNum.Controls.Add(Me.btnSign)
        Me.grpNum.Controls.Add(Me.btnDot)
        Me.grpNum.Controls.Add(Me.btnNum0)
        Me.grpNum.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpNum.Location = New System.Drawing.Point(8, 80)
        Me.grpNum.Name = "grpNum"
        Me.grpNum.Size = New System.Drawing.Size(280, 236)
        Me.grpNum.TabIndex = 0
        Me.grpNum.TabStop = False
        '
        'rdoHEX
        '
        Me.rdoHEX._SelectionColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rdoHEX.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoHEX.BackColor = System.Drawing.SystemColors.Control
        Me.rdoHEX.Location = New System.Drawing.Point(220, 188)
        Me.rdoHEX.Name = "rdoHEX"
        Me.rdoHEX.Size = New System.Drawing.Size(52, 40)
        Me.rdoHEX.TabIndex = 0
        Me.rdoHEX.TabStop = True
        Me.rdoHEX.Text = "HEX"
        Me.rdoHEX.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoHEX.UseVisualStyleBackColor = True
        '
        'rdoDEC
        '
        Me.rdoDEC._SelectionColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rdoDEC.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoDEC.BackColor = System.Drawing.SystemColors.Control
        Me.rdoDEC.Location = New System.Drawing.Point(220, 144)
        Me.rdoDEC.Name = "rdoDEC"
        Me.rdoDEC.Size = New System.Drawing.Size(52, 40)
        Me.rdoDEC.TabIndex = 0
        Me.rdoDEC.TabStop = True
        Me.rdoDEC.Text = "DEC"
        Me.rdoDEC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoDEC.UseVisualStyleBackColor = True
        '
        'btnNumF
        '
        Me.btnNumF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNumF.Location = New System.Drawing.Point(228, 12)
        Me.btnNumF.Name = "btnNumF"
        Me.btnNumF.Size = New System.Drawing.Size(40, 40)
        Me.btnNumF.TabIndex = 0
        Me.btnNumF.Text = "F"
        Me.btnNumF.UseVisualStyleBackColor = True
        '
        'btnNumE
        '
        Me.btnNumE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNumE.Location = New System.Drawing.Point(184, 12)
        Me.btnNumE.Name = "btnNumE"
        Me.btnNumE.Size = New System.Drawing.Size(40, 40)
        Me.btnNumE.TabIndex = 0
        Me.btnNumE.Text = "E"
        Me.btnNumE.UseVisualStyleBackColor = True
        '
        'btnNumD
        '
        Me.btnNumD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNumD.Location = New System.Drawing.Point(140, 12)
        Me.btnNumD.Name = "btnNumD"
        Me.btnNumD.Size = New System.Drawing.Size(40, 40)
        Me.btnNumD.TabIndex = 0
        Me.btnNumD.Text = "D"
        Me.btnNumD.UseVisualStyleBackColor = True
        '
        'btnNumC
        '
        Me.btnNumC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNumC.Location = New System.Drawing.Point(96, 12)
        Me.btnNumC.Name = "btnNumC"
        Me.btnNumC.Size = New System.Drawing.Size(40, 40)
        Me.btnNumC.TabIndex = 0
        Me.btnNumC.Text = "C"
        Me.btnNumC.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(140, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Min"
        '
        'lblMin
        '
        Me.lblMin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMin.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMin.Location = New System.Drawing.Point(168, 108)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(104, 24)
        Me.lblMin.TabIndex = 0
        Me.lblMin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMax
        '
        Me.lblMax.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMax.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMax.Location = New System.Drawing.Point(168, 64)
        Me.lblMax.Name = "lblMax"
        Me.lblMax.Size = New System.Drawing.Size(104, 24)
        Me.lblMax.TabIndex = 0
        Me.lblMax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(138, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Max"
        '
        'btnNum9
        '
        Me.btnNum9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNum9.Location = New System.Drawing.Point(96, 56)
        Me.btnNum9.Name = "btnNum9"
        Me.btnNum9.Size = New System.Drawing.Size(40, 40)
        Me.btnNum9.TabIndex = 0
        Me.btnNum9.Text = "9"
        Me.btnNum9.UseVisualStyleBackColor = True
        '
        'btnNum8
        '
        Me.btnNum8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNum8.Location = New System.Drawing.Point(52, 56)
        Me.btnNum8.Name = "btnNum8"
        Me.btnNum8.Size = New System.Drawing.Size(40, 40)
        Me.btnNum8.TabIndex = 0
        Me.btnNum8.Text = "8"
        Me.btnNum8.UseVisualStyleBackColor = True
        '
        'btnNumB
        '
        Me.btnNumB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNumB.Location = New System.Drawing.Point(52, 12)
        Me.btnNumB.Name = "btnNumB"
        Me.btnNumB.Size = New System.Drawing.Size(40, 40)
        Me.btnNumB.TabIndex = 0
        Me.btnNumB.Text = "B"
        Me.btnNumB.UseVisualStyleBackColor = True
        '
        'btnNumA
        '
        Me.btnNumA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNumA.Location = New System.Drawing.Point(8, 12)
        Me.btnNumA.Name = "btnNumA"
        Me.btnNumA.Size = New System.Drawing.Size(40, 40)
        Me.btnNumA.TabIndex = 0
        Me.btnNumA.Text = "A"
        Me.btnNumA.UseVisualStyleBackColor = True
        '
        'btnNum7
        '
        Me.btnNum7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNum7.Location = New System.Drawing.Point(8, 56)
        Me.btnNum7.Name = "btnNum7"
        Me.btnNum7.Size = New System.Drawing.Size(40, 40)
        Me.btnNum7.TabIndex = 0
        Me.btnNum7.Text = "7"
        Me.btnNum7.UseVisualStyleBackColor = True
        '
        'btnNum6
        '
        Me.btnNum6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNum6.Location = New System.Drawing.Point(96, 100)
        Me.btnNum6.Name = "btnNum6"
        Me.btnNum6.Size = New System.Drawing.Size(40, 40)
        Me.btnNum6.TabIndex = 0
        Me.btnNum6.Text = "6"
        Me.btnNum6.UseVisualStyleBackColor = True
        '
        'btnNum5
        '
        Me.btnNum5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNum5.Location = New System.Drawing.Point(52, 100)
        Me.btnNum5.Name = "btnNum5"
        Me.btnNum5.Size = New System.Drawing.Size(40, 40)
        Me.btnNum5.TabIndex = 0
        Me.btnNum5.Text = "5"
        Me.btnNum5.UseVisualStyleBackColor = True
        '
        'btnNum4
        '
        Me.btnNum4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNum4.Location = New System.Drawing.Point(8, 100)
        Me.btnNum4.Name = "btnNum4"
        Me.btnNum4.Size = New System.Drawing.Size(40, 40)
        Me.btnNum4.TabIndex = 0
        Me.btnNum4.Text = "4"
        Me.btnNum4.UseVisualStyleBackColor = True
        '
        'btnNum3
        '
        Me.btnNum3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNum3.Location = New System.Drawing.Point(96, 144)
        Me.btnNum3.Name = "btnNum3"
        Me.btnNum3.Size = New System.Drawing.Size(40, 40)
        Me.btnNum3.TabIndex = 0
        Me.btnNum3.Text = "3"
        Me.btnNum3.UseVisualStyleBackColor = True
        '
        'btnNum2
        '
        Me.btnNum2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNum2.Location = New System.Drawing.Point(52, 144)
        Me.btnNum2.Name = "btnNum2"
        Me.btnNum2.Size = New System.Drawing.Size(40, 40)
        Me.btnNum2.TabIndex = 0
        Me.btnNum2.Text = "2"
        Me.btnNum2.UseVisualStyleBackColor = True
        '
        'btnNum1
        '
        Me.btnNum1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNum1.Location = New System.Drawing.Point(8, 144)
        Me.btnNum1.Name = "btnNum1"
        Me.btnNum1.Size = New System.Drawing.Size(40, 40)
        Me.btnNum1.TabIndex = 0
        Me.btnNum1.Text = "1"
        Me.btnNum1.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClear.Location = New System.Drawing.Point(144, 188)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(68, 40)
        Me.btnClear.TabIndex = 0
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBack.Location = New System.Drawing.Point(144, 144)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(68, 40)
        Me.btnBack.TabIndex = 0
        Me.btnBack.Text = "Back" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Space"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnSign
        '
        Me.btnSign.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSign.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSign.Location = New System.Drawing.Point(96, 188)
        Me.btnSign.Name = "btnSign"
        Me.btnSign.Size = New System.Drawing.Size(40, 40)
        Me.btnSign.TabIndex = 0
        Me.btnSign.Text = "+/-"
        Me.btnSign.UseVisualStyleBackColor = True
        '
        'btnDot
        '
        Me.btnDot.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDot.Location = New System.Drawing.Point(52, 188)
        Me.btnDot.Name = "btnDot"
        Me.btnDot.Size = New System.Drawing.Size(40, 40)
        Me.btnDot.TabIndex = 0
        Me.btnDot.Text = "."
        Me.btnDot.UseVisualStyleBackColor = True
        '
        'btnNum0
        '
        Me.btnNum0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNum0.Location = New System.Drawing.Point(8, 188)
        Me.btnNum0.Name = "btnNum0"
        Me.btnNum0.Size = New System.Drawing.Size(40, 40)
        Me.btnNum0.TabIndex = 0
        Me.btnNum0.Text = "0"
        Me.btnNum0.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(152, 324)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(136, 36)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOK.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOK.Location = New System.Drawing.Point(8, 324)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(136, 36)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmInputValue
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(298, 371)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpNum)
        Me.Controls.Add(Me.grpData)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmInputValue"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "InputValue"
        Me.grpData.ResumeLayout(False)
        Me.grpData.PerformLayout()
        Me.grpNum.ResumeLayout(False)
        Me.grpNum.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpData As System.Windows.Forms.GroupBox
    Friend WithEvents lblCurrentData As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpNum As System.Windows.Forms.GroupBox
    Friend WithEvents btnNum9 As UnselectButton
    Friend WithEvents btnNum8 As UnselectButton
    Friend WithEvents btnNum7 As UnselectButton
    Friend WithEvents btnNum6 As UnselectButton
    Friend WithEvents btnNum5 As UnselectButton
    Friend WithEvents btnNum4 As UnselectButton
    Friend WithEvents btnNum3 As UnselectButton
    Friend WithEvents btnNum2 As UnselectButton
    Friend WithEvents btnNum1 As UnselectButton
    Friend WithEvents btnNum0 As UnselectButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblMax As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnClear As UnselectButton
    Friend WithEvents btnBack As UnselectButton
    Friend WithEvents lblMin As System.Windows.Forms.Label
    Friend WithEvents btnCancel As UnselectButton
    Friend WithEvents btnOK As UnselectButton
    Friend WithEvents txtNewData As System.Windows.Forms.TextBox
    Friend WithEvents btnSign As UnselectButton
    Friend WithEvents btnDot As UnselectButton
    Friend WithEvents btnNumF As UnselectButton
    Friend WithEvents btnNumE As UnselectButton
    Friend WithEvents btnNumD As UnselectButton
    Friend WithEvents btnNumC As UnselectButton
    Friend WithEvents btnNumB As UnselectButton
    Friend WithEvents btnNumA As UnselectButton
    Friend WithEvents rdoHEX As UnselectRadioButton
    Friend WithEvents rdoDEC As UnselectRadioButton
End Class
