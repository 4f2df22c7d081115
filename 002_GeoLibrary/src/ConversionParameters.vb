''' <summary>
''' Class for conversion parameters between coordinate reference frames
''' </summary>
Public Class ConversionParameters
    ''' <summary>Shift in X direction in meters</summary>
    Private dX As Double
    ''' <summary>Shift in Y direction in meters</summary>
    Private dY As Double
    ''' <summary>Shift in Z direction in meters</summary>
    Private dZ As Double
    ''' <summary>Scale factor in parts per million</summary>
    Private dS As Double

    ''' <summary>
    ''' Rotation point coordinates. They are nonzero only for a Molodensky-Badekas set and stay zero
    ''' for the 3 and 7 parameter sets.
    ''' </summary>
    Private Xp As Double
    Private Yp As Double
    Private Zp As Double
    ''' <summary>X axis rotation in radians</summary>
    Private rX As Double
    ''' <summary>Y axis rotation in radians</summary>
    Private rY  As Double
    ''' <summary>Z axis rotation in radians</summary>
    Private rZ As Double
    ''' <summary>
    ''' Type of conversion (Geocentric Translation (3 parameters), 
    ''' Helmert's Position Vector Transformation(7 parameters), 
    ''' Helmert's Coordinate Frame Rotation (7 parameters), 
    ''' Molodensky-Badekas Transformation (10 parameters))
    ''' </summary>
    Private ConvMethod As String

#Region "Properties"
    ''' <summary>Shift in X direction in meters</summary>
    Public ReadOnly Property DeltaX As Double
        Get
            Return dX
        End Get

    End Property
    ''' <summary>Shift in Y direction in meters</summary>
    Public ReadOnly Property DeltaY As Double
        Get
            Return dY
        End Get
    End Property
    ''' <summary>Shift in Z direction in meters</summary>
    Public ReadOnly Property DeltaZ As Double
        Get
            Return dZ
        End Get
    End Property
    ''' <summary>X axis rotation in radians</summary>
    Public ReadOnly Property RotationXrad() As Double
        Get
            Return rX
        End Get
    End Property
    ''' <summary>Y axis rotation in radians</summary>
    Public ReadOnly Property RotationYrad() As Double
        Get
            Return rY
        End Get
    End Property
    ''' <summary>Z axis rotation in radians</summary>
    Public ReadOnly Property RotationZrad() As Double
        Get
            Return rZ
        End Get
    End Property
    ''' <summary>X axis rotation in seconds of arc</summary>
    Public ReadOnly Property RotationXsec() As Double
        Get
            Return MathFunctions.RadDeg(rX) * 3600
        End Get
    End Property
    ''' <summary>Y axis rotation in seconds of arc</summary>
    Public ReadOnly Property RotationYsec() As Double
        Get
            Return MathFunctions.RadDeg(rY) * 3600
        End Get
    End Property
    ''' <summary>Z axis rotation in seconds of arc</summary>
    Public ReadOnly Property RotationZsec() As Double
        Get
            Return MathFunctions.RadDeg(rZ) * 3600
        End Get
    End Property
    ''' <summary>Scale factor in parts per million</summary>
    Public ReadOnly Property ScaleFactorPPM() As Double
        Get
            ' Returned as stored in parts per million, not as a factor. A factor of 1.0000015 is
            ' held as 1.5.
            Return dS
        End Get
    End Property
    Public ReadOnly Property RotationPointX() As Double
        Get
            Return Xp
        End Get
    End Property
    Public ReadOnly Property RotationPointY() As Double
        Get
            Return Yp
        End Get
    End Property
    Public ReadOnly Property RotationPointZ() As Double
        Get
            Return Zp
        End Get
    End Property
    ''' <summary>
    ''' Type of conversion (Geocentric Translation (3 parameters), 
    ''' Helmert's Position Vector Transformation(7 parameters), 
    ''' Helmert's Coordinate Frame Rotation (7 parameters), 
    ''' Molodensky-Badekas Transformation (10 parameters), Geocentric Shift (3 params))
    ''' </summary>
    Public ReadOnly Property Method() As String
        Get
            ' The method codes are private, so this text is the only outside view of which method
            ' a set uses. Changing a label changes what callers see and compare.
            Select Case ConvMethod
                Case "3p"
                    Return "Geocentric Translation (3 parameters)"
                Case "PV7p"
                    Return "Position Vector Transformation (7 parameters)"
                Case "CF7p"
                    Return "Coordinate Frame Rotation (7 parameters)"
                Case "10p"
                    Return "Molodensky-Badekas Transformation (10 parameters)"
                Case Else
                    Return "Geocentric Shift (3 parameters)"
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Default parameters: geocentric translation with all values zero
    ''' </summary>
    Public Sub New()
        ' A default instance reports Geocentric Translation, with every shift, rotation, scale and
        ' rotation point value at zero.
        ConvMethod = "3p"
        dX = 0
        dY = 0
        dZ = 0
        rX = 0
        rY = 0
        rZ = 0
        dS = 0
        Xp = 0
        Yp = 0
        Zp = 0

    End Sub
    ''' <summary>
    ''' Geocentric shift of 3 parameters creation
    ''' </summary>
    ''' <param name="DeltaX">Delta X (m)</param>
    ''' <param name="DeltaY">Delta Y (m)</param>
    ''' <param name="DeltaZ">Delta Z (m)</param>
    ''' <param name="MethodCode">Method code; "nd" marks a shift not yet defined</param>
    Public Shared Function SetConversion(ByVal DeltaX As Double, ByVal DeltaY As Double, ByVal DeltaZ As Double, Optional ByVal MethodCode As String = "3p") As ConversionParameters
        ' The constructor has already zeroed rotations, scale and rotation point. The explicit
        ' zeros keep the 3 parameter rule visible.
        Dim tmp As New ConversionParameters
        tmp.ConvMethod = MethodCode
        tmp.dX = DeltaX
        tmp.dY = DeltaY
        tmp.dZ = DeltaZ
        tmp.rX = 0
        tmp.rY = 0
        tmp.rZ = 0
        tmp.dS = 0
        tmp.Xp = 0
        tmp.Yp = 0
        tmp.Zp = 0
        Return tmp
    End Function
    ''' <summary>
    ''' 7 parameter Helmert conversion parameters creation
    ''' </summary>
    ''' <param name="DeltaX">Delta X (m)</param>
    ''' <param name="DeltaY">Delta Y (m)</param>
    ''' <param name="DeltaZ">Detla Z (m)</param>
    ''' <param name="RotX">X axis rotation in radians</param>
    ''' <param name="RotY">Y axis rotation in radians</param>
    ''' <param name="RotZ">Z axis rotation in radians</param>
    ''' <param name="ScalePPM">Scale factor in parts per million</param>
    ''' <param name="IsPositionVector">Uses position vector convention for rotations if True</param>
    Public Shared Function SetConversion(ByVal DeltaX As Double, ByVal DeltaY As Double, ByVal DeltaZ As Double, ByVal RotX As Double, ByVal RotY As Double, ByVal RotZ As Double, ByVal ScalePPM As Double, ByVal IsPositionVector As Boolean) As ConversionParameters
        Dim tmp As New ConversionParameters
        ' Both branches store the same values unchanged. Only the method code differs, so the
        ' rotation sign convention is not applied here.
        If IsPositionVector Then
            tmp.ConvMethod = "PV7p"
            tmp.dX = DeltaX
            tmp.dY = DeltaY
            tmp.dZ = DeltaZ
            tmp.rX = RotX
            tmp.rY = RotY
            tmp.rZ = RotZ
            tmp.dS = ScalePPM
            tmp.Xp = 0
            tmp.Yp = 0
            tmp.Zp = 0
        Else
            tmp.ConvMethod = "CF7p"
            tmp.dX = DeltaX
            tmp.dY = DeltaY
            tmp.dZ = DeltaZ
            tmp.rX = RotX
            tmp.rY = RotY
            tmp.rZ = RotZ
            tmp.dS = ScalePPM
            tmp.Xp = 0
            tmp.Yp = 0
            tmp.Zp = 0
        End If
        Return tmp
    End Function
    ''' <summary>
    ''' 10 parameter Molodensky-Badekas conversion parameters creation
    ''' </summary>
    ''' <param name="DeltaX">Delta X (m)</param>
    ''' <param name="DeltaY">Delta Y (m)</param>
    ''' <param name="DeltaZ">Detla Z (m)</param>
    ''' <param name="RotX">X axis rotation in radians</param>
    ''' <param name="RotY">Y axis rotation in radians</param>
    ''' <param name="RotZ">Z axis rotation in radians</param>
    ''' <param name="ScalePPM">Scale factor in parts per million</param>
    ''' <param name="RpointX">Rotation point X coordinate</param>
    ''' <param name="RpointY">Rotation point Y coordinate</param>
    ''' <param name="RpointZ">Rotation point Z coordinate</param>
    Public Shared Function SetConversion(ByVal DeltaX As Double, ByVal DeltaY As Double, ByVal DeltaZ As Double, ByVal RotX As Double, ByVal RotY As Double, ByVal RotZ As Double, ByVal ScalePPM As Double, ByVal RpointX As Double, ByVal RpointY As Double, ByVal RpointZ As Double) As ConversionParameters
        Dim tmp As New ConversionParameters
        ' The rotation point is stored as given, with no unit conversion, alongside the same seven
        ' values the Helmert overload takes.
        tmp.ConvMethod = "10p"
        tmp.dX = DeltaX
        tmp.dY = DeltaY
        tmp.dZ = DeltaZ
        tmp.rX = RotX
        tmp.rY = RotY
        tmp.rZ = RotZ
        tmp.dS = ScalePPM
        tmp.Xp = RpointX
        tmp.Yp = RpointY
        tmp.Zp = RpointZ
        Return tmp
    End Function
    ''' <summary>
    ''' Inverts the rotations for the set of conversion parameters
    ''' </summary>
    ''' <param name="Original">Original conversion parameters</param>
    Public Shared Function InvertRotations(ByVal Original As ConversionParameters) As ConversionParameters
        ' The set is copied whole and only the three rotations are negated, so rX of 0.5 becomes
        ' -0.5. Shifts, scale, rotation point and method stay as in the original.
        Dim tmp As ConversionParameters = DirectCast(Original.MemberwiseClone(), ConversionParameters)
        tmp.rX = -Original.rX
        tmp.rY = -Original.rY
        tmp.rZ = -Original.rZ
        Return tmp
    End Function
End Class
