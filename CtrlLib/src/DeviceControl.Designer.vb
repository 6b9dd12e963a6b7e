<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeviceControl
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DevData1 As CtrlLib.DevData = New CtrlLib.DevData
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.lblDesc = New System.Windows.Forms.Label
        Me.lblNum = New CtrlLib.DataLabel
        Me.txtNum = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbBit = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.Location = New System.Drawing.Point(4, 4)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(72, 20)
        Me.cmbType.TabIndex = 0
        '
        'lblDesc
        '
        Me.lblDesc.Location = New System.Drawing.Point(80, 4)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(132, 20)
        Me.lblDesc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNum
        '
        DevData1.DataType = CtrlLib.DevData.DatType.INT32
        DevData1.IsSettable = True
        DevData1.Minimum = 0
        DevData1.Maximum = 16777215
        DevData1.Title = "デバイス番号入力"
        Me.lblNum._Data = DevData1
        Me.lblNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNum.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNum.ForeColor = System.Drawing.Color.Blue
        Me.lblNum.Location = New System.Drawing.Point(4, 32)
        Me.lblNum.Name = "lblNum"
        Me.lblNum.Size = New System.Drawing.Size(104, 24)
        Me.lblNum.TabIndex = 1
        Me.lblNum.Text = "0"
        Me.lblNum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNum
        '
        Me.txtNum.Location = New System.Drawing.Point(4, 34)
        Me.txtNum.Name = "txtNum"
        Me.txtNum.Size = New System.Drawing.Size(104, 19)
        Me.txtNum.TabIndex = 1
        Me.txtNum.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(112, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "."
        '
        'cmbBit
        '
        Me.cmbBit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBit.Location = New System.Drawing.Point(124, 34)
        Me.cmbBit.Name = "cmbBit"
        Me.cmbBit.Size = New System.Drawing.Size(48, 20)
        Me.cmbBit.TabIndex = 2
        '
        'DeviceControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmbType)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.lblNum)
        Me.Controls.Add(Me.txtNum)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbBit)
        Me.Name = "DeviceControl"
        Me.Size = New System.Drawing.Size(216, 64)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents lblNum As DataLabel
    Friend WithEvents txtNum As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbBit As System.Windows.Forms.ComboBox

End Class
