Public Class StartTests
    <Fact>
    Public Sub Smoke()
        Assert.Equal(0, CInt(eVoice.Bass))
    End Sub
End Class
