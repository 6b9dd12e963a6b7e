<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeviceDialog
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer


    Friend WithEvents btnOK As UnselectButton
    Friend WithEvents btnCancel As UnselectButton
    Friend WithEvents ucDev As DeviceControl
    Friend WithEvents btnInc As UnselectButton
    Friend WithEvents btnDec As UnselectButton
    Friend WithEvents tmrInc As System.Windows.Forms.Timer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使わずに変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tmrInc = New System.Windows.Forms.Timer(Me.components)
        Me.btnDec = New CtrlLib.UnselectButton
        Me.btnInc = New CtrlLib.UnselectButton
        Me.ucDev = New CtrlLib.DeviceControl
        Me.btnCancel = New CtrlLib.UnselectButton
        Me.btnOK = New CtrlLib.UnselectButton
        Me.SuspendLayout()
        '
        'btnDec
        '
        Me.btnDec.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDec.Location = New System.Drawing.Point(220, 20)
        Me.btnDec.Name = "btnDec"
        Me.btnDec.Size = New System.Drawing.Size(32, 12)
        Me.btnDec.TabIndex = 11
        Me.btnDec.UseVisualStyleBackColor = True
        '
        'btnInc
        '
        Me.btnInc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnInc.Location = New System.Drawing.Point(220, 8)
        Me.btnInc.Name = "btnInc"
        Me.btnInc.Size = New System.Drawing.Size(32, 12)
        Me.btnInc.TabIndex = 10
        Me.btnInc.UseVisualStyleBackColor = True
        '
        'ucDev
        '
        Me.ucDev.Location = New System.Drawing.Point(4, 4)
        Me.ucDev.Name = "ucDev"
        Me.ucDev.Size = New System.Drawing.Size(216, 64)
        Me.ucDev.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(148, 72)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 28)
        Me.btnCancel.TabIndex = 21
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOK.Location = New System.Drawing.Point(12, 72)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 28)
        Me.btnOK.TabIndex = 20
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmDeviceDialog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(260, 111)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnDec)
        Me.Controls.Add(Me.btnInc)
        Me.Controls.Add(Me.ucDev)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDeviceDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "デバイス入力"
        Me.ResumeLayout(False)

    End Sub

End Class
