<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Serial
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblCOM = New CtrlLib.DataLabel
        Me.ucSerialSetup = New CtrlLib.SerialSetup
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 180)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "COMポート"
        '
        'lblCOM
        '
        DevData1.DataType = CtrlLib.DevData.DatType.INT32
        DevData1.IsSettable = True
        DevData1.Minimum = 1
        DevData1.Maximum = 256
        DevData1.Value = 1
        DevData1.Title = "COMポート番号入力"
        Me.lblCOM._Data = DevData1
        Me.lblCOM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCOM.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCOM.ForeColor = System.Drawing.Color.Blue
        Me.lblCOM.Location = New System.Drawing.Point(112, 176)
        Me.lblCOM.Name = "lblCOM"
        Me.lblCOM.Size = New System.Drawing.Size(56, 24)
        Me.lblCOM.TabIndex = 1
        Me.lblCOM.Text = "1"
        Me.lblCOM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucSerialSetup
        '
        Me.ucSerialSetup.Location = New System.Drawing.Point(4, 4)
        Me.ucSerialSetup.Name = "ucSerialSetup"
        Me.ucSerialSetup.Size = New System.Drawing.Size(240, 168)
        Me.ucSerialSetup.TabIndex = 0
        '
        'Serial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblCOM)
        Me.Controls.Add(Me.ucSerialSetup)
        Me.Name = "Serial"
        Me.Size = New System.Drawing.Size(264, 208)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblCOM As DataLabel
    Friend WithEvents ucSerialSetup As SerialSetup

End Class
