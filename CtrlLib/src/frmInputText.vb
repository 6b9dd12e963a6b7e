' Runs a modal text-entry dialog with an on-screen keyboard: the caller builds it with a title,
' starting text, length limit and input restriction, shows it, and reads ResultText after OK.
' Typed keys are filtered in txtNewData_KeyPress against the restriction through KeyLimit checks.
' On-screen buttons insert at the caret through EditInputCharcter, and ChangeCharacter relabels
' them for Shift and Caps Lock and enables or disables the symbol keys under the same restriction.
' ChangeCharacter runs once on Load to set the first labels. The _DlgData structure holds the
' restriction, starting text, limit and result, and Result is set only by FinishDialog.
Option Explicit On 
Imports System.ComponentModel

Public Class frmInputText
    '使い方:
    ' 1.インスタンスを作成
    '     Dim frmText As New frmInputText("入力した文字列をファイル名として保存します。", "入力文字列", 12, frmInputText.InputLimitType.Alphabet)
    ' 2.ダイアログを開く
    '     If frmText.ShowDialog() = Windows.Forms.DialogResult.OK Then
    '         '入力が確定された
    '         Dim strFname As String = frmText.ResultText
    '     End If

#Region "構造体"
    ''' <summary>
    ''' Result keeps its default Nothing unless FinishDialog runs, so a cancelled dialog hands
    ''' Nothing to ResultText.
    ''' </summary>
    Private Structure DialogData
        '入力条件
        Public InType As InputLimitType
        '現在のデータ
        Public Current As String
        '入力許可最大値
        Public MaxLen As Integer
        '処理結果
        Public Result As String
    End Structure
#End Region

#Region "列挙体"

    ''' <summary>
    ''' One value picks the check for both typed keys in txtNewData_KeyPress and on-screen buttons
    ''' in ChangeCharacter; only None leaves the IME switchable instead of disabled.
    ''' </summary>
    Public Enum InputLimitType
        '入力制限なし
        <Description("入力制限なし(キーボード入力でIME使用可)")> None = 0
        'Asciiコードのみ 0x00～7F
        <Description("Ascii文字のみ(0x00～7F)")> Ascii = 1
        '1Byteコード 0x00～FF
        <Description("1Byte文字のみ(0x00～FF)")> AsciiExt = 2
        'アルファベット 0x41～5A 0x61～7A
        <Description("アルファベットのみ(0x41～5A, 0x61～7A)")> Alphabet = 3
        '文字列（数字とアルファベット） 0x30～39 0x41～5A 0x61～7A
        <Description("数字とアルファベットのみ(0x30～39, 0x41～5A, 0x61～7A)")> Alphanumeric = 4
        'ファイル名文字 内部的にAsciiコードのみ 0x00～7F
        <Description("ファイル名で使用可能な文字")> File = 5
    End Enum

#End Region

#Region "変数"
    '実際に使用するデータ
    Private _DlgData As DialogData
    '一文字入力ボタン
    Private _btnChar(48) As UnselectButton
#End Region

#Region "プロパティ"
    Public ReadOnly Property ResultText() As String
        Get
            ' Holds the text box content captured when OK or Enter ended the dialog; after Escape
            ' or closing it is still Nothing.
            Return _DlgData.Result
        End Get
    End Property
#End Region

