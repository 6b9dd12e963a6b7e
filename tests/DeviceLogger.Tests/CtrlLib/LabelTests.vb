''' <summary>L8-L14: PLC-bound labels of CtrlLib against the PLC stand-in.</summary>
Public Class LabelTests
    <Fact>
    Public Sub L8_DataLabel_shows_the_PLC_value_and_a_click_writes_the_entered_value()
        Using sim As New Mcsim(), f As New Form()
            Assert.Equal(0, PLC.Open(0))
            Mcsim.Write("D100", 1234)
            Dim dl As New DataLabel()
            dl._Data.Device = "D100"
            dl._Data.IsSettable = True
            f.Controls.Add(dl)
            f.Show()
            H.Refresh(f)
            Assert.Equal("1234", dl.Text)
            Assert.Equal(0, H.Dialogs(Sub() H.Click(dl), H.EnterValue("42")))
            Assert.Equal(42S, Mcsim.Read("D100")(0))
            Assert.Equal("42", dl.Text)
        End Using
    End Sub
End Class
