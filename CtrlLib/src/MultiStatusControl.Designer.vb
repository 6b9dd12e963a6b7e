<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiStatusControl

    Inherits System.Windows.Forms.UserControl

    'ユーザー コントロールがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'ユーザー コントロール デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャはユーザー コントロール デザイナで必要です。
    'ユーザー コントロール デザイナを使って変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpDefault = New System.Windows.Forms.GroupBox()
        Me.btnFore = New CtrlLib.UnselectButton()
        Me.btnBack = New CtrlLib.UnselectButton()
        Me.txtText = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblView = New System.Windows.Forms.Label()
        Me.ucInfo = New CtrlLib.CompareInformationControl()
        Me.btnText = New CtrlLib.UnselectButton()
        Me.grpDefault.SuspendLayout()
        Me.SuspendLayout()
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
        'ucInfo
        '
        Me.ucInfo.Location = New System.Drawing.Point(0, 52)
        Me.ucInfo.Name = "ucInfo"
        Me.ucInfo.Size = New System.Drawing.Size(464, 172)
        Me.ucInfo.TabIndex = 10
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
        'MultiStatusControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.ucInfo)
        Me.Controls.Add(Me.grpDefault)
        Me.Name = "MultiStatusControl"
        Me.Size = New System.Drawing.Size(464, 224)
        Me.grpDefault.ResumeLayout(False)
        Me.grpDefault.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpDefault As System.Windows.Forms.GroupBox
    Friend WithEvents btnFore As UnselectButton
    Friend WithEvents btnBack As UnselectButton
    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblView As System.Windows.Forms.Label
    Friend WithEvents ucInfo As CompareInformationControl
    Friend WithEvents btnText As UnselectButton

End Class
