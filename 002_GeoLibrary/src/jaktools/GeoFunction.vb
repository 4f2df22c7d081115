Namespace Global.jaktools
    ''' <summary>
    ''' Geodetic computations on an ellipsoid. Geographic points are Point3D with X = Lon and Y = Lat in
    ''' radians and Z the ellipsoidal height in metres; grid points have X = easting, Y = northing.
    ''' </summary>
    Public Module GeoFunction

        ''' <summary>
        ''' Converts grid coordinates of the projection into geographic coordinates on the ellipsoid.
        ''' The formulas are those of the EPSG guidance note 7-2 for the inverse of each method.
        ''' </summary>
        ''' <param name="Ell">Ellipsoid of the projection</param>
        ''' <param name="Prj">Projection parameters (angles in radians)</param>
        ''' <param name="EN">Easting (X) and northing (Y) in metres</param>
        ''' <returns>Longitude (X) and latitude (Y) in radians; Z is kept</returns>
        Public Function EN2LL(ByVal Ell As Ellipsoid, ByVal Prj As ProjectionParam, ByVal EN As Point3D) As Point3D
            Dim f As Double = 1 / Ell.InvFlattening
            Dim a As Double = Ell.SemiMayorAxis
            Dim e As Double = Math.Sqrt(f * (2 - f))
            Dim dE As Double = EN.X - Prj.FalseEasting
            Dim dN As Double = EN.Y - Prj.FalseNorthing
            Dim k0 As Double = Prj.OriginScale
            Dim LL As Point3D
            LL.Z = EN.Z

            Select Case Prj.Method
                Case "UTM", "TMerc"
                    ' Krueger series in the third flattening n.
                    Dim n As Double = f / (2 - f)
                    Dim B As Double = a / (1 + n) * (1 + n ^ 2 / 4 + n ^ 4 / 64)
                    Dim h() As Double = {n / 2 - 2 / 3 * n ^ 2 + 5 / 16 * n ^ 3 + 41 / 180 * n ^ 4,
                                         13 / 48 * n ^ 2 - 3 / 5 * n ^ 3 + 557 / 1440 * n ^ 4,
                                         61 / 240 * n ^ 3 - 103 / 140 * n ^ 4,
                                         49561 / 161280 * n ^ 4}
                    Dim hi() As Double = {n / 2 - 2 / 3 * n ^ 2 + 37 / 96 * n ^ 3 - 1 / 360 * n ^ 4,
                                          1 / 48 * n ^ 2 + 1 / 15 * n ^ 3 - 437 / 1440 * n ^ 4,
                                          17 / 480 * n ^ 3 - 37 / 840 * n ^ 4,
                                          4397 / 161280 * n ^ 4}
                    ' Meridian distance of the latitude of origin
                    Dim Q0 As Double = Asinh(Math.Tan(Prj.LatOrigin)) - e * Atanh(e * Math.Sin(Prj.LatOrigin))
                    Dim beta0 As Double = Math.Atan(Math.Sinh(Q0))
                    Dim xi0 As Double = beta0
                    For k As Integer = 1 To 4
                        xi0 += h(k - 1) * Math.Sin(2 * k * beta0)
                    Next
                    Dim M0 As Double = B * xi0

                    Dim etaP As Double = dE / (B * k0)
                    Dim xiP As Double = (dN + k0 * M0) / (B * k0)
                    Dim xi As Double = xiP, eta As Double = etaP
                    For k As Integer = 1 To 4
                        xi -= hi(k - 1) * Math.Sin(2 * k * xiP) * Math.Cosh(2 * k * etaP)
                        eta -= hi(k - 1) * Math.Cos(2 * k * xiP) * Math.Sinh(2 * k * etaP)
                    Next
                    Dim beta As Double = Math.Asin(Math.Sin(xi) / Math.Cosh(eta))
                    Dim Q As Double = Asinh(Math.Tan(beta))
                    Dim Qs As Double = Q, Qold As Double
                    Do
                        Qold = Qs
                        Qs = Q + e * Atanh(e * Math.Tanh(Qold))
                    Loop While Math.Abs(Qs - Qold) > 0.000000000001
                    LL.Y = Math.Atan(Math.Sinh(Qs))
                    LL.X = Prj.LongOrigin + Math.Asin(Math.Tanh(eta) / Math.Cos(beta))
                Case "Merc"
                    LL.Y = LatFromT(e, Math.Exp(-dN / (a * k0)))
                    LL.X = Prj.LongOrigin + dE / (a * k0)
                Case "LCC1", "LCC2"
                    Dim n As Double, Fc As Double, r0 As Double
                    If Prj.Method = "LCC1" Then
                        n = Math.Sin(Prj.LatOrigin)
                        Fc = ConicM(e, Prj.LatOrigin) / (n * ConicT(e, Prj.LatOrigin) ^ n)
                    Else
                        Dim m1 As Double = ConicM(e, Prj.FirstParallel), m2 As Double = ConicM(e, Prj.SecondParallel)
                        Dim t1 As Double = ConicT(e, Prj.FirstParallel), t2 As Double = ConicT(e, Prj.SecondParallel)
                        n = (Math.Log(m1) - Math.Log(m2)) / (Math.Log(t1) - Math.Log(t2))
                        Fc = m1 / (n * t1 ^ n)
                    End If
                    ' k0 is 1 for two parallels, so one expression serves both methods.
                    r0 = a * Fc * ConicT(e, Prj.LatOrigin) ^ n * k0
                    Dim r As Double = Math.Sign(n) * Math.Sqrt(dE ^ 2 + (r0 - dN) ^ 2)
                    Dim theta As Double = Math.Atan(dE / (r0 - dN))
                    LL.Y = LatFromT(e, (r / (a * k0 * Fc)) ^ (1 / n))
                    LL.X = Prj.LongOrigin + theta / n
            End Select
            Return LL
        End Function

        ''' <summary>
        ''' Geodesic distance between two geographic points (Vincenty's inverse formula).
        ''' </summary>
        ''' <param name="Ell">Ellipsoid</param>
        ''' <param name="P1">First point (X = Lon, Y = Lat in radians)</param>
        ''' <param name="P2">Second point (X = Lon, Y = Lat in radians)</param>
        ''' <param name="Az1">Azimuth at P1 towards P2, radians clockwise from north</param>
        ''' <param name="Az2">Azimuth at P2 back towards P1, radians clockwise from north</param>
        ''' <returns>Distance in metres; exactly 0 for identical points</returns>
        Public Function EllDistance(ByVal Ell As Ellipsoid, ByVal P1 As Point3D, ByVal P2 As Point3D, ByRef Az1 As Double, ByRef Az2 As Double) As Double
            Dim a As Double = Ell.SemiMayorAxis
            Dim f As Double = 1 / Ell.InvFlattening
            Dim b As Double = a * (1 - f)
            Dim L As Double = P2.X - P1.X
            Dim U1 As Double = Math.Atan((1 - f) * Math.Tan(P1.Y))
            Dim U2 As Double = Math.Atan((1 - f) * Math.Tan(P2.Y))
            Dim sinU1 As Double = Math.Sin(U1), cosU1 As Double = Math.Cos(U1)
            Dim sinU2 As Double = Math.Sin(U2), cosU2 As Double = Math.Cos(U2)
            Dim lambda As Double = L, lambdaOld As Double
            Dim sinSigma, cosSigma, sigma, cos2Alpha, cos2SigmaM, C As Double
            Dim iter As Integer = 0

            Do
                sinSigma = Math.Sqrt((cosU2 * Math.Sin(lambda)) ^ 2 + (cosU1 * sinU2 - sinU1 * cosU2 * Math.Cos(lambda)) ^ 2)
                If sinSigma = 0 Then
                    Az1 = 0 : Az2 = 0
                    Return 0
                End If
                cosSigma = sinU1 * sinU2 + cosU1 * cosU2 * Math.Cos(lambda)
                sigma = Math.Atan2(sinSigma, cosSigma)
                Dim sinAlpha As Double = cosU1 * cosU2 * Math.Sin(lambda) / sinSigma
                cos2Alpha = 1 - sinAlpha ^ 2
                ' On the equator cos2Alpha is 0 and the term drops out.
                If cos2Alpha = 0 Then cos2SigmaM = 0 Else cos2SigmaM = cosSigma - 2 * sinU1 * sinU2 / cos2Alpha
                C = f / 16 * cos2Alpha * (4 + f * (4 - 3 * cos2Alpha))
                lambdaOld = lambda
                lambda = L + (1 - C) * f * sinAlpha * (sigma + C * sinSigma * (cos2SigmaM + C * cosSigma * (-1 + 2 * cos2SigmaM ^ 2)))
                iter += 1
            Loop While Math.Abs(lambda - lambdaOld) > 0.000000000001 * Math.Abs(lambda) And iter < 200

            Dim uSq As Double = cos2Alpha * (a ^ 2 - b ^ 2) / b ^ 2
            Dim AA As Double = 1 + uSq / 16384 * (4096 + uSq * (-768 + uSq * (320 - 175 * uSq)))
            Dim BB As Double = uSq / 1024 * (256 + uSq * (-128 + uSq * (74 - 47 * uSq)))
            Dim dSigma As Double = BB * sinSigma * (cos2SigmaM + BB / 4 * (cosSigma * (-1 + 2 * cos2SigmaM ^ 2) _
                                   - BB / 6 * cos2SigmaM * (-3 + 4 * sinSigma ^ 2) * (-3 + 4 * cos2SigmaM ^ 2)))
            Az1 = Math.Atan2(cosU2 * Math.Sin(lambda), cosU1 * sinU2 - sinU1 * cosU2 * Math.Cos(lambda))
            Az2 = Math.Atan2(-cosU1 * Math.Sin(lambda), sinU1 * cosU2 - cosU1 * sinU2 * Math.Cos(lambda))
            Return b * AA * (sigma - dSigma)
        End Function

        ''' <summary>
        ''' Geographic (X = Lon, Y = Lat in radians, Z = height) to geocentric cartesian coordinates.
        ''' </summary>
        Public Function LL2XYZ(ByVal Ell As Ellipsoid, ByVal LL As Point3D) As Point3D
            Dim f As Double = 1 / Ell.InvFlattening
            Dim e2 As Double = f * (2 - f)
            Dim nu As Double = Ell.SemiMayorAxis / Math.Sqrt(1 - e2 * Math.Sin(LL.Y) ^ 2)
            Dim XYZ As Point3D
            XYZ.X = (nu + LL.Z) * Math.Cos(LL.Y) * Math.Cos(LL.X)
            XYZ.Y = (nu + LL.Z) * Math.Cos(LL.Y) * Math.Sin(LL.X)
            XYZ.Z = ((1 - e2) * nu + LL.Z) * Math.Sin(LL.Y)
            Return XYZ
        End Function

        ''' <summary>
        ''' Geocentric cartesian to geographic coordinates (X = Lon, Y = Lat in radians, Z = height),
        ''' by Bowring's formula.
        ''' </summary>
        Public Function XYZ2LL(ByVal Ell As Ellipsoid, ByVal XYZ As Point3D) As Point3D
            Dim a As Double = Ell.SemiMayorAxis
            Dim f As Double = 1 / Ell.InvFlattening
            Dim e2 As Double = f * (2 - f)
            Dim b As Double = a * (1 - f)
            Dim eps As Double = e2 / (1 - e2)
            Dim p As Double = Math.Sqrt(XYZ.X ^ 2 + XYZ.Y ^ 2)
            Dim q As Double = Math.Atan2(XYZ.Z * a, p * b)
            Dim LL As Point3D
            LL.Y = Math.Atan2(XYZ.Z + eps * b * Math.Sin(q) ^ 3, p - e2 * a * Math.Cos(q) ^ 3)
            LL.X = Math.Atan2(XYZ.Y, XYZ.X)
            LL.Z = p / Math.Cos(LL.Y) - a / Math.Sqrt(1 - e2 * Math.Sin(LL.Y) ^ 2)
            Return LL
        End Function

        ''' <summary>
        ''' Transforms geocentric coordinates with a datum shift: 3 parameter translation, Helmert 7
        ''' parameters (position vector or coordinate frame rotation) or Molodensky-Badekas 10
        ''' parameters (coordinate frame rotations about the rotation point).
        ''' </summary>
        ''' <param name="Shift">Parameters from the source datum to WGS 84 (rotations in radians, scale in ppm)</param>
        ''' <param name="XYZ">Geocentric coordinates to transform</param>
        ''' <param name="ToWgs84">True from the source datum to WGS 84; False back, by reversing the signs of the parameters</param>
        Public Function XYZ2XYZ(ByVal Shift As ConversionParameters, ByVal XYZ As Point3D, ByVal ToWgs84 As Boolean) As Point3D
            Dim sg As Double = If(ToWgs84, 1, -1)
            Dim rX As Double = sg * Shift.RotationXrad, rY As Double = sg * Shift.RotationYrad, rZ As Double = sg * Shift.RotationZrad
            Dim M As Double = 1 + sg * Shift.ScaleFactorPPM / 1000000
            ' Rotations are written in the position vector sense; the coordinate frame convention
            ' (also used by Molodensky-Badekas) turns the other way.
            Select Case Strings.Left(Shift.Method, 1)
                Case "C", "M"
                    rX = -rX : rY = -rY : rZ = -rZ
            End Select
            Dim x As Double = XYZ.X - Shift.RotationPointX
            Dim y As Double = XYZ.Y - Shift.RotationPointY
            Dim z As Double = XYZ.Z - Shift.RotationPointZ
            Dim T As Point3D
            T.X = M * (x - rZ * y + rY * z) + Shift.RotationPointX + sg * Shift.DeltaX
            T.Y = M * (rZ * x + y - rX * z) + Shift.RotationPointY + sg * Shift.DeltaY
            T.Z = M * (-rY * x + rX * y + z) + Shift.RotationPointZ + sg * Shift.DeltaZ
            Return T
        End Function

        ''' <summary>
        ''' Latitude from the conformal quantity t = tan(pi/4 - lat/2) / ((1 - e sin lat)/(1 + e sin lat))^(e/2), by iteration.
        ''' </summary>
        Private Function LatFromT(ByVal e As Double, ByVal t As Double) As Double
            Dim lat As Double = Math.PI / 2 - 2 * Math.Atan(t), latOld As Double
            Do
                latOld = lat
                lat = Math.PI / 2 - 2 * Math.Atan(t * ((1 - e * Math.Sin(latOld)) / (1 + e * Math.Sin(latOld))) ^ (e / 2))
            Loop While Math.Abs(lat - latOld) > 0.000000000001
            Return lat
        End Function

        Private Function ConicM(ByVal e As Double, ByVal lat As Double) As Double
            Return Math.Cos(lat) / Math.Sqrt(1 - (e * Math.Sin(lat)) ^ 2)
        End Function

        Private Function ConicT(ByVal e As Double, ByVal lat As Double) As Double
            Return Math.Tan(Math.PI / 4 - lat / 2) / ((1 - e * Math.Sin(lat)) / (1 + e * Math.Sin(lat))) ^ (e / 2)
        End Function

        Private Function Asinh(ByVal x As Double) As Double
            Return Math.Log(x + Math.Sqrt(x * x + 1))
        End Function

        Private Function Atanh(ByVal x As Double) As Double
            Return 0.5 * Math.Log((1 + x) / (1 - x))
        End Function
    End Module
End Namespace