#Region "コンストラクタ"
    Public Sub New(ByVal sTitle As String, ByVal sCurrent As String, ByVal lMaxLen As Integer, Optional ByVal lInputType As InputLimitType = InputLimitType.None)
        InitializeComponent()

        'コントローラを配列にセット
        InitializeControlsArray()

        '入力制限
        _DlgData.InType = lInputType

        '既存データ
        _DlgData.Current = sCurrent

        '入力許可最大文字数が設定されていない
        If (lMaxLen < 1) Then
            'デフォルト
            _DlgData.MaxLen = 32
        Else
            ' For example 12 stays 12, while 0 or -5 in the branch above become 32; the value is
            ' copied to txtNewData.MaxLength, so typing and the on-screen insert share one limit.
            _DlgData.MaxLen = lMaxLen
        End If

        '最大文字長を設定
        txtNewData.MaxLength = _DlgData.MaxLen

        ''''' データ入力コントロール初期化
        '現在のデータを表示
        lblCurrentData.Text = _DlgData.Current
        txtNewData.Text = _DlgData.Current

        ' Nothing also compares equal to an empty string here, so it skips the selection and never
        ' reaches .Length.
        If _DlgData.Current <> "" Then
            ' Selecting the whole starting text makes the first key or button press replace it
            ' instead of appending.
            txtNewData.SelectionStart = 0               '全選択
            txtNewData.SelectionLength = _DlgData.Current.Length
        End If

        ' Disable keeps the IME from being switched on, so text arrives as ordinary key presses
        ' that the KeyPress filter can check.
        If (lInputType = InputLimitType.None) Then
            '制限なし
            txtNewData.ImeMode = Windows.Forms.ImeMode.Off
        Else
            'テキストボックスからのIME入力をしない
            txtNewData.ImeMode = Windows.Forms.ImeMode.Disable
        End If

        'タイトル設定
        If (sTitle <> "") Then
            ' An empty title keeps the caption set in the designer.
            Me.Text = sTitle
        End If

    End Sub
#End Region

#Region "イベント処理"
#Region "OKボタンクリック"
    ''' <summary>
    ''' Ends the dialog the same way as Enter in the text box.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'ダイアログを閉じる
        FinishDialog()
    End Sub
#End Region

#Region "TextBox KeyDown"
    'ENTERキーでダイアログを終了します
    Private Sub txtNewData_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNewData.KeyDown
        ' Enter and Escape are taken in KeyDown; Handled stops the text box from acting on them as
        ' well.
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Enter
                FinishDialog()
                e.Handled = True
            Case Windows.Forms.Keys.Escape
                ' Setting DialogResult closes the modal form without touching Result.
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                e.Handled = True
        End Select
    End Sub
#End Region

#End Region

#Region "メソッド"

#Region "入力処理"
    ''入力データをセットしてダイアログを閉じます
    Private Sub FinishDialog()
        ' Result is copied before DialogResult is set, so ResultText is ready as soon as
        ' ShowDialog returns.
        Me._DlgData.Result = txtNewData.Text

        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
#End Region

#Region "編集機能"
    '全クリアボタン
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        txtNewData.Clear()
    End Sub

    '後退ボタン
    Private Sub btnBackSpace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackSpace.Click
        EditBackSpace()
    End Sub

#Region "後退"
    Private Sub EditBackSpace()
        'キャレット移動後の位置を求める
        Dim lCA As Integer
        ' The target caret is worked out before .Text changes, because assigning Text resets the
        ' selection: one left of the caret, never below 0, or the selection start when a range is
        ' selected.
        lCA = txtNewData.SelectionStart - 1
        If lCA < 0 Then lCA = 0
        If txtNewData.SelectionLength > 0 Then lCA = txtNewData.SelectionStart
        With txtNewData
            '範囲選択されている？
            If .SelectionLength = 0 Then
                '開始位置が0以外なら
                If .SelectionStart <> 0 Then
                    '開始位置の手前を返す
                    Dim Str As String
                    ' Example: "abcd" with the caret at 2 keeps Left 1 = "a" and Right 2 = "cd",
                    ' giving "acd" with the caret at 1.
                    Str = Microsoft.VisualBasic.Left(.Text, .SelectionStart - 1)
                    .Text = Str & Microsoft.VisualBasic.Right(.Text, Len(.Text) - .SelectionStart)
                End If
            Else
                '範囲選択されてる
                Dim Str As String
                Str = Microsoft.VisualBasic.Left(.Text, .SelectionStart)
                ' Example: "abcdef" with start 1 and length 3 keeps "a" and Right 2 = "ef", giving
                ' "aef" with the caret at 1.
                .Text = Str & Microsoft.VisualBasic.Right(.Text, Len(.Text) - .SelectionStart - .SelectionLength)

            End If
            ' Restores the caret, which the Text assignment moved.
            .SelectionStart = lCA
        End With
    End Sub
#End Region

#End Region

#Region "文字入力処理"

    '一文字入力
    Private Sub btnChar0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChar0.Click, btnChar1.Click, btnChar2.Click, btnChar3.Click, btnChar4.Click, btnChar5.Click, btnChar6.Click, btnChar7.Click, btnChar8.Click, btnChar9.Click, btnChar10.Click, btnChar11.Click, btnChar12.Click, btnChar13.Click, btnChar14.Click, btnChar15.Click, btnChar16.Click, btnChar17.Click, btnChar18.Click, btnChar19.Click, btnChar20.Click, btnChar21.Click, btnChar22.Click, btnChar23.Click, btnChar24.Click, btnChar25.Click, btnChar26.Click, btnChar27.Click, btnChar28.Click, btnChar29.Click, btnChar30.Click, btnChar31.Click, btnChar32.Click, btnChar33.Click, btnChar34.Click, btnChar35.Click, btnChar36.Click, btnChar37.Click, btnChar38.Click, btnChar39.Click, btnChar40.Click, btnChar41.Click, btnChar42.Click, btnChar43.Click, btnChar44.Click, btnChar45.Click, btnChar46.Click, btnChar47.Click, btnChar48.Click
        Dim Ctrl As UnselectButton
        Ctrl = sender

        'ボタンインデックスを求める
        Dim lIdx As Integer
        ' The index is the name after its first seven characters, so "btnChar12" gives 12; each
        ' button's array slot must match its name suffix.
        lIdx = CType(Ctrl.Name.Substring(7), Integer)

        ' Button 48 always inserts a space, whatever its label shows.
        If (lIdx = 48) Then
            EditInputCharcter(" ")
        Else
            EditInputCharcter(_btnChar(lIdx).Text)
        End If

    End Sub

    '一文字入力
    Private Sub EditInputCharcter(ByVal strChar As String)
        ' A button shows a lone ampersand only as "&&", so the label is turned back into the
        ' single character.
        If (strChar = "&&") Then
            strChar = "&"
        End If

        ' Any other label that is not one character inserts nothing.
        If (strChar.Length <> 1) Then
            Exit Sub
        End If

        'キャレット移動後の位置を求める
        Dim lCA As Integer
        ' The caret lands just after the inserted character.
        lCA = txtNewData.SelectionStart + 1

        With txtNewData
            '範囲選択されている？
            If .SelectionLength = 0 Then
                '範囲選択されてない
                Dim Str As String = Microsoft.VisualBasic.Left(.Text, .SelectionStart) & strChar & Microsoft.VisualBasic.Right(.Text, Len(.Text) - .SelectionStart)
                ' A MaxLength of 0 means no limit; otherwise an insert that would pass the limit
                ' is dropped, e.g. 12 characters with limit 12 gives 13 and the text stays as it
                ' is.
                If .MaxLength = 0 Or Len(Str) <= .MaxLength Then
                    .Text = Str
                    .SelectionStart = lCA
                End If
            Else
                '範囲選択されてる
                Dim Str As String = Microsoft.VisualBasic.Left(.Text, .SelectionStart) & strChar
                ' No length check is needed here: at least one selected character is replaced by
                ' one, so the text never grows.
                .Text = Str & Microsoft.VisualBasic.Right(.Text, Len(.Text) - .SelectionStart - .SelectionLength)
                .SelectionStart = lCA
            End If
        End With
    End Sub

#Region "シフト処理"
    'Caps Lock
    Private Sub btnCapsLock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCapsLock.Click
        'Shift on/off
        Dim tmpST As Status = btnCapsLock._StateCondition
        ' Flips the Caps Lock value between 0 and 1 before the labels are rebuilt.
        If tmpST.Value = 0 Then
            tmpST.Value = 1
        Else
            tmpST.Value = 0
        End If

        '入力文字切り替え
        ChangeCharacter()
    End Sub

    'Shift
    Private Sub btnShift_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShiftL.Click, btnShiftR.Click
        'Shift on/off
        Dim tmpST As Status = btnShiftL._StateCondition
        If tmpST.Value = 0 Then
            tmpST.Value = 1
        Else
            tmpST.Value = 0
        End If
        ' The right Shift mirrors the left one, since ChangeCharacter reads only btnShiftL.
        btnShiftR._StateCondition.Value = tmpST.Value

        '入力文字切り替え
        ChangeCharacter()
    End Sub

    '文字を切り替える
    Private Sub ChangeCharacter()
        'Caps Lockの状態を反映
        Dim lIdx As Integer
        Dim lAsciicode As Integer
        ' Letters are upper case when exactly one of Caps Lock and Shift is on: Caps 1 with Shift
        ' 0 gives "A" as the base, both on give "a"; index 2 plus the base gives "C" or "c".
        If (btnCapsLock._StateCondition.Value <> btnShiftL._StateCondition.Value) Then
            'Shiftあり
            lAsciicode = Asc("A")       '&H41
        Else
            'Shiftなし
            lAsciicode = Asc("a")       '&H61
        End If

        'アルファベット
        For lIdx = 0 To 25
            'コードをAscii文字に変換
            _btnChar(lIdx).Text = CStr(Chr(lIdx + lAsciicode))
        Next


        'Shiftチェック
        If btnShiftL._StateCondition.Value = 1 Then
            ' Buttons 26 to 47 take the shifted symbol table here; button 35 shows "0" in both
            ' tables, and button 31 uses "&&" so the ampersand displays.
            _btnChar(26).Text = "!"
            _btnChar(27).Text = """"
            _btnChar(28).Text = "#"
            _btnChar(29).Text = "$"
            _btnChar(30).Text = "%"
            _btnChar(31).Text = "&&"
            _btnChar(32).Text = "'"
            _btnChar(33).Text = "("
            _btnChar(34).Text = ")"
            _btnChar(35).Text = "0"
            _btnChar(36).Text = "="
            _btnChar(37).Text = "~"
            _btnChar(38).Text = "|"
            _btnChar(39).Text = "`"
            _btnChar(40).Text = "{"
            _btnChar(41).Text = "+"
            _btnChar(42).Text = "*"
            _btnChar(43).Text = "}"
            _btnChar(44).Text = "<"
            _btnChar(45).Text = ">"
            _btnChar(46).Text = "?"
            _btnChar(47).Text = "_"

        Else
            _btnChar(26).Text = "1"
            _btnChar(27).Text = "2"
            _btnChar(28).Text = "3"
            _btnChar(29).Text = "4"
            _btnChar(30).Text = "5"
            _btnChar(31).Text = "6"
            _btnChar(32).Text = "7"
            _btnChar(33).Text = "8"
            _btnChar(34).Text = "9"
            _btnChar(35).Text = "0"
            _btnChar(36).Text = "-"
            _btnChar(37).Text = "^"
            _btnChar(38).Text = "\"
            _btnChar(39).Text = "@"
            _btnChar(40).Text = "["
            _btnChar(41).Text = ";"
            _btnChar(42).Text = ":"
            _btnChar(43).Text = "]"
            _btnChar(44).Text = ","
            _btnChar(45).Text = "."
            _btnChar(46).Text = "/"
            _btnChar(47).Text = "\"

        End If

        Dim lCode As Integer
        Dim bAllow As Boolean

        '文字制限
        For lIdx = 26 To 48
            ' Asc reads the first character of the label, so "&&" is checked as "&"; the space
            ' button 48 is checked as a space whatever its label.
            lCode = Asc(_btnChar(lIdx).Text)
            If lIdx = 48 Then
                lCode = Asc(" ")
            End If
            ' Only buttons 26 to 48 are checked, so the letter buttons 0 to 25 stay enabled under
            ' every restriction, Alphabet included.
            Select Case _DlgData.InType
                Case InputLimitType.None                'キー入力制限なし 
                    bAllow = True
                Case InputLimitType.Ascii               'Ascii文字 
                    bAllow = KeyLimit.IsAscii(lCode)
                Case InputLimitType.AsciiExt            'Ascii拡張文字 
                    bAllow = KeyLimit.IsAsciiExt(lCode)
                Case InputLimitType.Alphabet            'アルファベット 
                    bAllow = KeyLimit.IsAlphabet(lCode)
                Case InputLimitType.Alphanumeric        'アルファベットと数字 
                    bAllow = KeyLimit.IsAlphaNumeric(lCode)
                Case InputLimitType.File                'ファイル名文字 
                    bAllow = KeyLimit.IsFileName(lCode)
                Case Else                               '未定義ならなにもしない 
                    bAllow = True
            End Select

            If bAllow = False Then
                '制限がある場合でこのコードが許可されてない場合はボタンを無効にする
                _btnChar(lIdx).Enabled = False
            Else
                ' Buttons are re-enabled when allowed, because the Shift state changes which
                ' symbol each button carries.
                _btnChar(lIdx).Enabled = True
            End If
        Next
    End Sub
#End Region
#End Region

#Region "デリゲート関数"
    'TextBox文字入力制限のためのハンドラ
    Private Sub txtNewData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewData.KeyPress

        'キー制限を行わない場合
        Dim bAllow As Boolean = False

        Dim lCode As Integer
        ' The same KeyLimit checks used for the buttons decide whether a typed character is kept.
        lCode = Asc(e.KeyChar)      '入力文字コードの取得
        bAllow = False

        '文字制限
        Select Case _DlgData.InType
            Case InputLimitType.None                'キー入力制限なし 
                bAllow = True
            Case InputLimitType.Ascii               'Ascii文字 
                bAllow = KeyLimit.IsAscii(lCode)
            Case InputLimitType.AsciiExt            'Ascii拡張文字 
                bAllow = KeyLimit.IsAsciiExt(lCode)
            Case InputLimitType.Alphabet            'アルファベット 
                bAllow = KeyLimit.IsAlphabet(lCode)
            Case InputLimitType.Alphanumeric        'アルファベットと数字 
                bAllow = KeyLimit.IsAlphaNumeric(lCode)
            Case InputLimitType.File                'ファイル名文字 
                bAllow = KeyLimit.IsFileName(lCode)
            Case Else                               '未定義ならなにもしない 
                bAllow = True
        End Select

        If bAllow = False Then
            '制限がある場合でこのコードが許可されてない場合はキーを吸収する
            e.KeyChar = Chr(0)
            ' Handled with a zero KeyChar keeps the rejected character out of the text box.
            e.Handled = True
        End If

    End Sub

#End Region

#Region "内部関数"
    ''' <summary>
    ''' Maps the designer buttons to slots 0 to 48 so ChangeCharacter and EditInputCharcter reach
    ''' them by number; it must run before any code that reads _btnChar.
    ''' </summary>
    Private Sub InitializeControlsArray()
        '文字入力配列
        _btnChar(0) = btnChar0
        _btnChar(1) = btnChar1
        _btnChar(2) = btnChar2
        _btnChar(3) = btnChar3
        _btnChar(4) = btnChar4
        _btnChar(5) = btnChar5
        _btnChar(6) = btnChar6
        _btnChar(7) = btnChar7
        _btnChar(8) = btnChar8
        _btnChar(9) = btnChar9
        _btnChar(10) = btnChar10
        _btnChar(11) = btnChar11
        _btnChar(12) = btnChar12
        _btnChar(13) = btnChar13
        _btnChar(14) = btnChar14
        _btnChar(15) = btnChar15
        _btnChar(16) = btnChar16
        _btnChar(17) = btnChar17
        _btnChar(18) = btnChar18
        _btnChar(19) = btnChar19
        _btnChar(20) = btnChar20
        _btnChar(21) = btnChar21
        _btnChar(22) = btnChar22
        _btnChar(23) = btnChar23
        _btnChar(24) = btnChar24
        _btnChar(25) = btnChar25
        _btnChar(26) = btnChar26
        _btnChar(27) = btnChar27
        _btnChar(28) = btnChar28
        _btnChar(29) = btnChar29
        _btnChar(30) = btnChar30
        _btnChar(31) = btnChar31
        _btnChar(32) = btnChar32
        _btnChar(33) = btnChar33
        _btnChar(34) = btnChar34
        _btnChar(35) = btnChar35
        _btnChar(36) = btnChar36
        _btnChar(37) = btnChar37
        _btnChar(38) = btnChar38
        _btnChar(39) = btnChar39
        _btnChar(40) = btnChar40
        _btnChar(41) = btnChar41
        _btnChar(42) = btnChar42
        _btnChar(43) = btnChar43
        _btnChar(44) = btnChar44
        _btnChar(45) = btnChar45
        _btnChar(46) = btnChar46
        _btnChar(47) = btnChar47
        _btnChar(48) = btnChar48
    End Sub

    Private Sub frmInputValue_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Focus goes to the text box, so typing works at once and Enter or Escape reach its
        ' KeyDown handler.
        Me.ActiveControl = Me.txtNewData
        '入力文字と制限を初期状態に反映
        ChangeCharacter()
    End Sub

#End Region
#End Region

End Class
