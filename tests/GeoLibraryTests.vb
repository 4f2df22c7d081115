Public Class AngleTextTests
    <Fact>
    Public Sub FormatDMSAndParseDMSAgreeOnAKnownAngle()
        Dim a As Double = MathFunctions.DegRad(12.51)
        Assert.Equal("12:30:36.000S", FormatFunctions.FormatDMS(-a, DMSformats.DDDMMSS, 3, True, True))
        Dim back As Double
        Assert.Equal("12:30:36.0000", ParseDMS("12:30:36", DMSformats.DDDMMSS, back))
        Assert.Equal(a, back, 12)
        Assert.Equal("", ParseDMS("12-30", DMSformats.DDDMMSS, back))
    End Sub
End Class
