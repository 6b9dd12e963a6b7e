<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CompareColorInfoControl
    Inherits System.Windows.Forms.UserControl

    'UserControl は Dispose をオーバーライドしてコンポーネントリストをクリーンアップします。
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
        Me.btnRemove = New UnselectButton
        Me.btnJudgeValue = New UnselectButton
        Me.txtJudgeValue = New System.Windows.Forms.TextBox
        Me.btnAdd = New UnselectButton
        Me.cmbMatch = New System.Windows.Forms.ComboBox
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.chkUse = New UnselectCheck
        Me.lblJudgeValue = New DataLabel
        Me.lblMatch = New ItemLabel
        Me.lblType = New ItemLabel
        Me.btnDown = New UnselectButton
        Me.btnUp = New UnselectButton
        Me.btnDevice = New UnselectButton
        Me.txtDevice = New System.Windows.Forms.TextBox
        Me.lbl = New System.Windows.Forms.Label
        Me.grpInfo = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnFore = New UnselectButton
        Me.btnBack = New UnselectButton
        Me.lblView = New System.Windows.Forms.Label
        Me.btnApply = New UnselectButton
        Me.btnCopy = New UnselectButton
        Me.grpInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstInfo
        '
        Me.lstInfo.FormattingEnabled = True
        Me.lstInfo.HorizontalScrollbar = True
        Me.lstInfo.ItemHeight = 12
        Me.lstInfo.Location = New System.Drawing.Point(4, 4)
        Me.lstInfo.Name = "lstInfo"
        Me.lstInfo.Size = New System.Drawing.Size(120, 136)
        Me.lstInfo.TabIndex = 0
        '
        'btnRemove
        '
        Me.btnRemove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRemove.Location = New System.Drawing.Point(124, 116)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(60, 24)
        Me.btnRemove.TabIndex = 5
        Me.btnRemove.Text = "削除"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnJudgeValue
        '
        Me.btnJudgeValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnJudgeValue.Location = New System.Drawing.Point(204, 65)
        Me.btnJudgeValue.Name = "btnJudgeValue"
        Me.btnJudgeValue.Size = New System.Drawing.Size(20, 20)
        Me.btnJudgeValue.TabIndex = 16
        Me.btnJudgeValue.Text = "..."
        Me.btnJudgeValue.UseVisualStyleBackColor = True
        '
        'txtJudgeValue
        '
        Me.txtJudgeValue.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtJudgeValue.Location = New System.Drawing.Point(104, 66)
        Me.txtJudgeValue.MaxLength = 32
        Me.txtJudgeValue.Name = "txtJudgeValue"
        Me.txtJudgeValue.Size = New System.Drawing.Size(100, 19)
        Me.txtJudgeValue.TabIndex = 15
        '
        'btnAdd
        '
        Me.btnAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdd.Location = New System.Drawing.Point(124, 60)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(60, 24)
        Me.btnAdd.TabIndex = 3
        Me.btnAdd.Text = "追加"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'cmbMatch
        '
        Me.cmbMatch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMatch.FormattingEnabled = True
        Me.cmbMatch.Location = New System.Drawing.Point(68, 65)
        Me.cmbMatch.Name = "cmbMatch"
        Me.cmbMatch.Size = New System.Drawing.Size(36, 20)
        Me.cmbMatch.TabIndex = 14
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(68, 37)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(156, 20)
        Me.cmbType.TabIndex = 13
        '
        'chkUse
        '
        Me.chkUse.AutoSize = True
        Me.chkUse.Location = New System.Drawing.Point(192, 4)
        Me.chkUse.Name = "chkUse"
        Me.chkUse.Size = New System.Drawing.Size(145, 16)
        Me.chkUse.TabIndex = 10
        Me.chkUse.Text = "ステータス設定を使用する"
        Me.chkUse.UseVisualStyleBackColor = True
        '
        'lblJudgeValue
        '
        Me.lblJudgeValue._Data.IsSettable = True
        Me.lblJudgeValue._Data.Title = "判定値入力"
        Me.lblJudgeValue.BackColor = System.Drawing.SystemColors.Window
        Me.lblJudgeValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJudgeValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblJudgeValue.ForeColor = System.Drawing.Color.Blue
        Me.lblJudgeValue.Location = New System.Drawing.Point(100, 63)
        Me.lblJudgeValue.Name = "lblJudgeValue"
        Me.lblJudgeValue.Size = New System.Drawing.Size(124, 24)
        Me.lblJudgeValue.TabIndex = 15
        Me.lblJudgeValue.Text = "0"
        Me.lblJudgeValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblJudgeValue.Visible = False
        '
        'lblMatch
        '
        Me.lblMatch._Title = "比較条件を選択"
        Me.lblMatch.BackColor = System.Drawing.SystemColors.Window
        Me.lblMatch.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMatch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMatch.Location = New System.Drawing.Point(68, 63)
        Me.lblMatch.Name = "lblMatch"
        Me.lblMatch.Size = New System.Drawing.Size(32, 24)
        Me.lblMatch.TabIndex = 14
        Me.lblMatch.Text = "="
        Me.lblMatch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMatch.Visible = False
        '
        'lblType
        '
        Me.lblType._Title = "データ型を選択"
        Me.lblType.BackColor = System.Drawing.SystemColors.Window
        Me.lblType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblType.Location = New System.Drawing.Point(68, 35)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(156, 24)
        Me.lblType.TabIndex = 13
        Me.lblType.Text = "符号付2Byte整数"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblType.Visible = False
        '
        'btnDown
        '
        Me.btnDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDown.Location = New System.Drawing.Point(124, 28)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(60, 24)
        Me.btnDown.TabIndex = 2
        Me.btnDown.Text = "下へ"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUp.Location = New System.Drawing.Point(124, 4)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(60, 24)
        Me.btnUp.TabIndex = 1
        Me.btnUp.Text = "上へ"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnDevice
        '
        Me.btnDevice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDevice.Location = New System.Drawing.Point(204, 12)
        Me.btnDevice.Name = "btnDevice"
        Me.btnDevice.Size = New System.Drawing.Size(20, 20)
        Me.btnDevice.TabIndex = 12
        Me.btnDevice.Text = "..."
        Me.btnDevice.UseVisualStyleBackColor = True
        '
        'txtDevice
        '
        Me.txtDevice.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDevice.Location = New System.Drawing.Point(68, 13)
        Me.txtDevice.MaxLength = 32
        Me.txtDevice.Name = "txtDevice"
        Me.txtDevice.Size = New System.Drawing.Size(136, 19)
        Me.txtDevice.TabIndex = 11
        '
        'lbl
        '
        Me.lbl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl.Location = New System.Drawing.Point(8, 65)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(60, 20)
        Me.lbl.TabIndex = 0
        Me.lbl.Text = "デバイス値"
        Me.lbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpInfo
        '
        Me.grpInfo.Controls.Add(Me.btnJudgeValue)
        Me.grpInfo.Controls.Add(Me.txtJudgeValue)
        Me.grpInfo.Controls.Add(Me.cmbMatch)
        Me.grpInfo.Controls.Add(Me.cmbType)
        Me.grpInfo.Controls.Add(Me.lblJudgeValue)
        Me.grpInfo.Controls.Add(Me.lblMatch)
        Me.grpInfo.Controls.Add(Me.lblType)
        Me.grpInfo.Controls.Add(Me.btnDevice)
        Me.grpInfo.Controls.Add(Me.txtDevice)
        Me.grpInfo.Controls.Add(Me.lbl)
        Me.grpInfo.Controls.Add(Me.Label3)
        Me.grpInfo.Controls.Add(Me.Label4)
        Me.grpInfo.Controls.Add(Me.btnFore)
        Me.grpInfo.Controls.Add(Me.btnBack)
        Me.grpInfo.Controls.Add(Me.lblView)
        Me.grpInfo.Location = New System.Drawing.Point(188, 16)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(232, 124)
        Me.grpInfo.TabIndex = 10
        Me.grpInfo.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "データ型"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "デバイス"
        '
        'btnFore
        '
        Me.btnFore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFore.Location = New System.Drawing.Point(116, 92)
        Me.btnFore.Name = "btnFore"
        Me.btnFore.Size = New System.Drawing.Size(48, 24)
        Me.btnFore.TabIndex = 18
        Me.btnFore.Text = "文字"
        Me.btnFore.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBack.Location = New System.Drawing.Point(68, 92)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(48, 24)
        Me.btnBack.TabIndex = 17
        Me.btnBack.Text = "背景"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'lblView
        '
        Me.lblView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblView.Location = New System.Drawing.Point(8, 92)
        Me.lblView.Name = "lblView"
        Me.lblView.Size = New System.Drawing.Size(56, 24)
        Me.lblView.TabIndex = 0
        Me.lblView.Text = "色"
        Me.lblView.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnApply
        '
        Me.btnApply.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnApply.Location = New System.Drawing.Point(364, 108)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(48, 24)
        Me.btnApply.TabIndex = 30
        Me.btnApply.Text = "適用"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnCopy
        '
        Me.btnCopy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCopy.Location = New System.Drawing.Point(124, 84)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(60, 24)
        Me.btnCopy.TabIndex = 4
        Me.btnCopy.Text = "コピー"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'CompareColorInfoControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.lstInfo)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.chkUse)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.grpInfo)
        Me.Controls.Add(Me.btnCopy)
        Me.Name = "CompareColorInfoControl"
        Me.Size = New System.Drawing.Size(424, 144)
        Me.grpInfo.ResumeLayout(False)
        Me.grpInfo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstInfo As System.Windows.Forms.ListBox
    Friend WithEvents btnRemove As UnselectButton
    Friend WithEvents btnJudgeValue As UnselectButton
    Friend WithEvents txtJudgeValue As System.Windows.Forms.TextBox
    Friend WithEvents btnAdd As UnselectButton
    Friend WithEvents cmbMatch As System.Windows.Forms.ComboBox
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents chkUse As UnselectCheck
    Friend WithEvents lblJudgeValue As DataLabel
    Friend WithEvents lblMatch As ItemLabel
    Friend WithEvents lblType As ItemLabel
    Friend WithEvents btnDown As UnselectButton
    Friend WithEvents btnUp As UnselectButton
    Friend WithEvents btnDevice As UnselectButton
    Friend WithEvents txtDevice As System.Windows.Forms.TextBox
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents grpInfo As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnFore As UnselectButton
    Friend WithEvents btnBack As UnselectButton
    Friend WithEvents lblView As System.Windows.Forms.Label
    Friend WithEvents btnApply As UnselectButton
    Friend WithEvents btnCopy As UnselectButton

End Class
