' Measures PLC random-read communication time for the lines selected by the logging information's
' connection mask. CheckStart opens each flagged line and starts a worker thread. The worker runs
' the random read on the UI thread through Invoke and logs one grid row per pass. When the set
' pass count is reached, CompleteProcess inserts an average row coloured against the logging
' interval, and CheckStop closes the lines and ends the thread. All of these methods share the
' state held in _Test.
Imports CtrlLib.PLC
Public Class frmTestComm
    ''' <summary>
    ''' Shared so a test count chosen in one form instance carries over to the next: FormClosing
    ''' writes it back and the constructor copies it into lblTestNum.
    ''' </summary>
    Private Shared __TestNum As Integer = 3

    ''' <summary>デバイス情報</summary>
    Private _Info As LoggingInformation

    ''' <summary>ランダムリードクラス</summary>
    Private _Rdm As CtrlLib.PLCRandomRead

    ''' <summary>使用局</summary>
    Private _fUse() As Boolean

    ''' <summary>テスト情報</summary>
    Private _Test As TestInforamtion

    ''' <summary>テスト情報構造体</summary>
    Private Structure TestInforamtion
        ''' <summary>テストを実行してるフラグ</summary>
        Public fRun As Boolean

        ''' <summary>設定されたテスト回数</summary>
        Public SetNum As Integer

        ''' <summary>現在のテスト回数</summary>
        Public Count As Integer

        ''' <summary>経過ミリ秒</summary>
        Public Elapsed As UInteger

        ''' <summary>平均時間</summary>
        Public Ave As Double

        ''' <summary>スレッド</summary>
        Public th As System.Threading.Thread

        ''' <summary>チェックメソッドデリゲート</summary>
        Public CheckProc As CheckProcess

        ''' <summary>終端処理メソッドデリゲート</summary>
        Public CompProc As CompleteTest

        ''' <summary>停止メソッドデリゲート</summary>
        Public StopProc As CompleteTest

        ''' <summary>初期化処理</summary>
        Public Sub Initialize()
            fRun = False
            SetNum = 0
            Count = 0
            Elapsed = 0
            Ave = 0.0
        End Sub

        ''' <summary>動的データの変化及び帳票処理</summary>
        Public Delegate Function CheckProcess() As Boolean

        ''' <summary>終端処理</summary>
        Public Delegate Sub CompleteTest()
    End Structure

    ''' <summary>コンストラクタ</summary>
    ''' <param name="info">デバイス情報</param>
    Public Sub New(ByVal info As LoggingInformation)
        Dim r As Integer = 0
        Dim f As Integer = 1
        Dim i As Integer

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _Info = info.Clone
        _Rdm = New CtrlLib.PLCRandomRead
        _Rdm.MakeInformation(_Info.MakeDevInfo)
        r = _Info.GetConnectionInfo
        ReDim _fUse(7)

        ' Bit i of the connection info flags line i; for example r = 5 (binary 101) sets only
        ' _fUse(0) and _fUse(2).
        For i = 0 To 7
            If (r And f) <> 0 Then
                _fUse(i) = True
            Else
                _fUse(i) = False
            End If
            f = f << 1
        Next

        ' テスト情報を初期化しておく
        _Test.Initialize()
        ' The thread is created here so that CheckStop has a thread object even before any start;
        ' CheckStop skips Join while the thread is still unstarted.
        _Test.th = New System.Threading.Thread(AddressOf CheckingThreadMethod)
        _Test.CheckProc = AddressOf CheckingProcess
        _Test.CompProc = AddressOf CompleteProcess
        _Test.StopProc = AddressOf CheckStop

        ' ラベル更新
        Me.lblDevNum._Data.Value = _Info.DevInfo.Count
        Me.lblReadNum._Data.Value = _Rdm.GetReadDeviceCount()
        Me.lblTestNum._Data.Value = __TestNum
    End Sub

#Region "開始・停止処理"

    ''' <summary>開始処理</summary>
    Private Sub CheckStart()
        ' A second start while a test is running is ignored.
        If _Test.fRun Then Return
        If OpenConnection() Then
            _Test.Initialize()
            ' A fresh Thread is needed on each start because a finished thread cannot be started
            ' again.
            _Test.th = New System.Threading.Thread(AddressOf CheckingThreadMethod)
            _Test.fRun = True
            ' The pass count is read from the label at start, so edits made during a run take
            ' effect on the next run.
            _Test.SetNum = lblTestNum._Data.Value
            btnStart.Enabled = False
            btnStart.BackColor = Color.Lime
            ' Clearing the rows keeps the grid's row index equal to _Test.Count, which
            ' CheckingProcess relies on when it writes cells.
            dgvTest.Rows.Clear()
            _Test.th.Start()
        End If
    End Sub

    ''' <summary>停止処理</summary>
    Private Sub CheckStop()
        ' CheckStop is reached both from UI events and, through StopProc, from the worker loop.
        Call CloseConnection()
        _Test.th.Abort()
        If (_Test.th.ThreadState And Threading.ThreadState.Unstarted) = 0 Then
            _Test.th.Join()
        End If
        _Test.fRun = False

        btnStart.Enabled = True
        btnStart.BackColor = SystemColors.Control
    End Sub

#End Region
#Region "接続時処理"

    ''' <summary>全回線接続処理</summary>
    ''' <remarks>回線の使用状況フラグを変えていると，
    ''' 必要な回線以外は最初に行われた状態を保持してしまう。
    ''' </remarks>
    Private Function OpenConnection() As Boolean
        Dim fAllClose As Boolean = True
        Dim i As Integer
        Dim r As Integer

        For i = 0 To _fUse.Length - 1
            If _fUse(i) Then
                fAllClose = False
                r = Open(i)
                ' A nonzero return from Open counts as a failure; lines already opened are closed
                ' before the 1-based line number is reported.
                If r Then
                    Call CloseConnection()
                    MessageBox.Show(Me, "回線の接続に失敗しました。(No." & (i + 1).ToString & ")", "Timeout", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Return False
                End If
            End If
        Next
        ' Returns False when no line is flagged, so the start does nothing and shows no message.
        Return Not fAllClose
    End Function

    ''' <summary>全回線切断処理</summary>
    ''' <remarks>回線の使用状況フラグを変えていると，
    ''' 必要な回線以外は最初に行われた状態を保持してしまう。
    ''' </remarks>
    Private Sub CloseConnection()
        Dim i As Integer

        For i = 0 To _fUse.Length - 1
            ' Only lines that are both flagged and currently open are closed.
            If _fUse(i) AndAlso IsOpen(i) Then Call CtrlLib.PLC.Close(i)
        Next
    End Sub

#End Region
#Region "計測処理"

    ''' <summary>チェックするメソッド</summary>
    Private Sub CheckingThreadMethod()
        Const SleepTime As Integer = 100

        ' スレッドを一旦休ませる
        System.Threading.Thread.Sleep(1)
        Try
            While True
                ' チェック処理を行って，戻り値がTRUEならば
                If Me.Invoke(_Test.CheckProc) Then
                    ' テスト回数に達するならば
                    If _Test.Count >= _Test.SetNum Then
                        ' 終端処理と停止処理を呼び出し本処理を抜ける
                        Me.Invoke(_Test.CompProc)
                        Me.Invoke(_Test.StopProc)
                        Exit While
                    End If
                Else
                    ' チェック時に回線エラーが返ってきたら停止処理を呼び出し本処理を抜ける
                    Me.Invoke(_Test.StopProc)
                    Exit While
                End If
                System.Threading.Thread.Sleep(SleepTime)
            End While
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>デバイスチェック処理</summary>
    Private Function CheckingProcess() As Boolean
        Dim elapsed As UInteger
        Dim i As Integer

        ' A False return from Execute makes the worker call StopProc without producing an average.
        If _Rdm.Execute Then
            elapsed = 0
            ' The time for one pass is the sum of GetLastProcesssingTime over the flagged lines
            ' only.
            For i = 0 To 7
                If _fUse(i) Then
                    elapsed += GetLastProcesssingTime(i)
                End If
            Next

            _Test.Elapsed = _Test.Elapsed + elapsed
            ' Because the grid was cleared at start, the new row's index equals Count; for example
            ' Count 0 writes "1回目" into row 0.
            dgvTest.Rows.Add()
            dgvTest(0, _Test.Count).Value = (_Test.Count + 1).ToString & "回目"
            dgvTest(1, _Test.Count).Value = elapsed.ToString & "ms"
            _Test.Count = _Test.Count + 1

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>終端処理</summary>
    Private Sub CompleteProcess()
        Dim MarginTime As Double
        Dim raito As Double

        ' 平均値を計算する
        _Test.Ave = _Test.Elapsed / _Test.Count

        ' 平均を一番上に挿入する
        dgvTest.Rows.InsertCopy(0, 0)
        dgvTest(0, 0).Value = "平均"
        dgvTest(1, 0).Value = _Test.Ave.ToString("F1") & "ms"

        ' 平均値のマージンを調べる
        MarginTime = Me._Info.Interval * 0.9
        raito = Me._Info.Interval * 0.75
        If _Test.Ave > MarginTime Then
            ' 90%を超えていたら赤
            dgvTest(1, 0).Style.BackColor = Color.Red
        ElseIf _Test.Ave > raito Then
            ' 75%を超えていたら黄色
            dgvTest(1, 0).Style.BackColor = Color.Yellow
        End If
    End Sub

