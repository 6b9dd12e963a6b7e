Public Class DataConvertTests
    <Fact>
    Public Sub U2S_and_S2U_round_trip_the_sign_bit()
        Assert.Equal(CShort(-1), DataConvert.U2S(CUShort(&HFFFF)))
        Assert.Equal(CUShort(&H8000), DataConvert.S2U(Short.MinValue))
    End Sub
End Class
