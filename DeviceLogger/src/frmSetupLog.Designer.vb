<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetupLog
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
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Me.dgvItem = New System.Windows.Forms.DataGridView
    Me.Label1 = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.txtDir = New System.Windows.Forms.TextBox
    Me.txtInterval = New System.Windows.Forms.TextBox
    Me.dlgDir = New System.Windows.Forms.FolderBrowserDialog
    Me.grpClip = New System.Windows.Forms.GroupBox
    Me.tabInfo = New System.Windows.Forms.TabControl
    Me.tpgItem = New System.Windows.Forms.TabPage
    Me.tpgCondition = New System.Windows.Forms.TabPage
    Me.Label4 = New System.Windows.Forms.Label
    Me.Label3 = New System.Windows.Forms.Label
    Me.lblInc = New CtrlLib.DataLabel
    Me.btnCopy = New CtrlLib.UnselectButton
    Me.btnPaste = New CtrlLib.UnselectButton
    Me.btnUp = New CtrlLib.UnselectButton
    Me.btnAdd = New CtrlLib.UnselectButton
    Me.btnAddCopy = New CtrlLib.UnselectButton
    Me.btnDown = New CtrlLib.UnselectButton
    Me.btnRemove = New CtrlLib.UnselectButton
    Me.chkSaveLast = New CtrlLib.UnselectCheck
    Me.ucSave = New CtrlLib.ValueCompareControl
    Me.btnDir = New CtrlLib.UnselectButton
    Me.btnInterval = New CtrlLib.UnselectButton
    Me.btnCancel = New CtrlLib.UnselectButton
    Me.btnOK = New CtrlLib.UnselectButton
    Me.lblInterval = New CtrlLib.DataLabel
    Me.colNum = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.colDevice = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.colDigital = New System.Windows.Forms.DataGridViewCheckBoxColumn
    Me.colView = New System.Windows.Forms.DataGridViewCheckBoxColumn
    Me.colColor = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.colNote = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.colCalc = New System.Windows.Forms.DataGridViewButtonColumn
    CType(Me.dgvItem, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpClip.SuspendLayout()
    Me.tabInfo.SuspendLayout()
    Me.tpgItem.SuspendLayout()
    Me.tpgCondition.SuspendLayout()
    Me.SuspendLayout()
    '
    'dgvItem
    '
    Me.dgvItem.AllowUserToAddRows = False
    Me.dgvItem.AllowUserToDeleteRows = False
    DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.dgvItem.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
    Me.dgvItem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgvItem.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNum, Me.colDevice, Me.colType, Me.colDigital, Me.colView, Me.colColor, Me.colNote, Me.colCalc})
    Me.dgvItem.Location = New System.Drawing.Point(4, 4)
    Me.dgvItem.MultiSelect = False
    Me.dgvItem.Name = "dgvItem"
    Me.dgvItem.RowHeadersVisible = False
    Me.dgvItem.RowTemplate.Height = 24
    Me.dgvItem.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
    Me.dgvItem.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
    Me.dgvItem.Size = New System.Drawing.Size(460, 240)
    Me.dgvItem.TabIndex = 10
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(12, 11)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(90, 12)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "保存の間隔 [ms]"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(12, 39)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(103, 12)
    Me.Label2.TabIndex = 0
    Me.Label2.Text = "ログファイルの保存先"
    '
    'txtDir
    '
    Me.txtDir.BackColor = System.Drawing.SystemColors.Window
    Me.txtDir.Location = New System.Drawing.Point(120, 36)
    Me.txtDir.Name = "txtDir"
    Me.txtDir.ReadOnly = True
    Me.txtDir.Size = New System.Drawing.Size(344, 19)
    Me.txtDir.TabIndex = 2
    '
    'txtInterval
    '
    Me.txtInterval.ImeMode = System.Windows.Forms.ImeMode.Off
    Me.txtInterval.Location = New System.Drawing.Point(120, 8)
    Me.txtInterval.Name = "txtInterval"
    Me.txtInterval.Size = New System.Drawing.Size(80, 19)
    Me.txtInterval.TabIndex = 0
    '
    'dlgDir
    '
    Me.dlgDir.Description = "保存先のフォルダを選択"
    '
    'grpClip
    '
    Me.grpClip.Controls.Add(Me.btnCopy)
    Me.grpClip.Controls.Add(Me.btnPaste)
    Me.grpClip.Location = New System.Drawing.Point(8, 288)
    Me.grpClip.Name = "grpClip"
    Me.grpClip.Size = New System.Drawing.Size(160, 48)
    Me.grpClip.TabIndex = 30
    Me.grpClip.TabStop = False
    Me.grpClip.Text = "クリップボード"
    '
    'tabInfo
    '
    Me.tabInfo.Controls.Add(Me.tpgItem)
    Me.tabInfo.Controls.Add(Me.tpgCondition)
    Me.tabInfo.ItemSize = New System.Drawing.Size(230, 18)
    Me.tabInfo.Location = New System.Drawing.Point(4, 64)
    Me.tabInfo.Name = "tabInfo"
    Me.tabInfo.SelectedIndex = 0
    Me.tabInfo.Size = New System.Drawing.Size(480, 368)
    Me.tabInfo.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
    Me.tabInfo.TabIndex = 10
    '
    'tpgItem
    '
    Me.tpgItem.Controls.Add(Me.lblInc)
    Me.tpgItem.Controls.Add(Me.grpClip)
    Me.tpgItem.Controls.Add(Me.btnUp)
    Me.tpgItem.Controls.Add(Me.dgvItem)
    Me.tpgItem.Controls.Add(Me.btnAdd)
    Me.tpgItem.Controls.Add(Me.btnAddCopy)
    Me.tpgItem.Controls.Add(Me.btnDown)
    Me.tpgItem.Controls.Add(Me.btnRemove)
    Me.tpgItem.Location = New System.Drawing.Point(4, 22)
    Me.tpgItem.Name = "tpgItem"
    Me.tpgItem.Padding = New System.Windows.Forms.Padding(3)
    Me.tpgItem.Size = New System.Drawing.Size(472, 342)
    Me.tpgItem.TabIndex = 0
    Me.tpgItem.Text = "保存項目"
    Me.tpgItem.UseVisualStyleBackColor = True
    '
    'tpgCondition
    '
    Me.tpgCondition.Controls.Add(Me.chkSaveLast)
    Me.tpgCondition.Controls.Add(Me.ucSave)
    Me.tpgCondition.Controls.Add(Me.Label4)
    Me.tpgCondition.Controls.Add(Me.Label3)
    Me.tpgCondition.Location = New System.Drawing.Point(4, 22)
    Me.tpgCondition.Name = "tpgCondition"
    Me.tpgCondition.Padding = New System.Windows.Forms.Padding(3)
    Me.tpgCondition.Size = New System.Drawing.Size(472, 342)
    Me.tpgCondition.TabIndex = 1
    Me.tpgCondition.Text = "保存条件"
    Me.tpgCondition.UseVisualStyleBackColor = True
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(12, 204)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(287, 12)
    Me.Label4.TabIndex = 0
    Me.Label4.Text = "*条件設定を使用する場合は条件成立時のみデータを保存"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(12, 182)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(326, 12)
    Me.Label3.TabIndex = 0
    Me.Label3.Text = "*条件設定を使用しない場合は開始～停止まで全てのデータを保存"
    '
    'lblInc
    '
    Me.lblInc._Data.DataType = CType(8, CtrlLib.DevData.DatType)
    Me.lblInc._Data.IsSettable = True
    Me.lblInc._Data.Maximum = 100000
    Me.lblInc._Data.Minimum = -100000
    Me.lblInc._Data.Title = "コピー時のデバイスインクリメント"
    Me.lblInc._Data.Value = 1
    Me.lblInc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblInc.Cursor = System.Windows.Forms.Cursors.Hand
    Me.lblInc.ForeColor = System.Drawing.Color.Blue
    Me.lblInc.Location = New System.Drawing.Point(172, 252)
    Me.lblInc.Name = "lblInc"
    Me.lblInc.Size = New System.Drawing.Size(52, 24)
    Me.lblInc.TabIndex = 13
    Me.lblInc.Text = "1"
    Me.lblInc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'btnCopy
    '
    Me.btnCopy.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnCopy.Location = New System.Drawing.Point(8, 16)
    Me.btnCopy.Name = "btnCopy"
    Me.btnCopy.Size = New System.Drawing.Size(64, 24)
    Me.btnCopy.TabIndex = 30
    Me.btnCopy.Text = "コピー"
    Me.btnCopy.UseVisualStyleBackColor = True
    '
    'btnPaste
    '
    Me.btnPaste.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnPaste.Location = New System.Drawing.Point(84, 16)
    Me.btnPaste.Name = "btnPaste"
    Me.btnPaste.Size = New System.Drawing.Size(64, 24)
    Me.btnPaste.TabIndex = 31
    Me.btnPaste.Text = "貼り付け"
    Me.btnPaste.UseVisualStyleBackColor = True
    '
    'btnUp
    '
    Me.btnUp.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnUp.Location = New System.Drawing.Point(336, 252)
    Me.btnUp.Name = "btnUp"
    Me.btnUp.Size = New System.Drawing.Size(60, 24)
    Me.btnUp.TabIndex = 15
    Me.btnUp.Text = "上へ"
    Me.btnUp.UseVisualStyleBackColor = True
    '
    'btnAdd
    '
    Me.btnAdd.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnAdd.Location = New System.Drawing.Point(4, 252)
    Me.btnAdd.Name = "btnAdd"
    Me.btnAdd.Size = New System.Drawing.Size(80, 24)
    Me.btnAdd.TabIndex = 11
    Me.btnAdd.Text = "追加"
    Me.btnAdd.UseVisualStyleBackColor = True
    '
    'btnAddCopy
    '
    Me.btnAddCopy.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnAddCopy.Location = New System.Drawing.Point(92, 252)
    Me.btnAddCopy.Name = "btnAddCopy"
    Me.btnAddCopy.Size = New System.Drawing.Size(80, 24)
    Me.btnAddCopy.TabIndex = 12
    Me.btnAddCopy.Text = "コピー + 追加"
    Me.btnAddCopy.UseVisualStyleBackColor = True
    '
    'btnDown
    '
    Me.btnDown.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnDown.Location = New System.Drawing.Point(404, 252)
    Me.btnDown.Name = "btnDown"
    Me.btnDown.Size = New System.Drawing.Size(60, 24)
    Me.btnDown.TabIndex = 16
    Me.btnDown.Text = "下へ"
    Me.btnDown.UseVisualStyleBackColor = True
    '
    'btnRemove
    '
    Me.btnRemove.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnRemove.Location = New System.Drawing.Point(232, 252)
    Me.btnRemove.Name = "btnRemove"
    Me.btnRemove.Size = New System.Drawing.Size(80, 24)
    Me.btnRemove.TabIndex = 14
    Me.btnRemove.Text = "削除"
    Me.btnRemove.UseVisualStyleBackColor = True
    '
    'chkSaveLast
    '
    Me.chkSaveLast.AutoSize = True
    Me.chkSaveLast.Location = New System.Drawing.Point(12, 144)
    Me.chkSaveLast.Name = "chkSaveLast"
    Me.chkSaveLast.Size = New System.Drawing.Size(272, 16)
    Me.chkSaveLast.TabIndex = 51
    Me.chkSaveLast.Text = "条件成立→不成立と変化した際のデータを保存する"
    Me.chkSaveLast.UseVisualStyleBackColor = True
    '
    'ucSave
    '
    Me.ucSave.Location = New System.Drawing.Point(4, 4)
    Me.ucSave.Name = "ucSave"
    Me.ucSave.Size = New System.Drawing.Size(248, 136)
    Me.ucSave.TabIndex = 50
    '
    'btnDir
    '
    Me.btnDir.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnDir.Location = New System.Drawing.Point(464, 35)
    Me.btnDir.Name = "btnDir"
    Me.btnDir.Size = New System.Drawing.Size(20, 20)
    Me.btnDir.TabIndex = 3
    Me.btnDir.Text = "..."
    Me.btnDir.UseVisualStyleBackColor = True
    '
    'btnInterval
    '
    Me.btnInterval.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnInterval.Location = New System.Drawing.Point(200, 7)
    Me.btnInterval.Name = "btnInterval"
    Me.btnInterval.Size = New System.Drawing.Size(20, 20)
    Me.btnInterval.TabIndex = 1
    Me.btnInterval.Text = "..."
    Me.btnInterval.UseVisualStyleBackColor = True
    '
    'btnCancel
    '
    Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCancel.Location = New System.Drawing.Point(280, 440)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(160, 28)
    Me.btnCancel.TabIndex = 101
    Me.btnCancel.Text = "キャンセル"
    Me.btnCancel.UseVisualStyleBackColor = True
    '
    'btnOK
    '
    Me.btnOK.Cursor = System.Windows.Forms.Cursors.Hand
    Me.btnOK.Location = New System.Drawing.Point(52, 440)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(160, 28)
    Me.btnOK.TabIndex = 100
    Me.btnOK.Text = "OK"
    Me.btnOK.UseVisualStyleBackColor = True
    '
    'lblInterval
    '
    Me.lblInterval._Data.DataType = CType(8, CtrlLib.DevData.DatType)
    Me.lblInterval._Data.IsSettable = True
    Me.lblInterval._Data.Maximum = 60000
    Me.lblInterval._Data.Minimum = 50
    Me.lblInterval._Data.Title = "保存の間隔[ms]"
    Me.lblInterval.BackColor = System.Drawing.SystemColors.Window
    Me.lblInterval.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblInterval.Cursor = System.Windows.Forms.Cursors.Hand
    Me.lblInterval.ForeColor = System.Drawing.Color.Blue
    Me.lblInterval.Location = New System.Drawing.Point(120, 5)
    Me.lblInterval.Name = "lblInterval"
    Me.lblInterval.Size = New System.Drawing.Size(80, 24)
    Me.lblInterval.TabIndex = 0
    Me.lblInterval.Text = "0"
    Me.lblInterval.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'colNum
    '
    DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    Me.colNum.DefaultCellStyle = DataGridViewCellStyle3
    Me.colNum.HeaderText = ""
    Me.colNum.Name = "colNum"
    Me.colNum.ReadOnly = True
    Me.colNum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colNum.Width = 20
    '
    'colDevice
    '
    DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    Me.colDevice.DefaultCellStyle = DataGridViewCellStyle4
    Me.colDevice.HeaderText = "Device"
    Me.colDevice.Name = "colDevice"
    Me.colDevice.ReadOnly = True
    Me.colDevice.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colDevice.Width = 70
    '
    'colType
    '
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    Me.colType.DefaultCellStyle = DataGridViewCellStyle2
    Me.colType.HeaderText = "Type"
    Me.colType.Name = "colType"
    Me.colType.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    Me.colType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colType.Width = 55
    '
    'colDigital
    '
    Me.colDigital.HeaderText = "Digital"
    Me.colDigital.Name = "colDigital"
    Me.colDigital.Width = 40
    '
    'colView
    '
    Me.colView.HeaderText = "View"
    Me.colView.Name = "colView"
    Me.colView.Width = 40
    '
    'colColor
    '
    Me.colColor.HeaderText = "Color"
    Me.colColor.MinimumWidth = 20
    Me.colColor.Name = "colColor"
    Me.colColor.ReadOnly = True
    Me.colColor.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colColor.Width = 40
    '
    'colNote
    '
    Me.colNote.HeaderText = "Comment"
    Me.colNote.Name = "colNote"
    Me.colNote.ReadOnly = True
    Me.colNote.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colNote.Width = 135
    '
    'colCalc
    '
    Me.colCalc.HeaderText = "Calc."
    Me.colCalc.Name = "colCalc"
    Me.colCalc.ReadOnly = True
    Me.colCalc.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    Me.colCalc.Width = 40
    '
    'frmSetupLog
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
    Me.ClientSize = New System.Drawing.Size(490, 475)
    Me.Controls.Add(Me.tabInfo)
    Me.Controls.Add(Me.btnDir)
    Me.Controls.Add(Me.btnInterval)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.btnOK)
    Me.Controls.Add(Me.txtInterval)
    Me.Controls.Add(Me.txtDir)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.lblInterval)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmSetupLog"
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "ログ設定"
    CType(Me.dgvItem, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grpClip.ResumeLayout(False)
    Me.tabInfo.ResumeLayout(False)
    Me.tpgItem.ResumeLayout(False)
    Me.tpgCondition.ResumeLayout(False)
    Me.tpgCondition.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
    Friend WithEvents dgvItem As System.Windows.Forms.DataGridView
    Friend WithEvents btnUp As CtrlLib.UnselectButton
    Friend WithEvents btnDown As CtrlLib.UnselectButton
    Friend WithEvents btnAdd As CtrlLib.UnselectButton
    Friend WithEvents btnAddCopy As CtrlLib.UnselectButton
    Friend WithEvents btnRemove As CtrlLib.UnselectButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDir As System.Windows.Forms.TextBox
    Friend WithEvents lblInterval As CtrlLib.DataLabel
    Friend WithEvents txtInterval As System.Windows.Forms.TextBox
    Friend WithEvents btnInterval As CtrlLib.UnselectButton
    Friend WithEvents btnDir As CtrlLib.UnselectButton
    Friend WithEvents btnOK As CtrlLib.UnselectButton
    Friend WithEvents btnCancel As CtrlLib.UnselectButton
    Friend WithEvents dlgDir As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblInc As CtrlLib.DataLabel
    Friend WithEvents btnPaste As CtrlLib.UnselectButton
    Friend WithEvents btnCopy As CtrlLib.UnselectButton
    Friend WithEvents grpClip As System.Windows.Forms.GroupBox
    Friend WithEvents ucSave As CtrlLib.ValueCompareControl
    Friend WithEvents tabInfo As System.Windows.Forms.TabControl
    Friend WithEvents tpgItem As System.Windows.Forms.TabPage
    Friend WithEvents tpgCondition As System.Windows.Forms.TabPage
    Friend WithEvents chkSaveLast As CtrlLib.UnselectCheck
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents colNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDevice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDigital As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colView As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colColor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNote As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCalc As System.Windows.Forms.DataGridViewButtonColumn
End Class
