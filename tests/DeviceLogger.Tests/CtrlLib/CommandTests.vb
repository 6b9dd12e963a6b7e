''' <summary>CommandButton writes, sets, resets and reverses on click.</summary>
Public Class CommandTests
  ''' <summary>A command button with "action device value" acts for press (1) and release (2).</summary>
  Private Shared Function Button(ByVal cmd1() As String, ByVal cmd2() As String) As CommandButton
    ' Fills Command1 from cmd1 and Command2 from cmd2; each entry reads "action device [value]",
    ' with the action parsed by enum name and the value defaulting to 0.
    Dim cb As New CommandButton()
    For Each lst As Object() In {New Object() {cmd1, cb._Command.Command1}, New Object() {cmd2, cb._Command.Command2}}
      For Each a As String In DirectCast(lst(0), String())
        Dim p() As String = a.Split(" "c)
        DirectCast(lst(1), List(Of CmdAct)).Add(New CmdAct With {.Action = DirectCast([Enum].Parse(GetType(CmdAct.ActType), p(0)), CmdAct.ActType),
                                    .Device = p(1), .Value = If(p.Length > 2, CInt(p(2)), 0)})
      Next
    Next
    Return cb
  End Function

  Private Shared Sub Mouse(ByVal b As CommandButton, ByVal down As Boolean)
    ' Calls the protected mouse handlers directly, so press and release can be checked one at a
    ' time with the device state read in between.
    Ui.CallPrivate(b, If(down, "OnMouseDown", "OnMouseUp"), H.LeftClick)
  End Sub

  <Fact>
  Public Sub press_sends_the_first_command_and_release_the_second()
    Dim cb As CommandButton = Button({"BitOnOff M10", "DataINT16 D30 -5", "BitReverse M11"}, {"DataUINT32 D32 65538", "BitSet M12"})
    With cb._StateCondition
      .Device = "M10" : .ValueType = ValueCompare.DataType.BIT : .Text = "off" : .BackColor = Color.Gray
      .JudgeInfo.Add(New MatchInformation With {.Value = 1, .Text = "on", .BackColor = Color.Lime})
      .Use = True
    End With
    Using sim As Mcsim = H.Sim(), f As Form = H.Show(cb)
      Mouse(cb, True)
      Assert.True(cb.IsWait2ndCommand())
      ' M0 reads back as one word of bits M0 to M15: &HC00 is bits 10 and 11, so BitOnOff turned
      ' M10 on and BitReverse flipped M11 from 0 to 1.
      Assert.Equal(New Short() {&HC00}, Mcsim.Read("M0"))
      Assert.Equal(-5S, Mcsim.Read("D30")(0))
      H.Refresh(f)
      Assert.Equal("on", cb.Text)
      Assert.Equal(Color.Lime, cb.BackColor)
      Mouse(cb, False)
      ' After release &H1800 holds bits 11 and 12: M10 is off again, M11 stays set and BitSet set
      ' M12.
      Assert.Equal(New Short() {&H1800}, Mcsim.Read("M0"))
      ' 65538 is &H10002, stored low word first, so D32 gets 2 and D33 gets 1.
      Assert.Equal(New Short() {2, 1}, Mcsim.Read("D32", 2))
      H.Refresh(f)
      Assert.Equal("off", cb.Text)
    End Using
  End Sub

  <Fact>
  Public Sub confirmation_dialog_then_the_second_command_after_the_interval()
    Dim cb As CommandButton = Button({"BitSet M1"}, {"BitReset M1"}), seen As String = Nothing
    cb._Command.UseDialog = True : cb._Command.Message = "start?"
    Using sim As Mcsim = H.Sim(), f As Form = H.Show(cb)
      ' Cancelling the confirmation must send no command and leave no second command pending.
      Assert.Equal(0, Ui.OnDialogs(Sub() H.Click(cb), Sub(d)
                              seen = Ui.MessageText(d)
                              d.DialogResult = DialogResult.Cancel
                            End Sub))
      Assert.Equal("start?", seen)
      Assert.Equal(0S, Mcsim.Read("M0")(0))
      Assert.False(cb.IsWait2ndCommand())
      CommandButton._CommandInterval = 200
      Try
        Assert.Equal(0, Ui.OnDialogs(Sub() H.Click(cb), Sub(d) d.DialogResult = DialogResult.OK))
        ' Bit 1 of the word is M1, so 2 means BitSet ran; the second command resets it once the
        ' shortened interval has passed.
        Assert.Equal(2S, Mcsim.Read("M0")(0))
        Assert.True(Ui.Pump(Function() Not cb.IsWait2ndCommand()))
        Assert.Equal(0S, Mcsim.Read("M0")(0))
      Finally
        ' The interval is shared, so it is restored for the other tests.
        CommandButton._CommandInterval = CommandButton.DEFAULT_CMD_INTERVAL
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub blocked_or_failed_commands_send_nothing_more()
    Dim cb As CommandButton = Button({"BitSet M1", "BitSet TN5", "BitSet M2"}, {"BitSet M3"})
    cb._ActCondition.JudgeValue = 1 : cb._ActCondition.Use = True
    Using sim As Mcsim = H.Sim(), f As Form = H.Show(cb)
      Mouse(cb, True)
      ' The act condition wants 1 but its value is still 0, so the press is ignored.
      Assert.Equal(0S, Mcsim.Read("M0")(0))
      cb._ActCondition.Value = 1
      CommandButton._IsCommandInvalid = True
      Try
        Mouse(cb, True)
        Assert.Equal(0S, Mcsim.Read("M0")(0))
      Finally
        CommandButton._IsCommandInvalid = False
      End Try
      Mouse(cb, True)
      Mouse(cb, False)
      ' Only M1 is set: the action on TN5 fails, so neither M2 nor the release command's M3 is
      ' written.
      Assert.Equal(2S, Mcsim.Read("M0")(0))
      Assert.False(New Command With {.Command1 = New List(Of CmdAct) From {New CmdAct()}}.Has1stCommand())
    End Using
  End Sub
End Class
