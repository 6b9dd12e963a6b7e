<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ether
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
        Me.grpSocket = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblAdapter = New CtrlLib.ItemLabel
        Me.chkAdapter = New CtrlLib.UnselectCheckButton
        Me.rdoTCP = New CtrlLib.UnselectRadioButton
        Me.rdoUDP = New CtrlLib.UnselectRadioButton
        Me.lblBind = New CtrlLib.DataLabel
        Me.lblPort = New CtrlLib.DataLabel
        Me.ucIP = New CtrlLib.IPAddress
        Me.grpSocket.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpSocket
        '
        Me.grpSocket.Controls.Add(Me.rdoTCP)
        Me.grpSocket.Controls.Add(Me.rdoUDP)
        Me.grpSocket.Location = New System.Drawing.Point(184, 56)
        Me.grpSocket.Name = "grpSocket"
        Me.grpSocket.Size = New System.Drawing.Size(72, 80)
        Me.grpSocket.TabIndex = 10
        Me.grpSocket.TabStop = False
        Me.grpSocket.Text = "Socket"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 24)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "(PC側)BindPort" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "*通常は0を設定"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(152, 148)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 24)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "*この設定は" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "保存されません"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "接続先Port"
        '
        'lblAdapter
        '
        Me.lblAdapter._Title = "ネットワークアダプタ選択"
        Me.lblAdapter.BackColor = System.Drawing.SystemColors.Window
        Me.lblAdapter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAdapter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAdapter.Location = New System.Drawing.Point(8, 176)
        Me.lblAdapter.Name = "lblAdapter"
        Me.lblAdapter.Size = New System.Drawing.Size(248, 24)
        Me.lblAdapter.TabIndex = 21
        Me.lblAdapter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkAdapter
        '
        Me.chkAdapter._SelectionColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkAdapter.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkAdapter.Location = New System.Drawing.Point(8, 148)
        Me.chkAdapter.Name = "chkAdapter"
        Me.chkAdapter.Size = New System.Drawing.Size(140, 24)
        Me.chkAdapter.TabIndex = 20
        Me.chkAdapter.Text = "ネットワークアダプタを指定"
        Me.chkAdapter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkAdapter.UseVisualStyleBackColor = True
        '
        'rdoTCP
        '
        Me.rdoTCP._SelectionColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.rdoTCP.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoTCP.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.rdoTCP.Checked = True
        Me.rdoTCP.Location = New System.Drawing.Point(8, 48)
        Me.rdoTCP.Name = "rdoTCP"
        Me.rdoTCP.Size = New System.Drawing.Size(56, 24)
        Me.rdoTCP.TabIndex = 11
        Me.rdoTCP.TabStop = True
        Me.rdoTCP.Text = "TCP"
        Me.rdoTCP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoTCP.UseVisualStyleBackColor = False
        '
        'rdoUDP
        '
        Me.rdoUDP._SelectionColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.rdoUDP.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoUDP.Location = New System.Drawing.Point(8, 16)
        Me.rdoUDP.Name = "rdoUDP"
        Me.rdoUDP.Size = New System.Drawing.Size(56, 24)
        Me.rdoUDP.TabIndex = 10
        Me.rdoUDP.Text = "UDP"
        Me.rdoUDP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoUDP.UseVisualStyleBackColor = True
        '
        'lblBind
        '
        DevData1.DataType = CtrlLib.DevData.DatType.INT32
        DevData1.IsSettable = True
        DevData1.Maximum = 65535
        DevData1.Title = "接続先ポート番号入力"
        Me.lblBind._Data = DevData1
        Me.lblBind.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBind.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBind.ForeColor = System.Drawing.Color.Blue
        Me.lblBind.Location = New System.Drawing.Point(112, 104)
        Me.lblBind.Name = "lblBind"
        Me.lblBind.Size = New System.Drawing.Size(56, 24)
        Me.lblBind.TabIndex = 2
        Me.lblBind.Text = "0"
        Me.lblBind.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPort
        '
        DevData2.DataType = CtrlLib.DevData.DatType.INT32
        DevData2.IsSettable = True
        DevData2.Maximum = 65535
        DevData2.Title = "接続先ポート番号入力"
        Me.lblPort._Data = DevData2
        Me.lblPort.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPort.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPort.ForeColor = System.Drawing.Color.Blue
        Me.lblPort.Location = New System.Drawing.Point(112, 72)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(56, 24)
        Me.lblPort.TabIndex = 1
        Me.lblPort.Text = "0"
        Me.lblPort.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucIP
        '
        Me.ucIP.Location = New System.Drawing.Point(4, 4)
        Me.ucIP.Name = "ucIP"
        Me.ucIP.Size = New System.Drawing.Size(256, 52)
        Me.ucIP.TabIndex = 0
        '
        'Ether
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblAdapter)
        Me.Controls.Add(Me.chkAdapter)
        Me.Controls.Add(Me.grpSocket)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblBind)
        Me.Controls.Add(Me.lblPort)
        Me.Controls.Add(Me.ucIP)
        Me.Name = "Ether"
        Me.Size = New System.Drawing.Size(264, 208)
        Me.grpSocket.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblAdapter As CtrlLib.ItemLabel
    Friend WithEvents chkAdapter As CtrlLib.UnselectCheckButton
    Friend WithEvents grpSocket As System.Windows.Forms.GroupBox
    Friend WithEvents rdoTCP As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoUDP As CtrlLib.UnselectRadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblBind As DataLabel
    Friend WithEvents lblPort As DataLabel
    Friend WithEvents ucIP As IPAddress

End Class
