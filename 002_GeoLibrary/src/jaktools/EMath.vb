Namespace Global.jaktools
    ''' <summary>
    ''' Plane geometry on grid points. Angles are radians counter-clockwise from +X (east).
    ''' </summary>
    Public Module EMath
        ''' <summary>
        ''' Heading from <paramref name="p1"/> to <paramref name="p2"/> in [0, 2π).
        ''' </summary>
        Public Function CalcHeading(ByVal p1 As RoutePointInfo, ByVal p2 As RoutePointInfo) As Double
            Return CalcHeading(p1.X, p1.Y, p2.X, p2.Y)
        End Function

        ''' <summary>
        ''' Heading from (x1, y1) to (x2, y2) in [0, 2π). Identical points give 0.
        ''' </summary>
        Public Function CalcHeading(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
            Return AngleFit2pi(Math.Atan2(y2 - y1, x2 - x1), True)
        End Function

        ''' <summary>
        ''' Folds any angle into one turn: [0, 2π) when <paramref name="IsRadian"/> is True, [0, 360) otherwise.
        ''' </summary>
        Public Function AngleFit2pi(ByVal angle As Double, ByVal IsRadian As Boolean) As Double
            Dim turn As Double = If(IsRadian, 2 * Math.PI, 360)
            angle = angle Mod turn
            If angle < 0 Then angle += turn
            ' A tiny negative angle plus one turn rounds to the full turn itself.
            If angle >= turn Then angle = 0
            Return angle
        End Function

        ''' <summary>
        ''' The point <paramref name="range"/> away from <paramref name="p"/> along <paramref name="angle"/>
        ''' (radians when <paramref name="IsRadian"/> is True, degrees otherwise). The other fields are p's.
        ''' </summary>
        Public Function RangeBearing(ByVal p As RoutePointInfo, ByVal range As Double, ByVal angle As Double, ByVal IsRadian As Boolean) As RoutePointInfo
            If Not IsRadian Then angle = GeoLibrary.MathFunctions.DegRad(angle)
            p.X += range * Math.Cos(angle)
            p.Y += range * Math.Sin(angle)
            Return p
        End Function

        ''' <summary>
        ''' Planar distance between two grid points.
        ''' </summary>
        Public Function Distance(ByVal p1 As RoutePointInfo, ByVal p2 As RoutePointInfo) As Double
            Return Math.Sqrt((p2.X - p1.X) ^ 2 + (p2.Y - p1.Y) ^ 2)
        End Function
    End Module
End Namespace
