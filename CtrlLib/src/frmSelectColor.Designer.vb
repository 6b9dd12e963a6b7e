<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectColor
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
        Me.lblColor = New System.Windows.Forms.Label
        Me.cmbWindows = New System.Windows.Forms.ComboBox
        Me.cmbSystem = New System.Windows.Forms.ComboBox
        Me.rdoWindows = New CtrlLib.UnselectRadioButton
        Me.rdoSystem = New CtrlLib.UnselectRadioButton
        Me.lblWindows = New CtrlLib.ItemLabel
        Me.lblSystem = New CtrlLib.ItemLabel
        Me.btnOK = New CtrlLib.UnselectButton
        Me.btnCancel = New CtrlLib.UnselectButton
        Me.SuspendLayout()
        '
        'lblColor
        '
        Me.lblColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColor.Location = New System.Drawing.Point(4, 4)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(52, 52)
        Me.lblColor.TabIndex = 0
        '
        'cmbWindows
        '
        Me.cmbWindows.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbWindows.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWindows.Enabled = False
        Me.cmbWindows.FormattingEnabled = True
        Me.cmbWindows.Location = New System.Drawing.Point(156, 6)
        Me.cmbWindows.MaxDropDownItems = 16
        Me.cmbWindows.Name = "cmbWindows"
        Me.cmbWindows.Size = New System.Drawing.Size(164, 20)
        Me.cmbWindows.TabIndex = 3
        '
        'cmbSystem
        '
        Me.cmbSystem.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSystem.Enabled = False
        Me.cmbSystem.FormattingEnabled = True
        Me.cmbSystem.Location = New System.Drawing.Point(156, 34)
        Me.cmbSystem.MaxDropDownItems = 16
        Me.cmbSystem.Name = "cmbSystem"
        Me.cmbSystem.Size = New System.Drawing.Size(164, 20)
        Me.cmbSystem.TabIndex = 4
        '
        'rdoWindows
        '
        Me.rdoWindows._SelectionColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.rdoWindows.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoWindows.Location = New System.Drawing.Point(56, 4)
        Me.rdoWindows.Name = "rdoWindows"
        Me.rdoWindows.Size = New System.Drawing.Size(100, 24)
        Me.rdoWindows.TabIndex = 1
        Me.rdoWindows.TabStop = True
        Me.rdoWindows.Text = "Windows定義色"
        Me.rdoWindows.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoWindows.UseVisualStyleBackColor = True
        '
        'rdoSystem
        '
        Me.rdoSystem._SelectionColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rdoSystem.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoSystem.Location = New System.Drawing.Point(56, 32)
        Me.rdoSystem.Name = "rdoSystem"
        Me.rdoSystem.Size = New System.Drawing.Size(100, 24)
        Me.rdoSystem.TabIndex = 2
        Me.rdoSystem.TabStop = True
        Me.rdoSystem.Text = "System定義色"
        Me.rdoSystem.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoSystem.UseVisualStyleBackColor = True
        '
        'lblWindows
        '
        Me.lblWindows._Title = "Windows定義色を選択"
        Me.lblWindows.BackColor = System.Drawing.SystemColors.Window
        Me.lblWindows.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWindows.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblWindows.Enabled = False
        Me.lblWindows.Location = New System.Drawing.Point(156, 4)
        Me.lblWindows.Name = "lblWindows"
        Me.lblWindows.Size = New System.Drawing.Size(164, 24)
        Me.lblWindows.TabIndex = 3
        Me.lblWindows.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblWindows.Visible = False
        '
        'lblSystem
        '
        Me.lblSystem._Title = "System定義色を選択"
        Me.lblSystem.BackColor = System.Drawing.SystemColors.Window
        Me.lblSystem.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSystem.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSystem.Enabled = False
        Me.lblSystem.Location = New System.Drawing.Point(156, 32)
        Me.lblSystem.Name = "lblSystem"
        Me.lblSystem.Size = New System.Drawing.Size(164, 24)
        Me.lblSystem.TabIndex = 4
        Me.lblSystem.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSystem.Visible = False
        '
        'btnOK
        '
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOK.Location = New System.Drawing.Point(36, 68)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(112, 24)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(176, 68)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(112, 24)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmSelectColor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(324, 101)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cmbSystem)
        Me.Controls.Add(Me.cmbWindows)
        Me.Controls.Add(Me.lblSystem)
        Me.Controls.Add(Me.lblWindows)
        Me.Controls.Add(Me.rdoSystem)
        Me.Controls.Add(Me.rdoWindows)
        Me.Controls.Add(Me.lblColor)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectColor"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "定義色の選択"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblColor As System.Windows.Forms.Label
    Friend WithEvents cmbWindows As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSystem As System.Windows.Forms.ComboBox
    Friend WithEvents rdoWindows As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoSystem As CtrlLib.UnselectRadioButton
    Friend WithEvents lblWindows As CtrlLib.ItemLabel
    Friend WithEvents lblSystem As CtrlLib.ItemLabel
    Friend WithEvents btnOK As CtrlLib.UnselectButton
    Friend WithEvents btnCancel As CtrlLib.UnselectButton
End Class
