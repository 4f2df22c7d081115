Public Class AngleTextTests
    <Fact>
    Public Sub FormatDMSAndParseDMSAgreeOnAKnownAngle()
        Dim a As Double = MathFunctions.DegRad(12.51)
        Assert.Equal("12:30:36.000S", FormatFunctions.FormatDMS(-a, DMSformats.DDDMMSS, 3, True, True))
        Dim back As Double
        Assert.Equal("12:30:36.0000", ParseDMS("12:30:36", DMSformats.DDDMMSS, back))
        Assert.Equal(a, back, 12)
        Assert.Equal("", ParseDMS("12-30", DMSformats.DDDMMSS, back))
        ' A southern angle keeps its sign without the suffix and parses back negative.
        Assert.Equal("-12:30:36.000", FormatFunctions.FormatDMS(-a, DMSformats.DDDMMSS, 3, True, False))
        ParseDMS("-12:30:36", DMSformats.DDDMMSS, back)
        Assert.Equal(-a, back, 12)
        ' The long forms, unit marks and all, parse back; radian text stays radians.
        Assert.Equal("12°30'36.0000""", ParseDMS(FormatFunctions.FormatDMS(a, DMSformats.DDDMMSS_LONG, 3, True, False), DMSformats.DDDMMSS_LONG, back))
        Assert.Equal(a, back, 12)
        Assert.Equal("12°30.600000'", ParseDMS(FormatFunctions.FormatDMS(a, DMSformats.DDDMM_LONG, 4, True, False), DMSformats.DDDMM_LONG, back))
        Assert.Equal("12.510000°", ParseDMS(FormatFunctions.FormatDMS(a, DMSformats.DDD_UNIT, 4, True, False), DMSformats.DDD_UNIT, back))
        Assert.Equal(a, back, 12)
        Assert.Equal("0.218341000", ParseDMS("0.218341", DMSformats.RAD, back))
        Assert.Equal(0.218341, back, 12)
        ' Seconds that round up to 10 print two digits wide.
        Assert.Equal("12:30:10.000", FormatFunctions.FormatDMS(MathFunctions.DegRad(12.5 + 9.9996 / 3600), DMSformats.DDDMMSS, 3, True, False))
    End Sub
End Class
