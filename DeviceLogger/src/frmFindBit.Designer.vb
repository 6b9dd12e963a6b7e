<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFindBit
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRecNum = New CtrlLib.DataLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblFindStart = New CtrlLib.DataLabel()
        Me.lblFindEnd = New CtrlLib.DataLabel()
        Me.btnFind = New CtrlLib.UnselectButton()
        Me.dgvFind = New System.Windows.Forms.DataGridView()
        Me.chkOn = New CtrlLib.UnselectCheck()
        Me.chkOff = New CtrlLib.UnselectCheck()
        Me.grpCondition = New System.Windows.Forms.GroupBox()
        Me.lblOffCnt = New CtrlLib.DataLabel()
        Me.lblOnCnt = New CtrlLib.DataLabel()
        Me.lblInterval = New CtrlLib.DataLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.colDevice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOnNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOnAve = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOffNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOffAve = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvFind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCondition.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "レコード数"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "ログ範囲"
        '
        'lblRecNum
        '
        Me.lblRecNum._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblRecNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecNum.Location = New System.Drawing.Point(64, 24)
        Me.lblRecNum.Name = "lblRecNum"
        Me.lblRecNum.Size = New System.Drawing.Size(60, 20)
        Me.lblRecNum.TabIndex = 0
        Me.lblRecNum.Text = "0"
        Me.lblRecNum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(132, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "～"
        '
        'lblFindStart
        '
        Me.lblFindStart._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblFindStart._Data.IsSettable = True
        Me.lblFindStart._Data.Minimum = 1.0R
        Me.lblFindStart._Data.Title = "検索開始データ"
        Me.lblFindStart._Data.Value = 1
        Me.lblFindStart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFindStart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFindStart.ForeColor = System.Drawing.Color.Blue
        Me.lblFindStart.Location = New System.Drawing.Point(68, 16)
        Me.lblFindStart.Name = "lblFindStart"
        Me.lblFindStart.Size = New System.Drawing.Size(60, 20)
        Me.lblFindStart.TabIndex = 10
        Me.lblFindStart.Text = "1"
        Me.lblFindStart.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFindEnd
        '
        Me.lblFindEnd._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblFindEnd._Data.IsSettable = True
        Me.lblFindEnd._Data.Minimum = 2.0R
        Me.lblFindEnd._Data.Title = "検索終了データ"
        Me.lblFindEnd._Data.Value = 100
        Me.lblFindEnd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFindEnd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFindEnd.ForeColor = System.Drawing.Color.Blue
        Me.lblFindEnd.Location = New System.Drawing.Point(152, 16)
        Me.lblFindEnd.Name = "lblFindEnd"
        Me.lblFindEnd.Size = New System.Drawing.Size(60, 20)
        Me.lblFindEnd.TabIndex = 11
        Me.lblFindEnd.Text = "100"
        Me.lblFindEnd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnFind
        '
        Me.btnFind.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFind.Location = New System.Drawing.Point(168, 56)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(60, 28)
        Me.btnFind.TabIndex = 16
        Me.btnFind.Text = "検索"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'dgvFind
        '
        Me.dgvFind.AllowUserToAddRows = False
        Me.dgvFind.AllowUserToDeleteRows = False
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFind.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvFind.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFind.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDevice, Me.colOnNum, Me.colOnAve, Me.colOffNum, Me.colOffAve})
        Me.dgvFind.Location = New System.Drawing.Point(8, 124)
        Me.dgvFind.Name = "dgvFind"
        Me.dgvFind.ReadOnly = True
        Me.dgvFind.RowHeadersVisible = False
        Me.dgvFind.RowTemplate.Height = 21
        Me.dgvFind.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvFind.Size = New System.Drawing.Size(384, 240)
        Me.dgvFind.TabIndex = 20
        '
        'chkOn
        '
        Me.chkOn.AutoSize = True
        Me.chkOn.Location = New System.Drawing.Point(12, 46)
        Me.chkOn.Name = "chkOn"
        Me.chkOn.Size = New System.Drawing.Size(97, 16)
        Me.chkOn.TabIndex = 12
        Me.chkOn.Text = "ON回数を指定"
        Me.chkOn.UseVisualStyleBackColor = True
        '
        'chkOff
        '
        Me.chkOff.AutoSize = True
        Me.chkOff.Location = New System.Drawing.Point(12, 74)
        Me.chkOff.Name = "chkOff"
        Me.chkOff.Size = New System.Drawing.Size(103, 16)
        Me.chkOff.TabIndex = 14
        Me.chkOff.Text = "OFF回数を指定"
        Me.chkOff.UseVisualStyleBackColor = True
        '
        'grpCondition
        '
        Me.grpCondition.Controls.Add(Me.chkOff)
        Me.grpCondition.Controls.Add(Me.Label2)
        Me.grpCondition.Controls.Add(Me.btnFind)
        Me.grpCondition.Controls.Add(Me.chkOn)
        Me.grpCondition.Controls.Add(Me.lblOffCnt)
        Me.grpCondition.Controls.Add(Me.lblOnCnt)
        Me.grpCondition.Controls.Add(Me.Label3)
        Me.grpCondition.Controls.Add(Me.lblFindStart)
        Me.grpCondition.Controls.Add(Me.lblFindEnd)
        Me.grpCondition.Location = New System.Drawing.Point(144, 8)
        Me.grpCondition.Name = "grpCondition"
        Me.grpCondition.Size = New System.Drawing.Size(240, 100)
        Me.grpCondition.TabIndex = 10
        Me.grpCondition.TabStop = False
        Me.grpCondition.Text = "検索条件"
        '
        'lblOffCnt
        '
        Me.lblOffCnt._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblOffCnt._Data.IsSettable = True
        Me.lblOffCnt._Data.Maximum = 1000.0R
        Me.lblOffCnt._Data.Minimum = 1.0R
        Me.lblOffCnt._Data.Title = "OFF回数"
        Me.lblOffCnt._Data.Value = 1
        Me.lblOffCnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOffCnt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblOffCnt.ForeColor = System.Drawing.Color.Blue
        Me.lblOffCnt.Location = New System.Drawing.Point(120, 72)
        Me.lblOffCnt.Name = "lblOffCnt"
        Me.lblOffCnt.Size = New System.Drawing.Size(40, 20)
        Me.lblOffCnt.TabIndex = 15
        Me.lblOffCnt.Text = "1"
        Me.lblOffCnt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOnCnt
        '
        Me.lblOnCnt._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblOnCnt._Data.IsSettable = True
        Me.lblOnCnt._Data.Maximum = 1000.0R
        Me.lblOnCnt._Data.Minimum = 1.0R
        Me.lblOnCnt._Data.Title = "ON回数"
        Me.lblOnCnt._Data.Value = 1
        Me.lblOnCnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOnCnt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblOnCnt.ForeColor = System.Drawing.Color.Blue
        Me.lblOnCnt.Location = New System.Drawing.Point(120, 44)
        Me.lblOnCnt.Name = "lblOnCnt"
        Me.lblOnCnt.Size = New System.Drawing.Size(40, 20)
        Me.lblOnCnt.TabIndex = 13
        Me.lblOnCnt.Text = "1"
        Me.lblOnCnt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInterval
        '
        Me.lblInterval._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblInterval.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInterval.Location = New System.Drawing.Point(64, 60)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(60, 20)
        Me.lblInterval.TabIndex = 0
        Me.lblInterval.Text = "0"
        Me.lblInterval.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "保存間隔"
        '
        'colDevice
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDevice.DefaultCellStyle = DataGridViewCellStyle9
        Me.colDevice.HeaderText = "Device"
        Me.colDevice.Name = "colDevice"
        Me.colDevice.ReadOnly = True
        Me.colDevice.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDevice.Width = 80
        '
        'colOnNum
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colOnNum.DefaultCellStyle = DataGridViewCellStyle10
        Me.colOnNum.HeaderText = "ON回数"
        Me.colOnNum.Name = "colOnNum"
        Me.colOnNum.ReadOnly = True
        Me.colOnNum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colOnNum.Width = 60
        '
        'colOnAve
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colOnAve.DefaultCellStyle = DataGridViewCellStyle11
        Me.colOnAve.HeaderText = "ON時間"
        Me.colOnAve.Name = "colOnAve"
        Me.colOnAve.ReadOnly = True
        Me.colOnAve.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colOnAve.Width = 80
        '
        'colOffNum
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colOffNum.DefaultCellStyle = DataGridViewCellStyle12
        Me.colOffNum.HeaderText = "OFF回数"
        Me.colOffNum.Name = "colOffNum"
        Me.colOffNum.ReadOnly = True
        Me.colOffNum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colOffNum.Width = 60
        '
        'colOffAve
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colOffAve.DefaultCellStyle = DataGridViewCellStyle13
        Me.colOffAve.HeaderText = "OFF時間"
        Me.colOffAve.Name = "colOffAve"
        Me.colOffAve.ReadOnly = True
        Me.colOffAve.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colOffAve.Width = 80
        '
        'frmFindBit
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(402, 375)
        Me.Controls.Add(Me.grpCondition)
        Me.Controls.Add(Me.dgvFind)
        Me.Controls.Add(Me.lblInterval)
        Me.Controls.Add(Me.lblRecNum)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFindBit"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ビットデータ検索"
        CType(Me.dgvFind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCondition.ResumeLayout(False)
        Me.grpCondition.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblRecNum As CtrlLib.DataLabel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblFindStart As CtrlLib.DataLabel
    Friend WithEvents lblFindEnd As CtrlLib.DataLabel
    Friend WithEvents btnFind As CtrlLib.UnselectButton
    Friend WithEvents dgvFind As System.Windows.Forms.DataGridView
    Friend WithEvents chkOn As CtrlLib.UnselectCheck
    Friend WithEvents chkOff As CtrlLib.UnselectCheck
    Friend WithEvents grpCondition As System.Windows.Forms.GroupBox
    Friend WithEvents lblOffCnt As CtrlLib.DataLabel
    Friend WithEvents lblOnCnt As CtrlLib.DataLabel
    Friend WithEvents lblInterval As CtrlLib.DataLabel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents colDevice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOnNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOnAve As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOffNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOffAve As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
