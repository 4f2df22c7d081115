''' <summary>
''' Holds the parameters of one map projection behind read-only properties: a method tag, origin
''' latitude and longitude, two standard parallels, a scale factor, false easting and northing, and
''' a UTM zone and hemisphere. Since there are no setters, the only way to build one is the
''' constructor, which gives UTM zone 31 north, or a shared Set function. Each Set function creates
''' a default instance and overwrites every private field. Angles are stored in radians, and the Set
''' functions accept radians or degrees and convert degrees through MathFunctions.DegRad. The
''' non-UTM builders also derive a UTM zone from the origin longitude.
''' </summary>
Public Class ProjectionParam
    'Propiedades
    Private iMethod As String
    'Origen
    Private iLatF As Double
    ''' <summary>
    ''' Standard parallels in radians. TMerc and LCC1 copy the origin latitude into both, Merc sets
    ''' them to 0, and only LCC2 takes them from the caller.
    ''' </summary>
    Private iLat1 As Double
    Private iLat2 As Double
    Private iLonF As Double
    ''' <summary>
    ''' Scale factor at the origin. LCC2 always sets it to 1 and takes no scale from the caller.
    ''' </summary>
    Private iK0 As Double
    'Falsos
    Private iXf As Double
    Private iYf As Double
    'Solo para UTM
    Private iUTMZone As Integer
    ''' <summary>
    ''' True means the northern hemisphere. Only SetUTM takes it from the caller; the other builders
    ''' always set True.
    ''' </summary>
    Private iHemisphere As Boolean
    Public ReadOnly Property Method() As String
        Get
            Return iMethod
        End Get
    End Property

    Public ReadOnly Property LatOrigin() As Double
        Get
            Return iLatF
        End Get
    End Property


    Public ReadOnly Property LongOrigin() As Double
        Get
            Return iLonF
        End Get
    End Property


    Public ReadOnly Property FirstParallel() As Double
        Get
            Return iLat1
        End Get
    End Property

    Public ReadOnly Property SecondParallel() As Double
        Get
            Return iLat2
        End Get
    End Property

    Public ReadOnly Property OriginScale() As Double
        Get
            Return iK0
        End Get
    End Property

    Public ReadOnly Property FalseEasting() As Double
        Get
            Return iXf
        End Get
    End Property

    Public ReadOnly Property FalseNorthing() As Double
        Get
            Return iYf
        End Get
    End Property


    Public ReadOnly Property UTMzone() As Integer
        Get
            Return iUTMZone
        End Get
    End Property

    Public ReadOnly Property IsNorthHemisphere() As Boolean
        Get
            Return iHemisphere
        End Get
    End Property
    Public Sub New()
        'Propiedades Por Defecto
        iMethod = "UTM"
        'Origen
        iUTMZone = 31
        iHemisphere = True
        ' Zone 31 has its central meridian at 3 degrees, matching the SetUTM formula: (31 - 1) * 6
        ' - 180 + 3 = 3.
        iLonF = MathFunctions.DegRad(3)
        iLatF = 0
        iLat1 = 0
        iLat2 = 0
        iK0 = 0.9996
        'Falsos
        iXf = 500000
        iYf = 0

    End Sub
    ''' <summary>
    ''' Zones outside 1 to 60 are not rejected. The Else branch builds zone 31 instead and keeps the
    ''' requested hemisphere.
    ''' </summary>
    Public Shared Function SetUTM(ByVal Zone As Integer, ByVal IsNorthHemisphere As Boolean) As GeoLibrary.ProjectionParam
        Dim iProj As New GeoLibrary.ProjectionParam
        If Zone < 61 And Zone > 0 Then
            iProj.iMethod = "UTM"
            'Origen
            iProj.iUTMZone = Zone
            iProj.iHemisphere = IsNorthHemisphere
            ' Central meridian of the zone in degrees before conversion: zone 1 gives -177, zone
            ' 30 gives -3 and zone 60 gives 177.
            iProj.iLonF = MathFunctions.DegRad((iProj.iUTMZone - 1) * 6 - 180 + 3)

            iProj.iLatF = 0
            iProj.iLat1 = 0
            iProj.iLat2 = 0
            iProj.iK0 = 0.9996
            'Falsos
            iProj.iXf = 500000
            ' South of the equator the false northing is 10,000,000 metres so northings stay
            ' positive. The northern hemisphere resets it to 0.
            iProj.iYf = 10000000
            If iProj.iHemisphere Then
                iProj.iYf = 0
            End If

        Else
            ' Out-of-range zone, such as 0 or 61: the same settings as above, but with zone 31 and
            ' a 3-degree central meridian.
            iProj.iMethod = "UTM"
            'Origen
            iProj.iUTMZone = 31
            iProj.iHemisphere = IsNorthHemisphere
            iProj.iLonF = MathFunctions.DegRad((iProj.iUTMZone - 1) * 6 - 180 + 3)

            iProj.iLatF = 0
            iProj.iLat1 = 0
            iProj.iLat2 = 0
            iProj.iK0 = 0.9996
            'Falsos
            iProj.iXf = 500000
            iProj.iYf = 10000000
            If iProj.iHemisphere Then
                iProj.iYf = 0
            End If
        End If

        Return iProj
    End Function
    ''' <summary>
    ''' Transverse Mercator with the caller's origin, scale and false offsets. The hemisphere is
    ''' always True and both parallels equal the origin latitude.
    ''' </summary>
    Public Shared Function SetTMerc(ByVal LatOrigin As Double, ByVal LongOrigin As Double, ByVal OriginScale As Double, ByVal FalseEasting As Double, ByVal FalseNorthing As Double) As GeoLibrary.ProjectionParam
        Dim iProj As New GeoLibrary.ProjectionParam
        ' Both origin values are kept as radians when the longitude lies within pi of zero and the
        ' latitude within pi/2. Otherwise both are read as degrees and converted.
        If Math.Abs(LongOrigin) <= Math.PI And Math.Abs(LatOrigin) <= Math.PI / 2 Then
            iProj.iMethod = "TMerc"
            'Origen
            iProj.iUTMZone = Int((GeoLibrary.MathFunctions.RadDeg(LongOrigin) + 180) / 6) + 1
            iProj.iHemisphere = True
            iProj.iLonF = LongOrigin
            iProj.iLatF = LatOrigin
            iProj.iLat1 = iProj.iLatF
            iProj.iLat2 = iProj.iLatF
            iProj.iK0 = OriginScale
            'Falsos
            iProj.iXf = FalseEasting
            iProj.iYf = FalseNorthing
        Else
            iProj.iMethod = "TMerc"
            'Origen
            iProj.iUTMZone = Int((LongOrigin + 180) / 6) + 1
            iProj.iHemisphere = True
            iProj.iLonF = GeoLibrary.MathFunctions.DegRad(LongOrigin)
            iProj.iLatF = GeoLibrary.MathFunctions.DegRad(LatOrigin)
            iProj.iLat1 = iProj.iLatF
            iProj.iLat2 = iProj.iLatF
            iProj.iK0 = OriginScale
            'Falsos
            iProj.iXf = FalseEasting
            iProj.iYf = FalseNorthing
        End If
        Return iProj
    End Function
    ''' <summary>
    ''' Mercator uses no origin latitude, so the latitude and both parallels are fixed at 0 and only
    ''' the longitude decides between radians and degrees.
    ''' </summary>
    Public Shared Function SetMerc(ByVal LongOrigin As Double, ByVal OriginScale As Double, ByVal FalseEasting As Double, ByVal FalseNorthing As Double) As GeoLibrary.ProjectionParam
        Dim iProj As New GeoLibrary.ProjectionParam
        ' A longitude within pi of zero is taken as radians, and anything else is read as degrees.
        If Math.Abs(LongOrigin) <= Math.PI Then
            iProj.iMethod = "Merc"
            'Origen
            iProj.iUTMZone = Int((GeoLibrary.MathFunctions.RadDeg(LongOrigin) + 180) / 6) + 1
            iProj.iHemisphere = True
            iProj.iLonF = LongOrigin
            iProj.iLatF = 0
            iProj.iLat1 = 0
            iProj.iLat2 = 0
            iProj.iK0 = OriginScale
            'Falsos
            iProj.iXf = FalseEasting
            iProj.iYf = FalseNorthing
        Else
            iProj.iMethod = "Merc"
            'Origen
            iProj.iUTMZone = Int((LongOrigin + 180) / 6) + 1
            iProj.iHemisphere = True
            iProj.iLonF = GeoLibrary.MathFunctions.DegRad(LongOrigin)
            iProj.iLatF = 0
            iProj.iLat1 = 0
            iProj.iLat2 = 0
            iProj.iK0 = OriginScale
            'Falsos
            iProj.iXf = FalseEasting
            iProj.iYf = FalseNorthing
        End If
        Return iProj
    End Function
    ''' <summary>
    ''' Lambert conic with one standard parallel: the origin latitude serves as both parallels and
    ''' the caller's scale factor is kept.
    ''' </summary>
    Public Shared Function SetLambertConical1parallel(ByVal LatOrigin As Double, ByVal LongOrigin As Double, ByVal OriginScale As Double, ByVal FalseEasting As Double, ByVal FalseNorthing As Double) As GeoLibrary.ProjectionParam
        Dim iProj As New GeoLibrary.ProjectionParam
        ' This uses the same unit test as SetTMerc. Degree values small enough to pass it, such as
        ' latitude 1 and longitude 2, are kept as radians.
        If Math.Abs(LongOrigin) <= Math.PI And Math.Abs(LatOrigin) <= Math.PI / 2 Then
            iProj.iMethod = "LCC1"
            'Origen
            iProj.iUTMZone = Int((GeoLibrary.MathFunctions.RadDeg(LongOrigin) + 180) / 6) + 1
            iProj.iHemisphere = True
            iProj.iLonF = LongOrigin
            iProj.iLatF = LatOrigin
            iProj.iLat1 = iProj.iLatF
            iProj.iLat2 = iProj.iLatF
            iProj.iK0 = OriginScale
            'Falsos
            iProj.iXf = FalseEasting
            iProj.iYf = FalseNorthing
        Else
            iProj.iMethod = "LCC1"
            'Origen
            iProj.iUTMZone = Int((LongOrigin + 180) / 6) + 1
            iProj.iHemisphere = True
            iProj.iLonF = GeoLibrary.MathFunctions.DegRad(LongOrigin)
            iProj.iLatF = GeoLibrary.MathFunctions.DegRad(LatOrigin)
            iProj.iLat1 = iProj.iLatF
            iProj.iLat2 = iProj.iLatF
            iProj.iK0 = OriginScale
            'Falsos
            iProj.iXf = FalseEasting
            iProj.iYf = FalseNorthing
        End If
        Return iProj
    End Function
    ''' <summary>
    ''' Lambert conic with two standard parallels: the scale is fixed at 1 and the origin latitude
    ''' is stored apart from the parallels.
    ''' </summary>
    Public Shared Function SetLambertConical2parallels(ByVal LatOrigin As Double, ByVal LongOrigin As Double, ByVal FirstParallel As Double, ByVal SecondParallel As Double, ByVal FalseEasting As Double, ByVal FalseNorthing As Double) As GeoLibrary.ProjectionParam
        Dim iProj As New GeoLibrary.ProjectionParam
        ' Only the origin latitude and longitude decide the unit, and the two parallels follow
        ' that choice. They are kept as given here and converted from degrees in the Else branch,
        ' so all four inputs must use one unit.
        If Math.Abs(LongOrigin) <= Math.PI And Math.Abs(LatOrigin) <= Math.PI / 2 Then
            iProj.iMethod = "LCC2"
            'Origen
            iProj.iUTMZone = Int((GeoLibrary.MathFunctions.RadDeg(LongOrigin) + 180) / 6) + 1
            iProj.iHemisphere = True
            iProj.iLonF = LongOrigin
            iProj.iLatF = LatOrigin
            iProj.iLat1 = FirstParallel
            iProj.iLat2 = SecondParallel
            iProj.iK0 = 1
            'Falsos
            iProj.iXf = FalseEasting
            iProj.iYf = FalseNorthing
        Else
            iProj.iMethod = "LCC2"
            'Origen
            iProj.iUTMZone = Int((LongOrigin + 180) / 6) + 1
            iProj.iHemisphere = True
            iProj.iLonF = GeoLibrary.MathFunctions.DegRad(LongOrigin)
            iProj.iLatF = GeoLibrary.MathFunctions.DegRad(LatOrigin)
            iProj.iLat1 = GeoLibrary.MathFunctions.DegRad(FirstParallel)
            iProj.iLat2 = GeoLibrary.MathFunctions.DegRad(SecondParallel)
            iProj.iK0 = 1
            'Falsos
            iProj.iXf = FalseEasting
            iProj.iYf = FalseNorthing
        End If
        Return iProj
    End Function

End Class
