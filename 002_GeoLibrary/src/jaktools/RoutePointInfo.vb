Namespace Global.jaktools
    ''' <summary>
    ''' A point of the route: grid position, forward and reverse KPs (metres), geographic position
    ''' (radians) and ellipsoidal forward and reverse KPs (metres).
    ''' </summary>
    Public Structure RoutePointInfo
        Public X As Double
        Public Y As Double
        Public FKP As Double
        Public RKP As Double
        Public Lat As Double
        Public Lon As Double
        Public EllFKP As Double
        Public EllRKP As Double
    End Structure
End Namespace
