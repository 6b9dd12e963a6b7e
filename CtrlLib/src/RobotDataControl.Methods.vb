' Backs a robot-drawing editor control that switches between an input mode (numeric editors and
' active edit buttons) and a display mode (data labels), and routes its many buttons to color
' pickers, per-field value writers, text input and compare/info dialogs. SetInputStyle records the
' mode in btnView._IsSelectable, and IsFocus reads it back. DrawPreview and the preview getters
' use that flag to decide whether values come from the NumericUpDown editors or from the labels'
' encoded data. Any change to a preview-affecting control only invalidates pnlPreview. Its Paint
' handler lazily creates _PrevRobot and then calls DrawPreview. Changing the robot type runs
' ChangeEnabledByType, which enables only the arm and work-slot controls that the type uses.
Imports System
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml.Serialization


Partial Public Class RobotDataControl
  Inherits System.Windows.Forms.UserControl

#Region "公開メソッド"
  ''' <summary>
  ''' 入力用の画面状態を設定する
  ''' </summary>
  ''' <param name="fFocus"></param>
  ''' <remarks></remarks>
  Public Sub SetInputStyle(ByVal fFocus As Boolean)

    ' fFocus True gives input mode: every numeric editor and its apply button is shown and its
    ' paired label is hidden, and False reverses this. The comment button is the exception, since
    ' it is visible only outside input mode.
    Me.btnComment._IsSelectable = fFocus
    Me.btnComment.Visible = Not fFocus
    ' IsFocus reads this flag back as the control's mode, so it must always be assigned fFocus.
    ' Otherwise DrawPreview, the preview getters and the dialogs would read values from the wrong
    ' source.
    Me.btnView._IsSelectable = fFocus

    Me.cmbType.Visible = fFocus
    Me.lblType.Visible = Not fFocus
    Me.numRatio.Visible = fFocus
    Me.lblRatio.Visible = Not fFocus
    Me.btnRatio.Visible = fFocus
    Me.numArmRatio.Visible = fFocus
    Me.lblArmRatio.Visible = Not fFocus
    Me.btnArmRatio.Visible = fFocus
    Me.numX.Visible = fFocus
    Me.lblX.Visible = Not fFocus
    Me.btnX.Visible = fFocus
    Me.numY.Visible = fFocus
    Me.lblY.Visible = Not fFocus
    Me.btnY.Visible = fFocus
    Me.numHArmWidth.Visible = fFocus
    Me.lblHArmWidth.Visible = Not fFocus
    Me.btnHArmWidth.Visible = fFocus
    Me.numHArmLength.Visible = fFocus
    Me.lblHArmLength.Visible = Not fFocus
    Me.btnHArmLength.Visible = fFocus
    Me.btnBodyColor._IsSelectable = fFocus
    Me.btnArmColor._IsSelectable = fFocus
    Me.btnHand1Color._IsSelectable = fFocus
    Me.btnHand2Color._IsSelectable = fFocus

    Me.cmbWorkType.Visible = fFocus
    Me.lblWorkType.Visible = Not fFocus
    Me.numWorkRadius.Visible = fFocus
    Me.lblWorkRadius.Visible = Not fFocus
    Me.btnWorkRadius.Visible = fFocus
    Me.numR1.Visible = fFocus
    Me.lblR1.Visible = Not fFocus
    Me.btnR1.Visible = fFocus
    Me.numR2.Visible = fFocus
    Me.lblR2.Visible = Not fFocus
    Me.btnR2.Visible = fFocus
    Me.numT.Visible = fFocus
    Me.lblT.Visible = Not fFocus
    Me.btnT.Visible = fFocus
    Me.numXOfs.Visible = fFocus
    Me.lblXOfs.Visible = Not fFocus
    Me.btnXOfs.Visible = fFocus
    Me.numYOfs.Visible = fFocus
    Me.lblYOfs.Visible = Not fFocus
    Me.btnYOfs.Visible = fFocus
    ' The embedded info control is switched to the same mode, so its editors and labels match this
    ' control's.
    Me.ucInfo.SetInputStyle(fFocus)

    Me.btnCopyPos._IsSelectable = fFocus
    Me.btnWork11._IsSelectable = fFocus
    Me.btnInfo11._IsSelectable = fFocus
    Me.btnWork12._IsSelectable = fFocus
    Me.btnInfo12._IsSelectable = fFocus
    Me.btnCopy12._IsSelectable = fFocus
    Me.btnWork21._IsSelectable = fFocus
    Me.btnInfo21._IsSelectable = fFocus
    Me.btnCopy21._IsSelectable = fFocus
    Me.btnWork22._IsSelectable = fFocus
    Me.btnInfo22._IsSelectable = fFocus
    Me.btnCopy22._IsSelectable = fFocus

    ' Each preview pose field follows the same triple as above: an editor shown in input mode, a
    ' label shown otherwise, and an apply button shown with the editor.
    Me.numPrevR1.Visible = fFocus
    Me.lblPrevR1.Visible = Not fFocus
    Me.btnPrevR1.Visible = fFocus
    Me.numPrevR2.Visible = fFocus
    Me.lblPrevR2.Visible = Not fFocus
    Me.btnPrevR2.Visible = fFocus
    Me.numPrevT.Visible = fFocus
    Me.lblPrevT.Visible = Not fFocus
    Me.btnPrevT.Visible = fFocus
    Me.numPrevXOfs.Visible = fFocus
    Me.lblPrevXOfs.Visible = Not fFocus
    Me.btnPrevXOfs.Visible = fFocus
    Me.numPrevYOfs.Visible = fFocus
    Me.lblPrevYOfs.Visible = Not fFocus
    Me.btnPrevYOfs.Visible = fFocus

    Me.chkPrevWork11._IsSelectable = fFocus
    Me.btnPrevWork11Back._IsSelectable = fFocus
    Me.btnPrevWork11Fore._IsSelectable = fFocus
    Me.chkPrevWork12._IsSelectable = fFocus
    Me.btnPrevWork12Back._IsSelectable = fFocus
    Me.btnPrevWork12Fore._IsSelectable = fFocus
    Me.chkPrevWork21._IsSelectable = fFocus
    Me.btnPrevWork21Back._IsSelectable = fFocus
    Me.btnPrevWork21Fore._IsSelectable = fFocus
    Me.chkPrevWork22._IsSelectable = fFocus
    Me.btnPrevWork22Back._IsSelectable = fFocus
    Me.btnPrevWork22Fore._IsSelectable = fFocus

  End Sub
#End Region

#Region "非公開メソッド"
  ''' <summary>
  ''' 入力状態にあるか判定する
  ''' </summary>
  ''' <returns>True:入力設定中</returns>
  ''' <remarks></remarks>
  Private Function IsFocus() As Boolean
    ' There is no separate mode field, so anything that writes btnView._IsSelectable directly also
    ' changes where every mode-dependent read takes its data.
    Return Me.btnView._IsSelectable
  End Function


  ''' <summary>
  ''' ワーク情報表示
  ''' </summary>
  ''' <param name="dest"></param>
  ''' <param name="exist"></param>
  ''' <param name="info"></param>
  ''' <remarks></remarks>
  Private Sub ViewWorkInfo(ByVal dest As TextBox, ByVal exist As ValueCompare, _
                           ByVal info As List(Of CompareDrawInfo))
    ' Produces "---" when the condition is unused. When it is used, the output is the condition's
    ' text, followed by a comma and the first info entry's device name, or that entry's literal
    ' text if its type is Fixed.
    If exist.Use = True Then
      ' Only entry 0 is summarised. An empty list leaves just the condition text with no trailing
      ' comma.
      If info.Count > 0 Then
        If info(0).Text.TextType <> DrawTextData.TxtType.Fixed Then
          dest.Text = exist.ToString & "," & info(0).Text.Device
        Else
          dest.Text = exist.ToString & "," & info(0).Text.Text
        End If
      Else
        dest.Text = exist.ToString
      End If
    Else
      dest.Text = "---"
    End If
  End Sub

  ''' <summary>
  ''' プレビュー用画面を描画する
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub DrawPreview()

    ' Nothing is drawn until pnlPreview_Paint has created the preview robot.
    If _PrevRobot Is Nothing Then Return
    Dim wid As Integer
    Dim hgt As Integer
    Dim sz As System.Drawing.Size

    With _PrevRobot

      ' All shape and color settings are copied from this control on every draw. Because of that,
      ' the X and Y clamping done further down affects only this drawing and never flows back into
      ' the control's X and Y.
      .Type = Me.Type _
        : .IsJoint = Me.IsJoint _
        : .Ratio = Me.Ratio _
        : .ArmRatio = Me.ArmRatio _
        : .X = Me.X _
        : .Y = Me.Y _
        : .Arm2Offset = Me.Arm2Offset _
        : .HArmWidth = Me.HArmWidth _
        : .HArmLength = Me.HArmLength _
        : .BodyColor = Me.BodyColor _
        : .ArmColor = Me.ArmColor _
        : .Hand1Color = Me.Hand1Color _
        : .Hand2Color = Me.Hand2Color _
        : .WorkType = Me.WorkType _
        : .WorkRadius = Me.WorkRadius _
        : .R1 = Me.R1 _
        : .R2 = Me.R2 _
        : .T = Me.T _
        : .XOffset = Me.XOffset _
        : .YOffset = Me.YOffset

      ' The same source rule as GetPrevR1 and its siblings applies: editor values in input mode,
      ' and label data decoded by DoubleWord2Single otherwise.
      If IsFocus() = True Then
        .__MemR1 = CType(Me.numPrevR1.Value, Single) _
          : .__MemR2 = CType(Me.numPrevR2.Value, Single) _
          : .__MemT = CType(Me.numPrevT.Value, Single) _
          : .__MemXOfs = CType(Me.numPrevXOfs.Value, Single) _
          : .__MemYOfs = CType(Me.numPrevYOfs.Value, Single)
      Else
        .__MemR1 = DataConvert.DoubleWord2Single(Me.lblPrevR1._Data.Value) _
          : .__MemR2 = DataConvert.DoubleWord2Single(Me.lblPrevR2._Data.Value) _
          : .__MemT = DataConvert.DoubleWord2Single(Me.lblPrevT._Data.Value) _
          : .__MemXOfs = DataConvert.DoubleWord2Single(Me.lblPrevXOfs._Data.Value) _
          : .__MemYOfs = DataConvert.DoubleWord2Single(Me.lblPrevYOfs._Data.Value)
      End If

      ' Each of the four work slots takes its visibility from the checkbox, its colors from the
      ' sample label and its caption from the text box.
      With .__Mem11
        .fView = Me.chkPrevWork11.Checked _
          : .Back = Me.lblPrevWork11.BackColor _
          : .Fore = Me.lblPrevWork11.ForeColor _
          : .Text = Me.txtPrevWork11.Text
      End With

      With .__Mem12
        .fView = Me.chkPrevWork12.Checked _
          : .Back = Me.lblPrevWork12.BackColor _
          : .Fore = Me.lblPrevWork12.ForeColor _
          : .Text = Me.txtPrevWork12.Text
      End With

      With .__Mem21
        .fView = Me.chkPrevWork21.Checked _
          : .Back = Me.lblPrevWork21.BackColor _
          : .Fore = Me.lblPrevWork21.ForeColor _
          : .Text = Me.txtPrevWork21.Text
      End With

      With .__Mem22
        .fView = Me.chkPrevWork22.Checked _
          : .Back = Me.lblPrevWork22.BackColor _
          : .Fore = Me.lblPrevWork22.ForeColor _
          : .Text = Me.txtPrevWork22.Text
      End With

      ' The robot's bounding square is 300*Ratio+10 pixels wide, or 360*Ratio+10 for the H shape.
      ' For example, Ratio 1.0 gives 310, or 370 for HShape. CInt rounds half to even.
      If _PrevRobot.Type <> RobotData.RobotType.HShape Then
        sz.Width = CInt(300 * _PrevRobot.Ratio) + 10
      Else
        'H形は補正する
        sz.Width = CInt(360 * _PrevRobot.Ratio) + 10
      End If
      ' The box is square, so its height always equals its width.
      sz.Height = sz.Width

      ' If the right or bottom edge passes the panel's last pixel, the centre is moved back so
      ' that the edge lands on it. For example, a panel 400 wide, a box 310 wide (half 155) and
      ' X=300 give an edge at 455, so X becomes 399-155=244.
      wid = _PrevRobot.X + sz.Width \ 2
      hgt = _PrevRobot.Y + sz.Height \ 2
      If wid > pnlPreview.Width - 1 Then _PrevRobot.X = (pnlPreview.Width - 1) - (wid - _PrevRobot.X)
      If hgt > pnlPreview.Height - 1 Then _PrevRobot.Y = (pnlPreview.Height - 1) - (hgt - _PrevRobot.Y)

      ' The left and top check runs second, so when the box is larger than the panel, the centre
      ' is pinned at half the box size and the box overflows on the right or bottom instead.
      wid = _PrevRobot.X - sz.Width \ 2
      hgt = _PrevRobot.Y - sz.Height \ 2
      If wid < 0 Then _PrevRobot.X = sz.Width \ 2
      If hgt < 0 Then _PrevRobot.Y = sz.Height \ 2

      ' The Graphics object comes from CreateGraphics rather than from the Paint arguments, and
      ' the Using block disposes it once Draw returns.
      Using g As Graphics = Me.pnlPreview.CreateGraphics
        .Draw(g)
      End Using
    End With
  End Sub

#Region "デリゲートイベント管理関連"
#Region "イベントの発生"
  ''' <summary>
  ''' Subscribers receive this control as the sender. Derived controls can override this method to
  ''' act before or instead of the event.
  ''' </summary>
  Protected Overridable Sub OnKeyDownOK(ByVal e As EventArgs)
    RaiseEvent KeyDownOK(Me, e)
  End Sub

  Protected Overridable Sub OnKeyDownCancel(ByVal e As EventArgs)
    RaiseEvent KeyDownCancel(Me, e)
  End Sub
#End Region
#End Region

  ''' <summary>
  ''' プレビュー用R1の値を取得
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Function GetPrevR1() As Single
    ' Returns the preview R1 in the representation of the current mode: the editor's Decimal
    ' narrowed to Single, or the label's stored value decoded by DoubleWord2Single. The other four
    ' getters below follow the same rule.
    If IsFocus() = True Then
      Return CSng(Me.numPrevR1.Value)
    Else
      Return DataConvert.DoubleWord2Single(Me.lblPrevR1._Data.Value)
    End If
  End Function

  ''' <summary>
  ''' プレビュー用R2の値を取得
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Function GetPrevR2() As Single
    If IsFocus() = True Then
      Return CSng(Me.numPrevR2.Value)
    Else
      Return DataConvert.DoubleWord2Single(Me.lblPrevR2._Data.Value)
    End If
  End Function

  ''' <summary>
  ''' プレビュー用Tの値を取得
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Function GetPrevT() As Single
    If IsFocus() = True Then
      Return CSng(Me.numPrevT.Value)
    Else
      Return DataConvert.DoubleWord2Single(Me.lblPrevT._Data.Value)
    End If
  End Function

  ''' <summary>
  ''' プレビュー用Xオフセットの値を取得
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Function GetPrevXOffset() As Single
    If IsFocus() = True Then
      Return CSng(Me.numPrevXOfs.Value)
    Else
      Return DataConvert.DoubleWord2Single(Me.lblPrevXOfs._Data.Value)
    End If
  End Function

  ''' <summary>
  ''' プレビュー用Yオフセットの値を取得
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Function GetPrevYOffset() As Single
    If IsFocus() = True Then
      Return CSng(Me.numPrevYOfs.Value)
    Else
      Return DataConvert.DoubleWord2Single(Me.lblPrevYOfs._Data.Value)
    End If
  End Function

  ''' <summary>
  ''' プレビュー用R1の値を設定する
  ''' </summary>
  ''' <param name="value"></param>
  ''' <remarks></remarks>
  Private Sub SetPrevR1(ByVal value As Single)
    ' Both the editor and the label data are written, so a later read sees the value in either
    ' mode. NumericUpDown.Value throws ArgumentOutOfRangeException if the value lies outside the
    ' editor's Minimum and Maximum.
    Me.numPrevR1.Value = CDec(value)
    Me.lblPrevR1._Data.Value = DataConvert.Single2DoubleWord(value)
  End Sub

  ''' <summary>
  ''' プレビュー用R2の値を設定する
  ''' </summary>
  ''' <param name="value"></param>
  ''' <remarks></remarks>
  Private Sub SetPrevR2(ByVal value As Single)
    ' Label24 is enabled only for the double-arm types in ChangeEnabledByType. For any other type
    ' the call changes nothing.
    If Me.Label24.Enabled = True Then
      Me.numPrevR2.Value = CDec(value)
      Me.lblPrevR2._Data.Value = DataConvert.Single2DoubleWord(value)
    End If
  End Sub

  ''' <summary>
  ''' プレビュー用Tの値を設定する
  ''' </summary>
  ''' <param name="value"></param>
  ''' <remarks></remarks>
  Private Sub SetPrevT(ByVal value As Single)
    Me.numPrevT.Value = CDec(value)
    Me.lblPrevT._Data.Value = DataConvert.Single2DoubleWord(value)
  End Sub

  ''' <summary>
  ''' プレビュー用Xオフセットの値を設定する
  ''' </summary>
  ''' <param name="value"></param>
  ''' <remarks></remarks>
  Private Sub SetPrevXOffset(ByVal value As Single)
    Me.numPrevXOfs.Value = CDec(value)
    Me.lblPrevXOfs._Data.Value = DataConvert.Single2DoubleWord(value)
  End Sub

  ''' <summary>
  ''' プレビュー用Yオフセットの値を設定する
  ''' </summary>
  ''' <param name="value"></param>
  ''' <remarks></remarks>
  Private Sub SetPrevYOffset(ByVal value As Single)
    Me.numPrevYOfs.Value = CDec(value)
    Me.lblPrevYOfs._Data.Value = DataConvert.Single2DoubleWord(value)
  End Sub

