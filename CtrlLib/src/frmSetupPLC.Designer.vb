<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetupPLC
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.rdoDefault0 = New CtrlLib.UnselectRadioButton
        Me.rdoDefault1 = New CtrlLib.UnselectRadioButton
        Me.rdoDefault2 = New CtrlLib.UnselectRadioButton
        Me.rdoDefault3 = New CtrlLib.UnselectRadioButton
        Me.rdoDefault4 = New CtrlLib.UnselectRadioButton
        Me.rdoDefault5 = New CtrlLib.UnselectRadioButton
        Me.rdoDefault6 = New CtrlLib.UnselectRadioButton
        Me.rdoDefault7 = New CtrlLib.UnselectRadioButton
        Me.lblName0 = New System.Windows.Forms.Label
        Me.lblName1 = New System.Windows.Forms.Label
        Me.lblName2 = New System.Windows.Forms.Label
        Me.lblName3 = New System.Windows.Forms.Label
        Me.lblName4 = New System.Windows.Forms.Label
        Me.lblName5 = New System.Windows.Forms.Label
        Me.lblName6 = New System.Windows.Forms.Label
        Me.lblName7 = New System.Windows.Forms.Label
        Me.btnSetup0 = New CtrlLib.UnselectButton
        Me.btnSetup1 = New CtrlLib.UnselectButton
        Me.btnSetup2 = New CtrlLib.UnselectButton
        Me.btnSetup3 = New CtrlLib.UnselectButton
        Me.btnSetup4 = New CtrlLib.UnselectButton
        Me.btnSetup5 = New CtrlLib.UnselectButton
        Me.btnSetup6 = New CtrlLib.UnselectButton
        Me.btnSetup7 = New CtrlLib.UnselectButton
        Me.btnSave = New CtrlLib.UnselectButton
        Me.btnOK = New CtrlLib.UnselectButton
        Me.btnCancel = New CtrlLib.UnselectButton
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "既定通信回線"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(132, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "設定名称"
        '
        'rdoDefault0
        '
        Me.rdoDefault0.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoDefault0.Location = New System.Drawing.Point(12, 24)
        Me.rdoDefault0.Name = "rdoDefault0"
        Me.rdoDefault0.Size = New System.Drawing.Size(60, 24)
        Me.rdoDefault0.TabIndex = 0
        Me.rdoDefault0.TabStop = True
        Me.rdoDefault0.Text = "No.0"
        Me.rdoDefault0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoDefault0.UseVisualStyleBackColor = True
        '
        'rdoDefault1
        '
        Me.rdoDefault1.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoDefault1.Location = New System.Drawing.Point(12, 52)
        Me.rdoDefault1.Name = "rdoDefault1"
        Me.rdoDefault1.Size = New System.Drawing.Size(60, 24)
        Me.rdoDefault1.TabIndex = 3
        Me.rdoDefault1.TabStop = True
        Me.rdoDefault1.Text = "No.1"
        Me.rdoDefault1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoDefault1.UseVisualStyleBackColor = True
        '
        'rdoDefault2
        '
        Me.rdoDefault2.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoDefault2.Location = New System.Drawing.Point(12, 80)
        Me.rdoDefault2.Name = "rdoDefault2"
        Me.rdoDefault2.Size = New System.Drawing.Size(60, 24)
        Me.rdoDefault2.TabIndex = 6
        Me.rdoDefault2.TabStop = True
        Me.rdoDefault2.Text = "No.2"
        Me.rdoDefault2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoDefault2.UseVisualStyleBackColor = True
        '
        'rdoDefault3
        '
        Me.rdoDefault3.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoDefault3.Location = New System.Drawing.Point(12, 108)
        Me.rdoDefault3.Name = "rdoDefault3"
        Me.rdoDefault3.Size = New System.Drawing.Size(60, 24)
        Me.rdoDefault3.TabIndex = 9
        Me.rdoDefault3.TabStop = True
        Me.rdoDefault3.Text = "No.3"
        Me.rdoDefault3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoDefault3.UseVisualStyleBackColor = True
        '
        'rdoDefault4
        '
        Me.rdoDefault4.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoDefault4.Location = New System.Drawing.Point(12, 140)
        Me.rdoDefault4.Name = "rdoDefault4"
        Me.rdoDefault4.Size = New System.Drawing.Size(60, 24)
        Me.rdoDefault4.TabIndex = 12
        Me.rdoDefault4.TabStop = True
        Me.rdoDefault4.Text = "No.4"
        Me.rdoDefault4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoDefault4.UseVisualStyleBackColor = True
        '
        'rdoDefault5
        '
        Me.rdoDefault5.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoDefault5.Location = New System.Drawing.Point(12, 168)
        Me.rdoDefault5.Name = "rdoDefault5"
        Me.rdoDefault5.Size = New System.Drawing.Size(60, 24)
        Me.rdoDefault5.TabIndex = 15
        Me.rdoDefault5.TabStop = True
        Me.rdoDefault5.Text = "No.5"
        Me.rdoDefault5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoDefault5.UseVisualStyleBackColor = True
        '
        'rdoDefault6
        '
        Me.rdoDefault6.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoDefault6.Location = New System.Drawing.Point(12, 196)
        Me.rdoDefault6.Name = "rdoDefault6"
        Me.rdoDefault6.Size = New System.Drawing.Size(60, 24)
        Me.rdoDefault6.TabIndex = 18
        Me.rdoDefault6.TabStop = True
        Me.rdoDefault6.Text = "No.6"
        Me.rdoDefault6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoDefault6.UseVisualStyleBackColor = True
        '
        'rdoDefault7
        '
        Me.rdoDefault7.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoDefault7.Location = New System.Drawing.Point(12, 224)
        Me.rdoDefault7.Name = "rdoDefault7"
        Me.rdoDefault7.Size = New System.Drawing.Size(60, 24)
        Me.rdoDefault7.TabIndex = 21
        Me.rdoDefault7.TabStop = True
        Me.rdoDefault7.Text = "No.7"
        Me.rdoDefault7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoDefault7.UseVisualStyleBackColor = True
        '
        'lblName0
        '
        Me.lblName0.BackColor = System.Drawing.SystemColors.Window
        Me.lblName0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblName0.Location = New System.Drawing.Point(80, 24)
        Me.lblName0.Name = "lblName0"
        Me.lblName0.Size = New System.Drawing.Size(160, 24)
        Me.lblName0.TabIndex = 1
        Me.lblName0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblName1
        '
        Me.lblName1.BackColor = System.Drawing.SystemColors.Window
        Me.lblName1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblName1.Location = New System.Drawing.Point(80, 52)
        Me.lblName1.Name = "lblName1"
        Me.lblName1.Size = New System.Drawing.Size(160, 24)
        Me.lblName1.TabIndex = 4
        Me.lblName1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblName2
        '
        Me.lblName2.BackColor = System.Drawing.SystemColors.Window
        Me.lblName2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblName2.Location = New System.Drawing.Point(80, 80)
        Me.lblName2.Name = "lblName2"
        Me.lblName2.Size = New System.Drawing.Size(160, 24)
        Me.lblName2.TabIndex = 7
        Me.lblName2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblName3
        '
        Me.lblName3.BackColor = System.Drawing.SystemColors.Window
        Me.lblName3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblName3.Location = New System.Drawing.Point(80, 108)
        Me.lblName3.Name = "lblName3"
        Me.lblName3.Size = New System.Drawing.Size(160, 24)
        Me.lblName3.TabIndex = 10
        Me.lblName3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblName4
        '
        Me.lblName4.BackColor = System.Drawing.SystemColors.Window
        Me.lblName4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblName4.Location = New System.Drawing.Point(80, 140)
        Me.lblName4.Name = "lblName4"
        Me.lblName4.Size = New System.Drawing.Size(160, 24)
        Me.lblName4.TabIndex = 13
        Me.lblName4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblName5
        '
        Me.lblName5.BackColor = System.Drawing.SystemColors.Window
        Me.lblName5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblName5.Location = New System.Drawing.Point(80, 168)
        Me.lblName5.Name = "lblName5"
        Me.lblName5.Size = New System.Drawing.Size(160, 24)
        Me.lblName5.TabIndex = 16
        Me.lblName5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblName6
        '
        Me.lblName6.BackColor = System.Drawing.SystemColors.Window
        Me.lblName6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblName6.Location = New System.Drawing.Point(80, 196)
        Me.lblName6.Name = "lblName6"
        Me.lblName6.Size = New System.Drawing.Size(160, 24)
        Me.lblName6.TabIndex = 19
        Me.lblName6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblName7
        '
        Me.lblName7.BackColor = System.Drawing.SystemColors.Window
        Me.lblName7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblName7.Location = New System.Drawing.Point(80, 224)
        Me.lblName7.Name = "lblName7"
        Me.lblName7.Size = New System.Drawing.Size(160, 24)
        Me.lblName7.TabIndex = 22
        Me.lblName7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSetup0
        '
        Me.btnSetup0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSetup0.Location = New System.Drawing.Point(248, 24)
        Me.btnSetup0.Name = "btnSetup0"
        Me.btnSetup0.Size = New System.Drawing.Size(48, 24)
        Me.btnSetup0.TabIndex = 2
        Me.btnSetup0.Text = "設定"
        Me.btnSetup0.UseVisualStyleBackColor = True
        '
        'btnSetup1
        '
        Me.btnSetup1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSetup1.Location = New System.Drawing.Point(248, 52)
        Me.btnSetup1.Name = "btnSetup1"
        Me.btnSetup1.Size = New System.Drawing.Size(48, 24)
        Me.btnSetup1.TabIndex = 5
        Me.btnSetup1.Text = "設定"
        Me.btnSetup1.UseVisualStyleBackColor = True
        '
        'btnSetup2
        '
        Me.btnSetup2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSetup2.Location = New System.Drawing.Point(248, 80)
        Me.btnSetup2.Name = "btnSetup2"
        Me.btnSetup2.Size = New System.Drawing.Size(48, 24)
        Me.btnSetup2.TabIndex = 8
        Me.btnSetup2.Text = "設定"
        Me.btnSetup2.UseVisualStyleBackColor = True
        '
        'btnSetup3
        '
        Me.btnSetup3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSetup3.Location = New System.Drawing.Point(248, 108)
        Me.btnSetup3.Name = "btnSetup3"
        Me.btnSetup3.Size = New System.Drawing.Size(48, 24)
        Me.btnSetup3.TabIndex = 11
        Me.btnSetup3.Text = "設定"
        Me.btnSetup3.UseVisualStyleBackColor = True
        '
        'btnSetup4
        '
        Me.btnSetup4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSetup4.Location = New System.Drawing.Point(248, 140)
        Me.btnSetup4.Name = "btnSetup4"
        Me.btnSetup4.Size = New System.Drawing.Size(48, 24)
        Me.btnSetup4.TabIndex = 14
        Me.btnSetup4.Text = "設定"
        Me.btnSetup4.UseVisualStyleBackColor = True
        '
        'btnSetup5
        '
        Me.btnSetup5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSetup5.Location = New System.Drawing.Point(248, 168)
        Me.btnSetup5.Name = "btnSetup5"
        Me.btnSetup5.Size = New System.Drawing.Size(48, 24)
        Me.btnSetup5.TabIndex = 17
        Me.btnSetup5.Text = "設定"
        Me.btnSetup5.UseVisualStyleBackColor = True
        '
        'btnSetup6
        '
        Me.btnSetup6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSetup6.Location = New System.Drawing.Point(248, 196)
        Me.btnSetup6.Name = "btnSetup6"
        Me.btnSetup6.Size = New System.Drawing.Size(48, 24)
        Me.btnSetup6.TabIndex = 20
        Me.btnSetup6.Text = "設定"
        Me.btnSetup6.UseVisualStyleBackColor = True
        '
        'btnSetup7
        '
        Me.btnSetup7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSetup7.Location = New System.Drawing.Point(248, 224)
        Me.btnSetup7.Name = "btnSetup7"
        Me.btnSetup7.Size = New System.Drawing.Size(48, 24)
        Me.btnSetup7.TabIndex = 23
        Me.btnSetup7.Text = "設定"
        Me.btnSetup7.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSave.Location = New System.Drawing.Point(12, 264)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(60, 28)
        Me.btnSave.TabIndex = 24
        Me.btnSave.Text = "保存"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOK.Location = New System.Drawing.Point(88, 264)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 28)
        Me.btnOK.TabIndex = 24
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(196, 264)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 28)
        Me.btnCancel.TabIndex = 24
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmSetupPLC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(306, 303)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnSetup7)
        Me.Controls.Add(Me.btnSetup6)
        Me.Controls.Add(Me.btnSetup5)
        Me.Controls.Add(Me.btnSetup4)
        Me.Controls.Add(Me.btnSetup3)
        Me.Controls.Add(Me.btnSetup2)
        Me.Controls.Add(Me.btnSetup1)
        Me.Controls.Add(Me.btnSetup0)
        Me.Controls.Add(Me.lblName7)
        Me.Controls.Add(Me.lblName6)
        Me.Controls.Add(Me.lblName5)
        Me.Controls.Add(Me.lblName4)
        Me.Controls.Add(Me.lblName3)
        Me.Controls.Add(Me.lblName2)
        Me.Controls.Add(Me.lblName1)
        Me.Controls.Add(Me.lblName0)
        Me.Controls.Add(Me.rdoDefault7)
        Me.Controls.Add(Me.rdoDefault6)
        Me.Controls.Add(Me.rdoDefault5)
        Me.Controls.Add(Me.rdoDefault4)
        Me.Controls.Add(Me.rdoDefault3)
        Me.Controls.Add(Me.rdoDefault2)
        Me.Controls.Add(Me.rdoDefault1)
        Me.Controls.Add(Me.rdoDefault0)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetupPLC"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "通信回線選択/設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rdoDefault0 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoDefault1 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoDefault2 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoDefault3 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoDefault4 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoDefault5 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoDefault6 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoDefault7 As CtrlLib.UnselectRadioButton
    Friend WithEvents lblName0 As System.Windows.Forms.Label
    Friend WithEvents lblName1 As System.Windows.Forms.Label
    Friend WithEvents lblName2 As System.Windows.Forms.Label
    Friend WithEvents lblName3 As System.Windows.Forms.Label
    Friend WithEvents lblName4 As System.Windows.Forms.Label
    Friend WithEvents lblName5 As System.Windows.Forms.Label
    Friend WithEvents lblName6 As System.Windows.Forms.Label
    Friend WithEvents lblName7 As System.Windows.Forms.Label
    Friend WithEvents btnSetup0 As CtrlLib.UnselectButton
    Friend WithEvents btnSetup1 As CtrlLib.UnselectButton
    Friend WithEvents btnSetup2 As CtrlLib.UnselectButton
    Friend WithEvents btnSetup3 As CtrlLib.UnselectButton
    Friend WithEvents btnSetup4 As CtrlLib.UnselectButton
    Friend WithEvents btnSetup5 As CtrlLib.UnselectButton
    Friend WithEvents btnSetup6 As CtrlLib.UnselectButton
    Friend WithEvents btnSetup7 As CtrlLib.UnselectButton
    Friend WithEvents btnSave As CtrlLib.UnselectButton
    Friend WithEvents btnOK As CtrlLib.UnselectButton
    Friend WithEvents btnCancel As CtrlLib.UnselectButton
End Class
