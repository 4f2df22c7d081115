Namespace Global.jaktools
    ''' <summary>
    ''' One segment of the route, a straight line or a minor arc from StartPoint to EndPoint.
    ''' CenterPoint and Ipoint are the arc centre and the intersection of its end tangents; a line
    ''' holds its own midpoint in both. Both carry the KPs of the segment's middle.
    ''' </summary>
    Public Structure RouteSegment
        Public StartPoint As RoutePointInfo
        Public EndPoint As RoutePointInfo
        Public CenterPoint As RoutePointInfo
        Public Ipoint As RoutePointInfo
        Public IsLine As Boolean
        Public IsBendLeft As Boolean
        Public Radious As Double
        Public Length As Double
    End Structure

    ''' <summary>
    ''' A route read from a route file: one record per line, a point record "E,N" and between two
    ''' points an optional arc record "A,radius,LEFT|RIGHT" (LEFT turns counter-clockwise). KPs are
    ''' computed from the geometry, the first point being KP 0.
    ''' </summary>
    Public Class Class_Route
        Private RSegments() As RouteSegment
        Private RSegmentCount As Integer
        Private RIsRouteLoaded As Boolean
        Private RMaxX, RMinX, RMaxY, RMinY As Double

        ''' <summary>
        ''' An empty route, not loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Reads the route file <paramref name="path"/>; a missing or bad file leaves the route not loaded.
        ''' </summary>
        Public Sub New(ByVal path As String)
            Try
                Using sr As New IO.StreamReader(path)
                    ReadRoute(sr)
                End Using
            Catch
                RIsRouteLoaded = False
            End Try
        End Sub

        ''' <summary>
        ''' Reads the route text from <paramref name="stream"/>'s position on; bad text leaves the route not loaded.
        ''' </summary>
        Public Sub New(ByVal stream As IO.Stream)
            Try
                ReadRoute(New IO.StreamReader(stream))
            Catch
                RIsRouteLoaded = False
            End Try
        End Sub

        Public ReadOnly Property IsRouteLoaded() As Boolean
            Get
                Return RIsRouteLoaded
            End Get
        End Property
        Public ReadOnly Property SegmentCount() As Integer
            Get
                Return RSegmentCount
            End Get
        End Property
        ''' <summary>
        ''' The route's own array: changes made to its elements stay in the route.
        ''' </summary>
        Public ReadOnly Property Segments() As RouteSegment()
            Get
                Return RSegments
            End Get
        End Property
        Public ReadOnly Property MaximumX() As Double
            Get
                Return RMaxX
            End Get
        End Property
        Public ReadOnly Property MinimumX() As Double
            Get
                Return RMinX
            End Get
        End Property
        Public ReadOnly Property MaximumY() As Double
            Get
                Return RMaxY
            End Get
        End Property
        Public ReadOnly Property MinimumY() As Double
            Get
                Return RMinY
            End Get
        End Property
        Public ReadOnly Property RangeX() As Double
            Get
                Return RMaxX - RMinX
            End Get
        End Property
        Public ReadOnly Property RangeY() As Double
            Get
                Return RMaxY - RMinY
            End Get
        End Property

        ''' <summary>
        ''' Parses the records, builds the segments with their KPs and the box of the points.
        ''' The route is loaded only if every record parses, an arc stands between two points and
        ''' no arc chord exceeds its diameter.
        ''' </summary>
        Private Sub ReadRoute(ByVal sr As IO.StreamReader)
            Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            Dim pts As New List(Of RoutePointInfo), arcs As New List(Of RouteSegment)
            Dim arc As New RouteSegment With {.IsLine = True}
            Dim p As RoutePointInfo, fields() As String
            Do While Not sr.EndOfStream
                fields = sr.ReadLine().Split(","c)
                If fields(0) = "A" Then
                    If pts.Count = 0 Or Not arc.IsLine Then Return
                    arc.IsLine = False
                    arc.Radious = Double.Parse(fields(1), inv)
                    arc.IsBendLeft = (fields(2) = "LEFT")
                Else
                    p.X = Double.Parse(fields(0), inv)
                    p.Y = Double.Parse(fields(1), inv)
                    pts.Add(p)
                    ' The pending arc record (or a line) belongs to the gap this point closes.
                    If pts.Count > 1 Then arcs.Add(arc)
                    arc = New RouteSegment With {.IsLine = True}
                End If
            Loop
            If pts.Count < 2 Or Not arc.IsLine Then Return

            Dim segs(pts.Count - 2) As RouteSegment, kp As Double = 0
            For i As Integer = 0 To segs.Length - 1
                segs(i) = arcs(i)
                With segs(i)
                    .StartPoint = pts(i)
                    .EndPoint = pts(i + 1)
                    Dim chord As Double = EMath.Distance(.StartPoint, .EndPoint)
                    Dim hdg As Double = EMath.CalcHeading(.StartPoint, .EndPoint)
                    Dim mid As RoutePointInfo = EMath.RangeBearing(.StartPoint, chord / 2, hdg, True)
                    If .IsLine Then
                        .Length = chord
                        .CenterPoint = mid
                        .Ipoint = mid
                    Else
                        If chord > 2 * .Radious Then Return
                        Dim theta As Double = 2 * Math.Asin(chord / 2 / .Radious)
                        Dim side As Double = If(.IsBendLeft, 1, -1)
                        .Length = .Radious * theta
                        ' The centre lies off the chord's midpoint on the inner side; the start
                        ' tangent turns half the central angle away from the chord.
                        .CenterPoint = EMath.RangeBearing(mid, .Radious * Math.Cos(theta / 2), hdg + side * Math.PI / 2, True)
                        .Ipoint = EMath.RangeBearing(.StartPoint, .Radious * Math.Tan(theta / 2), hdg - side * theta / 2, True)
                    End If
                    .StartPoint.FKP = kp
                    .CenterPoint.FKP = kp + .Length / 2
                    .Ipoint.FKP = kp + .Length / 2
                    kp += .Length
                    .EndPoint.FKP = kp
                End With
            Next
            For i As Integer = 0 To segs.Length - 1
                With segs(i)
                    .StartPoint.RKP = kp - .StartPoint.FKP
                    .CenterPoint.RKP = kp - .CenterPoint.FKP
                    .Ipoint.RKP = kp - .Ipoint.FKP
                    .EndPoint.RKP = kp - .EndPoint.FKP
                End With
            Next

            RSegments = segs
            RSegmentCount = segs.Length
            RMaxX = pts.Max(Function(q) q.X) : RMinX = pts.Min(Function(q) q.X)
            RMaxY = pts.Max(Function(q) q.Y) : RMinY = pts.Min(Function(q) q.Y)
            RIsRouteLoaded = True
        End Sub

        ''' <summary>
        ''' Writes the route as route file text (invariant culture, full precision) into
        ''' <paramref name="ms"/> at its position and leaves the stream open.
        ''' </summary>
        ''' <returns>False when no route is loaded</returns>
        Public Function SaveToMemory(ByVal ms As IO.MemoryStream) As Boolean
            If Not RIsRouteLoaded Then Return False
            Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            Dim sw As New IO.StreamWriter(ms)
            sw.WriteLine(RSegments(0).StartPoint.X.ToString("R", inv) & "," & RSegments(0).StartPoint.Y.ToString("R", inv))
            For Each s As RouteSegment In RSegments
                If Not s.IsLine Then sw.WriteLine("A," & s.Radious.ToString("R", inv) & "," & If(s.IsBendLeft, "LEFT", "RIGHT"))
                sw.WriteLine(s.EndPoint.X.ToString("R", inv) & "," & s.EndPoint.Y.ToString("R", inv))
            Next
            ' Flushed, not closed, so the caller can rewind and read the stream.
            sw.Flush()
            Return True
        End Function

        ''' <summary>
        ''' Projects <paramref name="p"/> perpendicularly on every segment it falls beside and keeps
        ''' the nearest: <paramref name="foot"/> is the foot of the perpendicular, <paramref name="kp"/>
        ''' its forward KP (metres) and <paramref name="dcc"/> the distance from p to it.
        ''' </summary>
        ''' <returns>False when p falls beside no segment</returns>
        Public Function ProjectPointOnRoute(ByVal p As Point3D, ByRef foot As Point3D, ByRef kp As Double, ByRef dcc As Double) As Boolean
            Dim found As Boolean = False
            Dim pt As New RoutePointInfo With {.X = p.X, .Y = p.Y}
            Dim along As Double, f As RoutePointInfo, d As Double
            For i As Integer = 0 To RSegmentCount - 1
                With RSegments(i)
                    If .IsLine Then
                        ' Fraction of the segment where the perpendicular falls.
                        along = ((p.X - .StartPoint.X) * (.EndPoint.X - .StartPoint.X) + (p.Y - .StartPoint.Y) * (.EndPoint.Y - .StartPoint.Y)) / .Length ^ 2
                        If along < 0 Or along > 1 Then Continue For
                        f = EMath.RangeBearing(.StartPoint, along * .Length, EMath.CalcHeading(.StartPoint, .EndPoint), True)
                        along *= .Length
                    Else
                        ' Angle swept from the start radius to the radius through p, in the direction of travel.
                        Dim toP As Double = EMath.CalcHeading(.CenterPoint, pt)
                        Dim toStart As Double = EMath.CalcHeading(.CenterPoint, .StartPoint)
                        Dim swept As Double = EMath.AngleFit2pi(If(.IsBendLeft, toP - toStart, toStart - toP), True)
                        If swept * .Radious > .Length Then Continue For
                        f = EMath.RangeBearing(.CenterPoint, .Radious, toP, True)
                        along = swept * .Radious
                    End If
                    d = EMath.Distance(pt, f)
                    If Not found Or d < dcc Then
                        found = True
                        dcc = d
                        kp = .StartPoint.FKP + along
                        foot = New Point3D With {.X = f.X, .Y = f.Y}
                    End If
                End With
            Next
            Return found
        End Function
    End Class
End Namespace
