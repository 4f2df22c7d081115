Public Module FormatFunctions

    ''' <summary>
    ''' Parse Angle text in <paramref name="DMSformat"/> format into radians
    ''' </summary>
    ''' <param name="text">angle to parse (in text format)</param>
    ''' <param name="DMSformat">DMS format of <paramref name="text"/> angle</param>
    ''' <param name="Angle">Angle in radians if success</param>
    ''' <returns>Angle in standard text format; empty string is failure</returns>
    ''' <remarks>Validity of data is not tested, so it is up to user to ensure only valid values are passed in</remarks>
    Public Function ParseDMS(ByVal text As String, ByVal DMSformat As Integer, ByRef Angle As Double) As String
        ';ddd:mm:ss.ssss
        Dim tmpText As String
        Dim pd As Integer, d As String, m As String, s As String
        Dim sout As String

        Select Case DMSformat
            Case DMSformats.DDDMMSS 'hms
                ' Degrees are the text before the first colon. Minutes sit between the first and
                ' second colons, and seconds take everything after. For example, "12:30:36" gives
                ' 12 + 30/60 + 36/3600 = 12.51°, which is about 0.218341 rad, and returns
                ' "12:30:36.0000".
                pd = InStr(text, ":", CompareMethod.Text)
                If pd <> 0 Then
                    d = Left$(text, pd - 1)
                    tmpText = Mid$(text, pd + 1)
                    pd = InStr(tmpText, ":", CompareMethod.Text)
                    If pd <> 0 Then
                        m = Left$(tmpText, pd - 1)
                        s = Mid$(tmpText, pd + 1)
                    Else
                        ' A missing separator returns an empty string and leaves Angle unchanged.
                        ' Non-numeric parts raise a cast exception instead.
                        Return ""
                    End If
                Else
                    Return ""
                End If
                sout = Format$(CInt(d), "00") & ":" & Format$(CInt(m), "00") & ":" & Format$(CDbl(s), "00.0000")
                ' CInt rounds degrees and minutes to whole numbers, so only the seconds field
                ' keeps its fraction. A leading minus sign on the degrees applies to the whole angle.
                Angle = DegRad(If(Trim(d).StartsWith("-"), -1, 1) * (Math.Abs(CInt(d)) + CInt(m) / 60 + CDbl(s) / (60 ^ 2)))
                Return sout
            Case DMSformats.DDDMM  'ddd:mm.mmmm
                pd = InStr(text, ":", CompareMethod.Text)
                If pd <> 0 Then
                    d = Left$(text, pd - 1)
                    m = Mid$(text, pd + 1)
                Else
                    Return ""
                End If
                sout = Format$(CInt(d), "00") & ":" & Format$(CDbl(m), "00.0000")
                ' For example, "45:15.5" gives 45 + 15.5/60 = 45.258333°.
                Angle = DegRad(If(Trim(d).StartsWith("-"), -1, 1) * (Math.Abs(CInt(d)) + CDbl(m) / 60))
                Return sout
            Case DMSformats.DDD 'ddd.mmmm
                d = text
                sout = Format$(CDbl(d), "00.0000")
                Angle = DegRad(CDbl(d))
                Return sout
            Case DMSformats.DDDMMSS_LONG
                ' The parts are split on the degree sign and the apostrophe. The trailing double
                ' quote is dropped from the seconds text before it converts as a number.
                pd = InStr(text, "°", CompareMethod.Text)
                If pd <> 0 Then
                    d = Left$(text, pd - 1)
                    tmpText = Mid$(text, pd + 1)
                    pd = InStr(tmpText, "'", CompareMethod.Text)
                    If pd <> 0 Then
                        m = Left$(tmpText, pd - 1)
                        s = Replace(Mid$(tmpText, pd + 1), """", "")
                    Else
                        Return ""
                    End If
                Else
                    Return ""
                End If
                sout = Format$(CInt(d), "00") & "°" & Format$(CInt(m), "00") & "'" & Format$(CDbl(s), "00.0000") & """"
                Angle = DegRad(If(Trim(d).StartsWith("-"), -1, 1) * (Math.Abs(CInt(d)) + CInt(m) / 60 + CDbl(s) / (60 ^ 2)))
                Return sout
            Case DMSformats.DDDMM_LONG
                pd = InStr(text, "°", CompareMethod.Text)
                If pd <> 0 Then
                    d = Left$(text, pd - 1)
                    m = Replace(Mid$(text, pd + 1), "'", "")
                Else
                    Return ""
                End If
                If CDbl(m) < 10 Then
                    sout = Format$(CInt(d), "00") & "°0" & Format$(CDbl(m), "0.000000") & "'"
                Else
                    sout = Format$(CInt(d), "00") & "°" & Format$(CDbl(m), "0.000000") & "'"
                End If
                Angle = DegRad(If(Trim(d).StartsWith("-"), -1, 1) * (Math.Abs(CInt(d)) + CDbl(m) / 60))
                Return sout
            Case DMSformats.DDD_UNIT
                sout = FormatNumber(CDbl(Replace(text, "°", "")), 6, True) & "°"
                Angle = DegRad(CDbl(Replace(text, "°", "")))
                Return sout
            Case DMSformats.RAD
                ' The input is read as radians. The returned text is the same angle to 9 decimals.
                sout = FormatNumber(CDbl(text), 9, True)
                Angle = CDbl(text)
                Return sout
            Case Else
                ' 999 is far outside any radian angle, but callers should test the empty return,
                ' not this value.
                Angle = 999  'just in case
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Format Angle <paramref name="angleR"/> in radians into requested DMS format
    ''' </summary>
    ''' <param name="angleR">Angle in radians to format</param>
    ''' <param name="DMSfmt">DMS format indicator for return</param>
    ''' <param name="angleDec">amount of accuracy for formatted angle</param>
    ''' <param name="IsLat">True if Latitude-type angle (N/S hemisphere), False if Longitude-type angle (E/W hemisphere)</param>
    ''' <param name="AddSuffix">Adds hemisphere suffix if True</param>
    ''' <returns>Return string text with formatted angle</returns>
    Public Function FormatDMS(ByVal angleR As Double, ByVal DMSfmt As Integer, ByVal angleDec As Integer _
                            , ByVal IsLat As Boolean, ByVal AddSuffix As Boolean) As String

        ' The hemisphere is taken from the sign before Abs removes it. Zero counts as N or E.
        Dim angleD As Double = RadDeg(angleR)
        Dim d As Double, m As Double, s As Double, hem As String
        If IsLat Then
            If angleD < 0 Then hem = "S" Else hem = "N"
        Else
            If angleD < 0 Then hem = "W" Else hem = "E"
        End If
        ' With no suffix, a southern or western angle is its magnitude behind a minus sign.
        If Not AddSuffix And angleR < 0 Then Return "-" & FormatDMS(-angleR, DMSfmt, angleDec, IsLat, False)
        If Not AddSuffix Then hem = ""
        angleD = Math.Abs(angleD)

        Select Case DMSfmt
            Case DMSformats.DDDMMSS 'ddd:mm:ss.sss
                d = Math.Truncate(angleD)
                ' Minutes and seconds are both derived from the fractional degrees, so seconds
                ' keep the full precision of the input.
                m = Math.Truncate((angleD - d) * 60)
                s = ((angleD - d) * 60 - m) * 60

                Dim ss As Double = Math.Round(s, angleDec)
                ' Rounding happens only in this check, while the seconds themselves are printed
                ' unrounded. Without the carry, a value such as 59.99996 s printed to 3 decimals
                ' would show as "60.000". For example, 1.99999999° gives d=1, m=59 and
                ' s≈59.999964. That rounds to 60 at 3 decimals, so the output becomes
                ' 02:00:00.000.
                If ss = 60 Then
                    '    automatic change when rounding angline (e.g. add 1 to minutes; correct seconds)
                    s = 0
                    m += 1
                    If m = 60 Then
                        m = 0
                        d += 1
                    End If
                End If

                ' FormatNumber does not pad the integer part, so a leading zero keeps seconds two
                ' digits wide. For example, 5.25 s becomes "05.25".
                If Math.Round(s, angleDec) < 10 Then
                    Return Format$(d, "00") & ":" & Format$(m, "00") & ":0" & FormatNumber(s, angleDec, True) & hem
                Else
                    Return Format$(d, "00") & ":" & Format$(m, "00") & ":" & FormatNumber(s, angleDec, True) & hem
                End If
            Case DMSformats.DDDMM 'ddd:mm.mmmm
                d = Math.Truncate(angleD)
                m = (angleD - d) * 60

                ' Same carry for minutes. For example, 0.99999999° is 59.9999994 min, which rounds
                ' to 60 at 4 decimals, so the output is 01:00.0000.
                Dim mm As Double = Math.Round(m, angleDec)
                If mm = 60 Then
                    '    automatic change when rounding angline (e.g. add 1 to degrees; correct minutes)
                    m = 0
                    d += 1
                End If

                If Math.Round(m, angleDec) < 10 Then
                    Return Format$(d, "00") & ":0" & FormatNumber(m, angleDec, True) & hem
                Else
                    Return Format$(d, "00") & ":" & FormatNumber(m, angleDec, True) & hem
                End If
            Case DMSformats.DDD 'ddd.mmmm
                ' In plain decimal degrees there is no carry to handle, because FormatNumber does
                ' its own rounding.
                Return FormatNumber(angleD, angleDec, True) & hem
            Case DMSformats.DDDMMSS_LONG 'ddd°mm'ss.sss"
                d = Math.Truncate(angleD)
                m = Math.Truncate((angleD - d) * 60)
                s = ((angleD - d) * 60 - m) * 60

                Dim ss As Double = Math.Round(s, angleDec)
                If ss = 60 Then
                    '    automatic change when rounding angline (e.g. add 1 to minutes; correct seconds)
                    s = 0
                    m += 1
                    If m = 60 Then
                        m = 0
                        d += 1
                    End If
                End If

                If Math.Round(s, angleDec) < 10 Then
                    Return Format$(d, "00") & "°" & Format$(m, "00") & "'0" & FormatNumber(s, angleDec, True) & """" & hem
                Else
                    Return Format$(d, "00") & "°" & Format$(m, "00") & "'" & FormatNumber(s, angleDec, True) & """" & hem
                End If
            Case DMSformats.DDDMM_LONG  'ddd°mm.mmmm'
                d = Math.Truncate(angleD)
                m = (angleD - d) * 60

                Dim mm As Double = Math.Round(m, angleDec)
                If mm = 60 Then
                    '    automatic change when rounding angline (e.g. add 1 to degrees; correct minutes)
                    m = 0
                    d += 1
                End If

                If Math.Round(m, angleDec) < 10 Then
                    Return Format$(d, "00") & "°0" & FormatNumber(m, angleDec, True) & "'" & hem
                Else
                    Return Format$(d, "00") & "°" & FormatNumber(m, angleDec, True) & "'" & hem
                End If
            Case DMSformats.DDD_UNIT
                Return FormatNumber(angleD, angleDec, True) & "°" & hem
            Case DMSformats.RAD 'radians
                ' The magnitude is shown, as in the other formats, so the hemisphere letter alone
                ' carries the sign.
                Return FormatNumber(Math.Abs(angleR), angleDec, True) & hem
            Case Else
                Return FormatNumber(angleR, angleDec, True) & hem
        End Select
    End Function

    ''' <summary>
    ''' Save Datum parameters to a text file
    ''' </summary>
    ''' <param name="FileName">name of file to save to</param>
    ''' <param name="Ellipsoid">Ellipsoid parameters</param>
    ''' <param name="Projection">Projection parameters</param>
    ''' <param name="ConversionParam">Conversion parameters</param>
    Public Function SaveDatum(ByVal FileName As String, ByVal Ellipsoid As Ellipsoid _
                            , ByVal Projection As ProjectionParam _
                            , ByVal ConversionParam As ConversionParameters) As Boolean
        Dim ReturnSuccess As Boolean = False

        ' Any existing file is overwritten. An I/O failure throws before the function returns
        ' True, so the function never returns False.
        Using sw As New System.IO.StreamWriter(FileName)
            ' These labels, upper-cased, must match the Case strings in LoadDatum. Otherwise the
            ' file is rejected on reload.
            sw.WriteLine("Ellipsoid Code: " & Ellipsoid.ID)
            sw.WriteLine("Ellipsoid Name: " & Ellipsoid.Name)
            sw.WriteLine("Ellipsoid Semi Major Axis: " & Ellipsoid.SemiMayorAxis)
            sw.WriteLine("Ellipsoid Inverse Flattening: " & Ellipsoid.InvFlattening)
            sw.WriteLine("Ellipsoid Unit: " & Ellipsoid.Unit)

            sw.WriteLine("Projection Method: " & Projection.Method)
            sw.WriteLine("Projection UTM Zone: " & Projection.UTMzone)
            sw.WriteLine("Projection Hemisphere: " & Projection.IsNorthHemisphere)
            sw.WriteLine("Projection Origin Latitude: " & Projection.LatOrigin)
            sw.WriteLine("Projection Origin Longitude: " & Projection.LongOrigin)
            sw.WriteLine("Projection First Parallel: " & Projection.FirstParallel)
            sw.WriteLine("Projection Second Parallel: " & Projection.SecondParallel)
            sw.WriteLine("Projection Scale Factor: " & Projection.OriginScale)
            sw.WriteLine("Projection False East: " & Projection.FalseEasting)
            sw.WriteLine("Projection False North: " & Projection.FalseNorthing)

            sw.WriteLine("Conversion Method: " & ConversionParam.Method)
            sw.WriteLine("Conversion Delta X: " & ConversionParam.DeltaX)
            sw.WriteLine("Conversion Delta Y: " & ConversionParam.DeltaY)
            sw.WriteLine("Conversion Delta Z: " & ConversionParam.DeltaZ)
            sw.WriteLine("Conversion Rotation X: " & ConversionParam.RotationXrad)
            sw.WriteLine("Conversion Rotation Y: " & ConversionParam.RotationYrad)
            sw.WriteLine("Conversion Rotation Z: " & ConversionParam.RotationZrad)
            sw.WriteLine("Conversion Scale Factor: " & ConversionParam.ScaleFactorPPM)
            sw.WriteLine("Conversion Ref.Point X: " & ConversionParam.RotationPointX)
            sw.WriteLine("Conversion Ref.Point Y: " & ConversionParam.RotationPointY)
            sw.WriteLine("Conversion Ref.Point Z: " & ConversionParam.RotationPointZ)
        End Using
        ReturnSuccess = True
        Return ReturnSuccess
    End Function

    ''' <summary>
    ''' Load Datum from a text file and test for possible values
    ''' </summary>
    ''' <param name="FileName">name of file to load from</param>
    ''' <param name="Ellipsoid">Ellipsoid parameters</param>
    ''' <param name="Projection">Projection parameters</param>
    ''' <param name="ConversionParam">Conversion parameters</param>
    ''' <returns>True if loads succesful; false otherwise</returns>
    Public Function LoadDatum(ByVal FileName As String, ByRef Ellipsoid As Ellipsoid _
                           , ByRef Projection As ProjectionParam _
                           , ByRef ConversionParam As ConversionParameters) As Boolean

        'declare and assign safe/default values
        Dim strIN As String
        Dim pd As Integer
        'Ellipsoid data
        Dim ellCode As Integer = 9999, ellName As String = "WGS 84"
        Dim ellSemiAxis As Double = 6378137.0, ellInvFlat As Double = 298.25722356
        Dim ellUnit As String = "metre"
        ' These defaults describe UTM zone 31 north on the WGS 84 ellipsoid. They take effect only
        ' for keys absent from the file.
        Dim projMethod As String = "UTM", projUTMzone As Integer = 31, projNH As Boolean = True
        Dim projLatOri As Double, projLonOri As Double, projFP As Double, projSP As Double
        Dim projSc As Double, projE0 As Double, projN0 As Double
        Dim projParam As ProjectionParam
        Dim convMeth As String = "G", convKey As String
        Dim convDx As Double = 0, convDy As Double = 0, convDz As Double = 0
        Dim convRx As Double, convRy As Double, convRz As Double, convSc As Double 'for Helmert
        Dim convRPx As Double, convRPy As Double, convRPz As Double 'for multiple regression
        Dim convParam As ConversionParameters

        Using sr As New System.IO.StreamReader(FileName)
            While Not sr.EndOfStream
                strIN = sr.ReadLine
                pd = InStr(strIN, ":", CompareMethod.Text)
                ' The key is the text before the first colon, trimmed and upper-cased, so the
                ' match ignores case and spacing. Any later colons stay in the value. A line
                ' without a colon, a blank one too, aborts the load as an unknown key does.
                If pd = 0 Then Return False
                Select Case UCase(Trim(Left(strIN, pd - 1)))
                    Case "ELLIPSOID CODE"
                        ' Values are converted implicitly with the current culture. A number
                        ' written under a different decimal separator, or non-numeric text, raises
                        ' a cast exception instead of returning False.
                        ellCode = Trim(Mid(strIN, pd + 1))
                    Case "ELLIPSOID NAME"
                        ellName = Trim(Mid(strIN, pd + 1))
                    Case "ELLIPSOID SEMI MAJOR AXIS"
                        ellSemiAxis = Trim(Mid(strIN, pd + 1))
                    Case "ELLIPSOID INVERSE FLATTENING"
                        ellInvFlat = Trim(Mid(strIN, pd + 1))
                    Case "ELLIPSOID UNIT"
                        ellUnit = Trim(Mid(strIN, pd + 1))
                    Case "PROJECTION METHOD"
                        projMethod = Trim(Mid(strIN, pd + 1))
                    Case "PROJECTION UTM ZONE"
                        projUTMzone = Trim(Mid(strIN, pd + 1))
                    Case "PROJECTION HEMISPHERE"
                        ' SaveDatum writes this as Boolean text "True" or "False", which converts
                        ' back here.
                        projNH = Trim(Mid(strIN, pd + 1))
                    Case "PROJECTION ORIGIN LATITUDE"
                        projLatOri = Trim(Mid(strIN, pd + 1))
                    Case "PROJECTION ORIGIN LONGITUDE"
                        projLonOri = Trim(Mid(strIN, pd + 1))
                    Case "PROJECTION FIRST PARALLEL"
                        projFP = Trim(Mid(strIN, pd + 1))
                    Case "PROJECTION SECOND PARALLEL"
                        projSP = Trim(Mid(strIN, pd + 1))
                    Case "PROJECTION SCALE FACTOR"
                        projSc = Trim(Mid(strIN, pd + 1))
                    Case "PROJECTION FALSE EAST"
                        projE0 = Trim(Mid(strIN, pd + 1))
                    Case "PROJECTION FALSE NORTH"
                        projN0 = Trim(Mid(strIN, pd + 1))
                    Case "CONVERSION METHOD"
                        convMeth = Trim(Mid(strIN, pd + 1))
                    Case "CONVERSION DELTA X"
                        convDx = Trim(Mid(strIN, pd + 1))
                    Case "CONVERSION DELTA Y"
                        convDy = Trim(Mid(strIN, pd + 1))
                    Case "CONVERSION DELTA Z"
                        convDz = Trim(Mid(strIN, pd + 1))
                    Case "CONVERSION ROTATION X"
                        convRx = Trim(Mid(strIN, pd + 1))
                    Case "CONVERSION ROTATION Y"
                        convRy = Trim(Mid(strIN, pd + 1))
                    Case "CONVERSION ROTATION Z"
                        convRz = Trim(Mid(strIN, pd + 1))
                    Case "CONVERSION SCALE FACTOR"
                        convSc = Trim(Mid(strIN, pd + 1))
                    Case "CONVERSION REF.POINT X"
                        convRPx = Trim(Mid(strIN, pd + 1))
                    Case "CONVERSION REF.POINT Y"
                        convRPy = Trim(Mid(strIN, pd + 1))
                    Case "CONVERSION REF.POINT Z"
                        convRPz = Trim(Mid(strIN, pd + 1))
                    Case Else
                        ' A single unknown key aborts the whole load. The ByRef outputs are then
                        ' left exactly as the caller passed them.
                        Return False
                End Select
            End While
        End Using

        ' Keys missing from the file keep the defaults declared above, so a file containing only
        ' some lines still loads.
        Ellipsoid = New Ellipsoid(ellCode, ellName, ellSemiAxis, ellInvFlat)

        'set Projection
        ' Unlike the keys, method names are matched exactly, with case. An unrecognised name falls
        ' back to UTM zone 32 north, not to the zone 31 default declared above.
        Select Case projMethod
            Case "UTM"
                projParam = ProjectionParam.SetUTM(projUTMzone, projNH)
            Case "TMerc"
                projParam = ProjectionParam.SetTMerc(projLatOri, projLonOri, projSc, projE0, projN0)
            Case "Merc"
                projParam = ProjectionParam.SetMerc(projLonOri, projSc, projE0, projN0)
            Case "LCC1"
                projParam = ProjectionParam.SetLambertConical1parallel(projLatOri, projLonOri, projSc, projE0, projN0)
            Case "LCC2"
                projParam = ProjectionParam.SetLambertConical2parallels(projLatOri, projLonOri, projFP, projSP, projE0, projN0)
            Case Else
                projParam = ProjectionParam.SetUTM(32, True) 'to default (e.g. UTM 32N)
        End Select
        Projection = projParam

        '    conversion method
        convKey = Left(convMeth, 1)
        ' Only the first letter is tested, so "G" and any word starting with "G" pick the same
        ' method. This test is also case-sensitive.
        Select Case convKey
            Case "G"
                convParam = ConversionParameters.SetConversion(convDx, convDy, convDz)
            Case "P"
                convParam = ConversionParameters.SetConversion(convDx, convDy, convDz, convRx, convRy, convRz, convSc, True)
            Case "C"
                convParam = ConversionParameters.SetConversion(convDx, convDy, convDz, convRx, convRy, convRz, convSc, False)
            Case "M"
                convParam = ConversionParameters.SetConversion(convDx, convDy, convDz, convRx, convRy, convRz, convSc, convRPx, convRPy, convRPz)
            Case Else
                convParam = ConversionParameters.SetConversion(0, 0, 0) 'to default (e.g. Geocentric with no shift)
        End Select
        ConversionParam = convParam

        Return True
    End Function

End Module
