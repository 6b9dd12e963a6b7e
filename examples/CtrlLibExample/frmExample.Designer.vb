<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExample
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
        Me.components = New System.ComponentModel.Container
        Dim DevData1 As CtrlLib.DevData = New CtrlLib.DevData
        Dim MatchInformation1 As CtrlLib.MatchInformation = New CtrlLib.MatchInformation
        Dim CompareInformation1 As CtrlLib.CompareInformation = New CtrlLib.CompareInformation
        Dim CompareInformation2 As CtrlLib.CompareInformation = New CtrlLib.CompareInformation
        Dim CmdAct1 As CtrlLib.CmdAct = New CtrlLib.CmdAct
        Dim MatchInformation2 As CtrlLib.MatchInformation = New CtrlLib.MatchInformation
        Dim ShapeData1 As CtrlLib.ShapeData = New CtrlLib.ShapeData
        Dim CompareDrawInfo1 As CtrlLib.CompareDrawInfo = New CtrlLib.CompareDrawInfo
        Dim CompareDrawInfo2 As CtrlLib.CompareDrawInfo = New CtrlLib.CompareDrawInfo
        Dim RobotData1 As CtrlLib.RobotData = New CtrlLib.RobotData
        Dim RobotPosition1 As CtrlLib.RobotPosition = New CtrlLib.RobotPosition
        Me.lblD100 = New CtrlLib.DataLabel
        Me.stsM0 = New CtrlLib.StatusLabel
        Me.mltD101 = New CtrlLib.MultiLabel
        Me.cmdM1 = New CtrlLib.CommandButton
        Me.pgbPage = New CtrlLib.PageButton
        Me.ascD200 = New CtrlLib.AsciiText
        Me.drwD103 = New CtrlLib.DrawControl
        Me.pnlM2 = New CtrlLib.NormalPanel
        Me.lblM2 = New System.Windows.Forms.Label
        Me.pgdProperty = New System.Windows.Forms.PropertyGrid
        Me.tmrPoll = New System.Windows.Forms.Timer(Me.components)
        Me.pnlM2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblD100
        '
        DevData1.Device = "D100"
        DevData1.IsSettable = True
        DevData1.Minimum = -32768
        DevData1.Title = "D100 入力"
        Me.lblD100._Data = DevData1
        Me.lblD100.Location = New System.Drawing.Point(12, 12)
        Me.lblD100.Name = "lblD100"
        Me.lblD100.Size = New System.Drawing.Size(120, 28)
        Me.lblD100.TabIndex = 0
        Me.lblD100.Text = "0"
        '
        'stsM0
        '
        MatchInformation1.Text = "M0 ON"
        MatchInformation1.Value = 1
        Me.stsM0._StateCondition.Device = "M0"
        Me.stsM0._StateCondition.JudgeInfo.Add(MatchInformation1)
        Me.stsM0._StateCondition.Text = "M0 OFF"
        Me.stsM0._StateCondition.Use = True
        Me.stsM0._StateCondition.ValueType = CtrlLib.ValueCompare.DataType.BIT
        Me.stsM0.Location = New System.Drawing.Point(144, 12)
        Me.stsM0.Name = "stsM0"
        Me.stsM0.Size = New System.Drawing.Size(120, 28)
        Me.stsM0.TabIndex = 1
        '
        'mltD101
        '
        CompareInformation1.BackColor = System.Drawing.Color.Red
        CompareInformation1.Device = "D101"
        CompareInformation1.ForeColor = System.Drawing.Color.White
        CompareInformation1.JudgeType = CtrlLib.ValueCompare.Matching.Above
        CompareInformation1.JudgeValue = 100
        CompareInformation1.Text = "D101 ≧ 100"
        CompareInformation2.BackColor = System.Drawing.Color.Yellow
        CompareInformation2.Device = "D101"
        CompareInformation2.JudgeType = CtrlLib.ValueCompare.Matching.Above
        CompareInformation2.JudgeValue = 50
        CompareInformation2.Text = "D101 ≧ 50"
        Me.mltD101._StateCondition.JudgeInfo.Add(CompareInformation1)
        Me.mltD101._StateCondition.JudgeInfo.Add(CompareInformation2)
        Me.mltD101._StateCondition.Text = "D101 < 50"
        Me.mltD101.Location = New System.Drawing.Point(276, 12)
        Me.mltD101.Name = "mltD101"
        Me.mltD101.Size = New System.Drawing.Size(120, 28)
        Me.mltD101.TabIndex = 2
        '
        'cmdM1
        '
        CmdAct1.Action = CtrlLib.CmdAct.ActType.BitReverse
        CmdAct1.Device = "M1"
        Me.cmdM1._Command.Command1.Add(CmdAct1)
        MatchInformation2.Text = "M1 ON"
        MatchInformation2.Value = 1
        Me.cmdM1._StateCondition.Device = "M1"
        Me.cmdM1._StateCondition.JudgeInfo.Add(MatchInformation2)
        Me.cmdM1._StateCondition.Text = "M1 OFF"
        Me.cmdM1._StateCondition.Use = True
        Me.cmdM1._StateCondition.ValueType = CtrlLib.ValueCompare.DataType.BIT
        Me.cmdM1.Location = New System.Drawing.Point(12, 52)
        Me.cmdM1.Name = "cmdM1"
        Me.cmdM1.Size = New System.Drawing.Size(120, 32)
        Me.cmdM1.TabIndex = 3
        Me.cmdM1.UseVisualStyleBackColor = False
        '
        'pgbPage
        '
        Me.pgbPage._PageNumber = 1
        Me.pgbPage.Location = New System.Drawing.Point(144, 52)
        Me.pgbPage.Name = "pgbPage"
        Me.pgbPage.Size = New System.Drawing.Size(120, 32)
        Me.pgbPage.TabIndex = 4
        Me.pgbPage.Text = "Page 1"
        Me.pgbPage.UseVisualStyleBackColor = True
        '
        'ascD200
        '
        Me.ascD200._Data.Device = "D200"
        Me.ascD200._Data.IsSettable = True
        Me.ascD200._Data.MaxLength = 8
        Me.ascD200._Data.Title = "D200 入力"
        Me.ascD200.Location = New System.Drawing.Point(276, 58)
        Me.ascD200.Name = "ascD200"
        Me.ascD200.Size = New System.Drawing.Size(120, 19)
        Me.ascD200.TabIndex = 5
        '
        'drwD103
        '
        CompareDrawInfo1.Device = "D103"
        CompareDrawInfo1.JudgeValue = 1
        CompareDrawInfo2.BackColor = System.Drawing.Color.Red
        CompareDrawInfo2.Device = "D103"
        CompareDrawInfo2.JudgeValue = 2
        ShapeData1.Comment = "D103"
        ShapeData1.FillColor = System.Drawing.Color.Gray
        ShapeData1.Height = 60
        ShapeData1.JudgeInfo.Add(CompareDrawInfo1)
        ShapeData1.JudgeInfo.Add(CompareDrawInfo2)
        ShapeData1.Type = CtrlLib.ShapeData.ShapeType.Ellipse
        ShapeData1.Width = 60
        ShapeData1.X = 60
        ShapeData1.Y = 100
        RobotPosition1.Device = "D104"
        RobotPosition1.JudgeValue = 1
        RobotPosition1.R1 = 0.8!
        RobotPosition1.T = 90.0!
        RobotData1.Comment = "Robot"
        RobotData1.IsWork11.Device = "M3"
        RobotData1.IsWork11.JudgeValue = 1
        RobotData1.IsWork11.Use = True
        RobotData1.IsWork11.ValueType = CtrlLib.ValueCompare.DataType.BIT
        RobotData1.PositionInfo.Add(RobotPosition1)
        RobotData1.Ratio = 0.6!
        RobotData1.X = 260
        RobotData1.Y = 100
        Me.drwD103._Data.Items.Add(ShapeData1)
        Me.drwD103._Data.Items.Add(RobotData1)
        Me.drwD103._IsBorderLine = True
        Me.drwD103.Location = New System.Drawing.Point(12, 96)
        Me.drwD103.Name = "drwD103"
        Me.drwD103.Size = New System.Drawing.Size(384, 200)
        Me.drwD103.TabIndex = 6
        '
        'pnlM2
        '
        Me.pnlM2._ViewCondition.Device = "M2"
        Me.pnlM2._ViewCondition.JudgeValue = 1
        Me.pnlM2._ViewCondition.Use = True
        Me.pnlM2._ViewCondition.ValueType = CtrlLib.ValueCompare.DataType.BIT
        Me.pnlM2.BackColor = System.Drawing.Color.LightGreen
        Me.pnlM2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlM2.Controls.Add(Me.lblM2)
        Me.pnlM2.Location = New System.Drawing.Point(12, 308)
        Me.pnlM2.Name = "pnlM2"
        Me.pnlM2.Size = New System.Drawing.Size(384, 48)
        Me.pnlM2.TabIndex = 7
        '
        'lblM2
        '
        Me.lblM2.AutoSize = True
        Me.lblM2.Location = New System.Drawing.Point(8, 16)
        Me.lblM2.Name = "lblM2"
        Me.lblM2.Size = New System.Drawing.Size(150, 12)
        Me.lblM2.TabIndex = 0
        Me.lblM2.Text = "M2 が ON の間だけ表示されます"
        '
        'pgdProperty
        '
        Me.pgdProperty.Dock = System.Windows.Forms.DockStyle.Right
        Me.pgdProperty.Location = New System.Drawing.Point(408, 0)
        Me.pgdProperty.Name = "pgdProperty"
        Me.pgdProperty.Size = New System.Drawing.Size(304, 368)
        Me.pgdProperty.TabIndex = 8
        '
        'tmrPoll
        '
        Me.tmrPoll.Interval = 200
        '
        'frmExample
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(712, 368)
        Me.Controls.Add(Me.lblD100)
        Me.Controls.Add(Me.stsM0)
        Me.Controls.Add(Me.mltD101)
        Me.Controls.Add(Me.cmdM1)
        Me.Controls.Add(Me.pgbPage)
        Me.Controls.Add(Me.ascD200)
        Me.Controls.Add(Me.drwD103)
        Me.Controls.Add(Me.pnlM2)
        Me.Controls.Add(Me.pgdProperty)
        Me.Name = "frmExample"
        Me.Text = "CtrlLibExample"
        Me.pnlM2.ResumeLayout(False)
        Me.pnlM2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblD100 As CtrlLib.DataLabel
    Friend WithEvents stsM0 As CtrlLib.StatusLabel
    Friend WithEvents mltD101 As CtrlLib.MultiLabel
    Friend WithEvents cmdM1 As CtrlLib.CommandButton
    Friend WithEvents pgbPage As CtrlLib.PageButton
    Friend WithEvents ascD200 As CtrlLib.AsciiText
    Friend WithEvents drwD103 As CtrlLib.DrawControl
    Friend WithEvents pnlM2 As CtrlLib.NormalPanel
    Friend WithEvents lblM2 As System.Windows.Forms.Label
    Friend WithEvents pgdProperty As System.Windows.Forms.PropertyGrid
    Friend WithEvents tmrPoll As System.Windows.Forms.Timer
End Class
