<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTestComm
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dgvTest = New System.Windows.Forms.DataGridView()
        Me.colNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnEnd = New CtrlLib.UnselectButton()
        Me.btnStart = New CtrlLib.UnselectButton()
        Me.lblTestNum = New CtrlLib.DataLabel()
        Me.lblReadNum = New CtrlLib.DataLabel()
        Me.lblDevNum = New CtrlLib.DataLabel()
        CType(Me.dgvTest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "デバイス設定数"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 24)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "デバイス読出数" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Word単位)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "テスト回数設定"
        '
        'dgvTest
        '
        Me.dgvTest.AllowUserToAddRows = False
        Me.dgvTest.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTest.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvTest.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTest.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNum, Me.colTime})
        Me.dgvTest.Location = New System.Drawing.Point(8, 128)
        Me.dgvTest.MultiSelect = False
        Me.dgvTest.Name = "dgvTest"
        Me.dgvTest.ReadOnly = True
        Me.dgvTest.RowHeadersVisible = False
        Me.dgvTest.RowTemplate.Height = 21
        Me.dgvTest.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTest.Size = New System.Drawing.Size(172, 256)
        Me.dgvTest.TabIndex = 5
        '
        'colNum
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colNum.DefaultCellStyle = DataGridViewCellStyle2
        Me.colNum.HeaderText = "No"
        Me.colNum.Name = "colNum"
        Me.colNum.ReadOnly = True
        Me.colNum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNum.Width = 60
        '
        'colTime
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colTime.DefaultCellStyle = DataGridViewCellStyle3
        Me.colTime.HeaderText = "Time"
        Me.colTime.Name = "colTime"
        Me.colTime.ReadOnly = True
        Me.colTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colTime.Width = 80
        '
        'btnEnd
        '
        Me.btnEnd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEnd.Location = New System.Drawing.Point(128, 92)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(52, 28)
        Me.btnEnd.TabIndex = 4
        Me.btnEnd.Text = "終了"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStart.Location = New System.Drawing.Point(68, 92)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(52, 28)
        Me.btnStart.TabIndex = 3
        Me.btnStart.Text = "開始"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'lblTestNum
        '
        Me.lblTestNum._Data.DataType = CtrlLib.DevData.DatType.UINT16
        Me.lblTestNum._Data.IsSettable = True
        Me.lblTestNum._Data.Maximum = 20.0R
        Me.lblTestNum._Data.Minimum = 1.0R
        Me.lblTestNum._Data.Value = 3
        Me.lblTestNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTestNum.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTestNum.ForeColor = System.Drawing.Color.Blue
        Me.lblTestNum.Location = New System.Drawing.Point(100, 64)
        Me.lblTestNum.Name = "lblTestNum"
        Me.lblTestNum.Size = New System.Drawing.Size(52, 20)
        Me.lblTestNum.TabIndex = 2
        Me.lblTestNum.Text = "3"
        Me.lblTestNum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblReadNum
        '
        Me.lblReadNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReadNum.Location = New System.Drawing.Point(100, 32)
        Me.lblReadNum.Name = "lblReadNum"
        Me.lblReadNum.Size = New System.Drawing.Size(52, 20)
        Me.lblReadNum.TabIndex = 1
        Me.lblReadNum.Text = "0"
        Me.lblReadNum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDevNum
        '
        Me.lblDevNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDevNum.Location = New System.Drawing.Point(100, 8)
        Me.lblDevNum.Name = "lblDevNum"
        Me.lblDevNum.Size = New System.Drawing.Size(52, 20)
        Me.lblDevNum.TabIndex = 0
        Me.lblDevNum.Text = "0"
        Me.lblDevNum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmTestComm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(190, 395)
        Me.Controls.Add(Me.dgvTest)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.lblTestNum)
        Me.Controls.Add(Me.lblReadNum)
        Me.Controls.Add(Me.lblDevNum)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTestComm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "通信テスト"
        CType(Me.dgvTest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDevNum As CtrlLib.DataLabel
    Friend WithEvents lblReadNum As CtrlLib.DataLabel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblTestNum As CtrlLib.DataLabel
    Friend WithEvents btnStart As CtrlLib.UnselectButton
    Friend WithEvents dgvTest As System.Windows.Forms.DataGridView
    Friend WithEvents colNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnEnd As CtrlLib.UnselectButton

End Class
