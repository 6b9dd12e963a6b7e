<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CmdActControl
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
        Dim DevData3 As CtrlLib.DevData = New CtrlLib.DevData
        Me.lstCmd = New System.Windows.Forms.ListBox
        Me.grpAct = New System.Windows.Forms.GroupBox
        Me.btnApply = New CtrlLib.UnselectButton
        Me.btnData = New CtrlLib.UnselectButton
        Me.txtData = New System.Windows.Forms.TextBox
        Me.lblData = New CtrlLib.DataLabel
        Me.btnDevice = New CtrlLib.UnselectButton
        Me.txtDevice = New System.Windows.Forms.TextBox
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.lblType = New CtrlLib.ItemLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnRemove = New CtrlLib.UnselectButton
        Me.btnAdd = New CtrlLib.UnselectButton
        Me.btnDown = New CtrlLib.UnselectButton
        Me.btnUp = New CtrlLib.UnselectButton
        Me.grpAct.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstCmd
        '
        Me.lstCmd.FormattingEnabled = True
        Me.lstCmd.ItemHeight = 12
        Me.lstCmd.Location = New System.Drawing.Point(4, 4)
        Me.lstCmd.Name = "lstCmd"
        Me.lstCmd.Size = New System.Drawing.Size(200, 100)
        Me.lstCmd.TabIndex = 0
        '
        'grpAct
        '
        Me.grpAct.Controls.Add(Me.btnApply)
        Me.grpAct.Controls.Add(Me.btnData)
        Me.grpAct.Controls.Add(Me.txtData)
        Me.grpAct.Controls.Add(Me.lblData)
        Me.grpAct.Controls.Add(Me.btnDevice)
        Me.grpAct.Controls.Add(Me.txtDevice)
        Me.grpAct.Controls.Add(Me.cmbType)
        Me.grpAct.Controls.Add(Me.lblType)
        Me.grpAct.Controls.Add(Me.Label1)
        Me.grpAct.Controls.Add(Me.Label3)
        Me.grpAct.Controls.Add(Me.Label2)
        Me.grpAct.Location = New System.Drawing.Point(268, 0)
        Me.grpAct.Name = "grpAct"
        Me.grpAct.Size = New System.Drawing.Size(200, 104)
        Me.grpAct.TabIndex = 10
        Me.grpAct.TabStop = False
        '
        'btnApply
        '
        Me.btnApply.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnApply.Location = New System.Drawing.Point(150, 56)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(44, 28)
        Me.btnApply.TabIndex = 15
        Me.btnApply.Text = "適用"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnData
        '
        Me.btnData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnData.Location = New System.Drawing.Point(128, 72)
        Me.btnData.Name = "btnData"
        Me.btnData.Size = New System.Drawing.Size(20, 20)
        Me.btnData.TabIndex = 14
        Me.btnData.Text = "..."
        Me.btnData.UseVisualStyleBackColor = True
        '
        'txtData
        '
        Me.txtData.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtData.Location = New System.Drawing.Point(48, 73)
        Me.txtData.MaxLength = 32
        Me.txtData.Name = "txtData"
        Me.txtData.Size = New System.Drawing.Size(80, 19)
        Me.txtData.TabIndex = 13
        '
        'lblData
        '
        DevData3.IsSettable = True
        DevData3.Title = "データ入力"
        Me.lblData._Data = DevData3
        Me.lblData.BackColor = System.Drawing.SystemColors.Window
        Me.lblData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblData.ForeColor = System.Drawing.Color.Blue
        Me.lblData.Location = New System.Drawing.Point(48, 70)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(100, 24)
        Me.lblData.TabIndex = 13
        Me.lblData.Text = "0"
        Me.lblData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblData.Visible = False
        '
        'btnDevice
        '
        Me.btnDevice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDevice.Location = New System.Drawing.Point(128, 44)
        Me.btnDevice.Name = "btnDevice"
        Me.btnDevice.Size = New System.Drawing.Size(20, 20)
        Me.btnDevice.TabIndex = 12
        Me.btnDevice.Text = "..."
        Me.btnDevice.UseVisualStyleBackColor = True
        '
        'txtDevice
        '
        Me.txtDevice.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDevice.Location = New System.Drawing.Point(48, 45)
        Me.txtDevice.MaxLength = 32
        Me.txtDevice.Name = "txtDevice"
        Me.txtDevice.Size = New System.Drawing.Size(80, 19)
        Me.txtDevice.TabIndex = 11
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(48, 14)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(144, 20)
        Me.cmbType.TabIndex = 10
        '
        'lblType
        '
        Me.lblType._Title = Nothing
        Me.lblType.BackColor = System.Drawing.SystemColors.Window
        Me.lblType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblType.Location = New System.Drawing.Point(48, 12)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(144, 24)
        Me.lblType.TabIndex = 10
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblType.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "動作"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "データ"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "デバイス"
        '
        'btnRemove
        '
        Me.btnRemove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRemove.Location = New System.Drawing.Point(204, 80)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(60, 24)
        Me.btnRemove.TabIndex = 4
        Me.btnRemove.Text = "削除"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdd.Location = New System.Drawing.Point(204, 56)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(60, 24)
        Me.btnAdd.TabIndex = 3
        Me.btnAdd.Text = "追加"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDown.Location = New System.Drawing.Point(204, 28)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(60, 24)
        Me.btnDown.TabIndex = 2
        Me.btnDown.Text = "下へ"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUp.Location = New System.Drawing.Point(204, 4)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(60, 24)
        Me.btnUp.TabIndex = 1
        Me.btnUp.Text = "上へ"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'CmdActControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.lstCmd)
        Me.Controls.Add(Me.grpAct)
        Me.Name = "CmdActControl"
        Me.Size = New System.Drawing.Size(472, 108)
        Me.grpAct.ResumeLayout(False)
        Me.grpAct.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstCmd As System.Windows.Forms.ListBox
    Friend WithEvents grpAct As System.Windows.Forms.GroupBox
    Friend WithEvents lblType As CtrlLib.ItemLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents btnDevice As CtrlLib.UnselectButton
    Friend WithEvents txtDevice As System.Windows.Forms.TextBox
    Friend WithEvents btnData As CtrlLib.UnselectButton
    Friend WithEvents txtData As System.Windows.Forms.TextBox
    Friend WithEvents lblData As CtrlLib.DataLabel
    Friend WithEvents btnUp As CtrlLib.UnselectButton
    Friend WithEvents btnDown As CtrlLib.UnselectButton
    Friend WithEvents btnAdd As CtrlLib.UnselectButton
    Friend WithEvents btnRemove As CtrlLib.UnselectButton
    Friend WithEvents btnApply As CtrlLib.UnselectButton

End Class
