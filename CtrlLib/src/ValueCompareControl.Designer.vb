<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ValueCompareControl
    Inherits System.Windows.Forms.UserControl

    'ユーザー コントロールがコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Dim cmnData1 As CtrlLib.DevData = New CtrlLib.DevData
        Me.grpSetting = New System.Windows.Forms.GroupBox
        Me.btnJudgeValue = New CtrlLib.UnselectButton
        Me.txtJudgeValue = New System.Windows.Forms.TextBox
        Me.cmbMatch = New System.Windows.Forms.ComboBox
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.lblJudgeValue = New CtrlLib.DataLabel
        Me.lblMatch = New CtrlLib.ItemLabel
        Me.lblType = New CtrlLib.ItemLabel
        Me.btnDevice = New CtrlLib.UnselectButton
        Me.txtDevice = New System.Windows.Forms.TextBox
        Me.lbl = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkUse = New CtrlLib.UnselectCheck
        Me.grpSetting.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpSetting
        '
        Me.grpSetting.Controls.Add(Me.btnJudgeValue)
        Me.grpSetting.Controls.Add(Me.txtJudgeValue)
        Me.grpSetting.Controls.Add(Me.cmbMatch)
        Me.grpSetting.Controls.Add(Me.cmbType)
        Me.grpSetting.Controls.Add(Me.lblJudgeValue)
        Me.grpSetting.Controls.Add(Me.lblMatch)
        Me.grpSetting.Controls.Add(Me.lblType)
        Me.grpSetting.Controls.Add(Me.btnDevice)
        Me.grpSetting.Controls.Add(Me.txtDevice)
        Me.grpSetting.Controls.Add(Me.lbl)
        Me.grpSetting.Controls.Add(Me.Label2)
        Me.grpSetting.Controls.Add(Me.Label1)
        Me.grpSetting.Enabled = False
        Me.grpSetting.Location = New System.Drawing.Point(8, 24)
        Me.grpSetting.Name = "grpSetting"
        Me.grpSetting.Size = New System.Drawing.Size(232, 104)
        Me.grpSetting.TabIndex = 1
        Me.grpSetting.TabStop = False
        '
        'btnJudgeValue
        '
        Me.btnJudgeValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnJudgeValue.Location = New System.Drawing.Point(204, 74)
        Me.btnJudgeValue.Name = "btnJudgeValue"
        Me.btnJudgeValue.Size = New System.Drawing.Size(20, 20)
        Me.btnJudgeValue.TabIndex = 6
        Me.btnJudgeValue.Text = "..."
        Me.btnJudgeValue.UseVisualStyleBackColor = True
        '
        'txtJudgeValue
        '
        Me.txtJudgeValue.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtJudgeValue.Location = New System.Drawing.Point(104, 75)
        Me.txtJudgeValue.MaxLength = 32
        Me.txtJudgeValue.Name = "txtJudgeValue"
        Me.txtJudgeValue.Size = New System.Drawing.Size(100, 19)
        Me.txtJudgeValue.TabIndex = 5
        '
        'cmbMatch
        '
        Me.cmbMatch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMatch.FormattingEnabled = True
        Me.cmbMatch.Location = New System.Drawing.Point(68, 74)
        Me.cmbMatch.Name = "cmbMatch"
        Me.cmbMatch.Size = New System.Drawing.Size(36, 20)
        Me.cmbMatch.TabIndex = 4
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(68, 42)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(156, 20)
        Me.cmbType.TabIndex = 3
        '
        'lblJudgeValue
        '
        cmnData1.IsSettable = True
        cmnData1.Title = "判定値入力"
        Me.lblJudgeValue._Data = cmnData1
        Me.lblJudgeValue.BackColor = System.Drawing.SystemColors.Window
        Me.lblJudgeValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJudgeValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblJudgeValue.ForeColor = System.Drawing.Color.Blue
        Me.lblJudgeValue.Location = New System.Drawing.Point(100, 72)
        Me.lblJudgeValue.Name = "lblJudgeValue"
        Me.lblJudgeValue.Size = New System.Drawing.Size(124, 24)
        Me.lblJudgeValue.TabIndex = 5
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
        Me.lblMatch.Location = New System.Drawing.Point(68, 72)
        Me.lblMatch.Name = "lblMatch"
        Me.lblMatch.Size = New System.Drawing.Size(32, 24)
        Me.lblMatch.TabIndex = 4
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
        Me.lblType.Location = New System.Drawing.Point(68, 40)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(156, 24)
        Me.lblType.TabIndex = 3
        Me.lblType.Text = "符号付2Byte整数"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblType.Visible = False
        '
        'btnDevice
        '
        Me.btnDevice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDevice.Location = New System.Drawing.Point(204, 12)
        Me.btnDevice.Name = "btnDevice"
        Me.btnDevice.Size = New System.Drawing.Size(20, 20)
        Me.btnDevice.TabIndex = 2
        Me.btnDevice.Text = "..."
        Me.btnDevice.UseVisualStyleBackColor = True
        '
        'txtDevice
        '
        Me.txtDevice.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDevice.Location = New System.Drawing.Point(68, 12)
        Me.txtDevice.MaxLength = 32
        Me.txtDevice.Name = "txtDevice"
        Me.txtDevice.Size = New System.Drawing.Size(136, 19)
        Me.txtDevice.TabIndex = 1
        '
        'lbl
        '
        Me.lbl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl.Location = New System.Drawing.Point(8, 74)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(60, 20)
        Me.lbl.TabIndex = 0
        Me.lbl.Text = "デバイス値"
        Me.lbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "データ型"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "デバイス"
        '
        'chkUse
        '
        Me.chkUse.AutoSize = True
        Me.chkUse.Location = New System.Drawing.Point(8, 8)
        Me.chkUse.Name = "chkUse"
        Me.chkUse.Size = New System.Drawing.Size(124, 16)
        Me.chkUse.TabIndex = 0
        Me.chkUse.Text = "条件設定を使用する"
        Me.chkUse.UseVisualStyleBackColor = True
        '
        'ValueCompareControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.grpSetting)
        Me.Controls.Add(Me.chkUse)
        Me.Name = "ValueCompareControl"
        Me.Size = New System.Drawing.Size(248, 136)
        Me.grpSetting.ResumeLayout(False)
        Me.grpSetting.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkUse As CtrlLib.UnselectCheck
    Friend WithEvents grpSetting As System.Windows.Forms.GroupBox
    Friend WithEvents btnDevice As CtrlLib.UnselectButton
    Friend WithEvents txtDevice As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblType As CtrlLib.ItemLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblMatch As CtrlLib.ItemLabel
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents lblJudgeValue As CtrlLib.DataLabel
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMatch As System.Windows.Forms.ComboBox
    Friend WithEvents txtJudgeValue As System.Windows.Forms.TextBox
    Friend WithEvents btnJudgeValue As CtrlLib.UnselectButton

End Class
