''' <summary>
''' Expected values are the EPSG guidance note 7-2 worked examples, recomputed with PROJ 9 (cs2cs, cct, geod).
''' </summary>
Public Class GeodesyTests
    ''' <summary>
    ''' Point3D is filled field by field on a local without New, which works because it is a value
    ''' type; z defaults to 0.
    ''' </summary>
    Private Shared Function P(ByVal x As Double, ByVal y As Double, Optional ByVal z As Double = 0) As Point3D
        Dim r As Point3D
        r.X = x : r.Y = y : r.Z = z
        Return r
    End Function

    ''' <summary>
    ''' Projects E,N back to longitude and latitude in radians, and the expected degrees go through
    ''' DegRad; 1e-10 rad is about 0.6 mm on a 6,378 km radius.
    ''' </summary>
    Private Shared Sub AssertLL(ByVal ell As Ellipsoid, ByVal prj As ProjectionParam, ByVal e As Double, ByVal n As Double, ByVal lonDeg As Double, ByVal latDeg As Double)
        Dim ll As Point3D = GeoFunction.EN2LL(ell, prj, P(e, n))
        Assert.Equal(MathFunctions.DegRad(lonDeg), ll.X, 0.0000000001)
        Assert.Equal(MathFunctions.DegRad(latDeg), ll.Y, 0.0000000001)
    End Sub

    <Fact>
    Public Sub EN2LLInvertsEveryProjectionMethod()
        ' deg converts degrees to radians for the parameter sets given in radians.
        Dim deg As Func(Of Double, Double) = AddressOf MathFunctions.DegRad
        ' Same E,N in zone 32 north and south: the south result lies near 44.7 S because UTM south
        ' grids carry a 10,000,000 m false northing.
        AssertLL(New Ellipsoid, ProjectionParam.SetUTM(32, True), 650000, 5050000, 10.922938473944, 45.587356559746)
        AssertLL(New Ellipsoid, ProjectionParam.SetUTM(32, False), 650000, 5050000, 10.892924385052, -44.687685438943)
        ' The default is UTM 31 north.
        AssertLL(New Ellipsoid, New ProjectionParam, 500000, 0, 3, 0)
        ' Origins in degrees, with a latitude of 0 or a western longitude, are converted.
        AssertLL(New Ellipsoid, ProjectionParam.SetTMerc(0, -9, 0.9996, 500000, 0), 500000, 0, -9, 0)
        ' Texas South Central (US survey feet given in metres)
        AssertLL(New Ellipsoid(7008, "Clarke 1866", 6378206.4, 294.9786982),
                 ProjectionParam.SetLambertConical2parallels(deg(27 + 50 / 60), deg(-99), deg(28 + 23 / 60), deg(30 + 17 / 60), 609601.2192, 0),
                 903277.798, 77650.942, -96.000000012195, 28.499999995412)
        ' The same in degrees
        AssertLL(New Ellipsoid(7008, "Clarke 1866", 6378206.4, 294.9786982),
                 ProjectionParam.SetLambertConical2parallels(27 + 50 / 60, -99, 28 + 23 / 60, 30 + 17 / 60, 609601.2192, 0),
                 903277.798, 77650.942, -96.000000012195, 28.499999995412)
        ' Jamaica National Grid
        AssertLL(New Ellipsoid(7008, "Clarke 1866", 6378206.4, 294.9786982),
                 ProjectionParam.SetLambertConical1parallel(deg(18), deg(-77), 1, 250000, 150000),
                 255966.58, 142493.51, -76.943683350795, 17.932166657443)
        ' British National Grid (latitude of origin 49N)
        AssertLL(New Ellipsoid(7001, "Airy 1830", 6377563.396, 299.3249646),
                 ProjectionParam.SetTMerc(deg(49), deg(-2), 0.9996012717, 400000, -100000),
                 577274.99, 69740.5, 0.500000090827, 50.500000067615)
        ' Batavia / NEIEZ Mercator
        AssertLL(New Ellipsoid(7004, "Bessel 1841", 6377397.155, 299.1528128),
                 ProjectionParam.SetMerc(deg(110), 0.997, 3900000, 900000),
                 5009726.58, 569150.82, 119.999999970454, -2.999999987443)
    End Sub

    ''' <summary>
    ''' Checks the geodesic from 9E 45N to 11E 46N and its two azimuths, plus the degenerate case of
    ''' a point to itself.
    ''' </summary>
    <Fact>
    Public Sub EllDistanceIsTheGeodesicAndZeroForTheSamePoint()
        ' a1 and a2 are filled through ByRef and overwritten by each call.
        Dim a1, a2 As Double
        Dim p1 As Point3D = P(MathFunctions.DegRad(9), MathFunctions.DegRad(45))
        Dim d As Double = GeoFunction.EllDistance(New Ellipsoid, p1, P(MathFunctions.DegRad(11), MathFunctions.DegRad(46)), a1, a2)
        ' The distance is in metres, within half a millimetre.
        Assert.Equal(191789.889632, d, 0.0005)
        Assert.Equal(53.876753243648, MathFunctions.RadDeg(a1), 0.000001)
        ' The second azimuth is negative here, so results are not mapped to 0..360 degrees.
        Assert.Equal(-124.696620026116, MathFunctions.RadDeg(a2), 0.000001)
        ' The same point must give exactly zero, compared with no tolerance.
        Assert.Equal(0.0, GeoFunction.EllDistance(New Ellipsoid, p1, p1, a1, a2))
        ' A 1 m east-west step, as frmProjConv sums along arcs
        Assert.Equal(0.998772829, GeoFunction.EllDistance(New Ellipsoid, P(MathFunctions.DegRad(9), MathFunctions.DegRad(40.6)), P(MathFunctions.DegRad(9.0000118), MathFunctions.DegRad(40.6)), a1, a2), 0.000000001)
    End Sub

    ''' <summary>
    ''' International 1924 point at 75 W, 33 S and 1200 m; X holds longitude, Y latitude and Z
    ''' height.
    ''' </summary>
    <Fact>
    Public Sub LL2XYZThenXYZ2LLReturnsThePoint()
        Dim ell As New Ellipsoid(7022, "International 1924", 6378388, 297)
        Dim ll As Point3D = P(MathFunctions.DegRad(-75), MathFunctions.DegRad(-33), 1200)
        ' Only X and Z of the geocentric result are checked.
        Dim xyz As Point3D = LL2XYZ(ell, ll)
        Assert.Equal(1386160.8919, xyz.X, 0.0001)
        Assert.Equal(-3454664.2787, xyz.Z, 0.0001)
        ' Back to geodetic: angles within 1e-12 rad, height within 0.1 mm.
        Dim back As Point3D = XYZ2LL(ell, xyz)
        Assert.Equal(ll.X, back.X, 0.000000000001)
        Assert.Equal(ll.Y, back.Y, 0.000000000001)
        Assert.Equal(1200.0, back.Z, 0.0001)
    End Sub

    ''' <summary>
    ''' Checks forward and reverse shifts for a seven-parameter set and a Molodensky-Badekas set,
    ''' the arc-second view of rotations, rotation inversion and the not-defined shift.
    ''' </summary>
    <Fact>
    Public Sub XYZ2XYZAppliesEachConvention()
        ' WGS 72 to WGS 84: the same shift written as position vector and as coordinate frame
        Dim src As Point3D = P(3657660.66, 255768.55, 5201382.11)
        ' 0.554 arc-seconds is 0.554 / 3600 = 0.000153889 degrees, about 2.686e-6 rad.
        Dim rz As Double = MathFunctions.DegRad(0.554 / 3600)
        ' The two sets differ only in the sign of rz and in the final flag, and both must reach
        ' the same target, so the flag must flip how the rotation sign is read.
        For Each shift As ConversionParameters In {ConversionParameters.SetConversion(0, 0, 4.5, 0, 0, rz, 0.219, True),
                                                  ConversionParameters.SetConversion(0, 0, 4.5, 0, 0, -rz, 0.219, False)}
            ' True applies the shift forward; False applies it in reverse.
            Dim t As Point3D = XYZ2XYZ(shift, src, True)
            Assert.Equal(3657660.7741, t.X, 0.0001)
            Assert.Equal(255778.43, t.Y, 0.0001)
            Assert.Equal(5201387.7491, t.Z, 0.0001)
            ' The reverse shift returns Y and Z to within 1 mm; X is not checked.
            Dim s As Point3D = XYZ2XYZ(shift, t, False)
            Assert.Equal(src.Y, s.Y, 0.001)
            Assert.Equal(src.Z, s.Z, 0.001)
        Next
        ' La Canoa to REGVEN, Molodensky-Badekas
        Dim mb As ConversionParameters = ConversionParameters.SetConversion(-270.933, 115.599, -360.226,
            MathFunctions.DegRad(-5.266 / 3600), MathFunctions.DegRad(-1.238 / 3600), MathFunctions.DegRad(2.381 / 3600), -5.109,
            2464351.59, -5783466.61, 974809.81)
        ' Forward Molodensky-Badekas, with the last three arguments stored as the rotation point.
        Dim m As Point3D = XYZ2XYZ(mb, P(2550408.96, -5749912.26, 1054891.11), True)
        Assert.Equal(2550138.4553, m.X, 0.0001)
        Assert.Equal(-5749799.8703, m.Y, 0.0001)
        Assert.Equal(1054530.815, m.Z, 0.0001)
        ' Rotations given in radians read back in arc-seconds, to 9 decimal places.
        Assert.Equal(-5.266, mb.RotationXsec, 9)
        Assert.Equal(-1.238, mb.RotationYsec, 9)
        Assert.Equal(2.381, mb.RotationZsec, 9)
        ' Inverting the rotations keeps the rest of the set.
        Dim inv As ConversionParameters = ConversionParameters.InvertRotations(mb)
        ' Arrays of boxed values compare in one assertion: the method, DeltaX, scale and rotation
        ' point are kept, and the X rotation is negated.
        Assert.Equal(New Object() {mb.Method, mb.DeltaX, mb.ScaleFactorPPM, mb.RotationPointZ, -mb.RotationXrad}, New Object() {inv.Method, inv.DeltaX, inv.ScaleFactorPPM, inv.RotationPointZ, inv.RotationXrad})
        ' The not-defined shift of frmMain is a zero geocentric shift
        Dim nd As ConversionParameters = ConversionParameters.SetConversion(0, 0, 0, "nd")
        ' The fourth argument "nd" selects this method name.
        Assert.Equal("Geocentric Shift (3 parameters)", nd.Method)
        ' A zero shift leaves X exactly equal, with no tolerance.
        Assert.Equal(src.X, XYZ2XYZ(nd, src, True).X)
    End Sub
End Class

''' <summary>
''' Round-trips two full sets through the XML form and compares every public property.
''' </summary>
Public Class CrsFilesTests
    <Fact>
    Public Sub SaveDatumXThenLoadDatumXGivesTheSameObjects()
        ' One temp file is reused, and each save overwrites it.
        Dim path As String = IO.Path.GetTempFileName()
        ' The first case uses fractional values and a ten-value shift with a rotation point; the
        ' second uses UTM 33 south and a seven-value shift with flag False, so both kinds of shift
        ' are written and read.
        Dim cases = {Tuple.Create(New Ellipsoid(9999, "Custom Ellipsoid", 6378000.5, 297.25),
                                  ProjectionParam.SetLambertConical2parallels(0.7, 0.15, 0.66, 0.73, 500000.25, 100000),
                                  ConversionParameters.SetConversion(-87, -98, -121, 0.000001, -0.000002, 0.000003, 1.5, 4000000, 900000, 4800000)),
                     Tuple.Create(New Ellipsoid(7022, "International 1924", 6378388, 297),
                                  ProjectionParam.SetUTM(33, False),
                                  ConversionParameters.SetConversion(1, 2, 3, 0.1, 0.2, 0.3, -4, False))}
        For Each c In cases
            Assert.True(SaveDatumX(path, c.Item1, c.Item2, c.Item3))
            ' The outputs start as Nothing, so every compared value comes from LoadDatumX.
            Dim ell As Ellipsoid = Nothing, prj As ProjectionParam = Nothing, conv As ConversionParameters = Nothing
            Assert.True(LoadDatumX(path, ell, prj, conv))
            For Each pair In {Tuple.Create(Of Object, Object)(c.Item1, ell), Tuple.Create(Of Object, Object)(c.Item2, prj), Tuple.Create(Of Object, Object)(c.Item3, conv)}
                ' Properties are listed from the saved object's type and read from both objects,
                ' so a property added later is compared without changing the test.
                For Each pi As Reflection.PropertyInfo In pair.Item1.GetType().GetProperties()
                    Assert.Equal(pi.GetValue(pair.Item1), pi.GetValue(pair.Item2))
                Next
            Next
        Next
    End Sub
End Class
