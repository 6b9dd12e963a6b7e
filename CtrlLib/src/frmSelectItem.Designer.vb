<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectItem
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
        Me.lblNewData = New System.Windows.Forms.Label
        Me.lblCurrentData = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpList = New System.Windows.Forms.GroupBox
        Me.lstItem = New System.Windows.Forms.ListBox
        Me.btnCancel = New CtrlLib.UnselectButton
        Me.btnOK = New CtrlLib.UnselectButton
        Me.grpData.SuspendLayout()
        Me.grpList.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpData
        '
        Me.grpData.Controls.Add(Me.lblNewData)
        Me.grpData.Controls.Add(Me.lblCurrentData)
        Me.grpData.Controls.Add(Me.Label2)
        Me.grpData.Controls.Add(Me.Label1)
        Me.grpData.Location = New System.Drawing.Point(8, 4)
        Me.grpData.Name = "grpData"
        Me.grpData.Size = New System.Drawing.Size(376, 80)
        Me.grpData.TabIndex = 0
        Me.grpData.TabStop = False
        '
        'lblNewData
        '
        Me.lblNewData.BackColor = System.Drawing.Color.White
        Me.lblNewData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNewData.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNewData.Location = New System.Drawing.Point(68, 44)
        Me.lblNewData.Name = "lblNewData"
        Me.lblNewData.Size = New System.Drawing.Size(300, 28)
        Me.lblNewData.TabIndex = 0
        Me.lblNewData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCurrentData
        '
        Me.lblCurrentData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCurrentData.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCurrentData.Location = New System.Drawing.Point(68, 12)
        Me.lblCurrentData.Name = "lblCurrentData"
        Me.lblCurrentData.Size = New System.Drawing.Size(300, 28)
        Me.lblCurrentData.TabIndex = 0
        Me.lblCurrentData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 52)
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
        'grpList
        '
        Me.grpList.Controls.Add(Me.lstItem)
        Me.grpList.Location = New System.Drawing.Point(8, 88)
        Me.grpList.Name = "grpList"
        Me.grpList.Size = New System.Drawing.Size(376, 448)
        Me.grpList.TabIndex = 0
        Me.grpList.TabStop = False
        '
        'lstItem
        '
        Me.lstItem.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstItem.FormattingEnabled = True
        Me.lstItem.ItemHeight = 27
        Me.lstItem.Location = New System.Drawing.Point(4, 8)
        Me.lstItem.Name = "lstItem"
        Me.lstItem.Size = New System.Drawing.Size(368, 436)
        Me.lstItem.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(204, 544)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(180, 36)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOK.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOK.Location = New System.Drawing.Point(8, 544)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(180, 36)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmSelectItem
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(394, 591)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpList)
        Me.Controls.Add(Me.grpData)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmSelectItem"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SelectItem"
        Me.TopMost = True
        Me.grpData.ResumeLayout(False)
        Me.grpData.PerformLayout()
        Me.grpList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpData As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblNewData As System.Windows.Forms.Label
    Friend WithEvents lblCurrentData As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpList As System.Windows.Forms.GroupBox
    Friend WithEvents lstItem As System.Windows.Forms.ListBox
    Friend WithEvents btnOK As UnselectButton
    Friend WithEvents btnCancel As CtrlLib.UnselectButton
End Class
