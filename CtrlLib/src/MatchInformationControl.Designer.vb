<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MatchInformationControl
    Inherits System.Windows.Forms.UserControl

    'UserControl1 はコンポーネント コンストラクタをオーバーライドして、コンポーネント一覧をクリーンアップします。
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

    ' メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    ' Windows フォーム デザイナーを使用して変更できます。  
    ' コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtValue = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lstInfo = New System.Windows.Forms.ListBox
        Me.grpInfo = New System.Windows.Forms.GroupBox
        Me.btnText = New CtrlLib.UnselectButton
        Me.btnFore = New CtrlLib.UnselectButton
        Me.btnBack = New CtrlLib.UnselectButton
        Me.btnValue = New CtrlLib.UnselectButton
        Me.txtText = New System.Windows.Forms.TextBox
        Me.lblValue = New CtrlLib.DataLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblView = New System.Windows.Forms.Label
        Me.btnApply = New CtrlLib.UnselectButton
        Me.btnRemove = New CtrlLib.UnselectButton
        Me.btnAdd = New CtrlLib.UnselectButton
        Me.btnDown = New CtrlLib.UnselectButton
        Me.btnUp = New CtrlLib.UnselectButton
        Me.btnCopy = New CtrlLib.UnselectButton
        Me.grpInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtValue
        '
        Me.txtValue.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtValue.Location = New System.Drawing.Point(52, 15)
        Me.txtValue.MaxLength = 32
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(104, 19)
        Me.txtValue.TabIndex = 10
        Me.txtValue.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "値"
        '
        'lstInfo
        '
        Me.lstInfo.FormattingEnabled = True
        Me.lstInfo.HorizontalScrollbar = True
        Me.lstInfo.ItemHeight = 12
        Me.lstInfo.Location = New System.Drawing.Point(4, 4)
        Me.lstInfo.Name = "lstInfo"
        Me.lstInfo.Size = New System.Drawing.Size(160, 100)
        Me.lstInfo.TabIndex = 0
        '
        'grpInfo
        '
        Me.grpInfo.Controls.Add(Me.btnText)
        Me.grpInfo.Controls.Add(Me.btnFore)
        Me.grpInfo.Controls.Add(Me.btnBack)
        Me.grpInfo.Controls.Add(Me.btnValue)
        Me.grpInfo.Controls.Add(Me.txtText)
        Me.grpInfo.Controls.Add(Me.txtValue)
        Me.grpInfo.Controls.Add(Me.lblValue)
        Me.grpInfo.Controls.Add(Me.Label2)
        Me.grpInfo.Controls.Add(Me.lblView)
        Me.grpInfo.Controls.Add(Me.Label1)
        Me.grpInfo.Location = New System.Drawing.Point(228, 0)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(184, 104)
        Me.grpInfo.TabIndex = 10
        Me.grpInfo.TabStop = False
        '
        'btnText
        '
        Me.btnText.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnText.Location = New System.Drawing.Point(156, 44)
        Me.btnText.Name = "btnText"
        Me.btnText.Size = New System.Drawing.Size(20, 20)
        Me.btnText.TabIndex = 13
        Me.btnText.Text = "..."
        Me.btnText.UseVisualStyleBackColor = True
        '
        'btnFore
        '
        Me.btnFore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFore.Location = New System.Drawing.Point(92, 72)
        Me.btnFore.Name = "btnFore"
        Me.btnFore.Size = New System.Drawing.Size(40, 24)
        Me.btnFore.TabIndex = 15
        Me.btnFore.Text = "文字"
        Me.btnFore.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBack.Location = New System.Drawing.Point(52, 72)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(40, 24)
        Me.btnBack.TabIndex = 14
        Me.btnBack.Text = "背景"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnValue
        '
        Me.btnValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnValue.Location = New System.Drawing.Point(156, 14)
        Me.btnValue.Name = "btnValue"
        Me.btnValue.Size = New System.Drawing.Size(20, 20)
        Me.btnValue.TabIndex = 11
        Me.btnValue.Text = "..."
        Me.btnValue.UseVisualStyleBackColor = True
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(52, 44)
        Me.txtText.MaxLength = 64
        Me.txtText.Name = "txtText"
        Me.txtText.Size = New System.Drawing.Size(124, 19)
        Me.txtText.TabIndex = 12
        '
        'lblValue
        '
        Me.lblValue._Data.IsSettable = True
        Me.lblValue._Data.Minimum = -32768
        Me.lblValue._Data.Title = "値入力"
        Me.lblValue.BackColor = System.Drawing.SystemColors.Window
        Me.lblValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblValue.ForeColor = System.Drawing.Color.Blue
        Me.lblValue.Location = New System.Drawing.Point(52, 12)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(124, 24)
        Me.lblValue.TabIndex = 10
        Me.lblValue.Text = "0"
        Me.lblValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblValue.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "文字列"
        '
        'lblView
        '
        Me.lblView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblView.Location = New System.Drawing.Point(8, 72)
        Me.lblView.Name = "lblView"
        Me.lblView.Size = New System.Drawing.Size(40, 24)
        Me.lblView.TabIndex = 0
        Me.lblView.Text = "色"
        Me.lblView.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnApply
        '
        Me.btnApply.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnApply.Location = New System.Drawing.Point(364, 72)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(40, 24)
        Me.btnApply.TabIndex = 16
        Me.btnApply.Text = "適用"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRemove.Location = New System.Drawing.Point(164, 84)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(60, 20)
        Me.btnRemove.TabIndex = 5
        Me.btnRemove.Text = "削除"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdd.Location = New System.Drawing.Point(164, 44)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(60, 20)
        Me.btnAdd.TabIndex = 3
        Me.btnAdd.Text = "追加"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDown.Location = New System.Drawing.Point(164, 24)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(60, 20)
        Me.btnDown.TabIndex = 2
        Me.btnDown.Text = "下へ"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUp.Location = New System.Drawing.Point(164, 4)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(60, 20)
        Me.btnUp.TabIndex = 1
        Me.btnUp.Text = "上へ"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnCopy
        '
        Me.btnCopy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCopy.Location = New System.Drawing.Point(164, 64)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(60, 20)
        Me.btnCopy.TabIndex = 4
        Me.btnCopy.Text = "コピー"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'MatchInformationControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.grpInfo)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.lstInfo)
        Me.Name = "MatchInformationControl"
        Me.Size = New System.Drawing.Size(416, 108)
        Me.grpInfo.ResumeLayout(False)
        Me.grpInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnValue As CtrlLib.UnselectButton
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents lblValue As CtrlLib.DataLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnRemove As CtrlLib.UnselectButton
    Friend WithEvents btnAdd As CtrlLib.UnselectButton
    Friend WithEvents btnDown As CtrlLib.UnselectButton
    Friend WithEvents btnUp As CtrlLib.UnselectButton
    Friend WithEvents lstInfo As System.Windows.Forms.ListBox
    Friend WithEvents grpInfo As System.Windows.Forms.GroupBox
    Friend WithEvents btnFore As CtrlLib.UnselectButton
    Friend WithEvents btnBack As CtrlLib.UnselectButton
    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents lblView As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnApply As CtrlLib.UnselectButton
    Friend WithEvents btnText As CtrlLib.UnselectButton
    Friend WithEvents btnCopy As CtrlLib.UnselectButton

End Class
