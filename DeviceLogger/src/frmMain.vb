' Holds the designer-side part of the main form: constants that size the graph, status bar and
' device grid, the form's private state fields, its Dispose override and several WithEvents
' control fields. The index constants are zero-based and end one below their count constants,
' status bar slots 0 to 5 against a count of 6 and grid columns 0 to 3 against 4, so a new slot
' must raise the matching count too. The idle limit works out to 5 × 60 × 1000 = 300000 ms, five
' minutes, and an opacity step of 0.05 reaches the 1.0 maximum from zero in 20 steps.
Imports CtrlLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Constant Declarations "

    ''' <summary>
    ''' 操作がない場合に動作しない時間(ms)
    ''' </summary>
    Const KILL_TIME_BY_NOT_REG As Integer = 5 * 60 * 1000

    ''' <summary>
    ''' 読み込み失敗数が指定した回数になったら，ロギング停止．
    ''' </summary>
    Const LOG_STOP_BY_FAIL_COUNT As Integer = 2

    ''' <summary>
    ''' 透明度の最大透明度
    ''' </summary>
    Const MAX_OPACITY As Double = 1.0

    ''' <summary>
    ''' 透明度のインクリメント量
    ''' </summary>
    Const INC_OPACITY As Double = 0.05

#Region "Graph Color"

    ''' <summary>
    ''' 座標軸線幅
    ''' </summary>
    Const GRP_AXIS_LINE_WIDTH As Single = 1

    ''' <summary>
    ''' 目盛線幅
    ''' </summary>
    Const GRP_SCALE_LINE_WIDTH As Single = 0.5F

    ''' <summary>
    ''' データ線線幅
    ''' </summary>
    Const GRP_DATA_LINE_WIDTH As Single = 1

    ''' <summary>
    ''' 凡例の線線幅
    ''' </summary>
    Const GRP_LEGEND_LINE_WIDTH As Single = 1

    ''' <summary>
    ''' 凡例に描く線の幅
    ''' </summary>
    Const GRP_LEGEND_LINE_LENGTH As Single = 20

    ''' <summary>
    ''' Y座標の目盛間隔数
    ''' </summary>
    Const GRP_Y_SCALE_NUM As Integer = 8

    ''' <summary>
    ''' X方向の最少余白サイズ
    ''' </summary>
    Const GRP_MIN_MARGIN_X As Single = 30

    ''' <summary>
    ''' X方向の最大余白サイズ
    ''' </summary>
    Const GRP_MAX_MARGIN_X As Single = 60

    ''' <summary>
    ''' Y方向の最少余白サイズ
    ''' </summary>
    Const GRP_MIN_MARGIN_Y As Single = 20

    ''' <summary>
    ''' Y方向の最大余白サイズ
    ''' </summary>
    Const GRP_MAX_MARGIN_Y As Single = 40

#End Region

#Region "Status Bar Constants"

    ''' <summary>
    ''' ステータスバー操作インターフェースの項目数
    ''' </summary>
    Const MAX_STATUS_BAR_ITEM As Integer = 6

    ''' <summary>ステータスバーのインデックス：ロガーの動作状態</summary>
    Const STS_BAR_IDX_MODE As Integer = 0
    ''' <summary>ステータスバーのインデックス：ロギング時間</summary>
    Const STS_BAR_IDX_TIME As Integer = 1
    ''' <summary>ステータスバーのインデックス：エラー情報</summary>
    Const STS_BAR_IDX_ERR As Integer = 2
    ''' <summary>ステータスバーのインデックス：IP</summary>
    Const STS_BAR_IDX_IP As Integer = 3
    ''' <summary>ステータスバーのインデックス：ポート番号</summary>
    Const STS_BAR_IDX_PORT As Integer = 4
    ''' <summary>ステータスバーのインデックス：通信チャンネル</summary>
    Const STS_BAR_IDX_COM As Integer = 5

#End Region

#Region "Data Grid Constants"

    ''' <summary>
    ''' データグリッドのカラムの数
    ''' </summary>
    Const MAX_COL_ITEM As Integer = 4

    ''' <summary>カラムのインデックス：読み込み順序（番号）</summary>
    Const COL_IDX_NUMBER As Integer = 0
    ''' <summary>カラムのインデックス：デバイス名称</summary>
    Const COL_IDX_DEVICE As Integer = 1
    ''' <summary>カラムのインデックス：閲覧（チェックボックス）</summary>
    Const COL_IDX_VIEW As Integer = 2
    ''' <summary>カラムのインデックス：色</summary>
    Const COL_IDX_COLOR As Integer = 3

#End Region

#Region "Data Label Font Name"

    ''' <summary>
    ''' Font face paired with the 9-point size on the next line for data labels; renaming the face
    ''' changes every label built from these two constants.
    ''' </summary>
    Private Const __FONT_NAME As String = "MS UI Gothic"
    Private Const __FONT_SIZE As Single = 9

#End Region

#End Region

#Region " Member Variable Declarations "

    ''' <summary>
    ''' Instance state shared by every member of frmMain across its partial files; the Boolean flags
    ''' start False and the object fields start Nothing until assigned.
    ''' </summary>
    Private _AppInfo As ApplicationInformation
    Private _LastSize As Rectangle
    Private _LogInfo As LoggingInformation
    Private _Logging As LoggingStatus
    Private _LogTh As LogThreadInforamtion
    Private _GrpInfo As GraphInformation
    Private _fViewing As Boolean
    Private _fEdited As Boolean
    Private _StsBar As StatusBarViewControl
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until sized with ReDim or assigned, and
    ''' indexing it before then throws NullReferenceException.
    ''' </summary>
    Private _fUseCn() As Boolean
    Private _RdmRead As PLCRandomRead

#End Region

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the component container throws.
        Try
            ' components stays Nothing when the designer added no non-visual components, and they
            ' are released only when disposing is True, not on the finalizer path.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls; assigning a new object to one of
    ''' these fields moves its handlers to that object.
    ''' </summary>
    Friend WithEvents colView As DataGridViewCheckBoxColumn
    Friend WithEvents colColor As DataGridViewTextBoxColumn
    Friend WithEvents mnuSep13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEdit5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep22 As ToolStripSeparator
    Friend WithEvents mnuView7 As System.Windows.Forms.ToolStripMenuItem

End Class
