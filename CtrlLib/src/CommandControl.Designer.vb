<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CommandControl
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
        Me.txtMsg = New System.Windows.Forms.TextBox
        Me.Label100 = New System.Windows.Forms.Label
        Me.grpCmd1 = New System.Windows.Forms.GroupBox
        Me.grpCmd2 = New System.Windows.Forms.GroupBox
        Me.ucAct2 = New CtrlLib.CmdActControl
        Me.ucAct1 = New CtrlLib.CmdActControl
        Me.chkUse = New CtrlLib.UnselectCheck
        Me.btnMsg = New CtrlLib.UnselectButton
        Me.grpCmd1.SuspendLayout()
        Me.grpCmd2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtMsg
        '
        Me.txtMsg.Enabled = False
        Me.txtMsg.Location = New System.Drawing.Point(88, 284)
        Me.txtMsg.MaxLength = 256
        Me.txtMsg.Name = "txtMsg"
        Me.txtMsg.Size = New System.Drawing.Size(400, 19)
        Me.txtMsg.TabIndex = 51
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(12, 287)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(74, 12)
        Me.Label100.TabIndex = 0
        Me.Label100.Text = "確認メッセージ"
        '
        'grpCmd1
        '
        Me.grpCmd1.Controls.Add(Me.ucAct1)
        Me.grpCmd1.Location = New System.Drawing.Point(8, 4)
        Me.grpCmd1.Name = "grpCmd1"
        Me.grpCmd1.Size = New System.Drawing.Size(480, 124)
        Me.grpCmd1.TabIndex = 0
        Me.grpCmd1.TabStop = False
        Me.grpCmd1.Text = "コマンド1 *MouseDown時に実行"
        '
        'grpCmd2
        '
        Me.grpCmd2.Controls.Add(Me.ucAct2)
        Me.grpCmd2.Location = New System.Drawing.Point(8, 132)
        Me.grpCmd2.Name = "grpCmd2"
        Me.grpCmd2.Size = New System.Drawing.Size(480, 124)
        Me.grpCmd2.TabIndex = 20
        Me.grpCmd2.TabStop = False
        Me.grpCmd2.Text = "コマンド2 *MouseUp時に実行"
        '
        'ucAct2
        '
        Me.ucAct2.Location = New System.Drawing.Point(4, 12)
        Me.ucAct2.Name = "ucAct2"
        Me.ucAct2.Size = New System.Drawing.Size(472, 108)
        Me.ucAct2.TabIndex = 20
        '
        'ucAct1
        '
        Me.ucAct1.Location = New System.Drawing.Point(4, 12)
        Me.ucAct1.Name = "ucAct1"
        Me.ucAct1.Size = New System.Drawing.Size(472, 108)
        Me.ucAct1.TabIndex = 0
        '
        'chkUse
        '
        Me.chkUse.AutoSize = True
        Me.chkUse.Location = New System.Drawing.Point(12, 264)
        Me.chkUse.Name = "chkUse"
        Me.chkUse.Size = New System.Drawing.Size(145, 16)
        Me.chkUse.TabIndex = 50
        Me.chkUse.Text = "確認ダイアログを使用する"
        Me.chkUse.UseVisualStyleBackColor = True
        '
        'btnMsg
        '
        Me.btnMsg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMsg.Location = New System.Drawing.Point(468, 264)
        Me.btnMsg.Name = "btnMsg"
        Me.btnMsg.Size = New System.Drawing.Size(20, 20)
        Me.btnMsg.TabIndex = 52
        Me.btnMsg.Text = "..."
        Me.btnMsg.UseVisualStyleBackColor = True
        '
        'CommandControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.btnMsg)
        Me.Controls.Add(Me.grpCmd2)
        Me.Controls.Add(Me.grpCmd1)
        Me.Controls.Add(Me.txtMsg)
        Me.Controls.Add(Me.Label100)
        Me.Controls.Add(Me.chkUse)
        Me.Name = "CommandControl"
        Me.Size = New System.Drawing.Size(496, 312)
        Me.grpCmd1.ResumeLayout(False)
        Me.grpCmd2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkUse As CtrlLib.UnselectCheck
    Friend WithEvents txtMsg As System.Windows.Forms.TextBox
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents grpCmd1 As System.Windows.Forms.GroupBox
    Friend WithEvents ucAct1 As CtrlLib.CmdActControl
    Friend WithEvents grpCmd2 As System.Windows.Forms.GroupBox
    Friend WithEvents ucAct2 As CtrlLib.CmdActControl
    Friend WithEvents btnMsg As CtrlLib.UnselectButton


End Class
