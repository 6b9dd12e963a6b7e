<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColorStatusControl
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpDefault = New System.Windows.Forms.GroupBox
        Me.lblView = New System.Windows.Forms.Label
        Me.ucInfo = New CompareColorInfoControl
        Me.btnFore = New UnselectButton
        Me.btnBack = New UnselectButton
        Me.grpDefault.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDefault
        '
        Me.grpDefault.Controls.Add(Me.btnFore)
        Me.grpDefault.Controls.Add(Me.btnBack)
        Me.grpDefault.Controls.Add(Me.lblView)
        Me.grpDefault.Location = New System.Drawing.Point(4, 4)
        Me.grpDefault.Name = "grpDefault"
        Me.grpDefault.Size = New System.Drawing.Size(200, 44)
        Me.grpDefault.TabIndex = 0
        Me.grpDefault.TabStop = False
        Me.grpDefault.Text = "通常時の表示"
        '
        'lblView
        '
        Me.lblView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblView.Location = New System.Drawing.Point(8, 13)
        Me.lblView.Name = "lblView"
        Me.lblView.Size = New System.Drawing.Size(60, 24)
        Me.lblView.TabIndex = 0
        Me.lblView.Text = "色"
        Me.lblView.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucInfo
        '
        Me.ucInfo.Location = New System.Drawing.Point(0, 52)
        Me.ucInfo.Name = "ucInfo"
        Me.ucInfo.Size = New System.Drawing.Size(424, 144)
        Me.ucInfo.TabIndex = 10
        '
        'btnFore
        '
        Me.btnFore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFore.Location = New System.Drawing.Point(132, 13)
        Me.btnFore.Name = "btnFore"
        Me.btnFore.Size = New System.Drawing.Size(60, 24)
        Me.btnFore.TabIndex = 2
        Me.btnFore.Text = "文字"
        Me.btnFore.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBack.Location = New System.Drawing.Point(72, 13)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(60, 24)
        Me.btnBack.TabIndex = 1
        Me.btnBack.Text = "背景"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'ColorStatusControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.ucInfo)
        Me.Controls.Add(Me.grpDefault)
        Me.Name = "ColorStatusControl"
        Me.Size = New System.Drawing.Size(424, 196)
        Me.grpDefault.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpDefault As System.Windows.Forms.GroupBox
    Friend WithEvents btnFore As CtrlLib.UnselectButton
    Friend WithEvents btnBack As CtrlLib.UnselectButton
    Friend WithEvents lblView As System.Windows.Forms.Label
    Friend WithEvents ucInfo As CtrlLib.CompareColorInfoControl

End Class
