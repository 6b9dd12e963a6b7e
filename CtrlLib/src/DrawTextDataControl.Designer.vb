<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DrawTextDataControl
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.cmbDataType = New System.Windows.Forms.ComboBox
        Me.lblDataType = New CtrlLib.ItemLabel
        Me.btnDevice = New CtrlLib.UnselectButton
        Me.txtDevice = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTextType = New CtrlLib.ItemLabel
        Me.cmbTextType = New System.Windows.Forms.ComboBox
        Me.btnText = New CtrlLib.UnselectButton
        Me.txtText = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblOption = New CtrlLib.ItemLabel
        Me.cmbOption = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'cmbDataType
        '
        Me.cmbDataType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDataType.FormattingEnabled = True
        Me.cmbDataType.Location = New System.Drawing.Point(64, 82)
        Me.cmbDataType.Name = "cmbDataType"
        Me.cmbDataType.Size = New System.Drawing.Size(172, 20)
        Me.cmbDataType.TabIndex = 5
        '
        'lblDataType
        '
        Me.lblDataType._Title = "データ型を選択"
        Me.lblDataType.BackColor = System.Drawing.SystemColors.Window
        Me.lblDataType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDataType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDataType.Location = New System.Drawing.Point(64, 80)
        Me.lblDataType.Name = "lblDataType"
        Me.lblDataType.Size = New System.Drawing.Size(172, 24)
        Me.lblDataType.TabIndex = 5
        Me.lblDataType.Text = "符号無2Byte整数 上位Byte"
        Me.lblDataType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblDataType.Visible = False
        '
        'btnDevice
        '
        Me.btnDevice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDevice.Location = New System.Drawing.Point(216, 55)
        Me.btnDevice.Name = "btnDevice"
        Me.btnDevice.Size = New System.Drawing.Size(20, 20)
        Me.btnDevice.TabIndex = 4
        Me.btnDevice.Text = "..."
        Me.btnDevice.UseVisualStyleBackColor = True
        '
        'txtDevice
        '
        Me.txtDevice.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDevice.Location = New System.Drawing.Point(64, 56)
        Me.txtDevice.MaxLength = 32
        Me.txtDevice.Name = "txtDevice"
        Me.txtDevice.Size = New System.Drawing.Size(152, 19)
        Me.txtDevice.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 86)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "データ型"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "デバイス"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "文字データ"
        '
        'lblTextType
        '
        Me.lblTextType._Title = "文字列データを選択"
        Me.lblTextType.BackColor = System.Drawing.SystemColors.Window
        Me.lblTextType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTextType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTextType.Location = New System.Drawing.Point(64, 4)
        Me.lblTextType.Name = "lblTextType"
        Me.lblTextType.Size = New System.Drawing.Size(172, 24)
        Me.lblTextType.TabIndex = 0
        Me.lblTextType.Text = "固定+デバイス値"
        Me.lblTextType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTextType.Visible = False
        '
        'cmbTextType
        '
        Me.cmbTextType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTextType.FormattingEnabled = True
        Me.cmbTextType.Location = New System.Drawing.Point(64, 6)
        Me.cmbTextType.Name = "cmbTextType"
        Me.cmbTextType.Size = New System.Drawing.Size(172, 20)
        Me.cmbTextType.TabIndex = 0
        '
        'btnText
        '
        Me.btnText.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnText.Location = New System.Drawing.Point(216, 31)
        Me.btnText.Name = "btnText"
        Me.btnText.Size = New System.Drawing.Size(20, 20)
        Me.btnText.TabIndex = 2
        Me.btnText.Text = "..."
        Me.btnText.UseVisualStyleBackColor = True
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(64, 32)
        Me.txtText.MaxLength = 16
        Me.txtText.Name = "txtText"
        Me.txtText.Size = New System.Drawing.Size(172, 19)
        Me.txtText.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "文字列"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 114)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "オプション"
        '
        'lblOption
        '
        Me.lblOption._Title = "データ型を選択"
        Me.lblOption.BackColor = System.Drawing.SystemColors.Window
        Me.lblOption.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOption.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblOption.Location = New System.Drawing.Point(64, 108)
        Me.lblOption.Name = "lblOption"
        Me.lblOption.Size = New System.Drawing.Size(172, 24)
        Me.lblOption.TabIndex = 6
        Me.lblOption.Text = "上位12Bitをマスク"
        Me.lblOption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblOption.Visible = False
        '
        'cmbOption
        '
        Me.cmbOption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOption.FormattingEnabled = True
        Me.cmbOption.Location = New System.Drawing.Point(64, 110)
        Me.cmbOption.Name = "cmbOption"
        Me.cmbOption.Size = New System.Drawing.Size(172, 20)
        Me.cmbOption.TabIndex = 6
        '
        'DrawTextDataControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnText)
        Me.Controls.Add(Me.txtText)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbTextType)
        Me.Controls.Add(Me.lblTextType)
        Me.Controls.Add(Me.cmbOption)
        Me.Controls.Add(Me.lblOption)
        Me.Controls.Add(Me.cmbDataType)
        Me.Controls.Add(Me.lblDataType)
        Me.Controls.Add(Me.btnDevice)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtDevice)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Name = "DrawTextDataControl"
        Me.Size = New System.Drawing.Size(240, 136)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbDataType As System.Windows.Forms.ComboBox
    Friend WithEvents lblDataType As CtrlLib.ItemLabel
    Friend WithEvents btnDevice As CtrlLib.UnselectButton
    Friend WithEvents txtDevice As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTextType As CtrlLib.ItemLabel
    Friend WithEvents cmbTextType As System.Windows.Forms.ComboBox
    Friend WithEvents btnText As CtrlLib.UnselectButton
    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblOption As CtrlLib.ItemLabel
    Friend WithEvents cmbOption As System.Windows.Forms.ComboBox

End Class
