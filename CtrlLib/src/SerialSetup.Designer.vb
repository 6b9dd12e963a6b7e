<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SerialSetup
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
        Me.grpData = New System.Windows.Forms.GroupBox
        Me.grpStop = New System.Windows.Forms.GroupBox
        Me.grpParity = New System.Windows.Forms.GroupBox
        Me.grpBaud = New System.Windows.Forms.GroupBox
        Me.lblBaud = New CtrlLib.ItemLabel
        Me.rdoParity4 = New CtrlLib.UnselectRadioButton
        Me.rdoParity3 = New CtrlLib.UnselectRadioButton
        Me.rdoParity2 = New CtrlLib.UnselectRadioButton
        Me.rdoParity1 = New CtrlLib.UnselectRadioButton
        Me.rdoParity0 = New CtrlLib.UnselectRadioButton
        Me.rdoStop2 = New CtrlLib.UnselectRadioButton
        Me.rdoStop1 = New CtrlLib.UnselectRadioButton
        Me.rdoStop0 = New CtrlLib.UnselectRadioButton
        Me.rdoData3 = New CtrlLib.UnselectRadioButton
        Me.rdoData2 = New CtrlLib.UnselectRadioButton
        Me.rdoData1 = New CtrlLib.UnselectRadioButton
        Me.rdoData0 = New CtrlLib.UnselectRadioButton
        Me.grpData.SuspendLayout()
        Me.grpStop.SuspendLayout()
        Me.grpParity.SuspendLayout()
        Me.grpBaud.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpData
        '
        Me.grpData.Controls.Add(Me.rdoData3)
        Me.grpData.Controls.Add(Me.rdoData2)
        Me.grpData.Controls.Add(Me.rdoData1)
        Me.grpData.Controls.Add(Me.rdoData0)
        Me.grpData.Location = New System.Drawing.Point(84, 4)
        Me.grpData.Name = "grpData"
        Me.grpData.Size = New System.Drawing.Size(72, 160)
        Me.grpData.TabIndex = 10
        Me.grpData.TabStop = False
        Me.grpData.Text = "Data Length"
        '
        'grpStop
        '
        Me.grpStop.Controls.Add(Me.rdoStop2)
        Me.grpStop.Controls.Add(Me.rdoStop1)
        Me.grpStop.Controls.Add(Me.rdoStop0)
        Me.grpStop.Location = New System.Drawing.Point(4, 60)
        Me.grpStop.Name = "grpStop"
        Me.grpStop.Size = New System.Drawing.Size(72, 104)
        Me.grpStop.TabIndex = 20
        Me.grpStop.TabStop = False
        Me.grpStop.Text = "Stop Bit"
        '
        'grpParity
        '
        Me.grpParity.Controls.Add(Me.rdoParity4)
        Me.grpParity.Controls.Add(Me.rdoParity3)
        Me.grpParity.Controls.Add(Me.rdoParity2)
        Me.grpParity.Controls.Add(Me.rdoParity1)
        Me.grpParity.Controls.Add(Me.rdoParity0)
        Me.grpParity.Location = New System.Drawing.Point(164, 4)
        Me.grpParity.Name = "grpParity"
        Me.grpParity.Size = New System.Drawing.Size(72, 160)
        Me.grpParity.TabIndex = 30
        Me.grpParity.TabStop = False
        Me.grpParity.Text = "Parity Bit"
        '
        'grpBaud
        '
        Me.grpBaud.Controls.Add(Me.lblBaud)
        Me.grpBaud.Location = New System.Drawing.Point(4, 4)
        Me.grpBaud.Name = "grpBaud"
        Me.grpBaud.Size = New System.Drawing.Size(72, 48)
        Me.grpBaud.TabIndex = 0
        Me.grpBaud.TabStop = False
        Me.grpBaud.Text = "BaudRate"
        '
        'lblBaud
        '
        Me.lblBaud._Item = New String() {"1200", "2400", "4800", "9600", "14400", "19200", "38400", "57600", "115200", "12800" & _
                "0"}
        Me.lblBaud._SelectedIndex = 3
        Me.lblBaud._Title = "BaudRate選択"
        Me.lblBaud.BackColor = System.Drawing.Color.White
        Me.lblBaud.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBaud.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBaud.Location = New System.Drawing.Point(8, 16)
        Me.lblBaud.Name = "lblBaud"
        Me.lblBaud.Size = New System.Drawing.Size(56, 24)
        Me.lblBaud.TabIndex = 0
        Me.lblBaud.Text = "9600"
        Me.lblBaud.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rdoParity4
        '
        Me.rdoParity4._SelectionColor = System.Drawing.Color.Pink
        Me.rdoParity4.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoParity4.Location = New System.Drawing.Point(8, 128)
        Me.rdoParity4.Name = "rdoParity4"
        Me.rdoParity4.Size = New System.Drawing.Size(56, 24)
        Me.rdoParity4.TabIndex = 34
        Me.rdoParity4.Text = "Space"
        Me.rdoParity4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoParity4.UseVisualStyleBackColor = True
        '
        'rdoParity3
        '
        Me.rdoParity3._SelectionColor = System.Drawing.Color.Pink
        Me.rdoParity3.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoParity3.Location = New System.Drawing.Point(8, 100)
        Me.rdoParity3.Name = "rdoParity3"
        Me.rdoParity3.Size = New System.Drawing.Size(56, 24)
        Me.rdoParity3.TabIndex = 33
        Me.rdoParity3.Text = "Mark"
        Me.rdoParity3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoParity3.UseVisualStyleBackColor = True
        '
        'rdoParity2
        '
        Me.rdoParity2._SelectionColor = System.Drawing.Color.Pink
        Me.rdoParity2.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoParity2.Location = New System.Drawing.Point(8, 72)
        Me.rdoParity2.Name = "rdoParity2"
        Me.rdoParity2.Size = New System.Drawing.Size(56, 24)
        Me.rdoParity2.TabIndex = 32
        Me.rdoParity2.Text = "Even"
        Me.rdoParity2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoParity2.UseVisualStyleBackColor = True
        '
        'rdoParity1
        '
        Me.rdoParity1._SelectionColor = System.Drawing.Color.Pink
        Me.rdoParity1.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoParity1.Location = New System.Drawing.Point(8, 44)
        Me.rdoParity1.Name = "rdoParity1"
        Me.rdoParity1.Size = New System.Drawing.Size(56, 24)
        Me.rdoParity1.TabIndex = 31
        Me.rdoParity1.Text = "Odd"
        Me.rdoParity1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoParity1.UseVisualStyleBackColor = True
        '
        'rdoParity0
        '
        Me.rdoParity0._SelectionColor = System.Drawing.Color.Pink
        Me.rdoParity0.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoParity0.BackColor = System.Drawing.Color.Pink
        Me.rdoParity0.Checked = True
        Me.rdoParity0.Location = New System.Drawing.Point(8, 16)
        Me.rdoParity0.Name = "rdoParity0"
        Me.rdoParity0.Size = New System.Drawing.Size(56, 24)
        Me.rdoParity0.TabIndex = 30
        Me.rdoParity0.TabStop = True
        Me.rdoParity0.Text = "None"
        Me.rdoParity0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoParity0.UseVisualStyleBackColor = False
        '
        'rdoStop2
        '
        Me.rdoStop2._SelectionColor = System.Drawing.Color.SkyBlue
        Me.rdoStop2.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoStop2.Location = New System.Drawing.Point(8, 72)
        Me.rdoStop2.Name = "rdoStop2"
        Me.rdoStop2.Size = New System.Drawing.Size(56, 24)
        Me.rdoStop2.TabIndex = 22
        Me.rdoStop2.Text = "2Bit"
        Me.rdoStop2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoStop2.UseVisualStyleBackColor = True
        '
        'rdoStop1
        '
        Me.rdoStop1._SelectionColor = System.Drawing.Color.SkyBlue
        Me.rdoStop1.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoStop1.Location = New System.Drawing.Point(8, 44)
        Me.rdoStop1.Name = "rdoStop1"
        Me.rdoStop1.Size = New System.Drawing.Size(56, 24)
        Me.rdoStop1.TabIndex = 21
        Me.rdoStop1.Text = "1.5Bit"
        Me.rdoStop1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoStop1.UseVisualStyleBackColor = True
        '
        'rdoStop0
        '
        Me.rdoStop0._SelectionColor = System.Drawing.Color.SkyBlue
        Me.rdoStop0.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoStop0.BackColor = System.Drawing.Color.SkyBlue
        Me.rdoStop0.Checked = True
        Me.rdoStop0.Location = New System.Drawing.Point(8, 16)
        Me.rdoStop0.Name = "rdoStop0"
        Me.rdoStop0.Size = New System.Drawing.Size(56, 24)
        Me.rdoStop0.TabIndex = 20
        Me.rdoStop0.TabStop = True
        Me.rdoStop0.Text = "1Bit"
        Me.rdoStop0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoStop0.UseVisualStyleBackColor = False
        '
        'rdoData3
        '
        Me.rdoData3._SelectionColor = System.Drawing.Color.DarkOrange
        Me.rdoData3.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoData3.BackColor = System.Drawing.Color.DarkOrange
        Me.rdoData3.Checked = True
        Me.rdoData3.Location = New System.Drawing.Point(8, 128)
        Me.rdoData3.Name = "rdoData3"
        Me.rdoData3.Size = New System.Drawing.Size(56, 24)
        Me.rdoData3.TabIndex = 13
        Me.rdoData3.TabStop = True
        Me.rdoData3.Text = "8Bit"
        Me.rdoData3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoData3.UseVisualStyleBackColor = False
        '
        'rdoData2
        '
        Me.rdoData2._SelectionColor = System.Drawing.Color.DarkOrange
        Me.rdoData2.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoData2.Location = New System.Drawing.Point(8, 94)
        Me.rdoData2.Name = "rdoData2"
        Me.rdoData2.Size = New System.Drawing.Size(56, 24)
        Me.rdoData2.TabIndex = 12
        Me.rdoData2.Text = "7Bit"
        Me.rdoData2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoData2.UseVisualStyleBackColor = True
        '
        'rdoData1
        '
        Me.rdoData1._SelectionColor = System.Drawing.Color.DarkOrange
        Me.rdoData1.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoData1.Location = New System.Drawing.Point(8, 61)
        Me.rdoData1.Name = "rdoData1"
        Me.rdoData1.Size = New System.Drawing.Size(56, 24)
        Me.rdoData1.TabIndex = 11
        Me.rdoData1.Text = "6Bit"
        Me.rdoData1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoData1.UseVisualStyleBackColor = True
        '
        'rdoData0
        '
        Me.rdoData0._SelectionColor = System.Drawing.Color.DarkOrange
        Me.rdoData0.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoData0.Location = New System.Drawing.Point(8, 28)
        Me.rdoData0.Name = "rdoData0"
        Me.rdoData0.Size = New System.Drawing.Size(56, 24)
        Me.rdoData0.TabIndex = 10
        Me.rdoData0.Text = "5Bit"
        Me.rdoData0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoData0.UseVisualStyleBackColor = True
        '
        'SerialSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpBaud)
        Me.Controls.Add(Me.grpParity)
        Me.Controls.Add(Me.grpStop)
        Me.Controls.Add(Me.grpData)
        Me.Name = "SerialSet"
        Me.Size = New System.Drawing.Size(240, 168)
        Me.grpData.ResumeLayout(False)
        Me.grpStop.ResumeLayout(False)
        Me.grpParity.ResumeLayout(False)
        Me.grpBaud.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpData As System.Windows.Forms.GroupBox
    Friend WithEvents rdoData0 As CtrlLib.UnselectRadioButton
    Friend WithEvents grpStop As System.Windows.Forms.GroupBox
    Friend WithEvents grpParity As System.Windows.Forms.GroupBox
    Friend WithEvents lblBaud As CtrlLib.ItemLabel
    Friend WithEvents rdoData3 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoData2 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoData1 As CtrlLib.UnselectRadioButton
    Friend WithEvents grpBaud As System.Windows.Forms.GroupBox
    Friend WithEvents rdoStop1 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoStop0 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoStop2 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoParity4 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoParity3 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoParity2 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoParity1 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoParity0 As CtrlLib.UnselectRadioButton

End Class
