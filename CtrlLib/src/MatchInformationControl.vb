' Provides a user control for editing an ordered list of MatchInformation entries, each holding a
' value, a display text and back and fore colors. AllData loads a list into the private _Info list
' and mirrors it in lstInfo, one "value,text" row per entry at the same index. Selecting a row
' copies that entry into the editor controls, and UpdateItem writes the editors back into the
' entry and its row. ValueType sets the type and range held by lblValue._Data, which drive both
' the display format and the range checks. SetInputStyle switches between typed input and
' label-and-dialog input, and IsInputOK is the last check before the caller accepts the list.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports CtrlLib.ValueCompare

Public Class MatchInformationControl

#Region "コンストラクタ"
    Public Sub New()

        ' The designer controls, lblValue among them, must exist before ValueType is set below.
        Me.InitializeComponent()

        Me._Info = New List(Of MatchInformation)

        ' INT16 matches the DefaultValue attribute on ValueType, so the designer treats the
        ' initial state as unchanged.
        Me.ValueType = DataType.INT16
    End Sub
#End Region

#Region "プロパティ"
    ''' <summary>MatchInformationクラスのコレクションを指定します。</summary>
    <Category("データ設定")> _
    <Browsable(False)> _
    <Description("MatchInformationクラスのコレクションを指定します。")> _
    Public Property AllData() As List(Of MatchInformation)
        Get
            ' The live list is returned, so changes made through it show in lstInfo only after
            ' AllData is assigned again.
            Return Me._Info
        End Get
        Set(ByVal value As List(Of MatchInformation))
            ' Assigning the control's own list back would otherwise empty it at Clear before
            ' AddRange reads it, so a copy is taken first.
            If value Is Me._Info Then value = New List(Of MatchInformation)(value)
            Me._Info.Clear()

            If value IsNot Nothing Then
                ' Entries are added as the same references, so the caller's objects are later
                ' edited in place by UpdateItem.
                Me._Info.AddRange(value.ToArray)
            End If

            'リストビューに表示
            Me.ViewToListBox(Me._Info)

            ' Selecting index 0 raises SelectedIndexChanged, which loads the first entry into the
            ' editors and enables grpInfo.
            If Me._Info.Count > 0 Then
                '先頭のアイテムを選択する
                Me.lstInfo.SelectedIndex = 0
            End If
        End Set
    End Property
    ''' <summary>比較するデータ型です。</summary>
    <Category("データ設定")> _
    <DefaultValue(GetType(ValueCompare.DataType), "INT16")> _
    <Description("比較するデータ型です。")> _
    Public Property ValueType() As DataType
        Get
            ' The type is rebuilt from lblValue._Data rather than stored, so BIT can only be told
            ' apart from INT16 by the range.
            Select Case lblValue._Data.DataType
                Case DevData.DatType.INT16
                    ' The BIT setter uses INT16 with Minimum 0, and the INT16 setter uses
                    ' Short.MinValue, so a zero minimum means BIT.
                    If lblValue._Data.Minimum = 0.0 Then
                        Return ValueCompare.DataType.BIT
                    Else
                        Return ValueCompare.DataType.INT16
                    End If

                Case DevData.DatType.UINT16
                    Return ValueCompare.DataType.UINT16

                Case DevData.DatType.INT32
                    Return ValueCompare.DataType.INT32

                Case DevData.DatType.UINT32
                    Return ValueCompare.DataType.UINT32

                Case DevData.DatType.FLT
                    Return ValueCompare.DataType.FLT

                Case Else
                    Return ValueCompare.DataType.INT16

            End Select
        End Get
        Set(ByVal value As DataType)
            With Me.lblValue._Data
                ' Each case sets the stored type together with the full range of that type, and
                ' IsInputOK and IsItemOK read these limits back. For example, BIT gives 0 to 1, so
                ' a value of 2 fails.
                Select Case value
                    Case ValueCompare.DataType.BIT
                        .DataType = DevData.DatType.INT16
                        .Minimum = 0.0
                        .Maximum = 1.0

                    Case ValueCompare.DataType.INT16
                        .DataType = DevData.DatType.INT16
                        .Minimum = Short.MinValue
                        .Maximum = Short.MaxValue

                    Case ValueCompare.DataType.UINT16
                        .DataType = DevData.DatType.UINT16
                        .Minimum = UShort.MinValue
                        .Maximum = UShort.MaxValue

                    Case ValueCompare.DataType.INT32
                        .DataType = DevData.DatType.INT32
                        .Minimum = Int32.MinValue
                        .Maximum = Int32.MaxValue

                    Case ValueCompare.DataType.UINT32
                        .DataType = DevData.DatType.UINT32
                        .Minimum = UInt32.MinValue
                        .Maximum = UInt32.MaxValue

                    Case ValueCompare.DataType.FLT
                        .DataType = DevData.DatType.FLT
                        .Minimum = Single.MinValue
                        .Maximum = Single.MaxValue

                    Case Else
                        .DataType = DevData.DatType.INT16
                        .Minimum = Short.MinValue
                        .Maximum = Short.MaxValue

                End Select
            End With
        End Set
    End Property

