' A user control that edits a Command as two CmdActControl children for Command1 and Command2,
' plus a confirm-dialog flag and its message. AllData copies values between a Command object and
' these controls in both directions. Enter and Escape pressed in this control or in either child
' are raised again as KeyDownOK and KeyDownCancel, so a host form can close on them. The host must
' call SetInputStyle, which decides which controls take focus and whether the message button
' shows, after AllData has been set.
Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports System.Drawing.Design

''' <summary>
''' Commandクラスを編集するユーザーコントロールです。
''' </summary>
''' <remarks></remarks>
Public Class CommandControl
    ''' <summary>
    ''' フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。
    ''' </summary>
    <Description("フォーカス有コントロールでKeyDown=Keys.Enter時に発生します。")> _
    Public Event KeyDownOK(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。
    ''' </summary>
    <Description("フォーカス有コントロールでKeyDown=Keys.Escape時に発生します。")> _
    Public Event KeyDownCancel(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' CmdActControlクラス(ユーザーコントロール)のプロパティにアクセスします。
    ''' </summary>
    <Description("CmdActControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl1() As CmdActControl
        Get
            Return Me.ucAct1
        End Get
    End Property
    ''' <summary>
    ''' CmdActControlクラス(ユーザーコントロール)のプロパティにアクセスします。
    ''' </summary>
    <Description("CmdActControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl2() As CmdActControl
        Get
            Return Me.ucAct2
        End Get
    End Property
    ''' <summary>
    ''' Commandクラスを指定します。
    ''' </summary>
    ''' <value>Commandクラスの値</value>
    ''' <returns>Commandクラスを返します。</returns>
    ''' <remarks></remarks>
    <Category("コマンド動作"), _
        Browsable(False), _
        Description("Commandクラスを指定します。")> _
    Public Property AllData() As Command
        Get
            ' Builds a new Command from the current control state on each read, so callers get a
            ' fresh object rather than the one last assigned.
            Dim dataNew As New Command
            With dataNew
                .Command1 = Me.ucAct1.AllData
                .Command2 = Me.ucAct2.AllData
                .UseDialog = Me.UseDialog
                .Message = Me.Message
            End With
            Return dataNew
        End Get
        Set(ByVal value As Command)
            ' Each member is copied into its matching control and the passed object is not kept,
            ' so later changes to it do not reach the control.
            Dim dataNew As Command = value
            Me.ucAct1.AllData = dataNew.Command1
            Me.ucAct2.AllData = dataNew.Command2
            Me.UseDialog = dataNew.UseDialog
            Me.Message = dataNew.Message
            dataNew = Nothing
        End Set
    End Property
    ''' <summary>
    ''' コントロールの操作時にダイアログメッセージで確認をします。
    ''' </summary>
    ''' <value>True=ダイアログメッセージを表示</value>
    ''' <returns>True=ダイアログメッセージを使用</returns>
    ''' <remarks><note>DefaultValue(False)</note></remarks>
    <Category("コマンド動作"), _
        DefaultValue(False), _
       Description("コントロールの操作時にダイアログメッセージで確認をします。")> _
    Public Property UseDialog() As Boolean
        Get
            Return Me.chkUse.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.chkUse.Checked = value
        End Set
    End Property
    ''' <summary>
    ''' コントロールの操作時にダイアログを使用する場合のメッセージを指定します。
    ''' </summary>
    ''' <value>ダイアログメッセージ</value>
    ''' <returns>ダイアログメッセージ</returns>
    ''' <remarks><note>DefaultValue("")</note></remarks>
    <Category("コマンド動作"), _
       DefaultValue(""), _
       Description("コントロールの操作時にダイアログを使用する場合のメッセージを指定します。")> _
    Public Property Message() As String
        Get
            Return Me.txtMsg.Text
        End Get
        Set(ByVal value As String)
            Me.txtMsg.Text = value
        End Set
    End Property

    ''' <summary>
    ''' ビットモーメンタリとワードモーメンタリのマッチングのエラーチェックを行います。
    ''' </summary>
    ''' <returns>True=問題なし、False=ビットモーメンタリとワードモーメンタリの組み合わせに問題があります。</returns>
    Public Function IsInputOK() As Boolean
        Dim fResetBit As Boolean   'コマンド1にワードモーメンタリがある場合、コマンド2をビットモーメンタリ(ビットリセット)に切り替えを警告するため
        ' Both children are checked in order and the first failure ends validation, so the
        ' bit-reset notice below is shown only when both pass.
        If Me.ucAct1.IsInputOK(fResetBit) = False Then Return False
        If Me.ucAct2.IsInputOK(fResetBit) = False Then Return False
        ' The notice only informs the user: after OK the method still returns True.
        If fResetBit Then
            MessageBox.Show(Me, _
                "コマンド2のビットモーメンタリはビットリセットのみです。", "確認", _
                MessageBoxButtons.OK)
        End If
        Return True
    End Function
    ''' <summary>
    ''' UITypeEditorからコントロールを使用する場合は、必ず実行してください。
    ''' </summary>
    ''' <param name="fFocus">True=UITypeEditor使用、False=UITypeEditor未使用</param>
    ''' <remarks>UITypeEditor使用時、未使用時、ともにフォーカスを設定できるコントロールの設定をしてください。</remarks>
    Public Sub SetInputStyle(ByVal fFocus As Boolean)
        ' The children, the check box and the message button all get the same mode.
        ' btnMsg._IsSelectable keeps fFocus so that chkUse_CheckedChanged can use the same
        ' visibility rule later.
        Me.ucAct1.SetInputStyle(fFocus)
        Me.ucAct2.SetInputStyle(fFocus)
        Me.chkUse._IsSelectable = fFocus
        Me.btnMsg._IsSelectable = fFocus

        '指定されている場合のみ表示する
        If fFocus = False AndAlso Me.chkUse.Checked = True Then
            Me.btnMsg.Visible = True
        Else
            Me.btnMsg.Visible = False
        End If
    End Sub

    Protected Overridable Sub OnKeyDownOK(ByVal e As EventArgs)
        RaiseEvent KeyDownOK(Me, e)
    End Sub
    Protected Overridable Sub OnKeyDownCancel(ByVal e As EventArgs)
        RaiseEvent KeyDownCancel(Me, e)
    End Sub

    ''' <summary>
    ''' The message box and button are enabled only while the check box is ticked. The visibility
    ''' rule from SetInputStyle is repeated here, with btnMsg._IsSelectable standing for the mode
    ''' flag.
    ''' </summary>
    Private Sub chkUse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUse.CheckedChanged
        '指定されている場合のみ操作可
        Me.txtMsg.Enabled = Me.chkUse.Checked
        Me.btnMsg.Enabled = Me.chkUse.Checked

        '指定されている場合のみ表示する
        If Me.btnMsg._IsSelectable = False AndAlso Me.chkUse.Checked = True Then
            Me.btnMsg.Visible = True
        Else
            Me.btnMsg.Visible = False
        End If
    End Sub
    Private Sub btnMsg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMsg.Click
        ' The text-entry dialog starts with the current message and is given the text box's
        ' MaxLength. Its text is written back only on OK.
        Dim dlg As New frmInputText2("確認メッセージ入力", Me.txtMsg.Text, Me.txtMsg.MaxLength)

        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.txtMsg.Text = dlg.ResultText
        End If
        dlg.Close()
        dlg.Dispose()
        dlg = Nothing
    End Sub
    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnMsg.KeyDown, txtMsg.KeyDown, chkUse.KeyDown
        ' The sender's Name decides what Enter does. A control whose name starts with "btn" is
        ' left to its own Enter handling. Every other control raises KeyDownOK and marks the key
        ' handled. Escape raises KeyDownCancel from any of the three controls.
        Dim c As String = CType(sender, Control).Name
        If e.KeyCode = Keys.Enter Then
            If c.StartsWith("btn") = False Then
                '非押しボタンのオン状態Enter
                Me.OnKeyDownOK(New EventArgs)
                e.Handled = True
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            Me.OnKeyDownCancel(New EventArgs)
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The child events are raised again with this control as sender, so a host only has to listen
    ''' to this control.
    ''' </summary>
    Private Sub UserControlOK_KeyDownOK(ByVal sender As Object, ByVal e As EventArgs) Handles ucAct1.KeyDownOK, ucAct2.KeyDownOK
        Me.OnKeyDownOK(New EventArgs)
    End Sub
    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As EventArgs) Handles ucAct1.KeyDownCancel, ucAct2.KeyDownCancel
        Me.OnKeyDownCancel(New EventArgs)
    End Sub

    ''' <summary>
    ''' This is the designer serialization hook. It returns False only when both command lists are
    ''' null or empty, UseDialog is False and Message is null or empty. Any one non-empty part, such
    ''' as a Message of "x" alone, makes it True and the value is written to the designer code.
    ''' </summary>
    Private Function ShouldSerializeAllData() As Boolean
        Dim data1 As Command = Me.AllData
        '未使用の場合
        If data1.Command1 Is Nothing OrElse data1.Command1.Count = 0 Then
            If data1.Command2 Is Nothing OrElse data1.Command2.Count = 0 Then
                If data1.UseDialog = False Then
                    If data1.Message Is Nothing OrElse data1.Message = "" Then
                        Return False
                    End If
                End If
            End If
        End If
        data1 = Nothing
        Return True
    End Function
    ''' <summary>
    ''' The designer reset calls this; it assigns a new default Command through the AllData setter.
    ''' </summary>
    Private Sub ResetAllData()
        Me.AllData = New Command
    End Sub
End Class
