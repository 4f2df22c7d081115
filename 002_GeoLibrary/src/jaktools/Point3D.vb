Namespace Global.jaktools
    ''' <summary>
    ''' A point in grid metres (X easting, Y northing) or, as a geographic point, X = Lon and Y = Lat in radians.
    ''' </summary>
    Public Structure Point3D
        Public X As Double
        Public Y As Double
        Public Z As Double
    End Structure
End Namespace
