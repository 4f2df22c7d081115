Public Class DatumFileTests
    <Fact>
    Public Sub SaveDatumThenLoadDatumGivesTheSameParameters()
        Dim path As String = IO.Path.GetTempFileName()
        Dim ell As New Ellipsoid(7022, "International 1924", 6378388, 297)
        Dim prj As ProjectionParam = ProjectionParam.SetLambertConical2parallels(MathFunctions.DegRad(40), MathFunctions.DegRad(9), MathFunctions.DegRad(38), MathFunctions.DegRad(42), 500000, 100000)
        Dim conv As ConversionParameters = ConversionParameters.SetConversion(-87, -98, -121, 0.000001, -0.000002, 0.000003, 1.5, True)
        Assert.True(SaveDatum(path, ell, prj, conv))
        Dim ell2 As Ellipsoid = Nothing, prj2 As ProjectionParam = Nothing, conv2 As ConversionParameters = Nothing
        Assert.True(LoadDatum(path, ell2, prj2, conv2))
        Assert.Equal("International 1924", ell2.Name)
        Assert.Equal(6378388.0, ell2.SemiMayorAxis)
        Assert.Equal(297.0, ell2.InvFlattening)
        Assert.Equal("LCC2", prj2.Method)
        Assert.Equal(prj.LatOrigin, prj2.LatOrigin, 12)
        Assert.Equal(prj.SecondParallel, prj2.SecondParallel, 12)
        Assert.Equal(100000.0, prj2.FalseNorthing)
        Assert.Equal(conv.Method, conv2.Method)
        Assert.Equal(-98.0, conv2.DeltaY)
        Assert.Equal(0.000003, conv2.RotationZrad, 12)
        Assert.Equal(1.5, conv2.ScaleFactorPPM)
    End Sub

    <Fact>
    Public Sub LoadDatumRefusesAnUnknownKeyAndLeavesTheOutputs()
        Dim path As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(path, {"Ellipsoid Code: 7030", "Colour: blue"})
        Dim ell As New Ellipsoid
        Dim prj As ProjectionParam = ProjectionParam.SetUTM(33, False)
        Dim conv As New ConversionParameters
        Assert.False(LoadDatum(path, ell, prj, conv))
        Assert.Equal(33, prj.UTMzone)
    End Sub
End Class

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
