''' <summary>
''' ValueCompareをダイアログ形式にしたフォームクラス
''' </summary>
''' <remarks></remarks>
Public Class frmValueCompareDialog

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="Data">初期ValueCompareデータ</param>
    ''' <param name="fFocus">フォーカス設定</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Data As ValueCompare, Optional ByVal fFocus As Boolean = False)
        ' InitializeComponent must run before the lines below, because it creates ucValCmp, btnOK
        ' and btnCancel.
        MyBase.New()
        InitializeComponent()

        ucValCmp.AllData = Data  ' ComboBox更新 -> JudgeValue得る(値があれば表示)　＆　値を得る -> SetJudgeValue
        ucValCmp.SetInputStyle(fFocus)

        ' Both buttons follow the same focus flag that SetInputStyle received.
        btnOK._IsSelectable = fFocus
        btnCancel._IsSelectable = fFocus

    End Sub

    <System.ComponentModel.Description("ValueCompareControlクラス(ユーザーコントロール)のプロパティにアクセスします。")> _
    Public ReadOnly Property _Ctrl() As ValueCompareControl
        Get
            Return ucValCmp
        End Get
    End Property

    ' NOTE: 親でKeyPreviewをTrueにすること
    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles btnOK.KeyDown, btnCancel.KeyDown, MyBase.KeyDown
        ' Enter accepts only when the input validates; Escape cancels without validating. Setting
        ' DialogResult closes the modal dialog.
        Select Case e.KeyCode
            ' Enter pressed on a button is left to that button's own handling, so OK is not
            ' processed twice.
            Case Keys.Enter
                ' Button上の場合は無視
                If TryCast(sender, Button) IsNot Nothing Then Exit Sub

                ' デフォルト処理
                If ucValCmp.IsInputOK(False) Then
                    DialogResult = Windows.Forms.DialogResult.OK

                    e.Handled = True    ' チャタリングによる「PreviewKeyDown」発生対策
                End If

            Case Keys.Escape
                DialogResult = Windows.Forms.DialogResult.Cancel

                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Shared by the OK button and the control's KeyDownOK event; if validation fails, DialogResult
    ''' is not set and the dialog stays open for correction.
    ''' </summary>
    Private Sub DialogOK_KeyDownOK(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ucValCmp.KeyDownOK, btnOK.Click
        ' デフォルト処理
        If ucValCmp.IsInputOK(False) Then
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub DialogCancel_KeyDownCancel(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ucValCmp.KeyDownCancel

        ' A cancel raised from inside the control closes the dialog without any validation.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
