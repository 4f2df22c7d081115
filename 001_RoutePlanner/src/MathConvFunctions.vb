''' <summary>
''' Provides planar geometry helpers for route work: the heading from one point to another, in
''' radians counter-clockwise from the positive X axis and kept in [0, 2π); the point reached from
''' an origin at a given angle and range; degree and radian conversion; angle wrapping; and
''' Euclidean distance. The PointD overloads use the points' X and Y with the same math as the
''' Double overloads, and RangeBearing's PointD overload calls the Double version. Because
''' calcheading and RangeBearing use the same angle convention, a heading from calcheading can be
''' passed to RangeBearing to step along that direction.
''' </summary>
Module MathConvFunctions

    '************************************************************************************************************************
    'Math - Conversion Functions
    '************************************************************************************************************************
    Public Function calcheading(ByVal pt1 As PointD, ByVal pt2 As PointD) As Double

        'INPUT:	PointD Pt1
        'OUTPUT:    Function returns the segment heading in radiants starting from origin Positive X direction
        Dim atan_A, atan_B As Double
        Dim hdg As Double

        atan_A = pt2.X - pt1.X
        atan_B = pt2.Y - pt1.Y
        ' Atan2 returns a value in (-π, π], so a negative result has 2π added to put every heading
        ' in [0, 2π); for example, pt1 (0,0) and pt2 (0,-1) give -π/2, which becomes 3π/2.
        hdg = Math.Atan2(atan_B, atan_A)

        If hdg < 0.0 Then
            hdg = 2.0 * Math.PI + hdg

        End If

        Return hdg

    End Function
    Public Function calcheading(ByVal pt1X As Double, ByVal pt1Y As Double, ByVal pt2X As Double, ByVal pt2Y As Double) As Double

        'INPUT:	PointD Pt1
        'OUTPUT:    Function returns the segment heading in radiants starting from origin Positive X direction
        Dim A, B, Heading As Double

        A = pt2X - pt1X
        B = pt2Y - pt1Y
        ' Same normalisation as the PointD overload, for example (0,0) to (-1,-1) gives -3π/4,
        ' which becomes 5π/4.
        Heading = Math.Atan2(B, A)

        If Heading < 0.0 Then
            Heading = 2.0 * Math.PI + Heading

        End If

        Return Heading

    End Function
    Public Function RangeBearing(ByVal pnt0 As PointD, ByVal angle As Double, ByVal range As Double) As PointD
        Dim pnt0X As Double = pnt0.X
        Dim pnt0Y As Double = pnt0.Y
        RangeBearing = RangeBearing(pnt0X, pnt0Y, angle, range)
    End Function

    Public Function RangeBearing(ByVal pnt0X As Double, ByVal pnt0Y As Double, ByVal angle As Double, ByVal range As Double) As PointD
        Dim pntR As New PointD


        ' Exact cardinal angles are matched first and offset without trigonometry, because
        ' Math.Cos(π/2) is not exactly zero in floating point. Other angles take absolute cos and
        ' sin offsets, with the sign of each chosen per quadrant.
        Select Case angle

            Case Is = 0
                pntR.X = pnt0X + range
                pntR.Y = pnt0Y

            Case Is = 0.5 * Math.PI
                pntR.X = pnt0X
                pntR.Y = pnt0Y + range

            Case Is = Math.PI
                pntR.X = pnt0X - range
                pntR.Y = pnt0Y

            Case Is = 1.5 * Math.PI
                pntR.X = pnt0X
                pntR.Y = pnt0Y - range

            Case Is = 2 * Math.PI
                pntR.X = pnt0X + range
                pntR.Y = pnt0Y

            ' This case is reached only after the exact values have been tested, so here it covers
            ' angles below π/2 other than 0. For example, π/4 with range 10 from (0,0) gives about
            ' (7.07, 7.07).
            Case Is < 0.5 * Math.PI
                pntR.X = pnt0X + Math.Abs(range * Math.Cos(angle))
                pntR.Y = pnt0Y + Math.Abs(range * Math.Sin(angle))

            Case Is > 1.5 * Math.PI
                pntR.X = pnt0X + Math.Abs(range * Math.Cos(angle))
                pntR.Y = pnt0Y - Math.Abs(range * Math.Sin(angle))

            ' Covers the second and third quadrants, and the two tests set the signs of X and Y.
            ' For example, 3π/4 with range 10 gives X = x0 − 7.07 and Y = y0 + 7.07.
            Case Else
                If angle > 0.5 * Math.PI And angle < Math.PI Then
                    pntR.X = pnt0X - Math.Abs(range * Math.Cos(angle))
                    pntR.Y = pnt0Y + Math.Abs(range * Math.Sin(angle))
                End If

                If angle > Math.PI And angle < 1.5 * Math.PI Then
                    pntR.X = pnt0X - Math.Abs(range * Math.Cos(angle))
                    pntR.Y = pnt0Y - Math.Abs(range * Math.Sin(angle))
                End If

        End Select

        RangeBearing = pntR

    End Function

    Public Function DegRad(ByVal angledeg As Double) As Double
        Dim angle As Double
        ' Dividing by 180/π converts degrees to radians, so 180° becomes π.
        angle = angledeg / (180 / Math.PI)
        Return angle
    End Function

    Public Function RadDeg(ByVal anglerad As Double) As Double
        Dim angle As Double
        angle = anglerad * (180 / Math.PI)
        Return angle
    End Function

    Public Function AngleFit(ByVal angle As Double) As Double
        'This function checks and fits the value of an Angle to the range 0° <= angle < 360°
        Dim ret As Double = angle

        ' Only one 2π is added or subtracted, so the result is in [0, 2π) only for inputs in [-2π,
        ' 4π). For example, 7.0 rad becomes about 0.717.
        If angle >= 2 * Math.PI Then
            ret = angle - 2 * Math.PI
        End If

        If angle < 0.0 Then
            ret = 2 * Math.PI + angle
        End If

        Return ret

    End Function

    ''' <summary>
    ''' The argument is passed ByRef but is never changed; the function only returns its negation.
    ''' </summary>
    Public Function ReverseBoolean(ByRef bool As Boolean) As Boolean
        If bool = True Then
            Return False
        End If
        Return True
    End Function

    Public Function Distance(ByVal pt1 As PointD, ByVal pt2 As PointD) As Double
        Dim D As Double
        ' Straight-line distance in the X/Y plane, for example (0,0) to (3,4) gives 5.
        D = Math.Sqrt(Math.Pow((pt1.X - pt2.X), 2) + Math.Pow((pt1.Y - pt2.Y), 2))
        Return D
    End Function

    Public Function Distance(ByVal pt1X As Double, ByVal pt1Y As Double, ByVal pt2X As Double, ByVal pt2Y As Double) As Double
        Dim D As Double
        D = Math.Sqrt(Math.Pow((pt1X - pt2X), 2) + Math.Pow((pt1Y - pt2Y), 2))
        Return D
    End Function


End Module
