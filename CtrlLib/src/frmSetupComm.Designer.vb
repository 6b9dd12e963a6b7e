<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetupComm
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabSetup = New System.Windows.Forms.TabControl()
        Me.tpgProtocol = New System.Windows.Forms.TabPage()
        Me.lblVender = New System.Windows.Forms.Label()
        Me.grpFormat = New System.Windows.Forms.GroupBox()
        Me.rdoFormat1 = New CtrlLib.UnselectRadioButton()
        Me.rdoFormat0 = New CtrlLib.UnselectRadioButton()
        Me.lblTimeout = New CtrlLib.DataLabel()
        Me.lblMCFormat = New CtrlLib.DataLabel()
        Me.lblProtocol = New CtrlLib.ItemLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tpgSetting = New System.Windows.Forms.TabPage()
        Me.ucEther = New CtrlLib.Ether()
        Me.ucSerial = New CtrlLib.Serial()
        Me.tpgDetail = New System.Windows.Forms.TabPage()
        Me.grpDetail0 = New System.Windows.Forms.GroupBox()
        Me.btnMCDefault = New CtrlLib.UnselectButton()
        Me.lblMCCPU = New CtrlLib.DataLabel()
        Me.rdoMCSum1 = New CtrlLib.UnselectRadioButton()
        Me.rdoMCSum0 = New CtrlLib.UnselectRadioButton()
        Me.lblMCC24 = New CtrlLib.DataLabel()
        Me.lblMCStn = New CtrlLib.DataLabel()
        Me.lblMCIO = New CtrlLib.DataLabel()
        Me.lblMCPC = New CtrlLib.DataLabel()
        Me.lblMCNet = New CtrlLib.DataLabel()
        Me.grpAccCPU = New System.Windows.Forms.GroupBox()
        Me.rdoMCCPU2 = New CtrlLib.UnselectRadioButton()
        Me.rdoMCCPU1 = New CtrlLib.UnselectRadioButton()
        Me.rdoMCCPU0 = New CtrlLib.UnselectRadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.grpDetail1 = New System.Windows.Forms.GroupBox()
        Me.btnFINSDefault = New CtrlLib.UnselectButton()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblFINSResWait = New CtrlLib.DataLabel()
        Me.lblFINSUnit = New CtrlLib.DataLabel()
        Me.lblFINSDA2 = New CtrlLib.DataLabel()
        Me.lblFINSDA1 = New CtrlLib.DataLabel()
        Me.lblFINSDNA = New CtrlLib.DataLabel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.grpDetail2 = New System.Windows.Forms.GroupBox()
        Me.grpDetail3 = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblPCWait = New CtrlLib.DataLabel()
        Me.lblPCStation = New CtrlLib.DataLabel()
        Me.lblPCCPU = New CtrlLib.DataLabel()
        Me.grpFile = New System.Windows.Forms.GroupBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.btnCancel = New CtrlLib.UnselectButton()
        Me.btnOK = New CtrlLib.UnselectButton()
        Me.tabSetup.SuspendLayout()
        Me.tpgProtocol.SuspendLayout()
        Me.grpFormat.SuspendLayout()
        Me.tpgSetting.SuspendLayout()
        Me.tpgDetail.SuspendLayout()
        Me.grpDetail0.SuspendLayout()
        Me.grpAccCPU.SuspendLayout()
        Me.grpDetail1.SuspendLayout()
        Me.grpDetail3.SuspendLayout()
        Me.grpFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabSetup
        '
        Me.tabSetup.Controls.Add(Me.tpgProtocol)
        Me.tabSetup.Controls.Add(Me.tpgSetting)
        Me.tabSetup.Controls.Add(Me.tpgDetail)
        Me.tabSetup.ItemSize = New System.Drawing.Size(90, 18)
        Me.tabSetup.Location = New System.Drawing.Point(4, 4)
        Me.tabSetup.Name = "tabSetup"
        Me.tabSetup.SelectedIndex = 0
        Me.tabSetup.Size = New System.Drawing.Size(280, 320)
        Me.tabSetup.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabSetup.TabIndex = 0
        '
        'tpgProtocol
        '
        Me.tpgProtocol.Controls.Add(Me.lblVender)
        Me.tpgProtocol.Controls.Add(Me.grpFormat)
        Me.tpgProtocol.Controls.Add(Me.lblTimeout)
        Me.tpgProtocol.Controls.Add(Me.lblMCFormat)
        Me.tpgProtocol.Controls.Add(Me.lblProtocol)
        Me.tpgProtocol.Controls.Add(Me.Label3)
        Me.tpgProtocol.Controls.Add(Me.Label4)
        Me.tpgProtocol.Controls.Add(Me.Label2)
        Me.tpgProtocol.Controls.Add(Me.Label1)
        Me.tpgProtocol.Location = New System.Drawing.Point(4, 22)
        Me.tpgProtocol.Name = "tpgProtocol"
        Me.tpgProtocol.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgProtocol.Size = New System.Drawing.Size(272, 294)
        Me.tpgProtocol.TabIndex = 0
        Me.tpgProtocol.Text = "Protocol"
        Me.tpgProtocol.UseVisualStyleBackColor = True
        '
        'lblVender
        '
        Me.lblVender.BackColor = System.Drawing.SystemColors.Window
        Me.lblVender.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblVender.Location = New System.Drawing.Point(80, 8)
        Me.lblVender.Name = "lblVender"
        Me.lblVender.Size = New System.Drawing.Size(120, 24)
        Me.lblVender.TabIndex = 0
        Me.lblVender.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpFormat
        '
        Me.grpFormat.Controls.Add(Me.rdoFormat1)
        Me.grpFormat.Controls.Add(Me.rdoFormat0)
        Me.grpFormat.Location = New System.Drawing.Point(8, 108)
        Me.grpFormat.Name = "grpFormat"
        Me.grpFormat.Size = New System.Drawing.Size(192, 48)
        Me.grpFormat.TabIndex = 10
        Me.grpFormat.TabStop = False
        Me.grpFormat.Text = "Data Format"
        '
        'rdoFormat1
        '
        Me.rdoFormat1._SelectionColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.rdoFormat1.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoFormat1.Location = New System.Drawing.Point(100, 16)
        Me.rdoFormat1.Name = "rdoFormat1"
        Me.rdoFormat1.Size = New System.Drawing.Size(80, 24)
        Me.rdoFormat1.TabIndex = 11
        Me.rdoFormat1.TabStop = True
        Me.rdoFormat1.Text = "Ascii"
        Me.rdoFormat1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoFormat1.UseVisualStyleBackColor = True
        '
        'rdoFormat0
        '
        Me.rdoFormat0._SelectionColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.rdoFormat0.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoFormat0.Location = New System.Drawing.Point(12, 16)
        Me.rdoFormat0.Name = "rdoFormat0"
        Me.rdoFormat0.Size = New System.Drawing.Size(80, 24)
        Me.rdoFormat0.TabIndex = 10
        Me.rdoFormat0.TabStop = True
        Me.rdoFormat0.Text = "Binary"
        Me.rdoFormat0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoFormat0.UseVisualStyleBackColor = True
        '
        'lblTimeout
        '
        Me.lblTimeout._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblTimeout._Data.IsSettable = True
        Me.lblTimeout._Data.Maximum = 10000.0R
        Me.lblTimeout._Data.Minimum = 100.0R
        Me.lblTimeout._Data.Title = "通信タイムアウト時間入力[ms]"
        Me.lblTimeout._Data.Value = 5000
        Me.lblTimeout.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTimeout.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTimeout.ForeColor = System.Drawing.Color.Blue
        Me.lblTimeout.Location = New System.Drawing.Point(120, 168)
        Me.lblTimeout.Name = "lblTimeout"
        Me.lblTimeout.Size = New System.Drawing.Size(80, 24)
        Me.lblTimeout.TabIndex = 20
        Me.lblTimeout.Text = "5000"
        Me.lblTimeout.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMCFormat
        '
        Me.lblMCFormat._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblMCFormat._Data.IsSettable = True
        Me.lblMCFormat._Data.Maximum = 4.0R
        Me.lblMCFormat._Data.Minimum = 1.0R
        Me.lblMCFormat._Data.Title = "MCプロトコル形式入力"
        Me.lblMCFormat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMCFormat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMCFormat.ForeColor = System.Drawing.Color.Blue
        Me.lblMCFormat.Location = New System.Drawing.Point(168, 72)
        Me.lblMCFormat.Name = "lblMCFormat"
        Me.lblMCFormat.Size = New System.Drawing.Size(32, 24)
        Me.lblMCFormat.TabIndex = 2
        Me.lblMCFormat.Text = "0"
        Me.lblMCFormat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblProtocol
        '
        Me.lblProtocol._Title = "通信プロトコルを選択"
        Me.lblProtocol.BackColor = System.Drawing.Color.White
        Me.lblProtocol.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProtocol.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblProtocol.Location = New System.Drawing.Point(80, 40)
        Me.lblProtocol.Name = "lblProtocol"
        Me.lblProtocol.Size = New System.Drawing.Size(120, 24)
        Me.lblProtocol.TabIndex = 1
        Me.lblProtocol.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(72, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "MCプロトコル形式"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 174)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "通信Timeout[ms]"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Protocol"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "PLC Vender"
        '
        'tpgSetting
        '
        Me.tpgSetting.Controls.Add(Me.ucEther)
        Me.tpgSetting.Controls.Add(Me.ucSerial)
        Me.tpgSetting.Location = New System.Drawing.Point(4, 22)
        Me.tpgSetting.Name = "tpgSetting"
        Me.tpgSetting.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgSetting.Size = New System.Drawing.Size(272, 294)
        Me.tpgSetting.TabIndex = 1
        Me.tpgSetting.Text = "Setting"
        Me.tpgSetting.UseVisualStyleBackColor = True
        '
        'ucEther
        '
        Me.ucEther._Socket = 0
        Me.ucEther.Location = New System.Drawing.Point(4, 4)
        Me.ucEther.Name = "ucEther"
        Me.ucEther.Size = New System.Drawing.Size(264, 208)
        Me.ucEther.TabIndex = 0
        '
        'ucSerial
        '
        Me.ucSerial.Location = New System.Drawing.Point(4, 4)
        Me.ucSerial.Name = "ucSerial"
        Me.ucSerial.Size = New System.Drawing.Size(264, 208)
        Me.ucSerial.TabIndex = 1
        '
        'tpgDetail
        '
        Me.tpgDetail.Controls.Add(Me.grpDetail0)
        Me.tpgDetail.Controls.Add(Me.grpDetail1)
        Me.tpgDetail.Controls.Add(Me.grpDetail2)
        Me.tpgDetail.Controls.Add(Me.grpDetail3)
        Me.tpgDetail.Location = New System.Drawing.Point(4, 22)
        Me.tpgDetail.Name = "tpgDetail"
        Me.tpgDetail.Size = New System.Drawing.Size(272, 294)
        Me.tpgDetail.TabIndex = 2
        Me.tpgDetail.Text = "Detail"
        Me.tpgDetail.UseVisualStyleBackColor = True
        '
        'grpDetail0
        '
        Me.grpDetail0.Controls.Add(Me.btnMCDefault)
        Me.grpDetail0.Controls.Add(Me.lblMCCPU)
        Me.grpDetail0.Controls.Add(Me.rdoMCSum1)
        Me.grpDetail0.Controls.Add(Me.rdoMCSum0)
        Me.grpDetail0.Controls.Add(Me.lblMCC24)
        Me.grpDetail0.Controls.Add(Me.lblMCStn)
        Me.grpDetail0.Controls.Add(Me.lblMCIO)
        Me.grpDetail0.Controls.Add(Me.lblMCPC)
        Me.grpDetail0.Controls.Add(Me.lblMCNet)
        Me.grpDetail0.Controls.Add(Me.grpAccCPU)
        Me.grpDetail0.Controls.Add(Me.Label9)
        Me.grpDetail0.Controls.Add(Me.Label21)
        Me.grpDetail0.Controls.Add(Me.Label20)
        Me.grpDetail0.Controls.Add(Me.Label8)
        Me.grpDetail0.Controls.Add(Me.Label7)
        Me.grpDetail0.Controls.Add(Me.Label6)
        Me.grpDetail0.Controls.Add(Me.Label5)
        Me.grpDetail0.Location = New System.Drawing.Point(8, 8)
        Me.grpDetail0.Name = "grpDetail0"
        Me.grpDetail0.Size = New System.Drawing.Size(256, 280)
        Me.grpDetail0.TabIndex = 0
        Me.grpDetail0.TabStop = False
        Me.grpDetail0.Text = "MCプロトコル 詳細設定"
        '
        'btnMCDefault
        '
        Me.btnMCDefault.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMCDefault.Location = New System.Drawing.Point(148, 248)
        Me.btnMCDefault.Name = "btnMCDefault"
        Me.btnMCDefault.Size = New System.Drawing.Size(100, 24)
        Me.btnMCDefault.TabIndex = 18
        Me.btnMCDefault.Text = "Default (自局)"
        Me.btnMCDefault.UseVisualStyleBackColor = True
        '
        'lblMCCPU
        '
        Me.lblMCCPU._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblMCCPU._Data.IsSettable = True
        Me.lblMCCPU._Data.Maximum = 65535.0R
        Me.lblMCCPU._Data.Title = "CPU監視タイマ入力 [250ms単位]"
        Me.lblMCCPU._Data.Value = 20
        Me.lblMCCPU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMCCPU.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMCCPU.ForeColor = System.Drawing.Color.Blue
        Me.lblMCCPU.Location = New System.Drawing.Point(152, 188)
        Me.lblMCCPU.Name = "lblMCCPU"
        Me.lblMCCPU.Size = New System.Drawing.Size(60, 24)
        Me.lblMCCPU.TabIndex = 14
        Me.lblMCCPU.Text = "20"
        Me.lblMCCPU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rdoMCSum1
        '
        Me.rdoMCSum1._SelectionColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rdoMCSum1.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoMCSum1.Location = New System.Drawing.Point(104, 248)
        Me.rdoMCSum1.Name = "rdoMCSum1"
        Me.rdoMCSum1.Size = New System.Drawing.Size(28, 24)
        Me.rdoMCSum1.TabIndex = 17
        Me.rdoMCSum1.TabStop = True
        Me.rdoMCSum1.Text = "無"
        Me.rdoMCSum1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoMCSum1.UseVisualStyleBackColor = True
        '
        'rdoMCSum0
        '
        Me.rdoMCSum0._SelectionColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rdoMCSum0.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoMCSum0.Location = New System.Drawing.Point(72, 248)
        Me.rdoMCSum0.Name = "rdoMCSum0"
        Me.rdoMCSum0.Size = New System.Drawing.Size(28, 24)
        Me.rdoMCSum0.TabIndex = 16
        Me.rdoMCSum0.TabStop = True
        Me.rdoMCSum0.Text = "有"
        Me.rdoMCSum0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoMCSum0.UseVisualStyleBackColor = True
        '
        'lblMCC24
        '
        Me.lblMCC24._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblMCC24._Data.IsSettable = True
        Me.lblMCC24._Data.Maximum = 31.0R
        Me.lblMCC24._Data.Title = "C24局番号入力"
        Me.lblMCC24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMCC24.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMCC24.ForeColor = System.Drawing.Color.Blue
        Me.lblMCC24.Location = New System.Drawing.Point(152, 220)
        Me.lblMCC24.Name = "lblMCC24"
        Me.lblMCC24.Size = New System.Drawing.Size(60, 24)
        Me.lblMCC24.TabIndex = 15
        Me.lblMCC24.Text = "0"
        Me.lblMCC24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMCStn
        '
        Me.lblMCStn._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblMCStn._Data.IsSettable = True
        Me.lblMCStn._Data.Maximum = 31.0R
        Me.lblMCStn._Data.Title = "要求先ユニット局番号入力"
        Me.lblMCStn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMCStn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMCStn.ForeColor = System.Drawing.Color.Blue
        Me.lblMCStn.Location = New System.Drawing.Point(152, 160)
        Me.lblMCStn.Name = "lblMCStn"
        Me.lblMCStn.Size = New System.Drawing.Size(60, 24)
        Me.lblMCStn.TabIndex = 13
        Me.lblMCStn.Text = "0"
        Me.lblMCStn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMCIO
        '
        Me.lblMCIO._Data.DataType = CtrlLib.DevData.DatType.HEX16
        Me.lblMCIO._Data.IsSettable = True
        Me.lblMCIO._Data.Maximum = 1023.0R
        Me.lblMCIO._Data.Title = "要求先ユニットI/O番号入力"
        Me.lblMCIO._Data.Value = 1023
        Me.lblMCIO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMCIO.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMCIO.ForeColor = System.Drawing.Color.Blue
        Me.lblMCIO.Location = New System.Drawing.Point(152, 132)
        Me.lblMCIO.Name = "lblMCIO"
        Me.lblMCIO.Size = New System.Drawing.Size(60, 24)
        Me.lblMCIO.TabIndex = 12
        Me.lblMCIO.Text = "0x03FF"
        Me.lblMCIO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMCPC
        '
        Me.lblMCPC._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblMCPC._Data.IsSettable = True
        Me.lblMCPC._Data.Maximum = 255.0R
        Me.lblMCPC._Data.Title = "PC番号入力"
        Me.lblMCPC._Data.Value = 255
        Me.lblMCPC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMCPC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMCPC.ForeColor = System.Drawing.Color.Blue
        Me.lblMCPC.Location = New System.Drawing.Point(152, 104)
        Me.lblMCPC.Name = "lblMCPC"
        Me.lblMCPC.Size = New System.Drawing.Size(60, 24)
        Me.lblMCPC.TabIndex = 11
        Me.lblMCPC.Text = "255"
        Me.lblMCPC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMCNet
        '
        Me.lblMCNet._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblMCNet._Data.IsSettable = True
        Me.lblMCNet._Data.Maximum = 255.0R
        Me.lblMCNet._Data.Title = "ネットワーク番号入力"
        Me.lblMCNet.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMCNet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMCNet.ForeColor = System.Drawing.Color.Blue
        Me.lblMCNet.Location = New System.Drawing.Point(152, 76)
        Me.lblMCNet.Name = "lblMCNet"
        Me.lblMCNet.Size = New System.Drawing.Size(60, 24)
        Me.lblMCNet.TabIndex = 10
        Me.lblMCNet.Text = "0"
        Me.lblMCNet.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpAccCPU
        '
        Me.grpAccCPU.Controls.Add(Me.rdoMCCPU2)
        Me.grpAccCPU.Controls.Add(Me.rdoMCCPU1)
        Me.grpAccCPU.Controls.Add(Me.rdoMCCPU0)
        Me.grpAccCPU.Location = New System.Drawing.Point(8, 20)
        Me.grpAccCPU.Name = "grpAccCPU"
        Me.grpAccCPU.Size = New System.Drawing.Size(204, 48)
        Me.grpAccCPU.TabIndex = 0
        Me.grpAccCPU.TabStop = False
        Me.grpAccCPU.Text = "アクセス先CPU種別"
        '
        'rdoMCCPU2
        '
        Me.rdoMCCPU2._SelectionColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rdoMCCPU2.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoMCCPU2.Location = New System.Drawing.Point(136, 16)
        Me.rdoMCCPU2.Name = "rdoMCCPU2"
        Me.rdoMCCPU2.Size = New System.Drawing.Size(60, 24)
        Me.rdoMCCPU2.TabIndex = 2
        Me.rdoMCCPU2.TabStop = True
        Me.rdoMCCPU2.Text = "Other"
        Me.rdoMCCPU2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoMCCPU2.UseVisualStyleBackColor = True
        '
        'rdoMCCPU1
        '
        Me.rdoMCCPU1._SelectionColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rdoMCCPU1.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoMCCPU1.Location = New System.Drawing.Point(72, 16)
        Me.rdoMCCPU1.Name = "rdoMCCPU1"
        Me.rdoMCCPU1.Size = New System.Drawing.Size(60, 24)
        Me.rdoMCCPU1.TabIndex = 1
        Me.rdoMCCPU1.TabStop = True
        Me.rdoMCCPU1.Text = "A"
        Me.rdoMCCPU1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoMCCPU1.UseVisualStyleBackColor = True
        '
        'rdoMCCPU0
        '
        Me.rdoMCCPU0._SelectionColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rdoMCCPU0.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdoMCCPU0.Location = New System.Drawing.Point(8, 16)
        Me.rdoMCCPU0.Name = "rdoMCCPU0"
        Me.rdoMCCPU0.Size = New System.Drawing.Size(60, 24)
        Me.rdoMCCPU0.TabIndex = 0
        Me.rdoMCCPU0.TabStop = True
        Me.rdoMCCPU0.Text = "Q or L"
        Me.rdoMCCPU0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdoMCCPU0.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 194)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(131, 12)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "CPU監視タイマ(×250ms)"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(8, 254)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(62, 12)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "*サムチェック"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(8, 226)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(67, 12)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "*C24局番号"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 166)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(111, 12)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "要求先ユニット局番号"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 138)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(116, 12)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "要求先ユニットI/O番号"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 110)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 12)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "PC番号"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 82)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "ネットワーク番号"
        '
        'grpDetail1
        '
        Me.grpDetail1.Controls.Add(Me.btnFINSDefault)
        Me.grpDetail1.Controls.Add(Me.Label15)
        Me.grpDetail1.Controls.Add(Me.Label14)
        Me.grpDetail1.Controls.Add(Me.Label13)
        Me.grpDetail1.Controls.Add(Me.Label12)
        Me.grpDetail1.Controls.Add(Me.lblFINSResWait)
        Me.grpDetail1.Controls.Add(Me.lblFINSUnit)
        Me.grpDetail1.Controls.Add(Me.lblFINSDA2)
        Me.grpDetail1.Controls.Add(Me.lblFINSDA1)
        Me.grpDetail1.Controls.Add(Me.lblFINSDNA)
        Me.grpDetail1.Controls.Add(Me.Label11)
        Me.grpDetail1.Controls.Add(Me.Label10)
        Me.grpDetail1.Location = New System.Drawing.Point(8, 8)
        Me.grpDetail1.Name = "grpDetail1"
        Me.grpDetail1.Size = New System.Drawing.Size(256, 280)
        Me.grpDetail1.TabIndex = 100
        Me.grpDetail1.TabStop = False
        Me.grpDetail1.Text = "FINS 詳細設定"
        '
        'btnFINSDefault
        '
        Me.btnFINSDefault.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFINSDefault.Location = New System.Drawing.Point(144, 200)
        Me.btnFINSDefault.Name = "btnFINSDefault"
        Me.btnFINSDefault.Size = New System.Drawing.Size(100, 24)
        Me.btnFINSDefault.TabIndex = 105
        Me.btnFINSDefault.Text = "Default (自局)"
        Me.btnFINSDefault.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 174)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(61, 12)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "*Serialのみ"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 146)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(161, 12)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "*レスポンスウェイト時間(×10ms)"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(8, 118)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(97, 12)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "*接続先ユニットNo."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 78)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(134, 12)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "送信先ノードアドレス(DA2)"
        '
        'lblFINSResWait
        '
        Me.lblFINSResWait._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblFINSResWait._Data.IsSettable = True
        Me.lblFINSResWait._Data.Maximum = 15.0R
        Me.lblFINSResWait._Data.Title = "レスポンスウェイト時間入力 [10ms単位]"
        Me.lblFINSResWait.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFINSResWait.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFINSResWait.ForeColor = System.Drawing.Color.Blue
        Me.lblFINSResWait.Location = New System.Drawing.Point(184, 140)
        Me.lblFINSResWait.Name = "lblFINSResWait"
        Me.lblFINSResWait.Size = New System.Drawing.Size(60, 24)
        Me.lblFINSResWait.TabIndex = 104
        Me.lblFINSResWait.Text = "0"
        Me.lblFINSResWait.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFINSUnit
        '
        Me.lblFINSUnit._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblFINSUnit._Data.IsSettable = True
        Me.lblFINSUnit._Data.Maximum = 31.0R
        Me.lblFINSUnit._Data.Title = "接続先ユニットNo.入力"
        Me.lblFINSUnit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFINSUnit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFINSUnit.ForeColor = System.Drawing.Color.Blue
        Me.lblFINSUnit.Location = New System.Drawing.Point(184, 112)
        Me.lblFINSUnit.Name = "lblFINSUnit"
        Me.lblFINSUnit.Size = New System.Drawing.Size(60, 24)
        Me.lblFINSUnit.TabIndex = 103
        Me.lblFINSUnit.Text = "0"
        Me.lblFINSUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFINSDA2
        '
        Me.lblFINSDA2._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblFINSDA2._Data.IsSettable = True
        Me.lblFINSDA2._Data.Maximum = 254.0R
        Me.lblFINSDA2._Data.Title = "送信先ノードアドレス(DA2)入力"
        Me.lblFINSDA2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFINSDA2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFINSDA2.ForeColor = System.Drawing.Color.Blue
        Me.lblFINSDA2.Location = New System.Drawing.Point(184, 72)
        Me.lblFINSDA2.Name = "lblFINSDA2"
        Me.lblFINSDA2.Size = New System.Drawing.Size(60, 24)
        Me.lblFINSDA2.TabIndex = 102
        Me.lblFINSDA2.Text = "0"
        Me.lblFINSDA2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFINSDA1
        '
        Me.lblFINSDA1._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblFINSDA1._Data.IsSettable = True
        Me.lblFINSDA1._Data.Maximum = 254.0R
        Me.lblFINSDA1._Data.Title = "送信先ノードアドレス(DA1)入力"
        Me.lblFINSDA1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFINSDA1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFINSDA1.ForeColor = System.Drawing.Color.Blue
        Me.lblFINSDA1.Location = New System.Drawing.Point(184, 44)
        Me.lblFINSDA1.Name = "lblFINSDA1"
        Me.lblFINSDA1.Size = New System.Drawing.Size(60, 24)
        Me.lblFINSDA1.TabIndex = 101
        Me.lblFINSDA1.Text = "0"
        Me.lblFINSDA1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFINSDNA
        '
        Me.lblFINSDNA._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblFINSDNA._Data.IsSettable = True
        Me.lblFINSDNA._Data.Maximum = 127.0R
        Me.lblFINSDNA._Data.Title = "送信先ネットワークアドレス(DNA)入力"
        Me.lblFINSDNA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFINSDNA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFINSDNA.ForeColor = System.Drawing.Color.Blue
        Me.lblFINSDNA.Location = New System.Drawing.Point(184, 16)
        Me.lblFINSDNA.Name = "lblFINSDNA"
        Me.lblFINSDNA.Size = New System.Drawing.Size(60, 24)
        Me.lblFINSDNA.TabIndex = 100
        Me.lblFINSDNA.Text = "0"
        Me.lblFINSDNA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(134, 12)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "送信先ノードアドレス(DA1)"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(161, 12)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "送信先ネットワークアドレス(DNA)"
        '
        'grpDetail2
        '
        Me.grpDetail2.Location = New System.Drawing.Point(8, 8)
        Me.grpDetail2.Name = "grpDetail2"
        Me.grpDetail2.Size = New System.Drawing.Size(256, 280)
        Me.grpDetail2.TabIndex = 200
        Me.grpDetail2.TabStop = False
        Me.grpDetail2.Text = "上位リンク 詳細設定"
        '
        'grpDetail3
        '
        Me.grpDetail3.Controls.Add(Me.Label19)
        Me.grpDetail3.Controls.Add(Me.Label18)
        Me.grpDetail3.Controls.Add(Me.Label17)
        Me.grpDetail3.Controls.Add(Me.Label16)
        Me.grpDetail3.Controls.Add(Me.lblPCWait)
        Me.grpDetail3.Controls.Add(Me.lblPCStation)
        Me.grpDetail3.Controls.Add(Me.lblPCCPU)
        Me.grpDetail3.Location = New System.Drawing.Point(8, 8)
        Me.grpDetail3.Name = "grpDetail3"
        Me.grpDetail3.Size = New System.Drawing.Size(256, 280)
        Me.grpDetail3.TabIndex = 300
        Me.grpDetail3.TabStop = False
        Me.grpDetail3.Text = "パソコンリンク 詳細設定"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(8, 118)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(61, 12)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "*Serialのみ"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(8, 90)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 12)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "*応答待ち時間"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 62)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(71, 12)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "*Station番号"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 22)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(52, 12)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "CPU番号"
        '
        'lblPCWait
        '
        Me.lblPCWait._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblPCWait._Data.IsSettable = True
        Me.lblPCWait._Data.Maximum = 15.0R
        Me.lblPCWait._Data.Title = "応答時間入力"
        Me.lblPCWait.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPCWait.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPCWait.ForeColor = System.Drawing.Color.Blue
        Me.lblPCWait.Location = New System.Drawing.Point(140, 84)
        Me.lblPCWait.Name = "lblPCWait"
        Me.lblPCWait.Size = New System.Drawing.Size(60, 24)
        Me.lblPCWait.TabIndex = 302
        Me.lblPCWait.Text = "0"
        Me.lblPCWait.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPCStation
        '
        Me.lblPCStation._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblPCStation._Data.IsSettable = True
        Me.lblPCStation._Data.Maximum = 255.0R
        Me.lblPCStation._Data.Title = "Station番号入力"
        Me.lblPCStation.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPCStation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPCStation.ForeColor = System.Drawing.Color.Blue
        Me.lblPCStation.Location = New System.Drawing.Point(140, 56)
        Me.lblPCStation.Name = "lblPCStation"
        Me.lblPCStation.Size = New System.Drawing.Size(60, 24)
        Me.lblPCStation.TabIndex = 301
        Me.lblPCStation.Text = "0"
        Me.lblPCStation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPCCPU
        '
        Me.lblPCCPU._Data.DataType = CtrlLib.DevData.DatType.INT32
        Me.lblPCCPU._Data.IsSettable = True
        Me.lblPCCPU._Data.Maximum = 4.0R
        Me.lblPCCPU._Data.Minimum = 1.0R
        Me.lblPCCPU._Data.Title = "CPU番号入力"
        Me.lblPCCPU._Data.Value = 1
        Me.lblPCCPU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPCCPU.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPCCPU.ForeColor = System.Drawing.Color.Blue
        Me.lblPCCPU.Location = New System.Drawing.Point(140, 16)
        Me.lblPCCPU.Name = "lblPCCPU"
        Me.lblPCCPU.Size = New System.Drawing.Size(60, 24)
        Me.lblPCCPU.TabIndex = 300
        Me.lblPCCPU.Text = "1"
        Me.lblPCCPU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpFile
        '
        Me.grpFile.Controls.Add(Me.txtName)
        Me.grpFile.Location = New System.Drawing.Point(4, 328)
        Me.grpFile.Name = "grpFile"
        Me.grpFile.Size = New System.Drawing.Size(280, 44)
        Me.grpFile.TabIndex = 50
        Me.grpFile.TabStop = False
        Me.grpFile.Text = "設定名称"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(8, 16)
        Me.txtName.MaxLength = 32
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(264, 19)
        Me.txtName.TabIndex = 51
        '
        'btnCancel
        '
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(156, 380)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(120, 24)
        Me.btnCancel.TabIndex = 61
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOK.Location = New System.Drawing.Point(12, 380)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(120, 24)
        Me.btnOK.TabIndex = 60
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmSetupComm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(290, 411)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpFile)
        Me.Controls.Add(Me.tabSetup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetupComm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "通信設定"
        Me.tabSetup.ResumeLayout(False)
        Me.tpgProtocol.ResumeLayout(False)
        Me.tpgProtocol.PerformLayout()
        Me.grpFormat.ResumeLayout(False)
        Me.tpgSetting.ResumeLayout(False)
        Me.tpgDetail.ResumeLayout(False)
        Me.grpDetail0.ResumeLayout(False)
        Me.grpDetail0.PerformLayout()
        Me.grpAccCPU.ResumeLayout(False)
        Me.grpDetail1.ResumeLayout(False)
        Me.grpDetail1.PerformLayout()
        Me.grpDetail3.ResumeLayout(False)
        Me.grpDetail3.PerformLayout()
        Me.grpFile.ResumeLayout(False)
        Me.grpFile.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabSetup As System.Windows.Forms.TabControl
    Friend WithEvents tpgProtocol As System.Windows.Forms.TabPage
    Friend WithEvents tpgSetting As System.Windows.Forms.TabPage
    Friend WithEvents tpgDetail As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblProtocol As CtrlLib.ItemLabel
    Friend WithEvents lblMCFormat As CtrlLib.DataLabel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grpFormat As System.Windows.Forms.GroupBox
    Friend WithEvents rdoFormat1 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoFormat0 As CtrlLib.UnselectRadioButton
    Friend WithEvents ucEther As CtrlLib.Ether
    Friend WithEvents ucSerial As CtrlLib.Serial
    Friend WithEvents lblTimeout As CtrlLib.DataLabel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grpDetail3 As System.Windows.Forms.GroupBox
    Friend WithEvents grpDetail2 As System.Windows.Forms.GroupBox
    Friend WithEvents grpDetail1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpDetail0 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents grpAccCPU As System.Windows.Forms.GroupBox
    Friend WithEvents rdoMCCPU0 As CtrlLib.UnselectRadioButton
    Friend WithEvents lblMCCPU As CtrlLib.DataLabel
    Friend WithEvents lblMCStn As CtrlLib.DataLabel
    Friend WithEvents lblMCIO As CtrlLib.DataLabel
    Friend WithEvents lblMCPC As CtrlLib.DataLabel
    Friend WithEvents lblMCNet As CtrlLib.DataLabel
    Friend WithEvents rdoMCCPU2 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoMCCPU1 As CtrlLib.UnselectRadioButton
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblFINSResWait As CtrlLib.DataLabel
    Friend WithEvents lblFINSUnit As CtrlLib.DataLabel
    Friend WithEvents lblFINSDA2 As CtrlLib.DataLabel
    Friend WithEvents lblFINSDA1 As CtrlLib.DataLabel
    Friend WithEvents lblFINSDNA As CtrlLib.DataLabel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblPCWait As CtrlLib.DataLabel
    Friend WithEvents lblPCStation As CtrlLib.DataLabel
    Friend WithEvents lblPCCPU As CtrlLib.DataLabel
    Friend WithEvents btnMCDefault As CtrlLib.UnselectButton
    Friend WithEvents btnFINSDefault As CtrlLib.UnselectButton
    Friend WithEvents grpFile As System.Windows.Forms.GroupBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As CtrlLib.UnselectButton
    Friend WithEvents btnCancel As CtrlLib.UnselectButton
    Friend WithEvents lblVender As System.Windows.Forms.Label
    Friend WithEvents lblMCC24 As CtrlLib.DataLabel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents rdoMCSum1 As CtrlLib.UnselectRadioButton
    Friend WithEvents rdoMCSum0 As CtrlLib.UnselectRadioButton
    Friend WithEvents Label21 As System.Windows.Forms.Label
End Class
