<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDrawInfoMovingDialog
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
        Me.lstInfo = New System.Windows.Forms.ListBox
        Me.grpSelect = New System.Windows.Forms.GroupBox
        Me.numInc = New System.Windows.Forms.NumericUpDown
        Me.grpIncrement = New System.Windows.Forms.GroupBox
        Me.pnlDrag = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpAlignment = New System.Windows.Forms.GroupBox
        Me.lstBase = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblCopyCount = New System.Windows.Forms.Label
        Me.btnPaste = New CtrlLib.UnselectButton
        Me.btnCopy = New CtrlLib.UnselectButton
        Me.btnAlignRight = New CtrlLib.UnselectButton
        Me.btnAlignCenter = New CtrlLib.UnselectButton
        Me.btnAlignSize = New CtrlLib.UnselectButton
        Me.btnAlignHeight = New CtrlLib.UnselectButton
        Me.btnAlignWidth = New CtrlLib.UnselectButton
        Me.btnAlignBottom = New CtrlLib.UnselectButton
        Me.btnAlignMiddle = New CtrlLib.UnselectButton
        Me.btnAlignTop = New CtrlLib.UnselectButton
        Me.btnAlignLeft = New CtrlLib.UnselectButton
        Me.btnRight = New CtrlLib.UnselectButton
        Me.btnLeft = New CtrlLib.UnselectButton
        Me.btnDown = New CtrlLib.UnselectButton
        Me.btnUp = New CtrlLib.UnselectButton
        Me.chkAll = New CtrlLib.UnselectCheck
        Me.rdoExtended = New CtrlLib.UnselectRadio
        Me.rdoSimple = New CtrlLib.UnselectRadio
        Me.grpSelect.SuspendLayout()
        CType(Me.numInc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpIncrement.SuspendLayout()
        Me.grpAlignment.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstInfo
        '
        Me.lstInfo.Enabled = False
        Me.lstInfo.FormattingEnabled = True
        Me.lstInfo.HorizontalScrollbar = True
        Me.lstInfo.ItemHeight = 12
        Me.lstInfo.Location = New System.Drawing.Point(4, 88)
        Me.lstInfo.Name = "lstInfo"
        Me.lstInfo.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstInfo.Size = New System.Drawing.Size(120, 232)
        Me.lstInfo.TabIndex = 4
        '
        'grpSelect
        '
        Me.grpSelect.Controls.Add(Me.chkAll)
        Me.grpSelect.Controls.Add(Me.rdoExtended)
        Me.grpSelect.Controls.Add(Me.rdoSimple)
        Me.grpSelect.Location = New System.Drawing.Point(4, 4)
        Me.grpSelect.Name = "grpSelect"
        Me.grpSelect.Size = New System.Drawing.Size(120, 80)
        Me.grpSelect.TabIndex = 0
        Me.grpSelect.TabStop = False
        Me.grpSelect.Text = "リストの選択方式"
        '
        'numInc
        '
        Me.numInc.Location = New System.Drawing.Point(12, 20)
        Me.numInc.Name = "numInc"
        Me.numInc.Size = New System.Drawing.Size(80, 19)
        Me.numInc.TabIndex = 10
        Me.numInc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numInc.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'grpIncrement
        '
        Me.grpIncrement.Controls.Add(Me.numInc)
        Me.grpIncrement.Controls.Add(Me.btnRight)
        Me.grpIncrement.Controls.Add(Me.btnLeft)
        Me.grpIncrement.Controls.Add(Me.btnDown)
        Me.grpIncrement.Controls.Add(Me.btnUp)
        Me.grpIncrement.Location = New System.Drawing.Point(132, 4)
        Me.grpIncrement.Name = "grpIncrement"
        Me.grpIncrement.Size = New System.Drawing.Size(104, 148)
        Me.grpIncrement.TabIndex = 10
        Me.grpIncrement.TabStop = False
        Me.grpIncrement.Text = "指定量を移動"
        '
        'pnlDrag
        '
        Me.pnlDrag.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDrag.Location = New System.Drawing.Point(132, 176)
        Me.pnlDrag.Name = "pnlDrag"
        Me.pnlDrag.Size = New System.Drawing.Size(104, 144)
        Me.pnlDrag.TabIndex = 20
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(136, 160)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "↓ドラッグで移動↓"
        '
        'grpAlignment
        '
        Me.grpAlignment.Controls.Add(Me.btnAlignRight)
        Me.grpAlignment.Controls.Add(Me.btnAlignCenter)
        Me.grpAlignment.Controls.Add(Me.btnAlignSize)
        Me.grpAlignment.Controls.Add(Me.btnAlignHeight)
        Me.grpAlignment.Controls.Add(Me.btnAlignWidth)
        Me.grpAlignment.Controls.Add(Me.btnAlignBottom)
        Me.grpAlignment.Controls.Add(Me.btnAlignMiddle)
        Me.grpAlignment.Controls.Add(Me.btnAlignTop)
        Me.grpAlignment.Controls.Add(Me.btnAlignLeft)
        Me.grpAlignment.Controls.Add(Me.lstBase)
        Me.grpAlignment.Controls.Add(Me.Label2)
        Me.grpAlignment.Location = New System.Drawing.Point(248, 4)
        Me.grpAlignment.Name = "grpAlignment"
        Me.grpAlignment.Size = New System.Drawing.Size(340, 148)
        Me.grpAlignment.TabIndex = 30
        Me.grpAlignment.TabStop = False
        Me.grpAlignment.Text = "整形・位置合わせ"
        '
        'lstBase
        '
        Me.lstBase.FormattingEnabled = True
        Me.lstBase.HorizontalScrollbar = True
        Me.lstBase.ItemHeight = 12
        Me.lstBase.Location = New System.Drawing.Point(8, 28)
        Me.lstBase.Name = "lstBase"
        Me.lstBase.Size = New System.Drawing.Size(120, 112)
        Me.lstBase.TabIndex = 30
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "基準の図形を選択"
        '
        'lblCopyCount
        '
        Me.lblCopyCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCopyCount.Location = New System.Drawing.Point(596, 96)
        Me.lblCopyCount.Name = "lblCopyCount"
        Me.lblCopyCount.Size = New System.Drawing.Size(72, 20)
        Me.lblCopyCount.TabIndex = 0
        Me.lblCopyCount.Text = "---"
        Me.lblCopyCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnPaste
        '
        Me.btnPaste.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPaste.Location = New System.Drawing.Point(596, 52)
        Me.btnPaste.Name = "btnPaste"
        Me.btnPaste.Size = New System.Drawing.Size(72, 36)
        Me.btnPaste.TabIndex = 41
        Me.btnPaste.Text = "コピーデータ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "の貼り付け"
        Me.btnPaste.UseVisualStyleBackColor = True
        '
        'btnCopy
        '
        Me.btnCopy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCopy.Location = New System.Drawing.Point(596, 8)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(72, 36)
        Me.btnCopy.TabIndex = 40
        Me.btnCopy.Text = "選択データをコピー"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'btnAlignRight
        '
        Me.btnAlignRight.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlignRight.Location = New System.Drawing.Point(264, 32)
        Me.btnAlignRight.Name = "btnAlignRight"
        Me.btnAlignRight.Size = New System.Drawing.Size(64, 24)
        Me.btnAlignRight.TabIndex = 33
        Me.btnAlignRight.Text = "右揃え"
        Me.btnAlignRight.UseVisualStyleBackColor = True
        '
        'btnAlignCenter
        '
        Me.btnAlignCenter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlignCenter.Location = New System.Drawing.Point(200, 32)
        Me.btnAlignCenter.Name = "btnAlignCenter"
        Me.btnAlignCenter.Size = New System.Drawing.Size(64, 24)
        Me.btnAlignCenter.TabIndex = 32
        Me.btnAlignCenter.Text = "左右中央"
        Me.btnAlignCenter.UseVisualStyleBackColor = True
        '
        'btnAlignSize
        '
        Me.btnAlignSize.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlignSize.Location = New System.Drawing.Point(220, 116)
        Me.btnAlignSize.Name = "btnAlignSize"
        Me.btnAlignSize.Size = New System.Drawing.Size(88, 24)
        Me.btnAlignSize.TabIndex = 36
        Me.btnAlignSize.Text = "サイズを揃える"
        Me.btnAlignSize.UseVisualStyleBackColor = True
        '
        'btnAlignHeight
        '
        Me.btnAlignHeight.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlignHeight.Location = New System.Drawing.Point(220, 92)
        Me.btnAlignHeight.Name = "btnAlignHeight"
        Me.btnAlignHeight.Size = New System.Drawing.Size(88, 24)
        Me.btnAlignHeight.TabIndex = 36
        Me.btnAlignHeight.Text = "高さを揃える"
        Me.btnAlignHeight.UseVisualStyleBackColor = True
        '
        'btnAlignWidth
        '
        Me.btnAlignWidth.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlignWidth.Location = New System.Drawing.Point(220, 68)
        Me.btnAlignWidth.Name = "btnAlignWidth"
        Me.btnAlignWidth.Size = New System.Drawing.Size(88, 24)
        Me.btnAlignWidth.TabIndex = 36
        Me.btnAlignWidth.Text = "幅を揃える"
        Me.btnAlignWidth.UseVisualStyleBackColor = True
        '
        'btnAlignBottom
        '
        Me.btnAlignBottom.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlignBottom.Location = New System.Drawing.Point(136, 116)
        Me.btnAlignBottom.Name = "btnAlignBottom"
        Me.btnAlignBottom.Size = New System.Drawing.Size(64, 24)
        Me.btnAlignBottom.TabIndex = 36
        Me.btnAlignBottom.Text = "下揃え"
        Me.btnAlignBottom.UseVisualStyleBackColor = True
        '
        'btnAlignMiddle
        '
        Me.btnAlignMiddle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlignMiddle.Location = New System.Drawing.Point(136, 92)
        Me.btnAlignMiddle.Name = "btnAlignMiddle"
        Me.btnAlignMiddle.Size = New System.Drawing.Size(64, 24)
        Me.btnAlignMiddle.TabIndex = 35
        Me.btnAlignMiddle.Text = "上下中央"
        Me.btnAlignMiddle.UseVisualStyleBackColor = True
        '
        'btnAlignTop
        '
        Me.btnAlignTop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlignTop.Location = New System.Drawing.Point(136, 68)
        Me.btnAlignTop.Name = "btnAlignTop"
        Me.btnAlignTop.Size = New System.Drawing.Size(64, 24)
        Me.btnAlignTop.TabIndex = 34
        Me.btnAlignTop.Text = "上揃え"
        Me.btnAlignTop.UseVisualStyleBackColor = True
        '
        'btnAlignLeft
        '
        Me.btnAlignLeft.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlignLeft.Location = New System.Drawing.Point(136, 32)
        Me.btnAlignLeft.Name = "btnAlignLeft"
        Me.btnAlignLeft.Size = New System.Drawing.Size(64, 24)
        Me.btnAlignLeft.TabIndex = 31
        Me.btnAlignLeft.Text = "左揃え"
        Me.btnAlignLeft.UseVisualStyleBackColor = True
        '
        'btnRight
        '
        Me.btnRight.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRight.Location = New System.Drawing.Point(56, 80)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(40, 28)
        Me.btnRight.TabIndex = 13
        Me.btnRight.Text = "→"
        Me.btnRight.UseVisualStyleBackColor = True
        '
        'btnLeft
        '
        Me.btnLeft.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLeft.Location = New System.Drawing.Point(8, 80)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(40, 28)
        Me.btnLeft.TabIndex = 12
        Me.btnLeft.Text = "←"
        Me.btnLeft.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDown.Location = New System.Drawing.Point(32, 112)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(40, 28)
        Me.btnDown.TabIndex = 14
        Me.btnDown.Text = "↓"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUp.Location = New System.Drawing.Point(32, 48)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(40, 28)
        Me.btnUp.TabIndex = 11
        Me.btnUp.Text = "↑"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.Checked = True
        Me.chkAll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAll.Location = New System.Drawing.Point(12, 16)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(93, 16)
        Me.chkAll.TabIndex = 1
        Me.chkAll.Text = "全項目を対象"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'rdoExtended
        '
        Me.rdoExtended.AutoSize = True
        Me.rdoExtended.Enabled = False
        Me.rdoExtended.Location = New System.Drawing.Point(12, 56)
        Me.rdoExtended.Name = "rdoExtended"
        Me.rdoExtended.Size = New System.Drawing.Size(97, 16)
        Me.rdoExtended.TabIndex = 3
        Me.rdoExtended.TabStop = True
        Me.rdoExtended.Text = "エクスプローラ風"
        Me.rdoExtended.UseVisualStyleBackColor = True
        '
        'rdoSimple
        '
        Me.rdoSimple.AutoSize = True
        Me.rdoSimple.Checked = True
        Me.rdoSimple.Enabled = False
        Me.rdoSimple.Location = New System.Drawing.Point(12, 36)
        Me.rdoSimple.Name = "rdoSimple"
        Me.rdoSimple.Size = New System.Drawing.Size(87, 16)
        Me.rdoSimple.TabIndex = 2
        Me.rdoSimple.TabStop = True
        Me.rdoSimple.Text = "クリックで反転"
        Me.rdoSimple.UseVisualStyleBackColor = True
        '
        'frmDrawInfoMovingDialog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(240, 325)
        Me.Controls.Add(Me.lblCopyCount)
        Me.Controls.Add(Me.btnPaste)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.grpAlignment)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlDrag)
        Me.Controls.Add(Me.grpIncrement)
        Me.Controls.Add(Me.grpSelect)
        Me.Controls.Add(Me.lstInfo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDrawInfoMovingDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "図形をまとめて移動"
        Me.grpSelect.ResumeLayout(False)
        Me.grpSelect.PerformLayout()
        CType(Me.numInc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpIncrement.ResumeLayout(False)
        Me.grpAlignment.ResumeLayout(False)
        Me.grpAlignment.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstInfo As System.Windows.Forms.ListBox
    Friend WithEvents grpSelect As System.Windows.Forms.GroupBox
    Friend WithEvents rdoSimple As CtrlLib.UnselectRadio
    Friend WithEvents chkAll As CtrlLib.UnselectCheck
    Friend WithEvents rdoExtended As CtrlLib.UnselectRadio
    Friend WithEvents numInc As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnLeft As CtrlLib.UnselectButton
    Friend WithEvents btnRight As CtrlLib.UnselectButton
    Friend WithEvents btnUp As CtrlLib.UnselectButton
    Friend WithEvents btnDown As CtrlLib.UnselectButton
    Friend WithEvents grpIncrement As System.Windows.Forms.GroupBox
    Friend WithEvents pnlDrag As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpAlignment As System.Windows.Forms.GroupBox
    Friend WithEvents lstBase As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnAlignRight As CtrlLib.UnselectButton
    Friend WithEvents btnAlignCenter As CtrlLib.UnselectButton
    Friend WithEvents btnAlignTop As CtrlLib.UnselectButton
    Friend WithEvents btnAlignLeft As CtrlLib.UnselectButton
    Friend WithEvents btnAlignSize As CtrlLib.UnselectButton
    Friend WithEvents btnAlignHeight As CtrlLib.UnselectButton
    Friend WithEvents btnAlignWidth As CtrlLib.UnselectButton
    Friend WithEvents btnAlignBottom As CtrlLib.UnselectButton
    Friend WithEvents btnAlignMiddle As CtrlLib.UnselectButton
    Friend WithEvents btnCopy As CtrlLib.UnselectButton
    Friend WithEvents btnPaste As CtrlLib.UnselectButton
    Friend WithEvents lblCopyCount As System.Windows.Forms.Label
End Class
