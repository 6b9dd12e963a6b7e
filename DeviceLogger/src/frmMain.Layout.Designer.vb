Option Strict On
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.mnuApp = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFile0 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSep00 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFile1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFile2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFile3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSep01 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFile4 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdit0 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSep10 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEdit1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSep11 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEdit2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdit3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSep12 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEdit4 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSep13 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEdit5 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView0 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSep20 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuView2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView4 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView5 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSep21 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuView6 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView60 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView61 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView62 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView63 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView64 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView65 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTool = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTool0 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSep30 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuTool1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp0 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSep40 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHelp1 = New System.Windows.Forms.ToolStripMenuItem
        Me.stsApp = New System.Windows.Forms.StatusStrip
        Me.stsRun = New System.Windows.Forms.ToolStripStatusLabel
        Me.stsProcessing = New System.Windows.Forms.ToolStripStatusLabel
        Me.stsError = New System.Windows.Forms.ToolStripStatusLabel
        Me.stsIP = New System.Windows.Forms.ToolStripStatusLabel
        Me.stsPort = New System.Windows.Forms.ToolStripStatusLabel
        Me.stsComm = New System.Windows.Forms.ToolStripStatusLabel
        Me.tmrGraph = New System.Windows.Forms.Timer(Me.components)
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog
        Me.tmrKill = New System.Windows.Forms.Timer(Me.components)
        Me.pnlInfo = New System.Windows.Forms.Panel
        Me.dgvItem = New System.Windows.Forms.DataGridView
        Me.colNum = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDevice = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colView = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colColor = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblInterval = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlGraph = New System.Windows.Forms.Panel
        Me.scrRec = New System.Windows.Forms.HScrollBar
        Me.picGraph = New System.Windows.Forms.PictureBox
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblYMax = New CtrlLib.DataLabel
        Me.lblYMin = New CtrlLib.DataLabel
        Me.lblXAxis = New CtrlLib.ItemLabel
        Me.lblRecNum = New CtrlLib.DataLabel
        Me.mnuSep22 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuView7 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuApp.SuspendLayout()
        Me.stsApp.SuspendLayout()
        Me.pnlInfo.SuspendLayout()
        CType(Me.dgvItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGraph.SuspendLayout()
        CType(Me.picGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuApp
        '
        Me.mnuApp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuTool, Me.mnuHelp})
        Me.mnuApp.Location = New System.Drawing.Point(0, 0)
        Me.mnuApp.Name = "mnuApp"
        Me.mnuApp.Size = New System.Drawing.Size(632, 24)
        Me.mnuApp.TabIndex = 0
        Me.mnuApp.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile0, Me.mnuSep00, Me.mnuFile1, Me.mnuFile2, Me.mnuFile3, Me.mnuSep01, Me.mnuFile4})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(66, 20)
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'mnuFile0
        '
        Me.mnuFile0.Name = "mnuFile0"
        Me.mnuFile0.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuFile0.Size = New System.Drawing.Size(247, 22)
        Me.mnuFile0.Text = "新規(&N)"
        '
        'mnuSep00
        '
        Me.mnuSep00.Name = "mnuSep00"
        Me.mnuSep00.Size = New System.Drawing.Size(244, 6)
        '
        'mnuFile1
        '
        Me.mnuFile1.Name = "mnuFile1"
        Me.mnuFile1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuFile1.Size = New System.Drawing.Size(247, 22)
        Me.mnuFile1.Text = "開く(&O)..."
        '
        'mnuFile2
        '
        Me.mnuFile2.Name = "mnuFile2"
        Me.mnuFile2.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuFile2.Size = New System.Drawing.Size(247, 22)
        Me.mnuFile2.Text = "保存(&S)"
        '
        'mnuFile3
        '
        Me.mnuFile3.Name = "mnuFile3"
        Me.mnuFile3.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                        Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuFile3.Size = New System.Drawing.Size(247, 22)
        Me.mnuFile3.Text = "名前を付けて保存(&A)..."
        '
        'mnuSep01
        '
        Me.mnuSep01.Name = "mnuSep01"
        Me.mnuSep01.Size = New System.Drawing.Size(244, 6)
        '
        'mnuFile4
        '
        Me.mnuFile4.Name = "mnuFile4"
        Me.mnuFile4.Size = New System.Drawing.Size(247, 22)
        Me.mnuFile4.Text = "終了(&X)"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEdit0, Me.mnuSep10, Me.mnuEdit1, Me.mnuSep11, Me.mnuEdit2, Me.mnuEdit3, Me.mnuSep12, Me.mnuEdit4, Me.mnuSep13, Me.mnuEdit5})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(56, 20)
        Me.mnuEdit.Text = "編集(&E)"
        '
        'mnuEdit0
        '
        Me.mnuEdit0.Name = "mnuEdit0"
        Me.mnuEdit0.Size = New System.Drawing.Size(168, 22)
        Me.mnuEdit0.Text = "通信設定(&S)..."
        '
        'mnuSep10
        '
        Me.mnuSep10.Name = "mnuSep10"
        Me.mnuSep10.Size = New System.Drawing.Size(165, 6)
        '
        'mnuEdit1
        '
        Me.mnuEdit1.Name = "mnuEdit1"
        Me.mnuEdit1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnuEdit1.Size = New System.Drawing.Size(168, 22)
        Me.mnuEdit1.Text = "ログ設定(&L)..."
        '
        'mnuSep11
        '
        Me.mnuSep11.Name = "mnuSep11"
        Me.mnuSep11.Size = New System.Drawing.Size(165, 6)
        '
        'mnuEdit2
        '
        Me.mnuEdit2.Name = "mnuEdit2"
        Me.mnuEdit2.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuEdit2.Size = New System.Drawing.Size(168, 22)
        Me.mnuEdit2.Text = "実行(&R)"
        '
        'mnuEdit3
        '
        Me.mnuEdit3.Enabled = False
        Me.mnuEdit3.Name = "mnuEdit3"
        Me.mnuEdit3.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.mnuEdit3.Size = New System.Drawing.Size(168, 22)
        Me.mnuEdit3.Text = "停止(&S)"
        '
        'mnuSep12
        '
        Me.mnuSep12.Name = "mnuSep12"
        Me.mnuSep12.Size = New System.Drawing.Size(165, 6)
        '
        'mnuEdit4
        '
        Me.mnuEdit4.Name = "mnuEdit4"
        Me.mnuEdit4.Size = New System.Drawing.Size(168, 22)
        Me.mnuEdit4.Text = "通信テスト..."
        '
        'mnuSep13
        '
        Me.mnuSep13.Name = "mnuSep13"
        Me.mnuSep13.Size = New System.Drawing.Size(165, 6)
        '
        'mnuEdit5
        '
        Me.mnuEdit5.Name = "mnuEdit5"
        Me.mnuEdit5.Size = New System.Drawing.Size(168, 22)
        Me.mnuEdit5.Text = "ビットデータ検索..."
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuView0, Me.mnuView1, Me.mnuSep20, Me.mnuView2, Me.mnuView3, Me.mnuView4, Me.mnuView5, Me.mnuSep21, Me.mnuView6, Me.mnuSep22, Me.mnuView7})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(57, 20)
        Me.mnuView.Text = "表示(&V)"
        '
        'mnuView0
        '
        Me.mnuView0.Name = "mnuView0"
        Me.mnuView0.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.mnuView0.Size = New System.Drawing.Size(228, 22)
        Me.mnuView0.Text = "常に手前に表示(&T)"
        '
        'mnuView1
        '
        Me.mnuView1.Name = "mnuView1"
        Me.mnuView1.Size = New System.Drawing.Size(228, 22)
        Me.mnuView1.Text = "ステータスバー(&S)"
        '
        'mnuSep20
        '
        Me.mnuSep20.Name = "mnuSep20"
        Me.mnuSep20.Size = New System.Drawing.Size(225, 6)
        '
        'mnuView2
        '
        Me.mnuView2.Name = "mnuView2"
        Me.mnuView2.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.mnuView2.Size = New System.Drawing.Size(228, 22)
        Me.mnuView2.Text = "ウィンドウ 不透明(標準)"
        '
        'mnuView3
        '
        Me.mnuView3.Name = "mnuView3"
        Me.mnuView3.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuView3.Size = New System.Drawing.Size(228, 22)
        Me.mnuView3.Text = "ウィンドウ 濃"
        '
        'mnuView4
        '
        Me.mnuView4.Name = "mnuView4"
        Me.mnuView4.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.mnuView4.Size = New System.Drawing.Size(228, 22)
        Me.mnuView4.Text = "ウィンドウ 薄"
        '
        'mnuView5
        '
        Me.mnuView5.Name = "mnuView5"
        Me.mnuView5.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.mnuView5.Size = New System.Drawing.Size(228, 22)
        Me.mnuView5.Text = "ウィンドウ 透明"
        '
        'mnuSep21
        '
        Me.mnuSep21.Name = "mnuSep21"
        Me.mnuSep21.Size = New System.Drawing.Size(225, 6)
        '
        'mnuView6
        '
        Me.mnuView6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuView60, Me.mnuView61, Me.mnuView62, Me.mnuView63, Me.mnuView64, Me.mnuView65})
        Me.mnuView6.Name = "mnuView6"
        Me.mnuView6.Size = New System.Drawing.Size(228, 22)
        Me.mnuView6.Text = "ステータス表示項目"
        '
        'mnuView60
        '
        Me.mnuView60.Name = "mnuView60"
        Me.mnuView60.Size = New System.Drawing.Size(152, 22)
        Me.mnuView60.Text = "実行状態"
        '
        'mnuView61
        '
        Me.mnuView61.Name = "mnuView61"
        Me.mnuView61.Size = New System.Drawing.Size(152, 22)
        Me.mnuView61.Text = "通信処理時間"
        '
        'mnuView62
        '
        Me.mnuView62.Name = "mnuView62"
        Me.mnuView62.Size = New System.Drawing.Size(152, 22)
        Me.mnuView62.Text = "エラーコード"
        '
        'mnuView63
        '
        Me.mnuView63.Name = "mnuView63"
        Me.mnuView63.Size = New System.Drawing.Size(152, 22)
        Me.mnuView63.Text = "IPアドレス"
        '
        'mnuView64
        '
        Me.mnuView64.Name = "mnuView64"
        Me.mnuView64.Size = New System.Drawing.Size(152, 22)
        Me.mnuView64.Text = "通信ポート"
        '
        'mnuView65
        '
        Me.mnuView65.Name = "mnuView65"
        Me.mnuView65.Size = New System.Drawing.Size(152, 22)
        Me.mnuView65.Text = "通信設定"
        '
        'mnuTool
        '
        Me.mnuTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTool0, Me.mnuSep30, Me.mnuTool1})
        Me.mnuTool.Name = "mnuTool"
        Me.mnuTool.Size = New System.Drawing.Size(61, 20)
        Me.mnuTool.Text = "ツール(&T)"
        '
        'mnuTool0
        '
        Me.mnuTool0.Name = "mnuTool0"
        Me.mnuTool0.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                        Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnuTool0.Size = New System.Drawing.Size(212, 22)
        Me.mnuTool0.Text = "通信ログの保存"
        '
        'mnuSep30
        '
        Me.mnuSep30.Name = "mnuSep30"
        Me.mnuSep30.Size = New System.Drawing.Size(209, 6)
        '
        'mnuTool1
        '
        Me.mnuTool1.Name = "mnuTool1"
        Me.mnuTool1.Size = New System.Drawing.Size(212, 22)
        Me.mnuTool1.Text = "オプション(&O)..."
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp0, Me.mnuSep40, Me.mnuHelp1})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(62, 20)
        Me.mnuHelp.Text = "ヘルプ(&H)"
        '
        'mnuHelp0
        '
        Me.mnuHelp0.Name = "mnuHelp0"
        Me.mnuHelp0.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuHelp0.Size = New System.Drawing.Size(155, 22)
        Me.mnuHelp0.Text = "ヘルプ(&H)"
        '
        'mnuSep40
        '
        Me.mnuSep40.Name = "mnuSep40"
        Me.mnuSep40.Size = New System.Drawing.Size(152, 6)
        '
        'mnuHelp1
        '
        Me.mnuHelp1.Name = "mnuHelp1"
        Me.mnuHelp1.Size = New System.Drawing.Size(155, 22)
        Me.mnuHelp1.Text = "バージョン情報(&A)"
        '
        'stsApp
        '
        Me.stsApp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stsRun, Me.stsProcessing, Me.stsError, Me.stsIP, Me.stsPort, Me.stsComm})
        Me.stsApp.Location = New System.Drawing.Point(0, 431)
        Me.stsApp.Name = "stsApp"
        Me.stsApp.Size = New System.Drawing.Size(632, 22)
        Me.stsApp.TabIndex = 0
        Me.stsApp.Text = "StatusStrip1"
        '
        'stsRun
        '
        Me.stsRun.AutoSize = False
        Me.stsRun.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                        Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                        Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.stsRun.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.stsRun.DoubleClickEnabled = True
        Me.stsRun.Name = "stsRun"
        Me.stsRun.Size = New System.Drawing.Size(60, 17)
        Me.stsRun.Text = "停止中"
        '
        'stsProcessing
        '
        Me.stsProcessing.AutoSize = False
        Me.stsProcessing.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                        Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                        Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.stsProcessing.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.stsProcessing.DoubleClickEnabled = True
        Me.stsProcessing.Name = "stsProcessing"
        Me.stsProcessing.Size = New System.Drawing.Size(60, 17)
        Me.stsProcessing.Text = "---"
        '
        'stsError
        '
        Me.stsError.AutoSize = False
        Me.stsError.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                        Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                        Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.stsError.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.stsError.DoubleClickEnabled = True
        Me.stsError.Margin = New System.Windows.Forms.Padding(5, 3, 0, 2)
        Me.stsError.Name = "stsError"
        Me.stsError.Size = New System.Drawing.Size(130, 17)
        Me.stsError.Text = "Err Code: ---"
        Me.stsError.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stsIP
        '
        Me.stsIP.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                        Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                        Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.stsIP.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.stsIP.DoubleClickEnabled = True
        Me.stsIP.Margin = New System.Windows.Forms.Padding(5, 3, 0, 2)
        Me.stsIP.Name = "stsIP"
        Me.stsIP.Size = New System.Drawing.Size(103, 17)
        Me.stsIP.Text = "IP: 255.255.255.255"
        '
        'stsPort
        '
        Me.stsPort.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                        Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                        Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.stsPort.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.stsPort.DoubleClickEnabled = True
        Me.stsPort.Name = "stsPort"
        Me.stsPort.Size = New System.Drawing.Size(66, 17)
        Me.stsPort.Text = "Port: 65535"
        '
        'stsComm
        '
        Me.stsComm.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                        Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                        Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.stsComm.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.stsComm.DoubleClickEnabled = True
        Me.stsComm.Name = "stsComm"
        Me.stsComm.Size = New System.Drawing.Size(71, 17)
        Me.stsComm.Text = "115200,8,1,N"
        '
        'dlgOpen
        '
        Me.dlgOpen.Filter = "Device Logger用設定ファイル(*.dls)|*.dls|ログファイル(*.csv)|*.csv"
        Me.dlgOpen.Title = "ファイルを開く"
        '
        'dlgSave
        '
        Me.dlgSave.Filter = "Device Logger用設定ファイル(*.dls)|*.dls"
        Me.dlgSave.Title = "ファイルの保存"
        '
        'pnlInfo
        '
        Me.pnlInfo.Controls.Add(Me.dgvItem)
        Me.pnlInfo.Controls.Add(Me.lblInterval)
        Me.pnlInfo.Controls.Add(Me.Label1)
        Me.pnlInfo.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlInfo.Location = New System.Drawing.Point(0, 24)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(160, 407)
        Me.pnlInfo.TabIndex = 0
        '
        'dgvItem
        '
        Me.dgvItem.AllowUserToAddRows = False
        Me.dgvItem.AllowUserToDeleteRows = False
        dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle1.Font = New System.Drawing.Font(__FONT_NAME, 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvItem.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1
        Me.dgvItem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvItem.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNum, Me.colDevice, Me.colView, Me.colColor})
        Me.dgvItem.Location = New System.Drawing.Point(4, 28)
        Me.dgvItem.Name = "dgvItem"
        Me.dgvItem.RowHeadersVisible = False
        Me.dgvItem.RowTemplate.Height = 24
        Me.dgvItem.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvItem.Size = New System.Drawing.Size(152, 376)
        Me.dgvItem.TabIndex = 1
        '
        'colNum
        '
        dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colNum.DefaultCellStyle = dataGridViewCellStyle2
        Me.colNum.HeaderText = ""
        Me.colNum.Name = "colNum"
        Me.colNum.ReadOnly = True
        Me.colNum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNum.Width = 20
        '
        'colDevice
        '
        dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDevice.DefaultCellStyle = dataGridViewCellStyle3
        Me.colDevice.HeaderText = "Device"
        Me.colDevice.Name = "colDevice"
        Me.colDevice.ReadOnly = True
        Me.colDevice.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDevice.Width = 60
        '
        'colView
        '
        Me.colView.HeaderText = ""
        Me.colView.MinimumWidth = 20
        Me.colView.Name = "colView"
        Me.colView.Width = 24
        '
        'colColor
        '
        Me.colColor.HeaderText = ""
        Me.colColor.MinimumWidth = 20
        Me.colColor.Name = "colColor"
        Me.colColor.ReadOnly = True
        Me.colColor.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colColor.Width = 24
        '
        'lblInterval
        '
        Me.lblInterval.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInterval.Location = New System.Drawing.Point(104, 4)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(52, 20)
        Me.lblInterval.TabIndex = 0
        Me.lblInterval.Text = "1000"
        Me.lblInterval.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "保存の間隔 [ms]"
        '
        'pnlGraph
        '
        Me.pnlGraph.Controls.Add(Me.lblYMax)
        Me.pnlGraph.Controls.Add(Me.lblYMin)
        Me.pnlGraph.Controls.Add(Me.lblXAxis)
        Me.pnlGraph.Controls.Add(Me.scrRec)
        Me.pnlGraph.Controls.Add(Me.lblRecNum)
        Me.pnlGraph.Controls.Add(Me.picGraph)
        Me.pnlGraph.Controls.Add(Me.txtPath)
        Me.pnlGraph.Controls.Add(Me.Label3)
        Me.pnlGraph.Controls.Add(Me.Label5)
        Me.pnlGraph.Controls.Add(Me.Label4)
        Me.pnlGraph.Controls.Add(Me.Label2)
        Me.pnlGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGraph.Location = New System.Drawing.Point(160, 24)
        Me.pnlGraph.Name = "pnlGraph"
        Me.pnlGraph.Size = New System.Drawing.Size(472, 407)
        Me.pnlGraph.TabIndex = 0
        '
        'scrRec
        '
        Me.scrRec.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.scrRec.Enabled = False
        Me.scrRec.Location = New System.Drawing.Point(228, 385)
        Me.scrRec.Name = "scrRec"
        Me.scrRec.Size = New System.Drawing.Size(240, 20)
        Me.scrRec.TabIndex = 15
        '
        'picGraph
        '
        Me.picGraph.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picGraph.Location = New System.Drawing.Point(0, 28)
        Me.picGraph.Name = "picGraph"
        Me.picGraph.Size = New System.Drawing.Size(468, 356)
        Me.picGraph.TabIndex = 2
        Me.picGraph.TabStop = False
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(200, 5)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.Size = New System.Drawing.Size(268, 19)
        Me.txtPath.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(140, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "ログファイル"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(76, 389)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Y軸"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 389)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "X軸"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "レコード数"
        '
        'lblYMax
        '
        Me.lblYMax._Data.DataType = Global.CtrlLib.DevData.DatType.INT32
        Me.lblYMax._Data.IsSettable = True
        Me.lblYMax._Data.Maximum = 2147483647.0R
        Me.lblYMax._Data.Minimum = 1.0R
        Me.lblYMax._Data.Title = "Y軸 最大値"
        Me.lblYMax._Data.Value = 4000
        Me.lblYMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblYMax.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYMax.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblYMax.ForeColor = System.Drawing.Color.Blue
        Me.lblYMax.Location = New System.Drawing.Point(164, 385)
        Me.lblYMax.Name = "lblYMax"
        Me.lblYMax.Size = New System.Drawing.Size(60, 20)
        Me.lblYMax.TabIndex = 14
        Me.lblYMax.Text = "4000"
        Me.lblYMax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblYMin
        '
        Me.lblYMin._Data.DataType = Global.CtrlLib.DevData.DatType.INT32
        Me.lblYMin._Data.IsSettable = True
        Me.lblYMin._Data.Maximum = 3999.0R
        Me.lblYMin._Data.Minimum = -2147483648.0R
        Me.lblYMin._Data.Title = "Y軸 最小値"
        Me.lblYMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblYMin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYMin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblYMin.ForeColor = System.Drawing.Color.Blue
        Me.lblYMin.Location = New System.Drawing.Point(104, 385)
        Me.lblYMin.Name = "lblYMin"
        Me.lblYMin.Size = New System.Drawing.Size(60, 20)
        Me.lblYMin.TabIndex = 13
        Me.lblYMin.Text = "0"
        Me.lblYMin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXAxis
        '
        Me.lblXAxis._Item = New String(6) {"1", "2", "5", "10", "20", "50", "100"}
        Me.lblXAxis._SelectedIndex = 2
        Me.lblXAxis._Title = "X軸設定 *目盛りあたりの描画点数"
        Me.lblXAxis.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblXAxis.BackColor = System.Drawing.SystemColors.Window
        Me.lblXAxis.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblXAxis.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblXAxis.Location = New System.Drawing.Point(28, 385)
        Me.lblXAxis.Name = "lblXAxis"
        Me.lblXAxis.Size = New System.Drawing.Size(40, 20)
        Me.lblXAxis.TabIndex = 12
        Me.lblXAxis.Text = "5"
        Me.lblXAxis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRecNum
        '
        Me.lblRecNum._Data.DataType = Global.CtrlLib.DevData.DatType.INT32
        Me.lblRecNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecNum.Location = New System.Drawing.Point(56, 4)
        Me.lblRecNum.Name = "lblRecNum"
        Me.lblRecNum.Size = New System.Drawing.Size(72, 20)
        Me.lblRecNum.TabIndex = 10
        Me.lblRecNum.Text = "0"
        Me.lblRecNum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mnuSep22
        '
        Me.mnuSep22.Name = "mnuSep22"
        Me.mnuSep22.Size = New System.Drawing.Size(225, 6)
        '
        'mnuView7
        '
        Me.mnuView7.Name = "mnuView7"
        Me.mnuView7.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuView7.Size = New System.Drawing.Size(228, 22)
        Me.mnuView7.Text = "凡例"
        '
        'frmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(632, 453)
        Me.Controls.Add(Me.pnlGraph)
        Me.Controls.Add(Me.pnlInfo)
        Me.Controls.Add(Me.stsApp)
        Me.Controls.Add(Me.mnuApp)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(300, 180)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Device Logger"
        Me.mnuApp.ResumeLayout(False)
        Me.mnuApp.PerformLayout()
        Me.stsApp.ResumeLayout(False)
        Me.stsApp.PerformLayout()
        Me.pnlInfo.ResumeLayout(False)
        Me.pnlInfo.PerformLayout()
        CType(Me.dgvItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGraph.ResumeLayout(False)
        Me.pnlGraph.PerformLayout()
        CType(Me.picGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
