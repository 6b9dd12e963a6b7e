<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInputText2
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim MatchInformation1 As CtrlLib.MatchInformation = New CtrlLib.MatchInformation
        Dim MatchInformation2 As CtrlLib.MatchInformation = New CtrlLib.MatchInformation
        Dim MatchInformation3 As CtrlLib.MatchInformation = New CtrlLib.MatchInformation
        Dim MatchInformation4 As CtrlLib.MatchInformation = New CtrlLib.MatchInformation
        Me.grpChar = New System.Windows.Forms.GroupBox
        Me.btnCapsLock = New CtrlLib.ColorButton
        Me.btnShiftR = New CtrlLib.ColorButton
        Me.btnCtrl = New CtrlLib.ColorButton
        Me.btnShiftL = New CtrlLib.ColorButton
        Me.btnCancel = New CtrlLib.UnselectButton
        Me.btnChar47 = New CtrlLib.UnselectButton
        Me.btnEx2 = New CtrlLib.UnselectButton
        Me.btnChar46 = New CtrlLib.UnselectButton
        Me.btnChar45 = New CtrlLib.UnselectButton
        Me.btnChar44 = New CtrlLib.UnselectButton
        Me.btnChar43 = New CtrlLib.UnselectButton
        Me.btnChar42 = New CtrlLib.UnselectButton
        Me.btnChar41 = New CtrlLib.UnselectButton
        Me.btnChar40 = New CtrlLib.UnselectButton
        Me.btnChar39 = New CtrlLib.UnselectButton
        Me.btnEx1 = New CtrlLib.UnselectButton
        Me.btnChar38 = New CtrlLib.UnselectButton
        Me.btnChar37 = New CtrlLib.UnselectButton
        Me.btnChar36 = New CtrlLib.UnselectButton
        Me.btnChar26 = New CtrlLib.UnselectButton
        Me.btnChar35 = New CtrlLib.UnselectButton
        Me.btnChar34 = New CtrlLib.UnselectButton
        Me.btnChar33 = New CtrlLib.UnselectButton
        Me.btnChar32 = New CtrlLib.UnselectButton
        Me.btnChar31 = New CtrlLib.UnselectButton
        Me.btnChar30 = New CtrlLib.UnselectButton
        Me.btnChar29 = New CtrlLib.UnselectButton
        Me.btnChar28 = New CtrlLib.UnselectButton
        Me.btnChar27 = New CtrlLib.UnselectButton
        Me.btnChar25 = New CtrlLib.UnselectButton
        Me.btnChar24 = New CtrlLib.UnselectButton
        Me.btnChar23 = New CtrlLib.UnselectButton
        Me.btnChar22 = New CtrlLib.UnselectButton
        Me.btnChar21 = New CtrlLib.UnselectButton
        Me.btnChar20 = New CtrlLib.UnselectButton
        Me.btnChar19 = New CtrlLib.UnselectButton
        Me.btnChar18 = New CtrlLib.UnselectButton
        Me.btnChar17 = New CtrlLib.UnselectButton
        Me.btnChar16 = New CtrlLib.UnselectButton
        Me.btnChar15 = New CtrlLib.UnselectButton
        Me.btnChar14 = New CtrlLib.UnselectButton
        Me.btnChar13 = New CtrlLib.UnselectButton
        Me.btnChar12 = New CtrlLib.UnselectButton
        Me.btnChar11 = New CtrlLib.UnselectButton
        Me.btnChar10 = New CtrlLib.UnselectButton
        Me.btnChar9 = New CtrlLib.UnselectButton
        Me.btnChar8 = New CtrlLib.UnselectButton
        Me.btnChar7 = New CtrlLib.UnselectButton
        Me.btnChar6 = New CtrlLib.UnselectButton
        Me.btnChar5 = New CtrlLib.UnselectButton
        Me.btnChar4 = New CtrlLib.UnselectButton
        Me.btnChar3 = New CtrlLib.UnselectButton
        Me.btnChar2 = New CtrlLib.UnselectButton
        Me.btnChar1 = New CtrlLib.UnselectButton
        Me.btnChar48 = New CtrlLib.UnselectButton
        Me.btnClear = New CtrlLib.UnselectButton
        Me.btnEx7 = New CtrlLib.UnselectButton
        Me.btnEx6 = New CtrlLib.UnselectButton
        Me.btnEx5 = New CtrlLib.UnselectButton
        Me.btnEx4 = New CtrlLib.UnselectButton
        Me.btnEx3 = New CtrlLib.UnselectButton
        Me.btnEx0 = New CtrlLib.UnselectButton
        Me.btnChar0 = New CtrlLib.UnselectButton
        Me.grpData = New System.Windows.Forms.GroupBox
        Me.txtNewData = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblCurrentData = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tmrCaps = New System.Windows.Forms.Timer(Me.components)
        Me.grpChar.SuspendLayout()
        Me.grpData.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpChar
        '
        Me.grpChar.Controls.Add(Me.btnCapsLock)
        Me.grpChar.Controls.Add(Me.btnShiftR)
        Me.grpChar.Controls.Add(Me.btnCtrl)
        Me.grpChar.Controls.Add(Me.btnShiftL)
        Me.grpChar.Controls.Add(Me.btnCancel)
        Me.grpChar.Controls.Add(Me.btnChar47)
        Me.grpChar.Controls.Add(Me.btnEx2)
        Me.grpChar.Controls.Add(Me.btnChar46)
        Me.grpChar.Controls.Add(Me.btnChar45)
        Me.grpChar.Controls.Add(Me.btnChar44)
        Me.grpChar.Controls.Add(Me.btnChar43)
        Me.grpChar.Controls.Add(Me.btnChar42)
        Me.grpChar.Controls.Add(Me.btnChar41)
        Me.grpChar.Controls.Add(Me.btnChar40)
        Me.grpChar.Controls.Add(Me.btnChar39)
        Me.grpChar.Controls.Add(Me.btnEx1)
        Me.grpChar.Controls.Add(Me.btnChar38)
        Me.grpChar.Controls.Add(Me.btnChar37)
        Me.grpChar.Controls.Add(Me.btnChar36)
        Me.grpChar.Controls.Add(Me.btnChar26)
        Me.grpChar.Controls.Add(Me.btnChar35)
        Me.grpChar.Controls.Add(Me.btnChar34)
        Me.grpChar.Controls.Add(Me.btnChar33)
        Me.grpChar.Controls.Add(Me.btnChar32)
        Me.grpChar.Controls.Add(Me.btnChar31)
        Me.grpChar.Controls.Add(Me.btnChar30)
        Me.grpChar.Controls.Add(Me.btnChar29)
        Me.grpChar.Controls.Add(Me.btnChar28)
        Me.grpChar.Controls.Add(Me.btnChar27)
        Me.grpChar.Controls.Add(Me.btnChar25)
        Me.grpChar.Controls.Add(Me.btnChar24)
        Me.grpChar.Controls.Add(Me.btnChar23)
        Me.grpChar.Controls.Add(Me.btnChar22)
        Me.grpChar.Controls.Add(Me.btnChar21)
        Me.grpChar.Controls.Add(Me.btnChar20)
        Me.grpChar.Controls.Add(Me.btnChar19)
        Me.grpChar.Controls.Add(Me.btnChar18)
        Me.grpChar.Controls.Add(Me.btnChar17)
        Me.grpChar.Controls.Add(Me.btnChar16)
        Me.grpChar.Controls.Add(Me.btnChar15)
        Me.grpChar.Controls.Add(Me.btnChar14)
        Me.grpChar.Controls.Add(Me.btnChar13)
        Me.grpChar.Controls.Add(Me.btnChar12)
        Me.grpChar.Controls.Add(Me.btnChar11)
        Me.grpChar.Controls.Add(Me.btnChar10)
        Me.grpChar.Controls.Add(Me.btnChar9)
        Me.grpChar.Controls.Add(Me.btnChar8)
        Me.grpChar.Controls.Add(Me.btnChar7)
        Me.grpChar.Controls.Add(Me.btnChar6)
        Me.grpChar.Controls.Add(Me.btnChar5)
        Me.grpChar.Controls.Add(Me.btnChar4)
        Me.grpChar.Controls.Add(Me.btnChar3)
        Me.grpChar.Controls.Add(Me.btnChar2)
        Me.grpChar.Controls.Add(Me.btnChar1)
        Me.grpChar.Controls.Add(Me.btnChar48)
        Me.grpChar.Controls.Add(Me.btnClear)
        Me.grpChar.Controls.Add(Me.btnEx7)
        Me.grpChar.Controls.Add(Me.btnEx6)
        Me.grpChar.Controls.Add(Me.btnEx5)
        Me.grpChar.Controls.Add(Me.btnEx4)
        Me.grpChar.Controls.Add(Me.btnEx3)
        Me.grpChar.Controls.Add(Me.btnEx0)
        Me.grpChar.Controls.Add(Me.btnChar0)
        Me.grpChar.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpChar.Location = New System.Drawing.Point(8, 76)
        Me.grpChar.Name = "grpChar"
        Me.grpChar.Size = New System.Drawing.Size(676, 186)
        Me.grpChar.TabIndex = 2
        Me.grpChar.TabStop = False
        '
        'btnCapsLock
        '
        MatchInformation1.BackColor = System.Drawing.Color.LightGreen
        MatchInformation1.Text = "Caps Lock"
        MatchInformation1.Value = 1
        Me.btnCapsLock._StateCondition.JudgeInfo.Add(MatchInformation1)
        Me.btnCapsLock._StateCondition.Text = "Caps Lock"
        Me.btnCapsLock._StateCondition.Use = True
        Me.btnCapsLock._StateCondition.ValueType = CtrlLib.ValueCompare.DataType.INT32
        Me.btnCapsLock.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCapsLock.Location = New System.Drawing.Point(8, 48)
        Me.btnCapsLock.Name = "btnCapsLock"
        Me.btnCapsLock.Size = New System.Drawing.Size(56, 64)
        Me.btnCapsLock.TabIndex = 15
        Me.btnCapsLock.UseVisualStyleBackColor = False
        '
        'btnShiftR
        '
        MatchInformation2.BackColor = System.Drawing.Color.LightGreen
        MatchInformation2.Text = "Shift"
        MatchInformation2.Value = 1
        Me.btnShiftR._StateCondition.JudgeInfo.Add(MatchInformation2)
        Me.btnShiftR._StateCondition.Text = "Shift"
        Me.btnShiftR._StateCondition.Use = True
        Me.btnShiftR._StateCondition.ValueType = CtrlLib.ValueCompare.DataType.INT32
        Me.btnShiftR.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnShiftR.Location = New System.Drawing.Point(536, 112)
        Me.btnShiftR.Name = "btnShiftR"
        Me.btnShiftR.Size = New System.Drawing.Size(132, 32)
        Me.btnShiftR.TabIndex = 53
        Me.btnShiftR.UseVisualStyleBackColor = False
        '
        'btnCtrl
        '
        MatchInformation3.BackColor = System.Drawing.Color.LightGreen
        MatchInformation3.Text = "Ctrl"
        MatchInformation3.Value = 1
        Me.btnCtrl._StateCondition.JudgeInfo.Add(MatchInformation3)
        Me.btnCtrl._StateCondition.Text = "Ctrl"
        Me.btnCtrl._StateCondition.Use = True
        Me.btnCtrl._StateCondition.ValueType = CtrlLib.ValueCompare.DataType.INT32
        Me.btnCtrl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCtrl.Location = New System.Drawing.Point(8, 144)
        Me.btnCtrl.Name = "btnCtrl"
        Me.btnCtrl.Size = New System.Drawing.Size(88, 32)
        Me.btnCtrl.TabIndex = 54
        Me.btnCtrl.UseVisualStyleBackColor = False
        '
        'btnShiftL
        '
        MatchInformation4.BackColor = System.Drawing.Color.LightGreen
        MatchInformation4.Text = "Shift"
        MatchInformation4.Value = 1
        Me.btnShiftL._StateCondition.JudgeInfo.Add(MatchInformation4)
        Me.btnShiftL._StateCondition.Text = "Shift"
        Me.btnShiftL._StateCondition.Use = True
        Me.btnShiftL._StateCondition.ValueType = CtrlLib.ValueCompare.DataType.INT32
        Me.btnShiftL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnShiftL.Location = New System.Drawing.Point(8, 112)
        Me.btnShiftL.Name = "btnShiftL"
        Me.btnShiftL.Size = New System.Drawing.Size(88, 32)
        Me.btnShiftL.TabIndex = 41
        Me.btnShiftL.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.Location = New System.Drawing.Point(568, 144)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 32)
        Me.btnCancel.TabIndex = 62
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnChar47
        '
        Me.btnChar47.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar47.Location = New System.Drawing.Point(496, 112)
        Me.btnChar47.Name = "btnChar47"
        Me.btnChar47.Size = New System.Drawing.Size(40, 32)
        Me.btnChar47.TabIndex = 52
        Me.btnChar47.Text = "\"
        Me.btnChar47.UseVisualStyleBackColor = True
        '
        'btnEx2
        '
        Me.btnEx2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEx2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEx2.Location = New System.Drawing.Point(552, 48)
        Me.btnEx2.Name = "btnEx2"
        Me.btnEx2.Size = New System.Drawing.Size(116, 64)
        Me.btnEx2.TabIndex = 28
        Me.btnEx2.Text = "Enter"
        Me.btnEx2.UseVisualStyleBackColor = True
        '
        'btnChar46
        '
        Me.btnChar46.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar46.Location = New System.Drawing.Point(456, 112)
        Me.btnChar46.Name = "btnChar46"
        Me.btnChar46.Size = New System.Drawing.Size(40, 32)
        Me.btnChar46.TabIndex = 51
        Me.btnChar46.Text = "/"
        Me.btnChar46.UseVisualStyleBackColor = True
        '
        'btnChar45
        '
        Me.btnChar45.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar45.Location = New System.Drawing.Point(416, 112)
        Me.btnChar45.Name = "btnChar45"
        Me.btnChar45.Size = New System.Drawing.Size(40, 32)
        Me.btnChar45.TabIndex = 50
        Me.btnChar45.Text = "."
        Me.btnChar45.UseVisualStyleBackColor = True
        '
        'btnChar44
        '
        Me.btnChar44.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar44.Location = New System.Drawing.Point(376, 112)
        Me.btnChar44.Name = "btnChar44"
        Me.btnChar44.Size = New System.Drawing.Size(40, 32)
        Me.btnChar44.TabIndex = 49
        Me.btnChar44.Text = ","
        Me.btnChar44.UseVisualStyleBackColor = True
        '
        'btnChar43
        '
        Me.btnChar43.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar43.Location = New System.Drawing.Point(512, 80)
        Me.btnChar43.Name = "btnChar43"
        Me.btnChar43.Size = New System.Drawing.Size(40, 32)
        Me.btnChar43.TabIndex = 40
        Me.btnChar43.Text = "]"
        Me.btnChar43.UseVisualStyleBackColor = True
        '
        'btnChar42
        '
        Me.btnChar42.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar42.Location = New System.Drawing.Point(472, 80)
        Me.btnChar42.Name = "btnChar42"
        Me.btnChar42.Size = New System.Drawing.Size(40, 32)
        Me.btnChar42.TabIndex = 39
        Me.btnChar42.Text = ":"
        Me.btnChar42.UseVisualStyleBackColor = True
        '
        'btnChar41
        '
        Me.btnChar41.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar41.Location = New System.Drawing.Point(432, 80)
        Me.btnChar41.Name = "btnChar41"
        Me.btnChar41.Size = New System.Drawing.Size(40, 32)
        Me.btnChar41.TabIndex = 38
        Me.btnChar41.Text = ";"
        Me.btnChar41.UseVisualStyleBackColor = True
        '
        'btnChar40
        '
        Me.btnChar40.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar40.Location = New System.Drawing.Point(504, 48)
        Me.btnChar40.Name = "btnChar40"
        Me.btnChar40.Size = New System.Drawing.Size(40, 32)
        Me.btnChar40.TabIndex = 27
        Me.btnChar40.Text = "["
        Me.btnChar40.UseVisualStyleBackColor = True
        '
        'btnChar39
        '
        Me.btnChar39.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar39.Location = New System.Drawing.Point(464, 48)
        Me.btnChar39.Name = "btnChar39"
        Me.btnChar39.Size = New System.Drawing.Size(40, 32)
        Me.btnChar39.TabIndex = 26
        Me.btnChar39.Text = "@"
        Me.btnChar39.UseVisualStyleBackColor = True
        '
        'btnEx1
        '
        Me.btnEx1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEx1.Location = New System.Drawing.Point(560, 16)
        Me.btnEx1.Name = "btnEx1"
        Me.btnEx1.Size = New System.Drawing.Size(108, 32)
        Me.btnEx1.TabIndex = 14
        Me.btnEx1.Text = "Back Space"
        Me.btnEx1.UseVisualStyleBackColor = True
        '
        'btnChar38
        '
        Me.btnChar38.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar38.Location = New System.Drawing.Point(520, 16)
        Me.btnChar38.Name = "btnChar38"
        Me.btnChar38.Size = New System.Drawing.Size(40, 32)
        Me.btnChar38.TabIndex = 13
        Me.btnChar38.Text = "\"
        Me.btnChar38.UseVisualStyleBackColor = True
        '
        'btnChar37
        '
        Me.btnChar37.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar37.Location = New System.Drawing.Point(480, 16)
        Me.btnChar37.Name = "btnChar37"
        Me.btnChar37.Size = New System.Drawing.Size(40, 32)
        Me.btnChar37.TabIndex = 12
        Me.btnChar37.Text = "^"
        Me.btnChar37.UseVisualStyleBackColor = True
        '
        'btnChar36
        '
        Me.btnChar36.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar36.Location = New System.Drawing.Point(440, 16)
        Me.btnChar36.Name = "btnChar36"
        Me.btnChar36.Size = New System.Drawing.Size(40, 32)
        Me.btnChar36.TabIndex = 11
        Me.btnChar36.Text = "-"
        Me.btnChar36.UseVisualStyleBackColor = True
        '
        'btnChar26
        '
        Me.btnChar26.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar26.Location = New System.Drawing.Point(400, 16)
        Me.btnChar26.Name = "btnChar26"
        Me.btnChar26.Size = New System.Drawing.Size(40, 32)
        Me.btnChar26.TabIndex = 10
        Me.btnChar26.Text = "0"
        Me.btnChar26.UseVisualStyleBackColor = True
        '
        'btnChar35
        '
        Me.btnChar35.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar35.Location = New System.Drawing.Point(360, 16)
        Me.btnChar35.Name = "btnChar35"
        Me.btnChar35.Size = New System.Drawing.Size(40, 32)
        Me.btnChar35.TabIndex = 9
        Me.btnChar35.Text = "9"
        Me.btnChar35.UseVisualStyleBackColor = True
        '
        'btnChar34
        '
        Me.btnChar34.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar34.Location = New System.Drawing.Point(320, 16)
        Me.btnChar34.Name = "btnChar34"
        Me.btnChar34.Size = New System.Drawing.Size(40, 32)
        Me.btnChar34.TabIndex = 8
        Me.btnChar34.Text = "8"
        Me.btnChar34.UseVisualStyleBackColor = True
        '
        'btnChar33
        '
        Me.btnChar33.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar33.Location = New System.Drawing.Point(280, 16)
        Me.btnChar33.Name = "btnChar33"
        Me.btnChar33.Size = New System.Drawing.Size(40, 32)
        Me.btnChar33.TabIndex = 7
        Me.btnChar33.Text = "7"
        Me.btnChar33.UseVisualStyleBackColor = True
        '
        'btnChar32
        '
        Me.btnChar32.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar32.Location = New System.Drawing.Point(240, 16)
        Me.btnChar32.Name = "btnChar32"
        Me.btnChar32.Size = New System.Drawing.Size(40, 32)
        Me.btnChar32.TabIndex = 6
        Me.btnChar32.Text = "6"
        Me.btnChar32.UseVisualStyleBackColor = True
        '
        'btnChar31
        '
        Me.btnChar31.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar31.Location = New System.Drawing.Point(200, 16)
        Me.btnChar31.Name = "btnChar31"
        Me.btnChar31.Size = New System.Drawing.Size(40, 32)
        Me.btnChar31.TabIndex = 5
        Me.btnChar31.Text = "5"
        Me.btnChar31.UseVisualStyleBackColor = True
        '
        'btnChar30
        '
        Me.btnChar30.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar30.Location = New System.Drawing.Point(160, 16)
        Me.btnChar30.Name = "btnChar30"
        Me.btnChar30.Size = New System.Drawing.Size(40, 32)
        Me.btnChar30.TabIndex = 4
        Me.btnChar30.Text = "4"
        Me.btnChar30.UseVisualStyleBackColor = True
        '
        'btnChar29
        '
        Me.btnChar29.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar29.Location = New System.Drawing.Point(120, 16)
        Me.btnChar29.Name = "btnChar29"
        Me.btnChar29.Size = New System.Drawing.Size(40, 32)
        Me.btnChar29.TabIndex = 3
        Me.btnChar29.Text = "3"
        Me.btnChar29.UseVisualStyleBackColor = True
        '
        'btnChar28
        '
        Me.btnChar28.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar28.Location = New System.Drawing.Point(80, 16)
        Me.btnChar28.Name = "btnChar28"
        Me.btnChar28.Size = New System.Drawing.Size(40, 32)
        Me.btnChar28.TabIndex = 2
        Me.btnChar28.Text = "2"
        Me.btnChar28.UseVisualStyleBackColor = True
        '
        'btnChar27
        '
        Me.btnChar27.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar27.Location = New System.Drawing.Point(40, 16)
        Me.btnChar27.Name = "btnChar27"
        Me.btnChar27.Size = New System.Drawing.Size(40, 32)
        Me.btnChar27.TabIndex = 1
        Me.btnChar27.Text = "1"
        Me.btnChar27.UseVisualStyleBackColor = True
        '
        'btnChar25
        '
        Me.btnChar25.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar25.Location = New System.Drawing.Point(96, 112)
        Me.btnChar25.Name = "btnChar25"
        Me.btnChar25.Size = New System.Drawing.Size(40, 32)
        Me.btnChar25.TabIndex = 42
        Me.btnChar25.Text = "z"
        Me.btnChar25.UseVisualStyleBackColor = True
        '
        'btnChar24
        '
        Me.btnChar24.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar24.Location = New System.Drawing.Point(264, 48)
        Me.btnChar24.Name = "btnChar24"
        Me.btnChar24.Size = New System.Drawing.Size(40, 32)
        Me.btnChar24.TabIndex = 21
        Me.btnChar24.Text = "y"
        Me.btnChar24.UseVisualStyleBackColor = True
        '
        'btnChar23
        '
        Me.btnChar23.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar23.Location = New System.Drawing.Point(136, 112)
        Me.btnChar23.Name = "btnChar23"
        Me.btnChar23.Size = New System.Drawing.Size(40, 32)
        Me.btnChar23.TabIndex = 43
        Me.btnChar23.Text = "x"
        Me.btnChar23.UseVisualStyleBackColor = True
        '
        'btnChar22
        '
        Me.btnChar22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar22.Location = New System.Drawing.Point(104, 48)
        Me.btnChar22.Name = "btnChar22"
        Me.btnChar22.Size = New System.Drawing.Size(40, 32)
        Me.btnChar22.TabIndex = 17
        Me.btnChar22.Text = "w"
        Me.btnChar22.UseVisualStyleBackColor = True
        '
        'btnChar21
        '
        Me.btnChar21.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar21.Location = New System.Drawing.Point(216, 112)
        Me.btnChar21.Name = "btnChar21"
        Me.btnChar21.Size = New System.Drawing.Size(40, 32)
        Me.btnChar21.TabIndex = 45
        Me.btnChar21.Text = "v"
        Me.btnChar21.UseVisualStyleBackColor = True
        '
        'btnChar20
        '
        Me.btnChar20.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar20.Location = New System.Drawing.Point(304, 48)
        Me.btnChar20.Name = "btnChar20"
        Me.btnChar20.Size = New System.Drawing.Size(40, 32)
        Me.btnChar20.TabIndex = 22
        Me.btnChar20.Text = "u"
        Me.btnChar20.UseVisualStyleBackColor = True
        '
        'btnChar19
        '
        Me.btnChar19.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar19.Location = New System.Drawing.Point(224, 48)
        Me.btnChar19.Name = "btnChar19"
        Me.btnChar19.Size = New System.Drawing.Size(40, 32)
        Me.btnChar19.TabIndex = 20
        Me.btnChar19.Text = "t"
        Me.btnChar19.UseVisualStyleBackColor = True
        '
        'btnChar18
        '
        Me.btnChar18.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar18.Location = New System.Drawing.Point(112, 80)
        Me.btnChar18.Name = "btnChar18"
        Me.btnChar18.Size = New System.Drawing.Size(40, 32)
        Me.btnChar18.TabIndex = 30
        Me.btnChar18.Text = "s"
        Me.btnChar18.UseVisualStyleBackColor = True
        '
        'btnChar17
        '
        Me.btnChar17.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar17.Location = New System.Drawing.Point(184, 48)
        Me.btnChar17.Name = "btnChar17"
        Me.btnChar17.Size = New System.Drawing.Size(40, 32)
        Me.btnChar17.TabIndex = 19
        Me.btnChar17.Text = "r"
        Me.btnChar17.UseVisualStyleBackColor = True
        '
        'btnChar16
        '
        Me.btnChar16.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar16.Location = New System.Drawing.Point(64, 48)
        Me.btnChar16.Name = "btnChar16"
        Me.btnChar16.Size = New System.Drawing.Size(40, 32)
        Me.btnChar16.TabIndex = 16
        Me.btnChar16.Text = "q"
        Me.btnChar16.UseVisualStyleBackColor = True
        '
        'btnChar15
        '
        Me.btnChar15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar15.Location = New System.Drawing.Point(424, 48)
        Me.btnChar15.Name = "btnChar15"
        Me.btnChar15.Size = New System.Drawing.Size(40, 32)
        Me.btnChar15.TabIndex = 25
        Me.btnChar15.Text = "p"
        Me.btnChar15.UseVisualStyleBackColor = True
        '
        'btnChar14
        '
        Me.btnChar14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar14.Location = New System.Drawing.Point(384, 48)
        Me.btnChar14.Name = "btnChar14"
        Me.btnChar14.Size = New System.Drawing.Size(40, 32)
        Me.btnChar14.TabIndex = 24
        Me.btnChar14.Text = "o"
        Me.btnChar14.UseVisualStyleBackColor = True
        '
        'btnChar13
        '
        Me.btnChar13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar13.Location = New System.Drawing.Point(296, 112)
        Me.btnChar13.Name = "btnChar13"
        Me.btnChar13.Size = New System.Drawing.Size(40, 32)
        Me.btnChar13.TabIndex = 47
        Me.btnChar13.Text = "n"
        Me.btnChar13.UseVisualStyleBackColor = True
        '
        'btnChar12
        '
        Me.btnChar12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar12.Location = New System.Drawing.Point(336, 112)
        Me.btnChar12.Name = "btnChar12"
        Me.btnChar12.Size = New System.Drawing.Size(40, 32)
        Me.btnChar12.TabIndex = 48
        Me.btnChar12.Text = "m"
        Me.btnChar12.UseVisualStyleBackColor = True
        '
        'btnChar11
        '
        Me.btnChar11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar11.Location = New System.Drawing.Point(392, 80)
        Me.btnChar11.Name = "btnChar11"
        Me.btnChar11.Size = New System.Drawing.Size(40, 32)
        Me.btnChar11.TabIndex = 37
        Me.btnChar11.Text = "l"
        Me.btnChar11.UseVisualStyleBackColor = True
        '
        'btnChar10
        '
        Me.btnChar10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar10.Location = New System.Drawing.Point(352, 80)
        Me.btnChar10.Name = "btnChar10"
        Me.btnChar10.Size = New System.Drawing.Size(40, 32)
        Me.btnChar10.TabIndex = 36
        Me.btnChar10.Text = "k"
        Me.btnChar10.UseVisualStyleBackColor = True
        '
        'btnChar9
        '
        Me.btnChar9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar9.Location = New System.Drawing.Point(312, 80)
        Me.btnChar9.Name = "btnChar9"
        Me.btnChar9.Size = New System.Drawing.Size(40, 32)
        Me.btnChar9.TabIndex = 35
        Me.btnChar9.Text = "j"
        Me.btnChar9.UseVisualStyleBackColor = True
        '
        'btnChar8
        '
        Me.btnChar8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar8.Location = New System.Drawing.Point(344, 48)
        Me.btnChar8.Name = "btnChar8"
        Me.btnChar8.Size = New System.Drawing.Size(40, 32)
        Me.btnChar8.TabIndex = 23
        Me.btnChar8.Text = "i"
        Me.btnChar8.UseVisualStyleBackColor = True
        '
        'btnChar7
        '
        Me.btnChar7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar7.Location = New System.Drawing.Point(272, 80)
        Me.btnChar7.Name = "btnChar7"
        Me.btnChar7.Size = New System.Drawing.Size(40, 32)
        Me.btnChar7.TabIndex = 34
        Me.btnChar7.Text = "h"
        Me.btnChar7.UseVisualStyleBackColor = True
        '
        'btnChar6
        '
        Me.btnChar6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar6.Location = New System.Drawing.Point(232, 80)
        Me.btnChar6.Name = "btnChar6"
        Me.btnChar6.Size = New System.Drawing.Size(40, 32)
        Me.btnChar6.TabIndex = 33
        Me.btnChar6.Text = "g"
        Me.btnChar6.UseVisualStyleBackColor = True
        '
        'btnChar5
        '
        Me.btnChar5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar5.Location = New System.Drawing.Point(192, 80)
        Me.btnChar5.Name = "btnChar5"
        Me.btnChar5.Size = New System.Drawing.Size(40, 32)
        Me.btnChar5.TabIndex = 32
        Me.btnChar5.Text = "f"
        Me.btnChar5.UseVisualStyleBackColor = True
        '
        'btnChar4
        '
        Me.btnChar4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar4.Location = New System.Drawing.Point(144, 48)
        Me.btnChar4.Name = "btnChar4"
        Me.btnChar4.Size = New System.Drawing.Size(40, 32)
        Me.btnChar4.TabIndex = 18
        Me.btnChar4.Text = "e"
        Me.btnChar4.UseVisualStyleBackColor = True
        '
        'btnChar3
        '
        Me.btnChar3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar3.Location = New System.Drawing.Point(152, 80)
        Me.btnChar3.Name = "btnChar3"
        Me.btnChar3.Size = New System.Drawing.Size(40, 32)
        Me.btnChar3.TabIndex = 31
        Me.btnChar3.Text = "d"
        Me.btnChar3.UseVisualStyleBackColor = True
        '
        'btnChar2
        '
        Me.btnChar2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar2.Location = New System.Drawing.Point(176, 112)
        Me.btnChar2.Name = "btnChar2"
        Me.btnChar2.Size = New System.Drawing.Size(40, 32)
        Me.btnChar2.TabIndex = 44
        Me.btnChar2.Text = "c"
        Me.btnChar2.UseVisualStyleBackColor = True
        '
        'btnChar1
        '
        Me.btnChar1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar1.Location = New System.Drawing.Point(256, 112)
        Me.btnChar1.Name = "btnChar1"
        Me.btnChar1.Size = New System.Drawing.Size(40, 32)
        Me.btnChar1.TabIndex = 46
        Me.btnChar1.Text = "b"
        Me.btnChar1.UseVisualStyleBackColor = True
        '
        'btnChar48
        '
        Me.btnChar48.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar48.Location = New System.Drawing.Point(176, 144)
        Me.btnChar48.Name = "btnChar48"
        Me.btnChar48.Size = New System.Drawing.Size(120, 32)
        Me.btnChar48.TabIndex = 56
        Me.btnChar48.Text = "Space"
        Me.btnChar48.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClear.Location = New System.Drawing.Point(488, 144)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(80, 32)
        Me.btnClear.TabIndex = 61
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnEx7
        '
        Me.btnEx7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEx7.Location = New System.Drawing.Point(452, 144)
        Me.btnEx7.Name = "btnEx7"
        Me.btnEx7.Size = New System.Drawing.Size(36, 32)
        Me.btnEx7.TabIndex = 60
        Me.btnEx7.Text = "→"
        Me.btnEx7.UseVisualStyleBackColor = True
        '
        'btnEx6
        '
        Me.btnEx6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEx6.Location = New System.Drawing.Point(416, 144)
        Me.btnEx6.Name = "btnEx6"
        Me.btnEx6.Size = New System.Drawing.Size(36, 32)
        Me.btnEx6.TabIndex = 59
        Me.btnEx6.Text = "←"
        Me.btnEx6.UseVisualStyleBackColor = True
        '
        'btnEx5
        '
        Me.btnEx5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEx5.Location = New System.Drawing.Point(356, 144)
        Me.btnEx5.Name = "btnEx5"
        Me.btnEx5.Size = New System.Drawing.Size(60, 32)
        Me.btnEx5.TabIndex = 58
        Me.btnEx5.Text = "カナ"
        Me.btnEx5.UseVisualStyleBackColor = True
        '
        'btnEx4
        '
        Me.btnEx4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEx4.Location = New System.Drawing.Point(296, 144)
        Me.btnEx4.Name = "btnEx4"
        Me.btnEx4.Size = New System.Drawing.Size(60, 32)
        Me.btnEx4.TabIndex = 57
        Me.btnEx4.Text = "変換"
        Me.btnEx4.UseVisualStyleBackColor = True
        '
        'btnEx3
        '
        Me.btnEx3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEx3.Location = New System.Drawing.Point(96, 144)
        Me.btnEx3.Name = "btnEx3"
        Me.btnEx3.Size = New System.Drawing.Size(80, 32)
        Me.btnEx3.TabIndex = 55
        Me.btnEx3.Text = "無変換"
        Me.btnEx3.UseVisualStyleBackColor = True
        '
        'btnEx0
        '
        Me.btnEx0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEx0.Location = New System.Drawing.Point(8, 16)
        Me.btnEx0.Name = "btnEx0"
        Me.btnEx0.Size = New System.Drawing.Size(32, 32)
        Me.btnEx0.TabIndex = 0
        Me.btnEx0.Text = "半"
        Me.btnEx0.UseVisualStyleBackColor = True
        '
        'btnChar0
        '
        Me.btnChar0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChar0.Location = New System.Drawing.Point(72, 80)
        Me.btnChar0.Name = "btnChar0"
        Me.btnChar0.Size = New System.Drawing.Size(40, 32)
        Me.btnChar0.TabIndex = 29
        Me.btnChar0.Text = "a"
        Me.btnChar0.UseVisualStyleBackColor = True
        '
        'grpData
        '
        Me.grpData.Controls.Add(Me.txtNewData)
        Me.grpData.Controls.Add(Me.Label2)
        Me.grpData.Controls.Add(Me.lblCurrentData)
        Me.grpData.Controls.Add(Me.Label1)
        Me.grpData.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpData.Location = New System.Drawing.Point(8, 0)
        Me.grpData.Name = "grpData"
        Me.grpData.Size = New System.Drawing.Size(676, 76)
        Me.grpData.TabIndex = 1
        Me.grpData.TabStop = False
        Me.grpData.Text = "Data"
        '
        'txtNewData
        '
        Me.txtNewData.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNewData.Location = New System.Drawing.Point(92, 44)
        Me.txtNewData.Name = "txtNewData"
        Me.txtNewData.Size = New System.Drawing.Size(576, 23)
        Me.txtNewData.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(40, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "New :"
        '
        'lblCurrentData
        '
        Me.lblCurrentData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCurrentData.Location = New System.Drawing.Point(92, 16)
        Me.lblCurrentData.Name = "lblCurrentData"
        Me.lblCurrentData.Size = New System.Drawing.Size(576, 23)
        Me.lblCurrentData.TabIndex = 0
        Me.lblCurrentData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Current :"
        '
        'frmInputText2
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(694, 271)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpChar)
        Me.Controls.Add(Me.grpData)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInputText2"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "文字入力"
        Me.grpChar.ResumeLayout(False)
        Me.grpData.ResumeLayout(False)
        Me.grpData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpChar As System.Windows.Forms.GroupBox
    Friend WithEvents btnCapsLock As CtrlLib.ColorButton
    Friend WithEvents btnShiftR As CtrlLib.ColorButton
    Friend WithEvents btnShiftL As CtrlLib.ColorButton
    Friend WithEvents btnCancel As CtrlLib.UnselectButton
    Friend WithEvents btnChar47 As CtrlLib.UnselectButton
    Friend WithEvents btnEx2 As CtrlLib.UnselectButton
    Friend WithEvents btnChar46 As CtrlLib.UnselectButton
    Friend WithEvents btnChar45 As CtrlLib.UnselectButton
    Friend WithEvents btnChar44 As CtrlLib.UnselectButton
    Friend WithEvents btnChar43 As CtrlLib.UnselectButton
    Friend WithEvents btnChar42 As CtrlLib.UnselectButton
    Friend WithEvents btnChar41 As CtrlLib.UnselectButton
    Friend WithEvents btnChar40 As CtrlLib.UnselectButton
    Friend WithEvents btnChar39 As CtrlLib.UnselectButton
    Friend WithEvents btnEx1 As CtrlLib.UnselectButton
    Friend WithEvents btnChar38 As CtrlLib.UnselectButton
    Friend WithEvents btnChar37 As CtrlLib.UnselectButton
    Friend WithEvents btnChar36 As CtrlLib.UnselectButton
    Friend WithEvents btnChar26 As CtrlLib.UnselectButton
    Friend WithEvents btnChar35 As CtrlLib.UnselectButton
    Friend WithEvents btnChar34 As CtrlLib.UnselectButton
    Friend WithEvents btnChar33 As CtrlLib.UnselectButton
    Friend WithEvents btnChar32 As CtrlLib.UnselectButton
    Friend WithEvents btnChar31 As CtrlLib.UnselectButton
    Friend WithEvents btnChar30 As CtrlLib.UnselectButton
    Friend WithEvents btnChar29 As CtrlLib.UnselectButton
    Friend WithEvents btnChar28 As CtrlLib.UnselectButton
    Friend WithEvents btnChar27 As CtrlLib.UnselectButton
    Friend WithEvents btnChar25 As CtrlLib.UnselectButton
    Friend WithEvents btnChar24 As CtrlLib.UnselectButton
    Friend WithEvents btnChar23 As CtrlLib.UnselectButton
    Friend WithEvents btnChar22 As CtrlLib.UnselectButton
    Friend WithEvents btnChar21 As CtrlLib.UnselectButton
    Friend WithEvents btnChar20 As CtrlLib.UnselectButton
    Friend WithEvents btnChar19 As CtrlLib.UnselectButton
    Friend WithEvents btnChar18 As CtrlLib.UnselectButton
    Friend WithEvents btnChar17 As CtrlLib.UnselectButton
    Friend WithEvents btnChar16 As CtrlLib.UnselectButton
    Friend WithEvents btnChar15 As CtrlLib.UnselectButton
    Friend WithEvents btnChar14 As CtrlLib.UnselectButton
    Friend WithEvents btnChar13 As CtrlLib.UnselectButton
    Friend WithEvents btnChar12 As CtrlLib.UnselectButton
    Friend WithEvents btnChar11 As CtrlLib.UnselectButton
    Friend WithEvents btnChar10 As CtrlLib.UnselectButton
    Friend WithEvents btnChar9 As CtrlLib.UnselectButton
    Friend WithEvents btnChar8 As CtrlLib.UnselectButton
    Friend WithEvents btnChar7 As CtrlLib.UnselectButton
    Friend WithEvents btnChar6 As CtrlLib.UnselectButton
    Friend WithEvents btnChar5 As CtrlLib.UnselectButton
    Friend WithEvents btnChar4 As CtrlLib.UnselectButton
    Friend WithEvents btnChar3 As CtrlLib.UnselectButton
    Friend WithEvents btnChar2 As CtrlLib.UnselectButton
    Friend WithEvents btnChar1 As CtrlLib.UnselectButton
    Friend WithEvents btnChar48 As CtrlLib.UnselectButton
    Friend WithEvents btnClear As CtrlLib.UnselectButton
    Friend WithEvents btnChar0 As CtrlLib.UnselectButton
    Friend WithEvents grpData As System.Windows.Forms.GroupBox
    Friend WithEvents txtNewData As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCurrentData As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnEx0 As CtrlLib.UnselectButton
    Friend WithEvents btnEx4 As CtrlLib.UnselectButton
    Friend WithEvents btnEx3 As CtrlLib.UnselectButton
    Friend WithEvents btnEx5 As CtrlLib.UnselectButton
    Friend WithEvents btnCtrl As CtrlLib.ColorButton
    Friend WithEvents tmrCaps As System.Windows.Forms.Timer
    Friend WithEvents btnEx7 As CtrlLib.UnselectButton
    Friend WithEvents btnEx6 As CtrlLib.UnselectButton
End Class
