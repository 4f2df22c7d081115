Namespace Global.jaktools
    ''' <summary>
    ''' The XML (.crsx) form of the datum file: the same fields as FormatFunctions.SaveDatum writes,
    ''' one element each, numbers in invariant culture.
    ''' </summary>
    Public Module CrsFiles

        ''' <summary>
        ''' Save Datum parameters to an XML file
        ''' </summary>
        ''' <param name="FileName">name of file to save to</param>
        ''' <param name="Ellipsoid">Ellipsoid parameters</param>
        ''' <param name="Projection">Projection parameters</param>
        ''' <param name="ConversionParam">Conversion parameters</param>
        Public Function SaveDatumX(ByVal FileName As String, ByVal Ellipsoid As Ellipsoid _
                                 , ByVal Projection As ProjectionParam _
                                 , ByVal ConversionParam As ConversionParameters) As Boolean
            Dim crs As New XElement("CRS",
                New XElement("Ellipsoid",
                    New XElement("Code", Ellipsoid.ID),
                    New XElement("Name", Ellipsoid.Name),
                    New XElement("SemiMajorAxis", Ellipsoid.SemiMayorAxis),
                    New XElement("InverseFlattening", Ellipsoid.InvFlattening),
                    New XElement("Unit", Ellipsoid.Unit)),
                New XElement("Projection",
                    New XElement("Method", Projection.Method),
                    New XElement("UTMZone", Projection.UTMzone),
                    New XElement("NorthHemisphere", Projection.IsNorthHemisphere),
                    New XElement("OriginLatitude", Projection.LatOrigin),
                    New XElement("OriginLongitude", Projection.LongOrigin),
                    New XElement("FirstParallel", Projection.FirstParallel),
                    New XElement("SecondParallel", Projection.SecondParallel),
                    New XElement("ScaleFactor", Projection.OriginScale),
                    New XElement("FalseEast", Projection.FalseEasting),
                    New XElement("FalseNorth", Projection.FalseNorthing)),
                New XElement("Conversion",
                    New XElement("Method", ConversionParam.Method),
                    New XElement("DeltaX", ConversionParam.DeltaX),
                    New XElement("DeltaY", ConversionParam.DeltaY),
                    New XElement("DeltaZ", ConversionParam.DeltaZ),
                    New XElement("RotationX", ConversionParam.RotationXrad),
                    New XElement("RotationY", ConversionParam.RotationYrad),
                    New XElement("RotationZ", ConversionParam.RotationZrad),
                    New XElement("ScaleFactor", ConversionParam.ScaleFactorPPM),
                    New XElement("RefPointX", ConversionParam.RotationPointX),
                    New XElement("RefPointY", ConversionParam.RotationPointY),
                    New XElement("RefPointZ", ConversionParam.RotationPointZ)))
            crs.Save(FileName)
            Return True
        End Function

        ''' <summary>
        ''' Load Datum from an XML file
        ''' </summary>
        ''' <param name="FileName">name of file to load from</param>
        ''' <param name="Ellipsoid">Ellipsoid parameters</param>
        ''' <param name="Projection">Projection parameters</param>
        ''' <param name="ConversionParam">Conversion parameters</param>
        ''' <returns>True if loads succesful; False otherwise, with the outputs left as passed</returns>
        Public Function LoadDatumX(ByVal FileName As String, ByRef Ellipsoid As Ellipsoid _
                                 , ByRef Projection As ProjectionParam _
                                 , ByRef ConversionParam As ConversionParameters) As Boolean
            Dim ell As Ellipsoid, prj As ProjectionParam, conv As ConversionParameters
            Try
                Dim crs As XElement = XElement.Load(FileName)
                Dim x As XElement = crs.Element("Ellipsoid")
                ell = New Ellipsoid(CInt(x.Element("Code")), CStr(x.Element("Name")), CDbl(x.Element("SemiMajorAxis")), CDbl(x.Element("InverseFlattening")))

                x = crs.Element("Projection")
                Dim lat0 As Double = CDbl(x.Element("OriginLatitude")), lon0 As Double = CDbl(x.Element("OriginLongitude"))
                Dim sc As Double = CDbl(x.Element("ScaleFactor")), e0 As Double = CDbl(x.Element("FalseEast")), n0 As Double = CDbl(x.Element("FalseNorth"))
                ' Methods are rebuilt as LoadDatum does, with the same fallback to UTM 32N.
                Select Case CStr(x.Element("Method"))
                    Case "UTM"
                        prj = ProjectionParam.SetUTM(CInt(x.Element("UTMZone")), CBool(x.Element("NorthHemisphere")))
                    Case "TMerc"
                        prj = ProjectionParam.SetTMerc(lat0, lon0, sc, e0, n0)
                    Case "Merc"
                        prj = ProjectionParam.SetMerc(lon0, sc, e0, n0)
                    Case "LCC1"
                        prj = ProjectionParam.SetLambertConical1parallel(lat0, lon0, sc, e0, n0)
                    Case "LCC2"
                        prj = ProjectionParam.SetLambertConical2parallels(lat0, lon0, CDbl(x.Element("FirstParallel")), CDbl(x.Element("SecondParallel")), e0, n0)
                    Case Else
                        prj = ProjectionParam.SetUTM(32, True)
                End Select

                x = crs.Element("Conversion")
                Dim dx As Double = CDbl(x.Element("DeltaX")), dy As Double = CDbl(x.Element("DeltaY")), dz As Double = CDbl(x.Element("DeltaZ"))
                Dim rx As Double = CDbl(x.Element("RotationX")), ry As Double = CDbl(x.Element("RotationY")), rz As Double = CDbl(x.Element("RotationZ"))
                Dim ds As Double = CDbl(x.Element("ScaleFactor"))
                ' The method text is matched on its first letter, as LoadDatum does.
                Select Case Left(CStr(x.Element("Method")), 1)
                    Case "G"
                        conv = ConversionParameters.SetConversion(dx, dy, dz)
                    Case "P"
                        conv = ConversionParameters.SetConversion(dx, dy, dz, rx, ry, rz, ds, True)
                    Case "C"
                        conv = ConversionParameters.SetConversion(dx, dy, dz, rx, ry, rz, ds, False)
                    Case "M"
                        conv = ConversionParameters.SetConversion(dx, dy, dz, rx, ry, rz, ds, CDbl(x.Element("RefPointX")), CDbl(x.Element("RefPointY")), CDbl(x.Element("RefPointZ")))
                    Case Else
                        conv = ConversionParameters.SetConversion(0, 0, 0)
                End Select
            Catch ex As Exception
                Return False
            End Try
            Ellipsoid = ell
            Projection = prj
            ConversionParam = conv
            Return True
        End Function
    End Module
End Namespace
