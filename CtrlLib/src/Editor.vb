' Provides design-time property editing for DrawTextData values, plus shared editor settings.
' EditStyle keeps process-wide Shared state: whether the dialog uses focus input, whether a
' warning is shown, the colour selection mode and one reused ColorDialog. DrawTextDataEditor reads
' that state when the property grid calls GetEditStyle and then EditValue. For a DrawTextData
' property it opens frmDrawTextDataDialog modally through IWindowsFormsEditorService, passing
' EditStyle.WithFocus. It returns the control's AllData on OK and the original value otherwise.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

#Region "汎用のエディタユーティリティーです。"

''' <summary>
''' 汎用のエディタユーティリティークラスです。
''' </summary>
''' <remarks></remarks>
Public Class EditStyle

#Region "色の設定メソッド(SetColorEditor) |"

    'ｼｽﾃﾑ定義色の設定ダイアログの省略名です。このクラスの省略名でもあります。
    Public Enum ColorSelection
        ''' <summary>
        ''' Defined is the first member, so it has value 0 and is what an unassigned ColorSelection
        ''' holds.
        ''' </summary>
        <Description("システム定義色のダイアログ(frmSelectColor)を使う")> Defined
        <Description("標準のダイアログ(ColorDialog)を使う")> Normal
    End Enum


#Region "＊エディタのメソッドです。 |"

    ''' <summary>
    ''' Never initialised, so it starts as Defined; being Shared, one setting applies to every
    ''' caller.
    ''' </summary>
    Private Shared _Selection As ColorSelection      '使用する色設定の形式

    ''' <summary>
    ''' Both flags default to True until a caller changes them through WithFocus or
    ''' WithErrorMessage.
    ''' </summary>
    Private Shared _fFocus As Boolean = True
    Private Shared _fErrMsg As Boolean = True
    ''' <summary>
    ''' A single instance is shared, so its state carries over between calls to GetColorDialog.
    ''' </summary>
    Private Shared _ClrDlg As New ColorDialog()

#End Region    'Color Editor Method ===============================================================================


    '＜説明＞
    ' 選択色の適用相手が複数の場合に、入力を中断するかどうかを決めます。　
    '＜備考＞
    ' 相手先のコントロールは複数でも、値を入力するわけでは無いので。
    Public Shared Property WithFocus() As Boolean
        Get
            Return _fFocus
        End Get
        Set(ByVal value As Boolean)
            _fFocus = value
        End Set
    End Property


    '＜説明＞
    ' 選択の相手が複数になった旨のメッセージを表示するかどうかを決める判定値です。
    Public Shared Property WithErrorMessage() As Boolean
        Get
            Return _fErrMsg
        End Get
        Set(ByVal value As Boolean)
            _fErrMsg = value
        End Set
    End Property


    '＜説明＞
    ' エディタで色を選ぶ方法を記憶する変数を、取得または設定する。　
    Public Shared Property ColorSelType() As ColorSelection
        Get
            Return _Selection
        End Get
        Set(ByVal value As ColorSelection)
            _Selection = value
        End Set
    End Property


    '＜説明＞
    ' カラーダイアログを返す
    Public Shared Function GetColorDialog() As ColorDialog

        ' A new dialog is made only when the field was set to Nothing; otherwise the same instance
        ' is returned each time.
        If (_ClrDlg Is Nothing) Then _ClrDlg = New System.Windows.Forms.ColorDialog()
        Return _ClrDlg

    End Function


    ' （機能）　対象が単体ではないことを利用者に通知する（注意喚起を促す）
    Public Shared Sub ShowEditErrorMessage()
        ' When WithErrorMessage is False this call does nothing.
        If WithErrorMessage Then
            MessageBox.Show("設定の対象を1つにして下さい。" + ControlChars.CrLf + "(複数への設定は不可)", _
                            "注意", _
                            System.Windows.Forms.MessageBoxButtons.OK, _
                            System.Windows.Forms.MessageBoxIcon.Exclamation)
        End If
    End Sub


#End Region


End Class

''' <summary>
''' 描画文字列データの設定エディタです。
''' </summary>
''' <remarks></remarks>
Public Class DrawTextDataEditor
    Inherits System.Drawing.Design.UITypeEditor


#Region "＊エディタメソッドです。 |"

    Public Sub New()
        MyBase.New()
    End Sub


    '＜説明＞
    ' EditValueを持たせる場合に、この関数で呼び出し方法を指定します。
    Public Overloads Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle

        ' Only DrawTextData properties get Modal; a missing context or any other type falls back
        ' to the base style.
        If context IsNot Nothing AndAlso context.PropertyDescriptor.PropertyType Is GetType(DrawTextData) Then
            '　プロパティに設定しようとしているのがデータ型のとき、モーダルダイアログを表示します。
            Return UITypeEditorEditStyle.Modal
        End If

        Return MyBase.GetEditStyle(context)
    End Function


    '＜説明＞
    ' GetEditStleがモーダルのとき、ここで編集処理を記述します。
    Public Overloads Overrides Function EditValue(ByVal context As ITypeDescriptorContext, _
                    ByVal provider As IServiceProvider, ByVal value As Object) As Object

        ' Without a context the property type cannot be checked, so the base behaviour handles the
        ' value.
        If context Is Nothing Then
            Return MyBase.EditValue(context, provider, value)
        End If

        '　プロパティに設定しようとしているのがデータ型のとき。
        If context.PropertyDescriptor.PropertyType Is GetType(DrawTextData) Then
            'ダイアログに渡す情報を用意する。
            Dim edSvc As IWindowsFormsEditorService = _
                       CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
            Dim name As String = context.PropertyDescriptor.Name
            ' A Nothing value is treated as the multiple-target case: the warning appears unless
            ' WithErrorMessage is False, and Nothing is returned unchanged.
            If value Is Nothing Then EditStyle.ShowEditErrorMessage() : Return value

            'ダイアログ表示　→　OKなら、入力された値（ダイアログで設定された値）を取得
            Dim _copy As DrawTextData = CType(value, DrawTextData)
            ' WithFocus controls the dialog's input style and whether its OK and Cancel buttons
            ' can be selected.
            Dim dlg As New frmDrawTextDataDialog(_copy, EditStyle.WithFocus)

            ' The result is read from the control before the dialog is disposed; on Cancel or
            ' close, _copy still holds the original value.
            If edSvc.ShowDialog(dlg) = DialogResult.OK Then _copy = dlg._Ctrl.AllData

            'ダイアログを閉じ、入力された値を返す
            dlg.Dispose() : dlg = Nothing
            Return _copy
        End If

        ' Properties of other types keep the base editing behaviour.
        Return MyBase.EditValue(context, provider, value)

    End Function


#End Region    'Entity Method =====================================================================================

End Class

#End Region
