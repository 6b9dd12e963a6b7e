<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StatusControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ucInfo = New CtrlLib.MatchInformationControl
        Me.chkUse = New CtrlLib.UnselectCheck
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.lblType = New CtrlLib.ItemLabel
        Me.btnDevice = New CtrlLib.UnselectButton
        Me.txtDevice = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.grpDefault = New System.Windows.Forms.GroupBox
        Me.btnFore = New CtrlLib.UnselectButton
        Me.btnBack = New CtrlLib.UnselectButton
        Me.txtText = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblView = New System.Windows.Forms.Label
        Me.grpStatus = New System.Windows.Forms.GroupBox
        Me.btnText = New CtrlLib.UnselectButton
        Me.grpDefault.SuspendLayout()
        Me.grpStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'ucInfo
        '
        Me.ucInfo.Location = New System.Drawing.Point(4, 36)
        Me.ucInfo.Name = "ucInfo"
        Me.ucInfo.Size = New System.Drawing.Size(416, 108)
        Me.ucInfo.TabIndex = 0
        '
        'chkUse
        '
        Me.chkUse.AutoSize = True
        Me.chkUse.Location = New System.Drawing.Point(8, 56)
        Me.chkUse.Name = "chkUse"
        Me.chkUse.Size = New System.Drawing.Size(145, 16)
        Me.chkUse.TabIndex = 10
        Me.chkUse.Text = "ステータス表示を使用する"
        Me.chkUse.UseVisualStyleBackColor = True
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(260, 12)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(156, 20)
        Me.cmbType.TabIndex = 56
        '
        'lblType
        '
        Me.lblType._Title = "データ型を選択"
        Me.lblType.BackColor = System.Drawing.SystemColors.Window
        Me.lblType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblType.Location = New System.Drawing.Point(260, 10)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(156, 24)
        Me.lblType.TabIndex = 57
        Me.lblType.Text = "符号付2Byte整数"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblType.Visible = False
        '
        'btnDevice
        '
        Me.btnDevice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDevice.Location = New System.Drawing.Point(176, 12)
        Me.btnDevice.Name = "btnDevice"
        Me.btnDevice.Size = New System.Drawing.Size(20, 20)
        Me.btnDevice.TabIndex = 55
        Me.btnDevice.Text = "..."
        Me.btnDevice.UseVisualStyleBackColor = True
        '
        'txtDevice
        '
        Me.txtDevice.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDevice.Location = New System.Drawing.Point(56, 13)
        Me.txtDevice.MaxLength = 32
        Me.txtDevice.Name = "txtDevice"
        Me.txtDevice.Size = New System.Drawing.Size(120, 19)
        Me.txtDevice.TabIndex = 54
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(208, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "データ型"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "デバイス"
        '
        'grpDefault
        '
        Me.grpDefault.Controls.Add(Me.btnText)
        Me.grpDefault.Controls.Add(Me.btnFore)
        Me.grpDefault.Controls.Add(Me.btnBack)
        Me.grpDefault.Controls.Add(Me.txtText)
        Me.grpDefault.Controls.Add(Me.Label1)
        Me.grpDefault.Controls.Add(Me.lblView)
        Me.grpDefault.Location = New System.Drawing.Point(4, 4)
        Me.grpDefault.Name = "grpDefault"
        Me.grpDefault.Size = New System.Drawing.Size(380, 44)
        Me.grpDefault.TabIndex = 0
        Me.grpDefault.TabStop = False
        Me.grpDefault.Text = "通常時の表示"
        '
        'btnFore
        '
        Me.btnFore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFore.Location = New System.Drawing.Point(312, 13)
        Me.btnFore.Name = "btnFore"
        Me.btnFore.Size = New System.Drawing.Size(60, 24)
        Me.btnFore.TabIndex = 3
        Me.btnFore.Text = "文字"
        Me.btnFore.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBack.Location = New System.Drawing.Point(252, 13)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(60, 24)
        Me.btnBack.TabIndex = 2
        Me.btnBack.Text = "背景"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(52, 16)
        Me.txtText.MaxLength = 64
        Me.txtText.Name = "txtText"
        Me.txtText.Size = New System.Drawing.Size(140, 19)
        Me.txtText.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "文字列"
        '
        'lblView
        '
        Me.lblView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblView.Location = New System.Drawing.Point(208, 13)
        Me.lblView.Name = "lblView"
        Me.lblView.Size = New System.Drawing.Size(40, 24)
        Me.lblView.TabIndex = 0
        Me.lblView.Text = "色"
        Me.lblView.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpStatus
        '
        Me.grpStatus.Controls.Add(Me.Label2)
        Me.grpStatus.Controls.Add(Me.Label3)
        Me.grpStatus.Controls.Add(Me.cmbType)
        Me.grpStatus.Controls.Add(Me.ucInfo)
        Me.grpStatus.Controls.Add(Me.txtDevice)
        Me.grpStatus.Controls.Add(Me.lblType)
        Me.grpStatus.Controls.Add(Me.btnDevice)
        Me.grpStatus.Enabled = False
        Me.grpStatus.Location = New System.Drawing.Point(4, 72)
        Me.grpStatus.Name = "grpStatus"
        Me.grpStatus.Size = New System.Drawing.Size(424, 148)
        Me.grpStatus.TabIndex = 20
        Me.grpStatus.TabStop = False
        '
        'btnText
        '
        Me.btnText.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnText.Location = New System.Drawing.Point(172, 16)
        Me.btnText.Name = "btnText"
        Me.btnText.Size = New System.Drawing.Size(20, 20)
        Me.btnText.TabIndex = 1
        Me.btnText.Text = "..."
        Me.btnText.UseVisualStyleBackColor = True
        '
        'StatusControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.grpStatus)
        Me.Controls.Add(Me.grpDefault)
        Me.Controls.Add(Me.chkUse)
        Me.Name = "StatusControl"
        Me.Size = New System.Drawing.Size(432, 224)
        Me.grpDefault.ResumeLayout(False)
        Me.grpDefault.PerformLayout()
        Me.grpStatus.ResumeLayout(False)
        Me.grpStatus.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ucInfo As CtrlLib.MatchInformationControl
    Friend WithEvents chkUse As CtrlLib.UnselectCheck
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents lblType As CtrlLib.ItemLabel
    Friend WithEvents btnDevice As CtrlLib.UnselectButton
    Friend WithEvents txtDevice As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpDefault As System.Windows.Forms.GroupBox
    Friend WithEvents btnFore As CtrlLib.UnselectButton
    Friend WithEvents btnBack As CtrlLib.UnselectButton
    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblView As System.Windows.Forms.Label
    Friend WithEvents grpStatus As System.Windows.Forms.GroupBox
    Friend WithEvents btnText As CtrlLib.UnselectButton

End Class
