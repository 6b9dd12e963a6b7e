''' <summary>The CtrlLib example: its form opens line 0, follows the PLC and closes the line.</summary>
Public Class ExampleTests
  <Fact>
  Public Sub Example_form_shows_and_writes_line_0_values_and_closes_the_line()
    Using sim As New Mcsim()
      Dim f As New CtrlLibExample.frmExample()
      f.Show()
      Assert.True(PLC.IsOpen(0))
      Mcsim.Write("D100", 321)
      Mcsim.Write("M0", 2)
      Assert.True(Ui.Pump(Function() f.lblD100.Text = "321"))
      Assert.True(Ui.Pump(Function() f.pnlM2.Visible = False))
      Mcsim.Write("M0", 4)
      Assert.True(Ui.Pump(Function() f.pnlM2.Visible))
      f.Close()
      Assert.False(PLC.IsOpen(0))
    End Using
  End Sub
End Class
