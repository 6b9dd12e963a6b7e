<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IPAddress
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
        Dim DevData1 As CtrlLib.DevData = New CtrlLib.DevData
        Dim DevData2 As CtrlLib.DevData = New CtrlLib.DevData
        Dim DevData3 As CtrlLib.DevData = New CtrlLib.DevData
        Dim DevData4 As CtrlLib.DevData = New CtrlLib.DevData
        Me.grpIP = New System.Windows.Forms.GroupBox
        Me.IP3 = New CtrlLib.DataLabel
        Me.IP2 = New CtrlLib.DataLabel
        Me.IP1 = New CtrlLib.DataLabel
        Me.IP0 = New CtrlLib.DataLabel
        Me.grpIP.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpIP
        '
        Me.grpIP.Controls.Add(Me.IP3)
        Me.grpIP.Controls.Add(Me.IP2)
        Me.grpIP.Controls.Add(Me.IP1)
        Me.grpIP.Controls.Add(Me.IP0)
        Me.grpIP.Location = New System.Drawing.Point(0, 0)
        Me.grpIP.Name = "grpIP"
        Me.grpIP.Size = New System.Drawing.Size(252, 48)
        Me.grpIP.TabIndex = 0
        Me.grpIP.TabStop = False
        Me.grpIP.Text = "IP Address"
        '
        'IP3
        '
        DevData1.DataType = CtrlLib.DevData.DatType.INT32
        DevData1.IsSettable = True
        DevData1.Maximum = 255
        DevData1.Title = "IP Address入力 [4/4]"
        DevData1.Value = 1
        Me.IP3._Data = DevData1
        Me.IP3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IP3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IP3.ForeColor = System.Drawing.Color.Blue
        Me.IP3.Location = New System.Drawing.Point(188, 16)
        Me.IP3.Name = "IP3"
        Me.IP3.Size = New System.Drawing.Size(56, 24)
        Me.IP3.TabIndex = 3
        Me.IP3.Text = "1"
        Me.IP3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'IP2
        '
        DevData2.DataType = CtrlLib.DevData.DatType.INT32
        DevData2.IsSettable = True
        DevData2.Maximum = 255
        DevData2.Title = "IP Address入力 [3/4]"
        DevData2.Value = 1
        Me.IP2._Data = DevData2
        Me.IP2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IP2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IP2.ForeColor = System.Drawing.Color.Blue
        Me.IP2.Location = New System.Drawing.Point(128, 16)
        Me.IP2.Name = "IP2"
        Me.IP2.Size = New System.Drawing.Size(56, 24)
        Me.IP2.TabIndex = 2
        Me.IP2.Text = "1"
        Me.IP2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'IP1
        '
        DevData3.DataType = CtrlLib.DevData.DatType.INT32
        DevData3.IsSettable = True
        DevData3.Maximum = 255
        DevData3.Title = "IP Address入力 [2/4]"
        DevData3.Value = 168
        Me.IP1._Data = DevData3
        Me.IP1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IP1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IP1.ForeColor = System.Drawing.Color.Blue
        Me.IP1.Location = New System.Drawing.Point(68, 16)
        Me.IP1.Name = "IP1"
        Me.IP1.Size = New System.Drawing.Size(56, 24)
        Me.IP1.TabIndex = 1
        Me.IP1.Text = "168"
        Me.IP1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'IP0
        '
        DevData4.DataType = CtrlLib.DevData.DatType.INT32
        DevData4.IsSettable = True
        DevData4.Maximum = 255
        DevData4.Title = "IP Address入力 [1/4]"
        DevData4.Value = 192
        Me.IP0._Data = DevData4
        Me.IP0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IP0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IP0.ForeColor = System.Drawing.Color.Blue
        Me.IP0.Location = New System.Drawing.Point(8, 16)
        Me.IP0.Name = "IP0"
        Me.IP0.Size = New System.Drawing.Size(56, 24)
        Me.IP0.TabIndex = 0
        Me.IP0.Text = "192"
        Me.IP0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'IPAddress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpIP)
        Me.Name = "IPAddress"
        Me.Size = New System.Drawing.Size(256, 52)
        Me.grpIP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpIP As System.Windows.Forms.GroupBox
    Friend WithEvents IP0 As DataLabel
    Friend WithEvents IP3 As DataLabel
    Friend WithEvents IP2 As DataLabel
    Friend WithEvents IP1 As DataLabel

End Class
