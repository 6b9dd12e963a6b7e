<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectPLC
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
        Me.grpVender = New System.Windows.Forms.GroupBox
        Me.rdoPLC3 = New CtrlLib.UnselectRadioButton
        Me.rdoPLC2 = New CtrlLib.UnselectRadioButton
        Me.rdoPLC1 = New CtrlLib.UnselectRadioButton
        Me.rdoPLC0 = New CtrlLib.UnselectRadioButton
        Me.btnOK = New CtrlLib.UnselectButton
        Me.UnselectButton1 = New CtrlLib.UnselectButton
        Me.grpVender.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpVender
        '
        Me.grpVender.Controls.Add(Me.rdoPLC3)
        Me.grpVender.Controls.Add(Me.rdoPLC2)
        Me.grpVender.Controls.Add(Me.rdoPLC1)
        Me.grpVender.Controls.Add(Me.rdoPLC0)
        Me.grpVender.Location = New System.Drawing.Point(8, 0)
        Me.grpVender.Name = "grpVender"
        Me.grpVender.Size = New System.Drawing.Size(220, 72)
        Me.grpVender.TabIndex = 0
        Me.grpVender.TabStop = False
        '
        'rdoPLC3
        '
        Me.rdoPLC3.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoPLC3.Location = New System.Drawing.Point(112, 40)
        Me.rdoPLC3.Name = "rdoPLC3"
        Me.rdoPLC3.Size = New System.Drawing.Size(100, 24)
        Me.rdoPLC3.TabIndex = 3
        Me.rdoPLC3.TabStop = True
        Me.rdoPLC3.Text = "YOKOGAWA"
        Me.rdoPLC3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoPLC3.UseVisualStyleBackColor = True
        '
        'rdoPLC2
        '
        Me.rdoPLC2.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoPLC2.Location = New System.Drawing.Point(8, 40)
        Me.rdoPLC2.Name = "rdoPLC2"
        Me.rdoPLC2.Size = New System.Drawing.Size(100, 24)
        Me.rdoPLC2.TabIndex = 2
        Me.rdoPLC2.TabStop = True
        Me.rdoPLC2.Text = "KEYENCE"
        Me.rdoPLC2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoPLC2.UseVisualStyleBackColor = True
        '
        'rdoPLC1
        '
        Me.rdoPLC1.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoPLC1.Location = New System.Drawing.Point(112, 12)
        Me.rdoPLC1.Name = "rdoPLC1"
        Me.rdoPLC1.Size = New System.Drawing.Size(100, 24)
        Me.rdoPLC1.TabIndex = 1
        Me.rdoPLC1.TabStop = True
        Me.rdoPLC1.Text = "OMRON"
        Me.rdoPLC1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoPLC1.UseVisualStyleBackColor = True
        '
        'rdoPLC0
        '
        Me.rdoPLC0.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoPLC0.BackColor = System.Drawing.SystemColors.Control
        Me.rdoPLC0.Location = New System.Drawing.Point(8, 12)
        Me.rdoPLC0.Name = "rdoPLC0"
        Me.rdoPLC0.Size = New System.Drawing.Size(100, 24)
        Me.rdoPLC0.TabIndex = 0
        Me.rdoPLC0.Text = "MITSUBISHI"
        Me.rdoPLC0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoPLC0.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(16, 80)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 24)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'UnselectButton1
        '
        Me.UnselectButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UnselectButton1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.UnselectButton1.Location = New System.Drawing.Point(120, 80)
        Me.UnselectButton1.Name = "UnselectButton1"
        Me.UnselectButton1.Size = New System.Drawing.Size(100, 24)
        Me.UnselectButton1.TabIndex = 11
        Me.UnselectButton1.Text = "キャンセル"
        Me.UnselectButton1.UseVisualStyleBackColor = True
        '
        'frmSelectPLC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(236, 115)
        Me.ControlBox = False
        Me.Controls.Add(Me.UnselectButton1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpVender)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectPLC"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "接続PLCの選択"
        Me.grpVender.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpVender As System.Windows.Forms.GroupBox
    Friend WithEvents rdoPLC0 As UnselectRadioButton
    Friend WithEvents rdoPLC3 As UnselectRadioButton
    Friend WithEvents rdoPLC2 As UnselectRadioButton
    Friend WithEvents rdoPLC1 As UnselectRadioButton
    Friend WithEvents btnOK As UnselectButton
    Friend WithEvents UnselectButton1 As CtrlLib.UnselectButton
End Class