#End Region
#Region "イベント処理"

    ''' <summary>クローズイベント処理</summary>
    ''' <param name="sender">呼び出し元</param>
    ''' <param name="e">イベント情報</param>
    Private Sub frmTestComm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A running test is stopped before the form closes, and the chosen count is saved for the
        ' next instance.
        If _Test.fRun Then CheckStop()
        __TestNum = Me.lblTestNum._Data.Value
    End Sub

    ''' <summary>スタートボタンクリックイベント</summary>
    ''' <param name="sender">呼び出し元</param>
    ''' <param name="e">イベント情報</param>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        CheckStart()
    End Sub

    ''' <summary>終了ボタンクリックイベント</summary>
    ''' <param name="sender">呼び出し元</param>
    ''' <param name="e">イベント情報</param>
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        If _Test.fRun Then
            CheckStop()
            ' After a manual stop, the average is shown only when more than one pass was recorded.
            If _Test.Count > 1 Then CompleteProcess()
        Else
            ' When no test is running, the Cancel result closes the form if it was shown as a
            ' dialog.
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    ''' <summary>DataGridViewのKeyDownイベント</summary>
    ''' <param name="sender">呼び出し元</param>
    ''' <param name="e">イベント情報</param>
    Private Sub dgvTest_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvTest.KeyDown
        ' Escape in the grid behaves the same as the End button.
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Escape
                If _Test.fRun Then
                    CheckStop()
                    If _Test.Count > 1 Then CompleteProcess()
                Else
                    Me.DialogResult = DialogResult.Cancel
                End If
                e.Handled = True
        End Select
    End Sub

#End Region

End Class
