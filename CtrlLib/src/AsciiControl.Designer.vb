<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AsciiControl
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.grpOrder = New System.Windows.Forms.GroupBox
        Me.rdoHiLo = New CtrlLib.UnselectRadio
        Me.rdoLoHi = New CtrlLib.UnselectRadio
        Me.txtDevice = New System.Windows.Forms.TextBox
        Me.txtLength = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.btnLength = New CtrlLib.UnselectButton
        Me.btnDevice = New CtrlLib.UnselectButton
        Me.chkHEX = New CtrlLib.UnselectCheck
        Me.chkSettable = New CtrlLib.UnselectCheck
        Me.lblLength = New CtrlLib.DataLabel
        Me.btnTitle = New CtrlLib.UnselectButton
        Me.grpOrder.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "デバイス"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "文字数"
        '
        'grpOrder
        '
        Me.grpOrder.Controls.Add(Me.rdoHiLo)
        Me.grpOrder.Controls.Add(Me.rdoLoHi)
        Me.grpOrder.Location = New System.Drawing.Point(156, 4)
        Me.grpOrder.Name = "grpOrder"
        Me.grpOrder.Size = New System.Drawing.Size(140, 56)
        Me.grpOrder.TabIndex = 10
        Me.grpOrder.TabStop = False
        Me.grpOrder.Text = "方向"
        '
        'rdoHiLo
        '
        Me.rdoHiLo.AutoSize = True
        Me.rdoHiLo.Checked = True
        Me.rdoHiLo.Location = New System.Drawing.Point(8, 16)
        Me.rdoHiLo.Name = "rdoHiLo"
        Me.rdoHiLo.Size = New System.Drawing.Size(129, 16)
        Me.rdoHiLo.TabIndex = 4
        Me.rdoHiLo.TabStop = True
        Me.rdoHiLo.Text = "上位→下位Byteの順"
        Me.rdoHiLo.UseVisualStyleBackColor = True
        '
        'rdoLoHi
        '
        Me.rdoLoHi.AutoSize = True
        Me.rdoLoHi.Location = New System.Drawing.Point(8, 36)
        Me.rdoLoHi.Name = "rdoLoHi"
        Me.rdoLoHi.Size = New System.Drawing.Size(129, 16)
        Me.rdoLoHi.TabIndex = 5
        Me.rdoLoHi.Text = "下位→上位Byteの順"
        Me.rdoLoHi.UseVisualStyleBackColor = True
        '
        'txtDevice
        '
        Me.txtDevice.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDevice.Location = New System.Drawing.Point(56, 8)
        Me.txtDevice.MaxLength = 32
        Me.txtDevice.Name = "txtDevice"
        Me.txtDevice.Size = New System.Drawing.Size(76, 19)
        Me.txtDevice.TabIndex = 0
        '
        'txtLength
        '
        Me.txtLength.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtLength.Location = New System.Drawing.Point(56, 39)
        Me.txtLength.MaxLength = 8
        Me.txtLength.Name = "txtLength"
        Me.txtLength.Size = New System.Drawing.Size(76, 19)
        Me.txtLength.TabIndex = 2
        Me.txtLength.Text = "32"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(225, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "書込許可時のタイトル *ダイアログ表示文字列"
        '
        'txtTitle
        '
        Me.txtTitle.Enabled = False
        Me.txtTitle.Location = New System.Drawing.Point(8, 116)
        Me.txtTitle.MaxLength = 256
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(288, 19)
        Me.txtTitle.TabIndex = 8
        '
        'btnLength
        '
        Me.btnLength.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLength.Location = New System.Drawing.Point(132, 38)
        Me.btnLength.Name = "btnLength"
        Me.btnLength.Size = New System.Drawing.Size(20, 20)
        Me.btnLength.TabIndex = 3
        Me.btnLength.Text = "..."
        Me.btnLength.UseVisualStyleBackColor = True
        '
        'btnDevice
        '
        Me.btnDevice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDevice.Location = New System.Drawing.Point(132, 8)
        Me.btnDevice.Name = "btnDevice"
        Me.btnDevice.Size = New System.Drawing.Size(20, 20)
        Me.btnDevice.TabIndex = 1
        Me.btnDevice.Text = "..."
        Me.btnDevice.UseVisualStyleBackColor = True
        '
        'chkHEX
        '
        Me.chkHEX.AutoSize = True
        Me.chkHEX.Location = New System.Drawing.Point(116, 72)
        Me.chkHEX.Name = "chkHEX"
        Me.chkHEX.Size = New System.Drawing.Size(84, 16)
        Me.chkHEX.TabIndex = 7
        Me.chkHEX.Text = "16進数表示"
        Me.chkHEX.UseVisualStyleBackColor = True
        '
        'chkSettable
        '
        Me.chkSettable.AutoSize = True
        Me.chkSettable.Location = New System.Drawing.Point(16, 72)
        Me.chkSettable.Name = "chkSettable"
        Me.chkSettable.Size = New System.Drawing.Size(72, 16)
        Me.chkSettable.TabIndex = 6
        Me.chkSettable.Text = "書込許可"
        Me.chkSettable.UseVisualStyleBackColor = True
        '
        'lblLength
        '
        Me.lblLength._Data.DataType = DevData.DatType.INT32
        Me.lblLength._Data.IsSettable = True
        Me.lblLength._Data.Maximum = 256
        Me.lblLength._Data.Minimum = 1
        Me.lblLength._Data.Title = "文字数入力"
        Me.lblLength._Data.Value = 32
        Me.lblLength.BackColor = System.Drawing.SystemColors.Window
        Me.lblLength.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLength.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLength.ForeColor = System.Drawing.Color.Blue
        Me.lblLength.Location = New System.Drawing.Point(56, 36)
        Me.lblLength.Name = "lblLength"
        Me.lblLength.Size = New System.Drawing.Size(96, 24)
        Me.lblLength.TabIndex = 2
        Me.lblLength.Text = "32"
        Me.lblLength.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblLength.Visible = False
        '
        'btnTitle
        '
        Me.btnTitle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTitle.Location = New System.Drawing.Point(276, 96)
        Me.btnTitle.Name = "btnTitle"
        Me.btnTitle.Size = New System.Drawing.Size(20, 20)
        Me.btnTitle.TabIndex = 9
        Me.btnTitle.Text = "..."
        Me.btnTitle.UseVisualStyleBackColor = True
        '
        'AsciiControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.btnTitle)
        Me.Controls.Add(Me.btnLength)
        Me.Controls.Add(Me.txtLength)
        Me.Controls.Add(Me.lblLength)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.btnDevice)
        Me.Controls.Add(Me.txtDevice)
        Me.Controls.Add(Me.chkHEX)
        Me.Controls.Add(Me.chkSettable)
        Me.Controls.Add(Me.grpOrder)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "AsciiControl"
        Me.Size = New System.Drawing.Size(304, 144)
        Me.grpOrder.ResumeLayout(False)
        Me.grpOrder.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpOrder As System.Windows.Forms.GroupBox
    Friend WithEvents rdoHiLo As UnselectRadio
    Friend WithEvents rdoLoHi As UnselectRadio
    Friend WithEvents chkSettable As UnselectCheck
    Friend WithEvents txtDevice As System.Windows.Forms.TextBox
    Friend WithEvents txtLength As System.Windows.Forms.TextBox
    Friend WithEvents btnDevice As UnselectButton
    Friend WithEvents btnLength As UnselectButton
    Friend WithEvents chkHEX As UnselectCheck
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblLength As CtrlLib.DataLabel
    Friend WithEvents btnTitle As UnselectButton

End Class
