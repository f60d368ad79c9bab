Public Class UpdateTests

    <Fact>
    Public Sub OnlyANewerVersionIsAnUpdate()
        Dim verProgram As New Version(ProgVersion(True))

        Assert.True(UpdateChecker.IsUpdateAvailable(New Version(verProgram.Major + 1, 0, 0, 0).ToString()))
        Assert.False(UpdateChecker.IsUpdateAvailable(verProgram.ToString()))
        Assert.False(UpdateChecker.IsUpdateAvailable("0.9.0.0"))
        Assert.False(UpdateChecker.IsUpdateAvailable("Error: unable to connect"))
    End Sub

End Class
