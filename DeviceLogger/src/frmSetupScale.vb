' Lets the user view or edit the scaling-calculation settings of one device: the calculation type,
' exponential or fixed format, decimal digits, and two operator/value pairs A and B. The
' constructor works on the object returned by Info.Clone, not on the passed object. Depending on
' fFocus it shows either editable inputs (text boxes, combo boxes, value buttons) or read-only
' labels, and it loads the settings into both sets. OK or Enter runs CheckSettingData, which reads
' back from the mode's controls, validates and writes into the copy, setting DialogResult to OK
' only if every check passes. Escape sets Cancel, and Result exposes the copy.
Imports CtrlLib

Public Class frmSetupScale
    Private Const SIGN_ADD As String = "+"
    Private Const SIGN_SUB As String = "-"
    Private Const SIGN_MUL As String = "*"
    Private Const SIGN_DIV As String = "/"
    Private Const DEFAULT_SIGN As String = SIGN_ADD
    Private Const DEFAULT_SIGN_VALUE As Integer = 0

    ''' <summary>
    ''' The order fixes the sign indexes 0 "+", 1 "-", 2 "*" and 3 "/". The constructor and
    ''' CheckSettingData hard-code these numbers, so reordering this array would swap operators
    ''' silently.
    ''' </summary>
    Private __SignTable() As String = {SIGN_ADD, SIGN_SUB, SIGN_MUL, SIGN_DIV}
    ''' <summary>
    ''' This is the working copy. CheckSettingData writes into it field by field, and Result returns
    ''' it whatever the DialogResult is.
    ''' </summary>
    Private _Info As DeviceInformation
    ''' <summary>
    ''' Maps each sign string to its position in __SignTable; for example "*" maps to 2.
    ''' </summary>
    Private _SignDic As Dictionary(Of String, Integer)

    ''' <summary>
    ''' When fFocus is True the user edits through text boxes and combo boxes. When it is False only
    ''' labels are shown.
    ''' </summary>
    Public Sub New(ByVal Info As DeviceInformation, ByVal fFocus As Boolean)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _Info = Info.Clone

        SetInputStyle(fFocus)

        ' The labels and combo boxes use the same table, so a _SelectedIndex on a label and a
        ' SelectedIndex on a combo mean the same operator.
        Me.lblSign1._Item = __SignTable
        Me.lblSign2._Item = __SignTable

        Me.cmbSign1.Items.Clear()
        Me.cmbSign1.Items.AddRange(__SignTable)
        Me.cmbSign2.Items.Clear()
        Me.cmbSign2.Items.AddRange(__SignTable)

        Me._SignDic = New Dictionary(Of String, Integer)
        For i As Integer = 0 To __SignTable.Length - 1 Step 1
            Me._SignDic.Add(__SignTable(i), i)
        Next

        ' Only the A and B values get the whole Double range. The digit label keeps its own
        ' Minimum and Maximum, which CheckSettingData uses as the allowed digit range.
        With Me.lblCalcValA._Data
            .Minimum = Double.MinValue
            .Maximum = Double.MaxValue
        End With

        With Me.lblCalcValB._Data
            .Minimum = Double.MinValue
            .Maximum = Double.MaxValue
        End With

        With Me._Info
            ' An unrecognised CalculationType falls back to the "none" radio, just like None.
            Select Case .CalculationType
                Case DeviceInformation.CalcType.None
                    Me.rdoType0.Checked = True
                Case DeviceInformation.CalcType.Val_A
                    Me.rdoType1.Checked = True
                Case DeviceInformation.CalcType.Val_A_B
                    Me.rdoType2.Checked = True
                Case Else
                    Me.rdoType0.Checked = True
            End Select

            If .IsExponential Then
                Me.rdoFormat1.Checked = True
            Else
                Me.rdoFormat0.Checked = True
            End If
            Me.lblDigit._Data.Value = .DigitNumber
            Me.txtDigit.Text = .DigitNumber.ToString

            ' CalcSign values map to the table indexes, and any other value selects
            ' DEFAULT_SIGN_VALUE, which is index 0, "+".
            Select Case .CalculationSign1
                Case DeviceInformation.CalcSign.Addition
                    lblSign1._SelectedIndex = 0
                    cmbSign1.SelectedIndex = 0
                Case DeviceInformation.CalcSign.Subtraction
                    lblSign1._SelectedIndex = 1
                    cmbSign1.SelectedIndex = 1
                Case DeviceInformation.CalcSign.Multiplication
                    lblSign1._SelectedIndex = 2
                    cmbSign1.SelectedIndex = 2
                Case DeviceInformation.CalcSign.Division
                    lblSign1._SelectedIndex = 3
                    cmbSign1.SelectedIndex = 3
                Case Else
                    lblSign1._SelectedIndex = DEFAULT_SIGN_VALUE
                    cmbSign1.SelectedIndex = DEFAULT_SIGN_VALUE
            End Select
            ' Stores CalculationValueA in the label's Value/ValueSub pair. DoubleWord2Double in
            ' CheckSettingData reads the pair back. The text box then copies the label's refreshed
            ' text, so both modes start from the same display.
            DataConvert.Double2DoubleWord(.CalculationValueA, Me.lblCalcValA._Data.Value, Me.lblCalcValA._Data.ValueSub)
            Me.lblCalcValA._UpdateData()
            Me.txtCalcValA.Text = Me.lblCalcValA.Text

            Select Case .CalculationSign2
                Case DeviceInformation.CalcSign.Addition
                    Me.lblSign2._SelectedIndex = 0
                    cmbSign2.SelectedIndex = 0
                Case DeviceInformation.CalcSign.Subtraction
                    Me.lblSign2._SelectedIndex = 1
                    cmbSign2.SelectedIndex = 1
                Case DeviceInformation.CalcSign.Multiplication
                    Me.lblSign2._SelectedIndex = 2
                    cmbSign2.SelectedIndex = 2
                Case DeviceInformation.CalcSign.Division
                    Me.lblSign2._SelectedIndex = 3
                    cmbSign2.SelectedIndex = 3
                Case Else
                    Me.lblSign2._SelectedIndex = DEFAULT_SIGN_VALUE
                    cmbSign2.SelectedIndex = DEFAULT_SIGN_VALUE
            End Select
            DataConvert.Double2DoubleWord(.CalculationValueB, Me.lblCalcValB._Data.Value, Me.lblCalcValB._Data.ValueSub)
            Me.lblCalcValB._UpdateData()
            Me.txtCalcValB.Text = Me.lblCalcValB.Text
        End With
    End Sub

    Public ReadOnly Property Result() As DeviceInformation
        Get
            Return Me._Info
        End Get
    End Property

    ''' <summary>
    ''' Each text box or combo box has a label partner with the opposite visibility, so exactly one
    ''' of the pair is shown. btnOK._IsSelectable also records the mode, which CheckSettingData
    ''' reads back.
    ''' </summary>
    Private Sub SetInputStyle(ByVal fFocus As Boolean)
        Me.rdoType0._IsSelectable = fFocus
        Me.rdoType1._IsSelectable = fFocus
        Me.rdoType2._IsSelectable = fFocus
        Me.rdoFormat0._IsSelectable = fFocus
        Me.rdoFormat1._IsSelectable = fFocus
        Me.txtDigit.Visible = fFocus
        Me.lblDigit.Visible = Not fFocus
        Me.btnDigit.Visible = fFocus
        Me.btnDigit._IsSelectable = fFocus
        Me.cmbSign1.Visible = fFocus
        Me.lblSign1.Visible = Not fFocus
        Me.txtCalcValA.Visible = fFocus
        Me.lblCalcValA.Visible = Not fFocus
        Me.btnCalcValA.Visible = fFocus
        Me.btnCalcValA._IsSelectable = fFocus
        Me.cmbSign2.Visible = fFocus
        Me.lblSign2.Visible = Not fFocus
        Me.txtCalcValB.Visible = fFocus
        Me.lblCalcValB.Visible = Not fFocus
        Me.btnCalcValB.Visible = fFocus
        Me.btnCalcValB._IsSelectable = fFocus
        Me.btnOK._IsSelectable = fFocus
        Me.btnCancel._IsSelectable = fFocus
    End Sub

    Private Sub CheckSettingData()
        ' The mode comes back from btnOK._IsSelectable, so anything else that changes that flag
        ' also changes which controls are read below.
        Dim fFocus As Boolean = Me.btnOK._IsSelectable
        ' Fields are written in order as they pass. A later failed check exits with _Info already
        ' partly updated and DialogResult unchanged, so the dialog stays open.
        If Me.rdoType1.Checked Then
            Me._Info.CalculationType = DeviceInformation.CalcType.Val_A
        ElseIf Me.rdoType2.Checked Then
            Me._Info.CalculationType = DeviceInformation.CalcType.Val_A_B
        Else
            Me._Info.CalculationType = DeviceInformation.CalcType.None
        End If

        Me._Info.IsExponential = Me.rdoFormat1.Checked

        Dim iDigit As Integer
        Dim fDigit As Boolean = False
        ' In edit mode the text must parse as an Integer within lblDigit's Minimum..Maximum. In
        ' display mode the label's value is taken as it is.
        If fFocus Then
            If Integer.TryParse(Me.txtDigit.Text, iDigit) Then
                If Me.lblDigit._Data.Minimum <= iDigit AndAlso iDigit <= Me.lblDigit._Data.Maximum Then
                    Me._Info.DigitNumber = iDigit
                    fDigit = True
                End If
            End If
        Else
            Me._Info.DigitNumber = Me.lblDigit._Data.Value
            fDigit = True
        End If

        ' A bad digit entry blocks saving only when a calculation is active. With type None the
        ' old DigitNumber is kept and checking goes on.
        If Me._Info.CalculationType <> DeviceInformation.CalcType.None AndAlso Not fDigit Then
            MessageBox.Show(Me, "小数桁が範囲外です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim calcVal1 As Double
        If fFocus Then
            ' iDigit is reused here to hold the sign index. For example, a combo showing "*" gives
            ' 2 and so Multiplication, while no selection (-1) falls to Case Else and gives
            ' Addition.
            iDigit = Me.cmbSign1.SelectedIndex
            If Double.TryParse(Me.txtCalcValA.Text, calcVal1) Then
                ' Nothing
            Else
                ' With type None, non-numeric A text is not an error, and the previous
                ' CalculationValueA is kept.
                If Me._Info.CalculationType <> DeviceInformation.CalcType.None Then
                    MessageBox.Show(Me, "演算値(A)が数値ではありません。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                Else
                    calcVal1 = Me._Info.CalculationValueA
                End If
            End If
        Else
            iDigit = Me.lblSign1._SelectedIndex
            calcVal1 = DataConvert.DoubleWord2Double(Me.lblCalcValA._Data.Value, Me.lblCalcValA._Data.ValueSub)
        End If

        Select Case iDigit
            Case 1
                Me._Info.CalculationSign1 = DeviceInformation.CalcSign.Subtraction
            Case 2
                Me._Info.CalculationSign1 = DeviceInformation.CalcSign.Multiplication
            Case 3
                Me._Info.CalculationSign1 = DeviceInformation.CalcSign.Division
            Case Else
                Me._Info.CalculationSign1 = DeviceInformation.CalcSign.Addition
        End Select
        Me._Info.CalculationValueA = calcVal1

        ' A zero value is refused for "*" or "/" only while a calculation is active. For example,
        ' A = 0 with "/" under Val_A warns, but the same entry under None is accepted. Sign1 and
        ' ValueA have already been stored when this check fails.
        If Me._Info.CalculationType <> DeviceInformation.CalcType.None Then
            If Me._Info.CalculationSign1 = DeviceInformation.CalcSign.Multiplication OrElse Me._Info.CalculationSign1 = DeviceInformation.CalcSign.Division Then
                If calcVal1 = 0 Then
                    MessageBox.Show(Me, "演算(A)が0の乗算・除算です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If
        End If

        ' B follows the same steps as A, but a numeric B is required only for Val_A_B. Under None
        ' or Val_A, unreadable text keeps the old CalculationValueB.
        If fFocus Then
            iDigit = Me.cmbSign2.SelectedIndex
            If Double.TryParse(Me.txtCalcValB.Text, calcVal1) Then
                ' Nothing
            Else
                If Me._Info.CalculationType = DeviceInformation.CalcType.Val_A_B Then
                    MessageBox.Show(Me, "演算値(B)が数値ではありません。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                Else
                    calcVal1 = Me._Info.CalculationValueB
                End If
            End If
        Else
            iDigit = Me.lblSign2._SelectedIndex
            calcVal1 = DataConvert.DoubleWord2Double(Me.lblCalcValB._Data.Value, Me.lblCalcValB._Data.ValueSub)
        End If

        Select Case iDigit
            Case 1
                Me._Info.CalculationSign2 = DeviceInformation.CalcSign.Subtraction
            Case 2
                Me._Info.CalculationSign2 = DeviceInformation.CalcSign.Multiplication
            Case 3
                Me._Info.CalculationSign2 = DeviceInformation.CalcSign.Division
            Case Else
                Me._Info.CalculationSign2 = DeviceInformation.CalcSign.Addition
        End Select
        Me._Info.CalculationValueB = calcVal1

        ' The zero check for B also applies only under Val_A_B.
        If Me._Info.CalculationType = DeviceInformation.CalcType.Val_A_B Then
            If Me._Info.CalculationSign2 = DeviceInformation.CalcSign.Multiplication OrElse Me._Info.CalculationSign2 = DeviceInformation.CalcSign.Division Then
                If calcVal1 = 0 Then
                    MessageBox.Show(Me, "演算(B)が0の乗算・除算です。", "入力値チェック", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If
        End If

        ' This is reached only after every check above has passed, and it is the only place where
        ' this file reports OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' Validation, and so any OK result, goes through CheckSettingData.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        CheckSettingData()
    End Sub

    ''' <summary>
    ''' This handles all three type radios. Choosing "none" disables both groups. Otherwise the B
    ''' operator and value controls are enabled only for Val_A_B.
    ''' </summary>
    Private Sub rdoType_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoType0.CheckedChanged, rdoType1.CheckedChanged, rdoType2.CheckedChanged
        If rdoType0.Checked Then
            grpData.Enabled = False
            grpFormat.Enabled = False
        Else
            grpData.Enabled = True
            grpFormat.Enabled = True
            cmbSign2.Enabled = rdoType2.Checked
            txtCalcValB.Enabled = rdoType2.Checked
            btnCalcValB.Enabled = rdoType2.Checked
            lblSign2.Enabled = rdoType2.Checked
            lblCalcValB.Enabled = rdoType2.Checked
        End If
    End Sub

    ''' <summary>
    ''' Pushes the typed text into the matching label's data and calls InputValueAndWriteToPLC on
    ''' it. When that returns True, the label's text is copied back so the text box and label agree.
    ''' </summary>
    Private Sub ValueInputButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDigit.Click, btnCalcValA.Click, btnCalcValB.Click
        Const BUTTON_DIGIT As String = "btnDigit"
        Const BUTTON_CVAL_A As String = "btnCalcValA"
        Const BUTTON_CVAL_B As String = "btnCalcValB"

        Dim btn As Button = DirectCast(sender, Button)
        Dim txt As TextBox
        Dim lbl As DataLabel
        ' The pair is chosen by the button's Name string, so a renamed button falls to Case Else
        ' and its click does nothing.
        Select Case btn.Name
            Case BUTTON_DIGIT
                txt = Me.txtDigit
                lbl = Me.lblDigit
            Case BUTTON_CVAL_A
                txt = Me.txtCalcValA
                lbl = Me.lblCalcValA
            Case BUTTON_CVAL_B
                txt = Me.txtCalcValB
                lbl = Me.lblCalcValB
            Case Else
                Exit Sub
        End Select

        With lbl
            ._Data.SetValue(txt.Text)
            If ._Data.InputValueAndWriteToPLC(Me) Then
                txt.Text = lbl.Text
            End If
        End With

    End Sub

    Private Sub FocusControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles btnDigit.KeyDown, rdoFormat0.KeyDown, rdoFormat1.KeyDown, txtDigit.KeyDown, btnCalcValA.KeyDown, _
    txtCalcValA.KeyDown, btnCalcValB.KeyDown, txtCalcValB.KeyDown, cmbSign1.KeyDown, cmbSign2.KeyDown, _
    rdoType0.KeyDown, rdoType1.KeyDown, rdoType2.KeyDown, btnOK.KeyDown, btnCancel.KeyDown
        Const PREFIX_BUTTON As String = "btn"
        Dim ctrl As Control = DirectCast(sender, Control)
        ' Only the first three characters of the control name are compared. For example,
        ' txtCalcValA gives "txt" and btnOK gives "btn".
        Dim strName As String = ctrl.Name.Substring(0, 3)

        ' Enter on a control that is not a button runs validation; buttons are left to their own
        ' Click handlers. Escape cancels from any control listed in the handler.
        Select Case e.KeyCode
            Case Keys.Enter
                If strName <> PREFIX_BUTTON Then
                    CheckSettingData()
                    e.Handled = True
                End If
            Case Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                e.Handled = True
        End Select
    End Sub
End Class
