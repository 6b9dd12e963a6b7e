''' <summary>L11: CommandButton writes, sets, resets and reverses on click.</summary>
Public Class CommandTests
    Private Shared Function Act(ByVal a As CmdAct.ActType, ByVal dev As String, Optional ByVal v As Integer = 0) As CmdAct
        Return New CmdAct With {.Action = a, .Device = dev, .Value = v}
    End Function

    Private Shared Sub Mouse(ByVal b As CommandButton, ByVal down As Boolean)
        Ui.CallPrivate(b, If(down, "OnMouseDown", "OnMouseUp"), H.LeftClick)
    End Sub

    <Fact>
    Public Sub L11_press_sends_the_first_command_and_release_the_second()
        Using sim As New Mcsim(), f As New Form()
            Assert.Equal(0, PLC.Open(0))
            Dim cb As New CommandButton()
            cb._Command.Command1.AddRange({Act(CmdAct.ActType.BitOnOff, "M10"), Act(CmdAct.ActType.DataINT16, "D30", -5),
                                           Act(CmdAct.ActType.BitReverse, "M11")})
            cb._Command.Command2.AddRange({Act(CmdAct.ActType.DataUINT32, "D32", &H10002), Act(CmdAct.ActType.BitSet, "M12")})
            With cb._StateCondition
                .Device = "M10" : .ValueType = ValueCompare.DataType.BIT : .Text = "off" : .BackColor = Color.Gray
                .JudgeInfo.Add(New MatchInformation With {.Value = 1, .Text = "on", .BackColor = Color.Lime})
                .Use = True
            End With
            f.Controls.Add(cb)
            f.Show()
            Mouse(cb, True)
            Assert.True(cb.IsWait2ndCommand())
            Assert.Equal(New Short() {&HC00}, Mcsim.Read("M0"))
            Assert.Equal(-5S, Mcsim.Read("D30")(0))
            H.Refresh(f)
            Assert.Equal("on", cb.Text)
            Assert.Equal(Color.Lime, cb.BackColor)
            Mouse(cb, False)
            Assert.Equal(New Short() {&H1800}, Mcsim.Read("M0"))
            Assert.Equal(New Short() {2, 1}, Mcsim.Read("D32", 2))
            H.Refresh(f)
            Assert.Equal("off", cb.Text)
        End Using
    End Sub

    <Fact>
    Public Sub L11_confirmation_dialog_then_the_second_command_after_the_interval()
        Using sim As New Mcsim(), f As New Form()
            Assert.Equal(0, PLC.Open(0))
            Dim cb As New CommandButton()
            cb._Command.UseDialog = True
            cb._Command.Message = "start?"
            cb._Command.Command1.Add(Act(CmdAct.ActType.BitSet, "M1"))
            cb._Command.Command2.Add(Act(CmdAct.ActType.BitReset, "M1"))
            f.Controls.Add(cb)
            f.Show()
            Dim seen As String = Nothing
            Assert.Equal(0, H.Dialogs(Sub() H.Click(cb), Sub(d)
                                                                 seen = Ui.MessageText(d)
                                                                 d.DialogResult = DialogResult.Cancel
                                                             End Sub))
            Assert.Equal("start?", seen)
            Assert.Equal(0S, Mcsim.Read("M0")(0))
            Assert.False(cb.IsWait2ndCommand())
            CommandButton._CommandInterval = 200
            Try
                Assert.Equal(0, H.Dialogs(Sub() H.Click(cb), Sub(d) d.DialogResult = DialogResult.OK))
                Assert.Equal(2S, Mcsim.Read("M0")(0))
                Assert.True(Ui.Pump(Function() Not cb.IsWait2ndCommand()))
                Assert.Equal(0S, Mcsim.Read("M0")(0))
            Finally
                CommandButton._CommandInterval = CommandButton.DEFAULT_CMD_INTERVAL
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub L11_blocked_or_failed_commands_send_nothing_more()
        Using sim As New Mcsim(), f As New Form()
            Assert.Equal(0, PLC.Open(0))
            Dim cb As New CommandButton()
            cb._Command.Command1.AddRange({Act(CmdAct.ActType.BitSet, "M1"), Act(CmdAct.ActType.BitSet, "D5"), Act(CmdAct.ActType.BitSet, "M2")})
            cb._Command.Command2.Add(Act(CmdAct.ActType.BitSet, "M3"))
            cb._ActCondition.JudgeValue = 1
            cb._ActCondition.Use = True
            f.Controls.Add(cb)
            f.Show()
            Mouse(cb, True)
            Assert.Equal(0S, Mcsim.Read("M0")(0))
            cb._ActCondition.Value = 1
            CommandButton._IsCommandInvalid = True
            Try
                Mouse(cb, True)
                Assert.Equal(0S, Mcsim.Read("M0")(0))
            Finally
                CommandButton._IsCommandInvalid = False
            End Try
            cb._Command.Command1(1).Device = "TN5"
            Mouse(cb, True)
            Mouse(cb, False)
            Assert.Equal(2S, Mcsim.Read("M0")(0))
            Assert.False(New Command With {.Command1 = New List(Of CmdAct) From {New CmdAct()}}.Has1stCommand())
        End Using
    End Sub
End Class
