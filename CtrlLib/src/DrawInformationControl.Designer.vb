<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DrawInformationControl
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
        Me.components = New System.ComponentModel.Container()
        Me.lstInfo = New System.Windows.Forms.ListBox()
        Me.grpEdit = New System.Windows.Forms.GroupBox()
        Me.numAngle = New System.Windows.Forms.NumericUpDown()
        Me.chkWork = New CtrlLib.UnselectCheck()
        Me.cmbPosIndex = New System.Windows.Forms.ComboBox()
        Me.btnComment = New CtrlLib.UnselectButton()
        Me.numR2 = New System.Windows.Forms.NumericUpDown()
        Me.numT = New System.Windows.Forms.NumericUpDown()
        Me.numR1 = New System.Windows.Forms.NumericUpDown()
        Me.numArmRatio = New System.Windows.Forms.NumericUpDown()
        Me.numY = New System.Windows.Forms.NumericUpDown()
        Me.numRatio = New System.Windows.Forms.NumericUpDown()
        Me.numH = New System.Windows.Forms.NumericUpDown()
        Me.numX = New System.Windows.Forms.NumericUpDown()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.numW = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlPreview = New System.Windows.Forms.Panel()
        Me.tipDraw = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnRemove = New CtrlLib.UnselectButton()
        Me.btnCopy = New CtrlLib.UnselectButton()
        Me.btnDetail = New CtrlLib.UnselectButton()
        Me.btnAddRobot = New CtrlLib.UnselectButton()
        Me.btnAddRect = New CtrlLib.UnselectButton()
        Me.btnDown = New CtrlLib.UnselectButton()
        Me.btnUp = New CtrlLib.UnselectButton()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnAddEllipse = New CtrlLib.UnselectButton()
        Me.btnAddValve = New CtrlLib.UnselectButton()
        Me.btnAddPipe = New CtrlLib.UnselectButton()
        Me.btnMove = New CtrlLib.UnselectButton()
        Me.chkSelRect = New CtrlLib.UnselectCheck()
        Me.lblSelColor = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.numXOfs = New System.Windows.Forms.NumericUpDown()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.numYOfs = New System.Windows.Forms.NumericUpDown()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.grpEdit.SuspendLayout()
        CType(Me.numAngle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numR2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numR1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numArmRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numXOfs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numYOfs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstInfo
        '
        Me.lstInfo.FormattingEnabled = True
        Me.lstInfo.HorizontalScrollbar = True
        Me.lstInfo.ItemHeight = 12
        Me.lstInfo.Location = New System.Drawing.Point(4, 4)
        Me.lstInfo.Name = "lstInfo"
        Me.lstInfo.Size = New System.Drawing.Size(120, 304)
        Me.lstInfo.TabIndex = 0
        '
        'grpEdit
        '
        Me.grpEdit.Controls.Add(Me.numAngle)
        Me.grpEdit.Controls.Add(Me.chkWork)
        Me.grpEdit.Controls.Add(Me.cmbPosIndex)
        Me.grpEdit.Controls.Add(Me.btnComment)
        Me.grpEdit.Controls.Add(Me.numR2)
        Me.grpEdit.Controls.Add(Me.numYOfs)
        Me.grpEdit.Controls.Add(Me.numXOfs)
        Me.grpEdit.Controls.Add(Me.numT)
        Me.grpEdit.Controls.Add(Me.numR1)
        Me.grpEdit.Controls.Add(Me.numArmRatio)
        Me.grpEdit.Controls.Add(Me.numY)
        Me.grpEdit.Controls.Add(Me.numRatio)
        Me.grpEdit.Controls.Add(Me.numH)
        Me.grpEdit.Controls.Add(Me.numX)
        Me.grpEdit.Controls.Add(Me.txtComment)
        Me.grpEdit.Controls.Add(Me.numW)
        Me.grpEdit.Controls.Add(Me.Label5)
        Me.grpEdit.Controls.Add(Me.Label4)
        Me.grpEdit.Controls.Add(Me.Label15)
        Me.grpEdit.Controls.Add(Me.Label7)
        Me.grpEdit.Controls.Add(Me.Label16)
        Me.grpEdit.Controls.Add(Me.Label14)
        Me.grpEdit.Controls.Add(Me.Label6)
        Me.grpEdit.Controls.Add(Me.Label10)
        Me.grpEdit.Controls.Add(Me.Label11)
        Me.grpEdit.Controls.Add(Me.Label9)
        Me.grpEdit.Controls.Add(Me.Label8)
        Me.grpEdit.Controls.Add(Me.Label3)
        Me.grpEdit.Controls.Add(Me.Label2)
        Me.grpEdit.Controls.Add(Me.Label1)
        Me.grpEdit.Location = New System.Drawing.Point(188, 0)
        Me.grpEdit.Name = "grpEdit"
        Me.grpEdit.Size = New System.Drawing.Size(504, 88)
        Me.grpEdit.TabIndex = 20
        Me.grpEdit.TabStop = False
        '
        'numAngle
        '
        Me.numAngle.DecimalPlaces = 1
        Me.numAngle.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numAngle.Location = New System.Drawing.Point(268, 36)
        Me.numAngle.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.numAngle.Minimum = New Decimal(New Integer() {360, 0, 0, -2147483648})
        Me.numAngle.Name = "numAngle"
        Me.numAngle.Size = New System.Drawing.Size(59, 19)
        Me.numAngle.TabIndex = 27
        '
        'chkWork
        '
        Me.chkWork.AutoSize = True
        Me.chkWork.Location = New System.Drawing.Point(336, 62)
        Me.chkWork.Name = "chkWork"
        Me.chkWork.Size = New System.Drawing.Size(75, 16)
        Me.chkWork.TabIndex = 30
        Me.chkWork.Text = "ワーク表示"
        Me.chkWork.UseVisualStyleBackColor = True
        '
        'cmbPosIndex
        '
        Me.cmbPosIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPosIndex.FormattingEnabled = True
        Me.cmbPosIndex.Location = New System.Drawing.Point(268, 12)
        Me.cmbPosIndex.Name = "cmbPosIndex"
        Me.cmbPosIndex.Size = New System.Drawing.Size(60, 20)
        Me.cmbPosIndex.TabIndex = 26
        '
        'btnComment
        '
        Me.btnComment.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnComment.Location = New System.Drawing.Point(180, 12)
        Me.btnComment.Name = "btnComment"
        Me.btnComment.Size = New System.Drawing.Size(60, 20)
        Me.btnComment.TabIndex = 21
        Me.btnComment.Text = "変更"
        Me.btnComment.UseVisualStyleBackColor = True
        '
        'numR2
        '
        Me.numR2.DecimalPlaces = 3
        Me.numR2.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numR2.Location = New System.Drawing.Point(352, 36)
        Me.numR2.Maximum = New Decimal(New Integer() {1000, 0, 0, 196608})
        Me.numR2.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147287040})
        Me.numR2.Name = "numR2"
        Me.numR2.Size = New System.Drawing.Size(60, 19)
        Me.numR2.TabIndex = 29
        '
        'numT
        '
        Me.numT.DecimalPlaces = 1
        Me.numT.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numT.Location = New System.Drawing.Point(268, 60)
        Me.numT.Maximum = New Decimal(New Integer() {3600, 0, 0, 65536})
        Me.numT.Minimum = New Decimal(New Integer() {3600, 0, 0, -2147418112})
        Me.numT.Name = "numT"
        Me.numT.Size = New System.Drawing.Size(60, 19)
        Me.numT.TabIndex = 28
        '
        'numR1
        '
        Me.numR1.DecimalPlaces = 3
        Me.numR1.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numR1.Location = New System.Drawing.Point(268, 36)
        Me.numR1.Maximum = New Decimal(New Integer() {1000, 0, 0, 196608})
        Me.numR1.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147287040})
        Me.numR1.Name = "numR1"
        Me.numR1.Size = New System.Drawing.Size(60, 19)
        Me.numR1.TabIndex = 17
        '
        'numArmRatio
        '
        Me.numArmRatio.DecimalPlaces = 3
        Me.numArmRatio.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numArmRatio.Location = New System.Drawing.Point(160, 60)
        Me.numArmRatio.Maximum = New Decimal(New Integer() {5000, 0, 0, 196608})
        Me.numArmRatio.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numArmRatio.Name = "numArmRatio"
        Me.numArmRatio.Size = New System.Drawing.Size(80, 19)
        Me.numArmRatio.TabIndex = 25
        Me.numArmRatio.Value = New Decimal(New Integer() {1000, 0, 0, 196608})
        '
        'numY
        '
        Me.numY.Location = New System.Drawing.Point(36, 60)
        Me.numY.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.numY.Minimum = New Decimal(New Integer() {32768, 0, 0, -2147483648})
        Me.numY.Name = "numY"
        Me.numY.Size = New System.Drawing.Size(80, 19)
        Me.numY.TabIndex = 23
        '
        'numRatio
        '
        Me.numRatio.DecimalPlaces = 3
        Me.numRatio.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numRatio.Location = New System.Drawing.Point(160, 36)
        Me.numRatio.Maximum = New Decimal(New Integer() {5000, 0, 0, 196608})
        Me.numRatio.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numRatio.Name = "numRatio"
        Me.numRatio.Size = New System.Drawing.Size(80, 19)
        Me.numRatio.TabIndex = 24
        Me.numRatio.Value = New Decimal(New Integer() {1000, 0, 0, 196608})
        '
        'numH
        '
        Me.numH.Location = New System.Drawing.Point(160, 60)
        Me.numH.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.numH.Minimum = New Decimal(New Integer() {32768, 0, 0, -2147483648})
        Me.numH.Name = "numH"
        Me.numH.Size = New System.Drawing.Size(80, 19)
        Me.numH.TabIndex = 25
        Me.numH.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'numX
        '
        Me.numX.Location = New System.Drawing.Point(36, 36)
        Me.numX.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.numX.Minimum = New Decimal(New Integer() {32768, 0, 0, -2147483648})
        Me.numX.Name = "numX"
        Me.numX.Size = New System.Drawing.Size(80, 19)
        Me.numX.TabIndex = 22
        '
        'txtComment
        '
        Me.txtComment.Location = New System.Drawing.Point(36, 12)
        Me.txtComment.Name = "txtComment"
        Me.txtComment.ReadOnly = True
        Me.txtComment.Size = New System.Drawing.Size(144, 19)
        Me.txtComment.TabIndex = 20
        Me.txtComment.TabStop = False
        '
        'numW
        '
        Me.numW.Location = New System.Drawing.Point(160, 36)
        Me.numW.Maximum = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.numW.Minimum = New Decimal(New Integer() {32768, 0, 0, -2147483648})
        Me.numW.Name = "numW"
        Me.numW.Size = New System.Drawing.Size(80, 19)
        Me.numW.TabIndex = 24
        Me.numW.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(144, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "H"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(144, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(14, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "W"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(124, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 12)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "アーム"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(128, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 12)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "全体"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(252, 64)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(12, 12)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "T"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(268, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 12)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "回転角度"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(332, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(19, 12)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "R2"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(248, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(19, 12)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "R1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(12, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Y"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(12, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "X"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "名称"
        '
        'pnlPreview
        '
        Me.pnlPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPreview.Location = New System.Drawing.Point(188, 92)
        Me.pnlPreview.Name = "pnlPreview"
        Me.pnlPreview.Size = New System.Drawing.Size(504, 216)
        Me.pnlPreview.TabIndex = 40
        Me.tipDraw.SetToolTip(Me.pnlPreview, "*リストで選択した図形のみ対象" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ドラッグで移動" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Shift+左ドラッグで全体サイズ変更" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Shift+右ドラッグでアームサイズ変更 (ロボット" & _
                "のみ)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+Shift+左ドラッグでR1比率変更 (ロボットのみ)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+Shift+右ドラッグでR2比率変更 (ロボットのみ)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+ドラッグで回転")
        '
        'btnRemove
        '
        Me.btnRemove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRemove.Location = New System.Drawing.Point(124, 280)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(60, 28)
        Me.btnRemove.TabIndex = 10
        Me.btnRemove.Text = "削除"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnCopy
        '
        Me.btnCopy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCopy.Location = New System.Drawing.Point(124, 244)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(60, 28)
        Me.btnCopy.TabIndex = 9
        Me.btnCopy.Text = "コピー"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'btnDetail
        '
        Me.btnDetail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDetail.Location = New System.Drawing.Point(124, 204)
        Me.btnDetail.Name = "btnDetail"
        Me.btnDetail.Size = New System.Drawing.Size(60, 36)
        Me.btnDetail.TabIndex = 8
        Me.btnDetail.Text = "詳細" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "設定"
        Me.btnDetail.UseVisualStyleBackColor = True
        '
        'btnAddRobot
        '
        Me.btnAddRobot.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddRobot.Location = New System.Drawing.Point(124, 176)
        Me.btnAddRobot.Name = "btnAddRobot"
        Me.btnAddRobot.Size = New System.Drawing.Size(60, 24)
        Me.btnAddRobot.TabIndex = 7
        Me.btnAddRobot.Text = "ロボット"
        Me.btnAddRobot.UseVisualStyleBackColor = True
        '
        'btnAddRect
        '
        Me.btnAddRect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddRect.Location = New System.Drawing.Point(124, 80)
        Me.btnAddRect.Name = "btnAddRect"
        Me.btnAddRect.Size = New System.Drawing.Size(60, 24)
        Me.btnAddRect.TabIndex = 3
        Me.btnAddRect.Text = "四角形"
        Me.btnAddRect.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDown.Location = New System.Drawing.Point(124, 32)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(60, 28)
        Me.btnDown.TabIndex = 2
        Me.btnDown.Text = "下へ"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUp.Location = New System.Drawing.Point(124, 4)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(60, 28)
        Me.btnUp.TabIndex = 1
        Me.btnUp.Text = "上へ"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(128, 68)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 12)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "図形追加"
        '
        'btnAddEllipse
        '
        Me.btnAddEllipse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddEllipse.Location = New System.Drawing.Point(124, 104)
        Me.btnAddEllipse.Name = "btnAddEllipse"
        Me.btnAddEllipse.Size = New System.Drawing.Size(60, 24)
        Me.btnAddEllipse.TabIndex = 4
        Me.btnAddEllipse.Text = "円"
        Me.btnAddEllipse.UseVisualStyleBackColor = True
        '
        'btnAddValve
        '
        Me.btnAddValve.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddValve.Location = New System.Drawing.Point(124, 128)
        Me.btnAddValve.Name = "btnAddValve"
        Me.btnAddValve.Size = New System.Drawing.Size(60, 24)
        Me.btnAddValve.TabIndex = 5
        Me.btnAddValve.Text = "バルブ"
        Me.btnAddValve.UseVisualStyleBackColor = True
        '
        'btnAddPipe
        '
        Me.btnAddPipe.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddPipe.Location = New System.Drawing.Point(124, 152)
        Me.btnAddPipe.Name = "btnAddPipe"
        Me.btnAddPipe.Size = New System.Drawing.Size(60, 24)
        Me.btnAddPipe.TabIndex = 6
        Me.btnAddPipe.Text = "パイプ"
        Me.btnAddPipe.UseVisualStyleBackColor = True
        '
        'btnMove
        '
        Me.btnMove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMove.Location = New System.Drawing.Point(124, 324)
        Me.btnMove.Name = "btnMove"
        Me.btnMove.Size = New System.Drawing.Size(60, 32)
        Me.btnMove.TabIndex = 11
        Me.btnMove.Text = "まとめて" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "移動"
        Me.btnMove.UseVisualStyleBackColor = True
        '
        'chkSelRect
        '
        Me.chkSelRect.AutoSize = True
        Me.chkSelRect.Location = New System.Drawing.Point(700, 12)
        Me.chkSelRect.Name = "chkSelRect"
        Me.chkSelRect.Size = New System.Drawing.Size(127, 16)
        Me.chkSelRect.TabIndex = 50
        Me.chkSelRect.Text = "選択図形の枠を表示"
        Me.chkSelRect.UseVisualStyleBackColor = True
        '
        'lblSelColor
        '
        Me.lblSelColor.BackColor = System.Drawing.Color.Red
        Me.lblSelColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSelColor.Location = New System.Drawing.Point(756, 32)
        Me.lblSelColor.Name = "lblSelColor"
        Me.lblSelColor.Size = New System.Drawing.Size(36, 20)
        Me.lblSelColor.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(700, 36)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 12)
        Me.Label13.TabIndex = 51
        Me.Label13.Text = "枠線の色"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(420, 40)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(12, 12)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "X"
        '
        'numXOfs
        '
        Me.numXOfs.DecimalPlaces = 1
        Me.numXOfs.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numXOfs.Location = New System.Drawing.Point(436, 36)
        Me.numXOfs.Maximum = New Decimal(New Integer() {20000, 0, 0, 65536})
        Me.numXOfs.Minimum = New Decimal(New Integer() {2000, 0, 0, -2147418112})
        Me.numXOfs.Name = "numXOfs"
        Me.numXOfs.Size = New System.Drawing.Size(60, 19)
        Me.numXOfs.TabIndex = 31
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(420, 64)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(12, 12)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Y"
        '
        'numYOfs
        '
        Me.numYOfs.DecimalPlaces = 1
        Me.numYOfs.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numYOfs.Location = New System.Drawing.Point(436, 60)
        Me.numYOfs.Maximum = New Decimal(New Integer() {20000, 0, 0, 65536})
        Me.numYOfs.Minimum = New Decimal(New Integer() {2000, 0, 0, -2147418112})
        Me.numYOfs.Name = "numYOfs"
        Me.numYOfs.Size = New System.Drawing.Size(60, 19)
        Me.numYOfs.TabIndex = 32
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(420, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(77, 12)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "*座標オフセット"
        '
        'DrawInformationControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblSelColor)
        Me.Controls.Add(Me.chkSelRect)
        Me.Controls.Add(Me.btnMove)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.pnlPreview)
        Me.Controls.Add(Me.grpEdit)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.btnDetail)
        Me.Controls.Add(Me.btnAddRobot)
        Me.Controls.Add(Me.btnAddPipe)
        Me.Controls.Add(Me.btnAddValve)
        Me.Controls.Add(Me.btnAddEllipse)
        Me.Controls.Add(Me.btnAddRect)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.lstInfo)
        Me.Name = "DrawInformationControl"
        Me.Size = New System.Drawing.Size(696, 312)
        Me.grpEdit.ResumeLayout(False)
        Me.grpEdit.PerformLayout()
        CType(Me.numAngle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numR2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numArmRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numXOfs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numYOfs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstInfo As System.Windows.Forms.ListBox
    Friend WithEvents btnRemove As CtrlLib.UnselectButton
    Friend WithEvents btnCopy As CtrlLib.UnselectButton
    Friend WithEvents btnAddRect As CtrlLib.UnselectButton
    Friend WithEvents btnDown As CtrlLib.UnselectButton
    Friend WithEvents btnUp As CtrlLib.UnselectButton
    Friend WithEvents btnAddRobot As CtrlLib.UnselectButton
    Friend WithEvents grpEdit As System.Windows.Forms.GroupBox
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnDetail As CtrlLib.UnselectButton
    Friend WithEvents numH As System.Windows.Forms.NumericUpDown
    Friend WithEvents numW As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents numY As System.Windows.Forms.NumericUpDown
    Friend WithEvents numX As System.Windows.Forms.NumericUpDown
    Friend WithEvents numArmRatio As System.Windows.Forms.NumericUpDown
    Friend WithEvents numRatio As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbPosIndex As System.Windows.Forms.ComboBox
    Friend WithEvents numR2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents numT As System.Windows.Forms.NumericUpDown
    Friend WithEvents numR1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnComment As CtrlLib.UnselectButton
    Friend WithEvents chkWork As CtrlLib.UnselectCheck
    Friend WithEvents pnlPreview As System.Windows.Forms.Panel
    Friend WithEvents tipDraw As System.Windows.Forms.ToolTip
    Friend WithEvents numAngle As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnAddEllipse As CtrlLib.UnselectButton
    Friend WithEvents btnAddValve As CtrlLib.UnselectButton
    Friend WithEvents btnAddPipe As CtrlLib.UnselectButton
    Friend WithEvents btnMove As CtrlLib.UnselectButton
    Friend WithEvents chkSelRect As CtrlLib.UnselectCheck
    Friend WithEvents lblSelColor As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents numXOfs As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents numYOfs As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label

End Class
