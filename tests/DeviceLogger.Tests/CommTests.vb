''' <summary>
''' Lines of PLCLib against the PLC stand-in.
''' </summary>
Public Class CommTests
    <Fact>
    Public Sub open_close_and_ErrorOccurred_when_the_PLC_is_gone()
        Using sim As New Mcsim()
            Assert.Equal(0, PLC.Open(0))
            Assert.True(PLC.IsOpen(0))
            Mcsim.Write("D100", 7)
            Dim code As Integer = 0
            Dim h As PLC.ErrorOccurredEventHandler = Sub(s, e) code = e.ErrCode
            AddHandler PLC.ErrorOccurred, h
            Try
                sim.Kill()
                Dim d(0) As Short
                Assert.NotEqual(0, PLC.ReadDeviceBlock("D100", 1, d))
                Assert.NotEqual(0, code)
                Assert.False(PLC.IsOpen(0))
            Finally
                ' The event is shared, so the handler is removed even when an assert fails,
                ' keeping it from catching errors in later tests.
                RemoveHandler PLC.ErrorOccurred, h
            End Try
        End Using
    End Sub
End Class
