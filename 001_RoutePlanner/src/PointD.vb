''' <summary>
''' Holds a point's X/Y coordinates together with a heading, latitude, longitude and four KP values.
''' </summary>
Public Structure PointD
    Public X As Double
    Public Y As Double
    Public FKP As Double
    Public RKP As Double
    Public Hdg As Double
    Public Lat As Double
    Public Lon As Double
    Public EllFKP As Double
    Public EllRKP As Double

End Structure