#End Region

#Region "個別イベント"
  ''' <summary>
  ''' A single handler serves twelve color buttons: four for the robot parts and a back and a fore
  ''' button for each of four preview work slots. The target is chosen by the sender's Name, so an
  ''' unmatched name simply returns.
  ''' </summary>
  Private Sub btnBodyColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBodyColor.Click, btnHand1Color.Click, btnHand2Color.Click, btnArmColor.Click, _
                                                                                                     btnPrevWork11Back.Click, btnPrevWork12Back.Click, btnPrevWork21Back.Click, btnPrevWork22Back.Click, _
                                                                                                     btnPrevWork11Fore.Click, btnPrevWork12Fore.Click, btnPrevWork21Fore.Click, btnPrevWork22Fore.Click
    '基本設定を確認する
    Dim bIsBasic As Boolean
    Dim bIsShift As Boolean
    Dim sDlgText As String = ""
    Dim wMode As Boolean = False
    Dim lbl As System.Windows.Forms.Label
    Dim btn As String = DirectCast(sender, UnselectButton).Name

    bIsBasic = False
    bIsShift = False
    wMode = False
    ' Two flags decide the dialog: whether the configured color selection style is Normal, and
    ' whether Shift or Ctrl is held.
    If EditStyle.ColorSelType = EditStyle.ColorSelection.Normal Then bIsBasic = True
    If KeyState.IsShift = True OrElse KeyState.IsCtrl = True Then bIsShift = True
    If btn = "btnBodyColor" Then
      sDlgText = "ボディー色の選択" : lbl = Me.lblBodyColor
    ElseIf btn = "btnArmColor" Then
      sDlgText = "アーム色の選択" : lbl = Me.lblArmColor
    ElseIf btn = "btnHand1Color" Then
      sDlgText = "ハンド1色の選択" : lbl = Me.lblHand1Color
    ElseIf btn = "btnHand2Color" Then
      sDlgText = "ハンド2色の選択" : lbl = Me.lblHand2Color
    ElseIf btn = "btnPrevWork11Back" Then
      sDlgText = "プレビュー用ワーク1-1色の選択" : lbl = Me.lblPrevWork11
    ElseIf btn = "btnPrevWork12Back" Then
      sDlgText = "プレビュー用ワーク1-2色の選択" : lbl = Me.lblPrevWork12
    ElseIf btn = "btnPrevWork21Back" Then
      sDlgText = "プレビュー用ワーク2-1色の選択" : lbl = Me.lblPrevWork21
    ElseIf btn = "btnPrevWork22Back" Then
      sDlgText = "プレビュー用ワーク2-2色の選択" : lbl = Me.lblPrevWork22

      '-- Fore
    ElseIf btn = "btnPrevWork11Fore" Then
      sDlgText = "プレビュー用ワーク1-1文字色の選択" : lbl = Me.lblPrevWork11
      wMode = True
    ElseIf btn = "btnPrevWork12Fore" Then
      sDlgText = "プレビュー用ワーク1-2文字色の選択" : lbl = Me.lblPrevWork12
      wMode = True
    ElseIf btn = "btnPrevWork21Fore" Then
      sDlgText = "プレビュー用ワーク2-1文字色の選択" : lbl = Me.lblPrevWork21
      wMode = True
    ElseIf btn = "btnPrevWork22Fore" Then
      sDlgText = "プレビュー用ワーク2-2文字色の選択" : lbl = Me.lblPrevWork22
      wMode = True
    Else
      Return
    End If

    ' The custom frmSelectColor opens when the two flags agree, meaning Normal style without a
    ' modifier key or non-Normal style with one. Otherwise the shared ColorDialog from EditStyle
    ' opens. Holding Shift or Ctrl therefore swaps the default picker.
    If bIsBasic = bIsShift Then
      Dim dlg As frmSelectColor

      ' wMode is True only for the Fore buttons, which edit the label's ForeColor. All other
      ' buttons edit BackColor. Either change raises a color-changed event that
      ' ForPreview_ValueChanged handles, which redraws the preview.
      If wMode = True Then
        dlg = New frmSelectColor(lbl.ForeColor, Me.IsFocus)
      Else
        dlg = New frmSelectColor(lbl.BackColor, Me.IsFocus)
      End If

      dlg.Text = sDlgText
      If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
        If wMode = True Then
          lbl.ForeColor = dlg.Color
        Else
          lbl.BackColor = dlg.Color
        End If
      End If

      dlg.Dispose()
      dlg = Nothing

    Else
      Dim dlg As ColorDialog

      dlg = EditStyle.GetColorDialog()
      If wMode = True Then
        dlg.Color = lbl.ForeColor
      Else
        dlg.Color = lbl.BackColor
      End If

      If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
        If wMode = True Then
          lbl.ForeColor = dlg.Color
        Else
          lbl.BackColor = dlg.Color
        End If
      End If
      dlg = Nothing
    End If
  End Sub

  ''' <summary>
  ''' A single handler serves eighteen apply buttons, mapping each one by name to its data label and
  ''' numeric editor. Unmatched names return without doing anything.
  ''' </summary>
  Private Sub btnLineWidth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArmRatio.Click, btnRatio.Click, btnArm2Offset.Click, btnHArmWidth.Click, _
    btnHArmLength.Click, btnWorkRadius.Click, btnX.Click, btnY.Click, _
                                                                                                        btnR1.Click, btnR2.Click, btnT.Click, btnXOfs.Click, btnYOfs.Click, _
                                                                                                        btnPrevR1.Click, btnPrevR2.Click, btnPrevT.Click, btnPrevXOfs.Click, btnPrevYOfs.Click
    Dim lbl As DataLabel
    Dim edt As System.Windows.Forms.NumericUpDown
    Dim btn As String = DirectCast(sender, UnselectButton).Name

    If btn = "btnRatio" Then
      lbl = Me.lblRatio : edt = Me.numRatio
    ElseIf btn = "btnArmRatio" Then
      lbl = Me.lblArmRatio : edt = Me.numArmRatio
    ElseIf btn = "btnX" Then
      lbl = Me.lblX : edt = Me.numX
    ElseIf btn = "btnY" Then
      lbl = Me.lblY : edt = Me.numY
    ElseIf btn = "btnArm2Offset" Then
      lbl = Me.lblArm2Offset : edt = Me.numArm2Offset
    ElseIf btn = "btnHArmWidth" Then
      lbl = Me.lblHArmWidth : edt = Me.numHArmWidth
    ElseIf btn = "btnHArmLength" Then
      lbl = Me.lblHArmLength : edt = Me.numHArmLength
    ElseIf btn = "btnWorkRadius" Then
      lbl = Me.lblWorkRadius : edt = Me.numWorkRadius
    ElseIf btn = "btnR1" Then
      lbl = Me.lblR1 : edt = Me.numR1
    ElseIf btn = "btnR2" Then
      lbl = Me.lblR2 : edt = Me.numR2
    ElseIf btn = "btnT" Then
      lbl = Me.lblT : edt = Me.numT

    ElseIf btn = "btnXOfs" Then
      lbl = Me.lblXOfs : edt = Me.numXOfs
    ElseIf btn = "btnYOfs" Then
      lbl = Me.lblYOfs : edt = Me.numYOfs

    ElseIf btn = "btnPrevR1" Then
      lbl = Me.lblPrevR1 : edt = Me.numPrevR1
    ElseIf btn = "btnPrevR2" Then
      lbl = Me.lblPrevR2 : edt = Me.numPrevR2
    ElseIf btn = "btnPrevT" Then
      lbl = Me.lblPrevT : edt = Me.numPrevT

    ElseIf btn = "btnPrevXOfs" Then
      lbl = Me.lblPrevXOfs : edt = Me.numPrevXOfs
    ElseIf btn = "btnPrevYOfs" Then
      lbl = Me.lblPrevYOfs : edt = Me.numPrevYOfs
    Else
      Return
    End If

    With lbl
      ' The editor's text is loaded into the label's data first so that InputValueAndWriteToPLC
      ' starts from it. Only when that call returns True is the editor refreshed from the label,
      ' which keeps the two in step.
      ._Data.SetValue(edt.Text)
      If ._Data.InputValueAndWriteToPLC(Me) = True Then edt.Text = .Text
    End With

  End Sub

  Private Sub btnComment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComment.Click
    Dim dlg As frmInputText2

    ' The dialog is seeded with the current name and the text box's MaxLength, so the same length
    ' limit applies there. On Cancel the text is left unchanged.
    dlg = New frmInputText2("ロボットの名称入力", Me.txtComment.Text, Me.txtComment.MaxLength)
    If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
      Me.txtComment.Text = dlg.ResultText
    End If
    dlg.Close()
    dlg.Dispose()
    dlg = Nothing
  End Sub

  Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
    ' The condition is created on first use, so the dialog never receives Nothing.
    If Me._View Is Nothing Then Me._View = New ValueCompare

    Dim dlg As frmValueCompareDialog
    dlg = New frmValueCompareDialog(Me._View, IsFocus)
    If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
      ' A clone of the dialog's data is stored, so _View does not share an instance with a dialog
      ' that is about to be disposed.
      Me._View = CType(dlg._Ctrl.AllData.Clone, ValueCompare)
      Me.txtView.Text = Me._View.ToString
    End If
    dlg.Close()
    dlg.Dispose()
    dlg = Nothing
  End Sub

  Private Sub btnWork11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWork21.Click, btnWork11.Click, btnWork12.Click, btnWork22.Click
    Dim dlg As frmValueCompareDialog

    Dim sTitle As String = ""
    Dim cmp As ValueCompare
    Dim txt As TextBox
    Dim btn As String = DirectCast(sender, UnselectButton).Name
    Dim info As List(Of CompareDrawInfo)

    ' The button name selects one of the four work slots: its condition, its info list, its
    ' summary text box and the dialog title.
    If btn = "btnWork11" Then
      cmp = Me._IsWork11
      info = Me._InfoWork11
      txt = Me.txtWork11
      sTitle = "ワーク(アーム1,ハンド1)有無条件"
    ElseIf btn = "btnWork12" Then
      cmp = Me._IsWork12
      info = Me._InfoWork12
      txt = Me.txtWork12
      sTitle = "ワーク(アーム1,ハンド2)有無条件"
    ElseIf btn = "btnWork21" Then
      cmp = Me._IsWork21
      info = Me._InfoWork21
      txt = Me.txtWork21
      sTitle = "ワーク(アーム2,ハンド1)有無条件"
    ElseIf btn = "btnWork22" Then
      cmp = Me._IsWork22
      info = Me._InfoWork22
      txt = Me.txtWork22
      sTitle = "ワーク(アーム2,ハンド2)有無条件"
    Else : Return
    End If

    ' If either field for the slot is unset, no dialog opens.
    If cmp Is Nothing Then Return
    If info Is Nothing Then Return
    dlg = New frmValueCompareDialog(cmp, IsFocus)
    dlg.Text = sTitle
    If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
      ' The result is copied into the existing condition object rather than replacing it, so the
      ' slot field keeps the same reference. The summary text is then rebuilt.
      dlg._Ctrl.AllData.CoptyTo(cmp)
      ViewWorkInfo(txt, cmp, info)
    End If
    dlg.Close()
    dlg.Dispose()
    dlg = Nothing
  End Sub

  Private Sub btnInfo11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInfo11.Click, btnInfo12.Click, btnInfo21.Click, btnInfo22.Click
    Dim dlg As frmCompareDrawInfoDialog

    Dim sTitle As String = ""
    Dim cmp As ValueCompare
    Dim txt As TextBox
    Dim btn As String = DirectCast(sender, UnselectButton).Name
    Dim info As List(Of CompareDrawInfo)

    ' This uses the same name-to-slot mapping as btnWork11_Click, but here the dialog edits the
    ' slot's info list.
    If btn = "btnInfo11" Then
      cmp = Me._IsWork11
      info = Me._InfoWork11
      txt = Me.txtWork11
      sTitle = "ワーク(アーム1,ハンド1)情報設定"
    ElseIf btn = "btnInfo12" Then
      cmp = Me._IsWork12
      info = Me._InfoWork12
      txt = Me.txtWork12
      sTitle = "ワーク(アーム1,ハンド2)情報設定"
    ElseIf btn = "btnInfo21" Then
      cmp = Me._IsWork21
      info = Me._InfoWork21
      txt = Me.txtWork21
      sTitle = "ワーク(アーム2,ハンド1)情報設定"
    ElseIf btn = "btnInfo22" Then
      cmp = Me._IsWork22
      info = Me._InfoWork22
      txt = Me.txtWork22
      sTitle = "ワーク(アーム2,ハンド2)情報設定"
    Else : Return
    End If

    If cmp Is Nothing Then Return
    If info Is Nothing Then Return
    dlg = New frmCompareDrawInfoDialog(info, IsFocus)
    dlg.Text = sTitle
    dlg.Text = sTitle
    If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
      ' The list instance is kept and refilled with clones of the dialog's entries, so the
      ' dialog's items are not shared after it closes.
      info.Clear()
      For Each item As CompareDrawInfo In dlg._Ctrl.AllData
        info.Add(CType(item.Clone, CompareDrawInfo))
      Next
      ViewWorkInfo(txt, cmp, info)
    End If
    dlg.Close()
    dlg.Dispose()
    dlg = Nothing
  End Sub

  Private Sub btnCopy12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy12.Click, btnCopy21.Click, btnCopy22.Click
    ' Slot 1-1 is always the copy source, so nothing happens if either of its fields is unset.
    If Me._IsWork11 Is Nothing Then Return
    If Me._InfoWork11 Is Nothing Then Return

    Dim sTitle As String 'ダイアログタイトル

    Dim bWork12 As Boolean = False 'ワーク1-2
    Dim bWork21 As Boolean = False 'ワーク2-1
    Dim bWork22 As Boolean = False 'ワーク2-2
    Dim cmp As ValueCompare
    Dim lst As List(Of CompareDrawInfo)
    Dim txt As System.Windows.Forms.TextBox
    Dim btn As String = DirectCast(sender, UnselectButton).Name

    If btn = "btnCopy12" Then
      bWork12 = True : cmp = Me._IsWork12 : lst = Me._InfoWork12 : txt = Me.txtWork12
    ElseIf btn = "btnCopy21" Then
      bWork21 = True : cmp = Me._IsWork21 : lst = Me._InfoWork21 : txt = Me.txtWork21
    ElseIf btn = "btnCopy22" Then
      bWork22 = True : cmp = Me._IsWork22 : lst = Me._InfoWork22 : txt = Me.txtWork22
    Else : Return
    End If

    ' The confirmation text adds a target phrase to a fixed prefix. The final Else covers
    ' btnCopy22, because any other name has already returned.
    sTitle = "アーム1/ハンド1ワーク情報を" & vbNewLine
    If bWork12 = True Then
      sTitle = sTitle + "アーム1/ハンド2にコピーしますか？"
    ElseIf bWork21 = True Then
      sTitle = sTitle + "アーム2/ハンド1にコピーしますか？"
    Else
      sTitle = sTitle + "アーム2/ハンド2にコピーしますか？"
    End If

    If MessageBox.Show(Me, sTitle, "確認", _
            MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then

      If bWork12 = True Then
        ' The condition is copied into the existing target object, and the info list is rebuilt
        ' from clones. As a result, later edits to slot 1-1 do not change the copy.
        Me._IsWork11.CoptyTo(Me._IsWork12)
        Me._InfoWork12.Clear()
        For Each item As CompareDrawInfo In Me._InfoWork11
          Me._InfoWork12.Add(CType(item.Clone, CompareDrawInfo))
        Next
      ElseIf bWork21 = True Then
        Me._IsWork11.CoptyTo(Me._IsWork21)
        Me._InfoWork21.Clear()
        For Each item As CompareDrawInfo In Me._InfoWork11
          Me._InfoWork21.Add(CType(item.Clone, CompareDrawInfo))
        Next
      Else
        Me._IsWork11.CoptyTo(Me._IsWork22)
        Me._InfoWork22.Clear()
        For Each item As CompareDrawInfo In Me._InfoWork11
          Me._InfoWork22.Add(CType(item.Clone, CompareDrawInfo))
        Next
      End If

      'ワーク情報表示
      ViewWorkInfo(txt, cmp, lst)

    End If
  End Sub

#Region "プレビュー用操作"
  Private Sub btnCopyPos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyPos.Click
    ' A copy only happens when an item in the info list is selected.
    If Me.ucInfo.lstInfo.Items.Count < 1 Then Return
    If Me.ucInfo.lstInfo.SelectedIndex < 0 Then Return

    ' The preview pose is copied into the info control in the current mode's representation:
    ' editor values in input mode, and raw label data otherwise. The preview X and Y offsets go to
    ' the info control's X and Y.
    If Me.IsFocus Then
      Me.ucInfo.numR1.Value = Me.numPrevR1.Value
      Me.ucInfo.numR2.Value = Me.numPrevR2.Value
      Me.ucInfo.numT.Value = Me.numPrevT.Value
      Me.ucInfo.numX.Value = Me.numPrevXOfs.Value
      Me.ucInfo.numY.Value = Me.numPrevYOfs.Value
    Else
      Me.ucInfo.lblR1._Data.Value = Me.lblPrevR1._Data.Value
      Me.ucInfo.lblR2._Data.Value = Me.lblPrevR2._Data.Value
      Me.ucInfo.lblT._Data.Value = Me.lblPrevT._Data.Value
      Me.ucInfo.lblX._Data.Value = Me.lblPrevXOfs._Data.Value
      Me.ucInfo.lblY._Data.Value = Me.lblPrevYOfs._Data.Value
    End If
  End Sub

  Private Sub pnlPreview_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPreview.Paint
    ' The preview robot is created here on the first paint. Until then DrawPreview returns without
    ' drawing.
    If Me._PrevRobot Is Nothing Then
      '     描画元データを設定する
      Me._PrevRobot = New RobotData
    End If

    DrawPreview()
  End Sub
#End Region

#Region "プレビュー"
  ''' <summary>
  ''' プレビュー用再描画
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub ForPreview_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles numX.ValueChanged, numY.ValueChanged, numArmRatio.ValueChanged, numHArmLength.ValueChanged, _
      numHArmWidth.ValueChanged, numArm2Offset.ValueChanged, numRatio.ValueChanged, cmbType.SelectedIndexChanged, _
      lblBodyColor.BackColorChanged, lblArmColor.BackColorChanged, lblHand1Color.BackColorChanged, _
      lblHand2Color.BackColorChanged, cmbWorkType.SelectedIndexChanged, _
      numPrevXOfs.ValueChanged, numPrevYOfs.ValueChanged, _
      numPrevT.ValueChanged, numPrevR1.ValueChanged, numPrevR2.ValueChanged, lblX.TextChanged, lblY.TextChanged, _
      lblArmRatio.TextChanged, lblHArmLength.TextChanged, lblHArmWidth.TextChanged, lblArm2Offset.TextChanged, _
      lblRatio.TextChanged, lblType.TextChanged, lblWorkType.TextChanged, _
      lblPrevXOfs.TextChanged, _
      lblPrevYOfs.TextChanged, lblPrevT.TextChanged, lblPrevR1.TextChanged, lblPrevR2.TextChanged, _
      txtPrevWork11.TextChanged, txtPrevWork21.TextChanged, txtPrevWork12.TextChanged, txtPrevWork22.TextChanged, _
      chkPrevWork11.CheckedChanged, chkPrevWork21.CheckedChanged, chkPrevWork12.CheckedChanged, _
      chkPrevWork22.CheckedChanged, _
      lblPrevWork11.BackColorChanged, lblPrevWork11.ForeColorChanged, lblPrevWork21.BackColorChanged, _
      lblPrevWork21.ForeColorChanged, _
      lblPrevWork12.BackColorChanged, lblPrevWork12.ForeColorChanged, lblPrevWork22.BackColorChanged, _
      lblPrevWork22.ForeColorChanged, chkJoint.CheckedChanged

    ' Invalidating rather than drawing directly means several changes in a row produce one repaint
    ' through pnlPreview_Paint.
    Me.pnlPreview.Invalidate()
  End Sub
#End Region

#Region "入力可否制御関連"
  Private Sub cmbType_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.TextChanged, cmbType.SelectedIndexChanged
    ' The enable update is skipped while the combo box is empty or has no text, for example while
    ' it is being filled.
    If Me.cmbType.Items.Count < 1 Then Return
    If Me.cmbType.Text = "" Then Return
    ChangeEnabledByType()
  End Sub

  Private Sub lblType_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblType.TextChanged
    ' This is the display-mode counterpart of cmbType_TextChanged. It waits until the label has
    ' items and text.
    If Me.lblType._Item.Length < 1 Then Return
    If Me.lblType.Text = "" Then Return
    ChangeEnabledByType()
  End Sub

  Private Sub ChangeEnabledByType()
    Dim dbl As Boolean
    Dim hsh As Boolean
    Dim h As Boolean

    With Me
      ' dbl is set for the two double-arm types, hsh for SingleArm2 and SingleArmSym2, and h only
      ' for HShape.
      Select Case .Type
        Case RobotData.RobotType.DoubleArm, RobotData.RobotType.DoubleArmSym : dbl = True
        Case Else : dbl = False
      End Select

      Select Case .Type
        Case RobotData.RobotType.SingleArm2, RobotData.RobotType.SingleArmSym2 : hsh = True
        Case Else : hsh = False
      End Select

      If .Type = RobotData.RobotType.HShape Then
        h = True
      Else
        h = False
      End If

      .grpHArm.Enabled = h

      ' The second-arm controls (arm 2 offset, R2 and preview R2) are enabled only when dbl is
      ' True. The H shape does not enable them, and Label24's state also gates SetPrevR2.
      .Label4.Enabled = dbl
      .numArm2Offset.Enabled = dbl
      .btnArm2Offset.Enabled = dbl
      .lblArm2Offset.Enabled = dbl
      .Label17.Enabled = dbl
      .numR2.Enabled = dbl
      .btnR2.Enabled = dbl
      .lblR2.Enabled = dbl
      .Label24.Enabled = dbl
      .numPrevR2.Enabled = dbl
      .btnPrevR2.Enabled = dbl
      .lblPrevR2.Enabled = dbl

      Dim e1, e2, e3 As Boolean
      ' Slot 1-2 (arm 1, hand 2) needs hsh or h, slot 2-1 needs dbl or h, and slot 2-2 needs both
      ' hsh and dbl, or h. HShape enables all three slots. A type in none of the lists leaves only
      ' slot 1-1 usable.
      If hsh = True OrElse h = True Then
        e1 = True
      Else
        e1 = False
      End If

      If dbl = True OrElse h = True Then
        e2 = True
      Else
        e2 = False
      End If

      If (hsh = True AndAlso dbl = True) OrElse h = True Then
        e3 = True
      Else
        e3 = False
      End If

      .Label20.Enabled = e1
      .btnWork12.Enabled = e1
      .btnInfo12.Enabled = e1
      .btnCopy12.Enabled = e1
      .txtWork12.Enabled = e1
      .chkPrevWork12.Enabled = e1
      .btnPrevWork12Back.Enabled = e1
      .btnPrevWork12Fore.Enabled = e1

      .Label21.Enabled = e2
      .btnWork21.Enabled = e2
      .btnInfo21.Enabled = e2
      .btnCopy21.Enabled = e2
      .txtWork21.Enabled = e2
      .chkPrevWork21.Enabled = e2
      .btnPrevWork21Back.Enabled = e2
      .btnPrevWork21Fore.Enabled = e2

      .Label22.Enabled = e3
      .btnWork22.Enabled = e3
      .btnInfo22.Enabled = e3
      .btnCopy22.Enabled = e3
      .txtWork22.Enabled = e3
      .chkPrevWork22.Enabled = e3
      .btnPrevWork22Back.Enabled = e3
      .btnPrevWork22Fore.Enabled = e3
    End With
  End Sub
#End Region

#End Region

End Class