#End Region

#Region "プライベートフィールド"
    ''' <summary>
    ''' Entries are kept at the same index as their rows in lstInfo, and every add, move and remove
    ''' below changes both together.
    ''' </summary>
    Private _Info As List(Of MatchInformation)
#End Region

#Region "メソッド"

#Region "パブリックメソッド"
    ''' <summary>
    ''' データの入力値を確認します
    ''' </summary>
    ''' <param name="fRange">Trueならデータの範囲もチェックします</param>
    Public Function IsInputOK(Optional ByVal fRange As Boolean = True) As Boolean

        ' An edit that has not been applied blocks validation. It is committed if valid, and False
        ' is returned, so the caller has to call again to validate the updated list.
        If Me._Info.Count > 0 Then
            If Me.IsSameItem = False Then
                '変更をアップデートして終了
                If Me.IsItemOK() Then
                    Me.UpdateItem()
                End If

                Return False
            End If
        End If

        Dim i As Integer
        Dim j As Integer
        ' Each pair is compared once. For example, with four entries, i runs 0 to 2 and j runs
        ' from i+1 to 3, and the message gives 1-based positions such as 1 and 3 for indexes 0 and
        ' 2.
        For i = 0 To Me._Info.Count - 2
            For j = i + 1 To Me._Info.Count - 1
                If Me._Info(i).Value = Me._Info(j).Value Then
                    'メッセージを表示
                    System.Windows.Forms.MessageBox.Show(Me, _
                        (i + 1).ToString & "番目と" & (j + 1).ToString & "番目が同じ値です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Return False
                End If
            Next
        Next

        ' A False argument stops after the duplicate check and skips the range check.
        If Not fRange Then
            Return True
        End If

        'データが範囲外かチェック
        Dim isNG As Boolean
        Dim max, min As Double
        For i = 0 To Me._Info.Count - 1

            isNG = False
            min = Me.lblValue._Data.Minimum
            max = Me.lblValue._Data.Maximum

            With Me._Info(i)
                ' Stored values are compared with the limits set by ValueType. UINT32 values are
                ' first passed through DataConvert.S2U and FLT values through
                ' DataConvert.DoubleWord2Single, and BIT falls into the Else branch, which uses
                ' the 0 to 1 range.
                Select Case Me.ValueType
                    Case DataType.UINT32
                        If DataConvert.S2U(.Value) < min OrElse _
                                DataConvert.S2U(.Value) > max Then
                            isNG = True
                        End If

                    Case DataType.FLT
                        If DataConvert.DoubleWord2Single(.Value) < min OrElse _
                                DataConvert.DoubleWord2Single(.Value) > max Then
                            isNG = True
                        End If

                    Case Else
                        If .Value < min OrElse _
                                .Value > max Then
                            isNG = True
                        End If

                End Select

                If isNG Then
                    Dim strTitle As String
                    Dim strMessage As String
                    ' The title shows the entry's 1-based position out of the total, for example
                    ' "[3/5]" for index 2 of five entries.
                    strTitle = "["
                    strTitle &= (i + 1).ToString
                    strTitle &= "/"
                    strTitle &= Me._Info.Count.ToString
                    strTitle &= "]"

                    strMessage = " データが範囲外です。"

                    System.Windows.Forms.MessageBox.Show(Me, strTitle & strMessage, "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Return False
                End If
            End With
        Next

        Return True
    End Function
    ''' <summary>入力スタイルの設定</summary>
    ''' <param name="fFocus">Trueならフォーカス入力有効</param>
    Public Sub SetInputStyle(ByVal fFocus As Boolean)
        ' The argument is also remembered through btnUp._IsSelectable, which IsFocus reads back
        ' later.
        Me.btnUp._IsSelectable = fFocus
        Me.btnDown._IsSelectable = fFocus
        Me.btnAdd._IsSelectable = fFocus
        Me.btnCopy._IsSelectable = fFocus
        Me.btnRemove._IsSelectable = fFocus
        '値
        Me.txtValue.Visible = fFocus
        Me.lblValue.Visible = Not fFocus
        Me.btnValue.Visible = fFocus
        '文字列
        If fFocus = True Then
            ' btnText is hidden with typed input, so the text box widens by 20 into the space the
            ' button would take.
            Me.txtText.Width = 124
        Else
            Me.txtText.Width = 104
        End If
        Me.btnText._IsSelectable = fFocus
        Me.btnText.Visible = Not fFocus
        '色
        Me.btnBack._IsSelectable = fFocus
        Me.btnFore._IsSelectable = fFocus

        Me.btnApply._IsSelectable = fFocus
    End Sub


#End Region

#Region "プライベートメソッド"
    ''' <summary>リストビューの表示を更新します。</summary>
    Private Sub ViewToListBox(ByVal info As List(Of MatchInformation))
        ' BeginUpdate and EndUpdate hold back repainting while every row is rebuilt. Rows are
        ' added in list order, so each row index equals its entry index in _Info.
        With Me.lstInfo
            .BeginUpdate()

            With .Items
                .Clear()

                For Each itm As MatchInformation In info
                    .Add(Me.MakeViewItemString(itm))
                Next
            End With

            .EndUpdate()
        End With
    End Sub
    ''' <summary>リストビューの表示文字列を作成します</summary>
    Private Function MakeViewItemString(ByVal mi As MatchInformation) As String
        ' Rows have the form "value,text". The value format follows the type held at the time the
        ' row is built, so ValueType should be set before AllData.
        Dim sb As New Text.StringBuilder(64)

        With mi
            Select Case Me.lblValue._Data.DataType
                Case DevData.DatType.UINT32
                    sb.Append(DataConvert.S2U(.Value).ToString)
                Case DevData.DatType.FLT
                    sb.Append(DataConvert.DoubleWord2Single(.Value).ToString)
                Case Else
                    sb.Append(.Value.ToString)
            End Select

            sb.Append("," & .Text)
        End With

        Return sb.ToString
    End Function
    ''' <summary>アイテムの内容をコントロールに表示します。</summary>
    Private Sub ViewItems(ByVal mi As MatchInformation)
        ' The value is routed through lblValue._Data so that txtValue gets the label's text rather
        ' than the raw stored value.
        Me.lblValue._Data.Value = mi.Value
        Me.txtValue.Text = Me.lblValue.Text
        Me.lblView.BackColor = mi.BackColor
        Me.lblView.ForeColor = mi.ForeColor
        Me.txtText.Text = mi.Text
    End Sub
    ''' <summary>フォーカス入力が有効かどうかを返します</summary>
    Private Function IsFocus() As Boolean
        ' Reads the flag that SetInputStyle sets on all of its buttons together.
        Return Me.btnUp._IsSelectable
    End Function
    ''' <summary>現在選択されているアイテムを更新します。</summary>
    Private Sub UpdateItem()
        ' With no selection there is no entry to write to, so nothing changes.
        Dim idx As Integer = Me.lstInfo.SelectedIndex
        If idx < 0 Then
            Return
        End If

        If Me.IsItemOK = False Then
            Return
        End If

        With Me._Info(idx)
            .Value = Me.lblValue._Data.Value
            .Text = Me.txtText.Text
            .BackColor = Me.lblView.BackColor
            .ForeColor = Me.lblView.ForeColor
        End With

        ' Only the edited row is rebuilt, so the rest of the list is not redrawn.
        Me.lstInfo.Items(idx) = Me.MakeViewItemString(Me._Info(idx))
    End Sub
    ''' <summary>未入力がなく、データが範囲内かどうかを調べます。</summary>
    Private Function IsItemOK() As Boolean

        Dim isError As Boolean = False
        ' The field to check for empty input depends on the input mode, because only one of
        ' txtValue and lblValue is visible.
        If Me.IsFocus Then
            If Me.txtValue.Text Is Nothing OrElse Me.txtValue.Text = "" Then
                isError = True
            End If
        Else
            If Me.lblValue.Text Is Nothing OrElse Me.lblValue.Text = "" Then
                isError = True
            End If
        End If

        If isError Then
            System.Windows.Forms.MessageBox.Show(Me, "未入力項目があります。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return False
        End If

        With Me.lblValue._Data
            If Me.IsFocus Then
                ' Parsing happens only after the empty check, so SetValue never receives an empty
                ' string from here.
                .SetValue(Me.txtValue.Text)
            End If

            isError = False
            ' This uses the same conversions and limits as the range loop in IsInputOK, applied to
            ' the single value in the editors.
            Select Case .DataType
                Case DevData.DatType.UINT32
                    If DataConvert.S2U(.Value) < .Minimum OrElse _
                            DataConvert.S2U(.Value) > .Maximum Then
                        isError = True
                    End If

                Case DevData.DatType.FLT
                    If DataConvert.DoubleWord2Single(.Value) < .Minimum OrElse _
                            DataConvert.DoubleWord2Single(.Value) > .Maximum Then
                        isError = True
                    End If

                Case Else
                    If .Value < .Minimum OrElse _
                            .Value > .Maximum Then
                        isError = True
                    End If

            End Select
            If isError Then
                System.Windows.Forms.MessageBox.Show(Me, "データが範囲外です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Return False
            End If
        End With

        Return True
    End Function
    ''' <summary>選択されているアイテムと現在のデータが同一かどうかを調べます。</summary>
    Private Function IsSameItem() As Boolean
        ' No selection counts as different. IsInputOK then goes on to attempt an update.
        Dim idx As Integer = Me.lstInfo.SelectedIndex
        If idx < 0 Then
            Return False
        End If

        With Me._Info(idx)
            ' In typed mode, lblValue._Data is loaded from txtValue as a side effect, so the
            ' comparison below sees the typed value.
            If Me.IsFocus Then
                Me.lblValue._Data.SetValue(Me.txtValue.Text)
            End If

            If .Value <> Me.lblValue._Data.Value Then
                Return False
            End If
            If .Text <> Me.txtText.Text Then
                Return False
            End If
            ' Colors are compared with Equals, so the entry and the editors must match exactly for
            ' the item to count as unchanged.
            If .BackColor.Equals(Me.lblView.BackColor) = False Then
                Return False
            End If
            If .ForeColor.Equals(Me.lblView.ForeColor) = False Then
                Return False
            End If
        End With

        Return True
    End Function
    ''' <summary>色の選択ダイアログを表示し、選択された色を設定します。</summary>
    ''' <param name="fback">Trueなら背景色、Falseなら文字色</param>
    Private Sub SelectColor(ByVal fback As Boolean)
        Dim fOld As Boolean = False
        Dim fKB As Boolean = False

        ' Holding Shift or Ctrl reverses the configured choice. frmSelectColor is used when the
        ' Normal style is set and no key is held, or when another style is set and a key is held.
        ' The standard dialog is used in the two other cases.
        If EditStyle.ColorSelType = EditStyle.ColorSelection.Normal Then
            fOld = True
        End If
        If KeyState.IsShift OrElse KeyState.IsCtrl Then
            fKB = True
        End If

        If fOld = fKB Then
            '色の選択
            Dim frm As frmSelectColor
            If fback Then
                frm = New frmSelectColor(Me.lblView.BackColor, Me.IsFocus)
                frm.Text = "背景色の選択"
                ' Cancelling leaves the color and the entry unchanged. Only OK writes the color
                ' into lblView and commits it.
                If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Me.lblView.BackColor = frm.Color

                    'アップデートしなければ確定されない
                    Me.UpdateItem()
                End If
            Else
                frm = New frmSelectColor(Me.lblView.ForeColor, Me.IsFocus)
                frm.Text = "文字色の選択"
                If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Me.lblView.ForeColor = frm.Color

                    'アップデートしなければ確定されない
                    Me.UpdateItem()
                End If
            End If
            frm.Dispose()
        Else
            '色の選択ダイアログ(windows標準)
            Dim dlg As ColorDialog = EditStyle.GetColorDialog()
            If fback Then
                dlg.Color = Me.lblView.BackColor
                If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Me.lblView.BackColor = dlg.Color

                    'アップデートしなければ確定されない
                    Me.UpdateItem()
                End If
            Else
                dlg.Color = Me.lblView.ForeColor
                If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Me.lblView.ForeColor = dlg.Color

                    'アップデートしなければ確定されない
                    Me.UpdateItem()
                End If
            End If

        End If
    End Sub
#End Region

#End Region

#Region "イベントハンドラ"
    ''' <summary>
    ''' Callers handle KeyDownOK to accept the control's contents and KeyDownCancel to abandon them.
    ''' FocusControl_KeyDown raises both.
    ''' </summary>
    Public Delegate Sub KeyDownOKEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub KeyDownCancelEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region

#Region "イベント"
    <Description("フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。")> _
    Public Event KeyDownOK As KeyDownOKEventHandler
    <Description("フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。")> _
    Public Event KeyDownCancel As KeyDownCancelEventHandler
#End Region

#Region "イベントレイズメソッド"
    ''' <summary>
    ''' Overridable so a derived control can act before or instead of the event handlers.
    ''' </summary>
    Protected Overridable Sub OnKeyDownOK(ByVal e As System.EventArgs)
        RaiseEvent KeyDownOK(Me, e)
    End Sub
    Protected Overridable Sub OnKeyDownCancel(ByVal e As System.EventArgs)
        RaiseEvent KeyDownCancel(Me, e)
    End Sub
#End Region

#Region "コントロールイベント"
    Private Sub lstCmd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstInfo.SelectedIndexChanged
        With Me.lstInfo
            ' Clearing the selection, as btnRemove does after removing the last entry, disables
            ' the editors so nothing can be edited without a target entry.
            If .SelectedIndex < 0 Then
                'アイテムがなければコントロールを無効にする 
                Me.grpInfo.Enabled = False

                Return
            End If

            ' Loading the newly selected entry overwrites any edits that were not applied to the
            ' previous one.
            ViewItems(Me._Info(.SelectedIndex))

            Me.grpInfo.Enabled = True
        End With
    End Sub
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim idx As Integer = Me.lstInfo.SelectedIndex
        ' An index below 1 covers both no selection and the top row, neither of which can move up.
        If idx < 1 Then
            Return
        End If

        'データの入れ替え
        Dim tmp As MatchInformation
        ' The entry is moved as a clone, and the row string is moved without being rebuilt because
        ' its content is unchanged. The two lists stay in step.
        tmp = DirectCast(Me._Info(idx).Clone, MatchInformation)
        Me._Info.RemoveAt(idx)
        Me._Info.Insert(idx - 1, tmp)
        'ビューの入れ替え
        Dim s As String
        s = CStr(Me.lstInfo.Items(idx))
        Me.lstInfo.Items.RemoveAt(idx)
        Me.lstInfo.Items.Insert(idx - 1, s)

        ' Reselecting at the new position reloads the editors through SelectedIndexChanged.
        Me.lstInfo.SelectedIndex = idx - 1
    End Sub
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Dim idx As Integer = Me.lstInfo.SelectedIndex
        If idx < 0 Then
            Return
        End If
        ' The bottom row cannot move down.
        If idx = Me._Info.Count - 1 Then
            Return
        End If

        'データの入れ替え
        Dim tmp As MatchInformation
        tmp = DirectCast(Me._Info(idx).Clone, MatchInformation)
        Me._Info.RemoveAt(idx)
        Me._Info.Insert(idx + 1, tmp)
        'ビューの入れ替え
        Dim s As String
        s = CStr(Me.lstInfo.Items(idx))
        Me.lstInfo.Items.RemoveAt(idx)
        Me.lstInfo.Items.Insert(idx + 1, s)

        Me.lstInfo.SelectedIndex = idx + 1
    End Sub
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim mi As New MatchInformation
        ' New entries are added unvalidated and with default fields. Duplicate and range checks
        ' happen only in IsInputOK.
        Me._Info.Add(mi)

        'ビューの追加
        Me.lstInfo.Items.Add(Me.MakeViewItemString(mi))
        Me.lstInfo.SelectedIndex = Me._Info.Count - 1
    End Sub
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        ' Requires at least one row and a selection. The clone is appended at the end, not after
        ' its source.
        If Me.lstInfo.Items.Count < 1 Then
            Return
        End If

        Dim idx As Integer = Me.lstInfo.SelectedIndex
        If idx < 0 Then
            Return
        End If

        Dim mi As MatchInformation
        mi = DirectCast(Me._Info(idx).Clone, MatchInformation)
        Me._Info.Add(mi)

        'ビューの追加
        Me.lstInfo.Items.Add(Me.MakeViewItemString(mi))
        Me.lstInfo.SelectedIndex = Me._Info.Count - 1
    End Sub
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim idx As Integer = Me.lstInfo.SelectedIndex
        If idx < 0 Then
            Return
        End If

        Me._Info.RemoveAt(idx)
        Me.lstInfo.Items.RemoveAt(idx)

        'インデックス調整
        If idx > Me._Info.Count - 1 Then
            idx -= 1
        End If

        Me.lstInfo.SelectedIndex = idx
    End Sub
    Private Sub btnValue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnValue.Click
        With Me.lblValue
            ' The typed text is parsed before InputValueAndWriteToPLC runs. Only a True result
            ' copies the label's text back into txtValue.
            ._Data.SetValue(Me.txtValue.Text)
            If ._Data.InputValueAndWriteToPLC(Me) Then
                Me.txtValue.Text = .Text
            End If
        End With
    End Sub
    Private Sub btnText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnText.Click
        Dim frm As frmInputText2
        ' The dialog is limited to the text box's MaxLength. A new text reaches the entry only
        ' when UpdateItem runs.
        frm = New frmInputText2("表示文字列入力", Me.txtText.Text, Me.txtText.MaxLength)

        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.txtText.Text = frm.ResultText
        End If

        frm.Close()
        frm.Dispose()
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click, btnFore.Click
        ' One handler serves both color buttons. The name of btnBack contains "Back" and the name
        ' of btnFore does not, so the sender picks background or foreground.
        Me.SelectColor(CType(sender, Button).Name.Contains("Back"))
    End Sub
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' Commits the editors into the selected entry. This is also how typed changes are applied.
        Me.UpdateItem()
    End Sub

    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles btnUp.KeyDown, btnRemove.KeyDown, btnAdd.KeyDown, btnDown.KeyDown, btnCopy.KeyDown, _
            btnValue.KeyDown, btnText.KeyDown, btnBack.KeyDown, btnFore.KeyDown, btnApply.KeyDown, _
            txtValue.KeyDown, txtText.KeyDown, lstInfo.KeyDown

        Dim b As Button = TryCast(sender, Button)
        Dim cmb As ComboBox = TryCast(sender, ComboBox)
        Dim tb As TextBox = TryCast(sender, TextBox)

        ' Enter on a button is left to the button itself, and Enter in an open drop-down is left
        ' to the drop-down. In a text box, pending edits are committed first and the key is
        ' consumed, so a second Enter is needed to raise KeyDownOK.
        Select Case e.KeyCode
            Case Keys.Enter
                If cmb IsNot Nothing Then
                    If cmb.DroppedDown Then
                        Return
                    End If
                End If

                If b IsNot Nothing Then
                    Return
                End If

                If cmb IsNot Nothing OrElse tb IsNot Nothing Then
                    '選択アイテムと入力が異なれば、リストを更新するように促す
                    If Me.IsSameItem = False Then
                        Me.UpdateItem()

                        e.Handled = True

                        Return
                    End If
                End If

                '上記でなければ終了イベントを発生させる 
                Me.OnKeyDownOK(New EventArgs)
                e.Handled = True

            Case Keys.Escape
                ' Escape raises KeyDownCancel from any listed control without committing pending
                ' edits.
                Me.OnKeyDownCancel(New EventArgs)
                e.Handled = True

        End Select
    End Sub


    ''' <summary>
    ''' Follows the designer's ShouldSerialize naming pattern, so an empty list is not written to
    ''' designer code.
    ''' </summary>
    Private Function ShouldSerializeAllData() As Boolean

        If Me.AllData.Count = 0 Then
            Return False
        End If

        Return True
    End Function
    Private Sub ResetAllData()
        ' Assigning a new empty list clears _Info and lstInfo, and that clearing disables the
        ' editors.
        Me.AllData = New List(Of MatchInformation)
    End Sub
#End Region

End Class
