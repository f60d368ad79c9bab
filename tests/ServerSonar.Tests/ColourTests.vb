''' <summary>
''' Before each test the constructor sets the colour mode and prepares the scale; the tests check
''' that getColor runs from colGreen at 0 to colRed at 100 and that GetNICColour grades values
''' against a threshold.
''' </summary>
Public Class ColourTests

    Public Sub New()
        ColourGrading.SystemIsDarkMode()
        ColourGrading.SetColourMode()
        ColourGrading.colourScalePrepColours()
    End Sub

    <Fact>
    Public Sub ScaleRunsFromGreenToRed()
        Assert.Equal(colGreen.ToArgb(), getColor(0).ToArgb())
        Assert.Equal(colRed.ToArgb(), getColor(100).ToArgb())
        Assert.NotEqual(getColor(25), getColor(75))
    End Sub

    <Fact>
    Public Sub NICColourGradesAgainstItsThreshold()
        Assert.Equal(colRed, logsDB.GetNICColour(100, 100))
        Assert.Equal(colGreen, logsDB.GetNICColour(50, 0))
        Assert.Equal(getColor(25), logsDB.GetNICColour(25, 100))
    End Sub

End Class
