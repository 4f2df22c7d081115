''' <summary>
''' Tests route parsing, geometry and projection on a five-segment route: a 1000 m line, a left
''' quarter arc of radius 500, a 1000 m line, a right quarter arc of radius 400 and a final 1000 m
''' line, 3000 + 450π ≈ 4413.717 m in all. Load writes the "|"-separated records to a temp file for
''' the path constructor. Reload sends a loaded route through SaveToMemory into the stream
''' constructor. Each test builds its own route, so the tests share no state. The two smaller
''' classes check angle folding and DMS text.
''' </summary>
Public Class RouteTests
    Private Const Example As String = "500000.000,4500000.000|501000.000,4500000.000|A,500.000,LEFT|501500.000,4500500.000|501500.000,4501500.000|A,400.000,RIGHT|501900.000,4501900.000|502900.000,4501900.000"

    Private Shared Function Load(ByVal text As String) As jaktools.Class_Route
        Dim path As String = IO.Path.GetTempFileName()
        ' Each "|" becomes one line, so a record is either a point "X,Y" or an arc
        ' "A,radius,LEFT|RIGHT" between its two end points.
        File.WriteAllLines(path, text.Split("|"c))
        Return New jaktools.Class_Route(path)
    End Function

    ''' <summary>Reads the SaveToMemory text back the way ComputeGridKPs does, optionally reversed with LEFT/RIGHT swapped.</summary>
    Private Shared Function Reload(ByVal route As jaktools.Class_Route, ByVal reverse As Boolean) As jaktools.Class_Route
        Dim ms As New MemoryStream
        Assert.True(route.SaveToMemory(ms))
        ms.Position = 0
        Dim lines As New List(Of String)
        Using sr As New StreamReader(ms)
            Do While Not sr.EndOfStream
                Dim line As String = sr.ReadLine(), f() As String = line.Split(","c)
                ' Only arc records change: walked backward, a left bend is a right bend, and the
                ' radius stays the same.
                If reverse AndAlso f(0) = "A" Then line = f(0) & "," & f(1) & If(f(2) = "LEFT", ",RIGHT", ",LEFT")
                lines.Add(line)
            Loop
        End Using
        ' Reversing the whole list keeps each arc record between its two points, which now come in
        ' the opposite order.
        If reverse Then lines.Reverse()
        Return New jaktools.Class_Route(New MemoryStream(Text.Encoding.UTF8.GetBytes(String.Join(vbLf, lines) & vbLf)))
    End Function

    <Fact>
    Public Sub ExampleRouteGivesItsSegmentsKPsAndBox()
        Dim r As jaktools.Class_Route = Load(Example)
        Assert.True(r.IsRouteLoaded)
        Assert.Equal(5, r.SegmentCount)
        ' Each arc is a quarter turn, so its length is radius × π/2: 500·π/2 = 250π and 400·π/2 =
        ' 200π.
        Dim lengths() As Double = {1000, 250 * Math.PI, 1000, 200 * Math.PI, 1000}
        For i As Integer = 0 To 4
            Assert.Equal(lengths(i), r.Segments(i).Length, 6)
            If i < 4 Then Assert.Equal(r.Segments(i).EndPoint, r.Segments(i + 1).StartPoint)
        Next
        Assert.True(r.Segments(2).IsLine)
        With r.Segments(1)
            Assert.True(.IsBendLeft)
            ' The first arc turns left from (501000,4500000) to (501500,4500500), so its centre is
            ' 500 north of its start and its tangents cross at (501500,4500000).
            Assert.Equal(501000.0, .CenterPoint.X, 6) : Assert.Equal(4500500.0, .CenterPoint.Y, 6)
            Assert.Equal(501500.0, .Ipoint.X, 6) : Assert.Equal(4500000.0, .Ipoint.Y, 6)
        End With
        With r.Segments(3)
            Assert.False(.IsBendLeft)
            Assert.Equal(501900.0, .CenterPoint.X, 6) : Assert.Equal(4501500.0, .CenterPoint.Y, 6)
            Assert.Equal(501500.0, .Ipoint.X, 6) : Assert.Equal(4501900.0, .Ipoint.Y, 6)
        End With
        Assert.Equal(0.0, r.Segments(0).StartPoint.FKP)
        ' 3 × 1000 + 450π ≈ 3000 + 1413.717.
        Assert.Equal(4413.717, r.Segments(4).EndPoint.FKP, 3)
        ' RKP counts back from the route's end, so the second segment starts at the total less the
        ' first 1000 m.
        Assert.Equal(4413.717 - 1000, r.Segments(1).StartPoint.RKP, 3)
        Assert.Equal(0.0, r.Segments(4).EndPoint.RKP, 9)
        ' Neither arc bulges past its end points, so the box is set by the extreme vertices alone.
        Assert.Equal({500000.0, 502900.0, 4500000.0, 4501900.0, 2900.0, 1900.0}, {r.MinimumX, r.MaximumX, r.MinimumY, r.MaximumY, r.RangeX, r.RangeY})
        r.Segments(2).StartPoint.Lon = 0.25
        Assert.Equal(0.25, r.Segments(2).StartPoint.Lon)
    End Sub

    <Fact>
    Public Sub BadFilesLeaveTheRouteNotLoaded()
        Assert.False(Load("0,0|100,0|A,10,LEFT|200,0").IsRouteLoaded)      ' chord 100 > 2R
        Assert.False(Load("Route from A to B|along the coast").IsRouteLoaded)
        Assert.False(Load("A,10,LEFT|0,0|10,10").IsRouteLoaded)           ' arc before its start point
        ' A missing file and an empty route must both report failure without throwing.
        Assert.False(New jaktools.Class_Route(IO.Path.Combine(IO.Path.GetTempPath(), "no-such-route.txt")).IsRouteLoaded)
        Assert.False(New jaktools.Class_Route().SaveToMemory(New MemoryStream))
    End Sub

    <Fact>
    Public Sub SavedTextParsesBackForwardAndReversed()
        Dim r As jaktools.Class_Route = Load(Example)
        Dim same As jaktools.Class_Route = Reload(r, False)
        ' After a forward round trip, the segments must compare equal element by element.
        Assert.Equal(r.Segments, same.Segments)
        Dim rev As jaktools.Class_Route = Reload(r, True)
        Assert.True(rev.IsRouteLoaded)
        Assert.Equal(r.Segments(4).EndPoint.FKP, rev.Segments(4).EndPoint.FKP, 9)
        ' Reversed, the route starts where the original ended and keeps the same total length.
        Assert.Equal(r.Segments(4).EndPoint.X, rev.Segments(0).StartPoint.X)
        ' The first arc backwards is the fourth segment, bending right about the same centre.
        Assert.False(rev.Segments(3).IsBendLeft)
        Assert.Equal(r.Segments(1).CenterPoint.X, rev.Segments(3).CenterPoint.X, 6)
        Assert.Equal(r.Segments(1).CenterPoint.Y, rev.Segments(3).CenterPoint.Y, 6)
    End Sub

    <Fact>
    Public Sub ProjectPointOnRouteTakesTheNearestSegmentBesideThePoint()
        Dim r As jaktools.Class_Route = Load(Example)
        Dim foot As jaktools.Point3D, kp, dcc As Double
        Assert.True(r.ProjectPointOnRoute(New jaktools.Point3D With {.X = 500400, .Y = 4500030}, foot, kp, dcc))
        ' The foot lies straight below the point on the first line, giving kp 400 and an offset of
        ' 30.
        Assert.Equal({400.0, 30.0, 500400.0, 4500000.0}, {Math.Round(kp, 6), Math.Round(dcc, 6), Math.Round(foot.X, 6), Math.Round(foot.Y, 6)})
        ' 450 m from the first arc's centre, 45° on from its start radius.
        Dim c As Double = 450 * Math.Sqrt(0.5)
        Assert.True(r.ProjectPointOnRoute(New jaktools.Point3D With {.X = 501000 + c, .Y = 4500500 - c}, foot, kp, dcc))
        ' 45° is half of the quarter arc, so kp = 1000 + 250π/2, and the offset is 500 − 450 = 50.
        Assert.Equal(1000 + 125 * Math.PI, kp, 6)
        Assert.Equal(50.0, dcc, 6)
        ' Beside both the first and the third segment; the third is nearer.
        Assert.True(r.ProjectPointOnRoute(New jaktools.Point3D With {.X = 500900, .Y = 4500700}, foot, kp, dcc))
        ' The first line is 700 away, but the third line at X 501500 is only 600 away, and Y
        ' 4500700 lies 200 along it.
        Assert.Equal(1000 + 250 * Math.PI + 200, kp, 6)
        Assert.Equal(600.0, dcc, 6)
        ' This point lies past the route's end at X 502900, so no segment is beside it.
        Assert.False(r.ProjectPointOnRoute(New jaktools.Point3D With {.X = 510000, .Y = 4501900}, foot, kp, dcc))
    End Sub
End Class

Public Class EMathTests
    <Fact>
    Public Sub AnglesFoldIntoOneTurn()
        ' −3.5π + 4π = π/2.
        Assert.Equal(Math.PI / 2, jaktools.EMath.AngleFit2pi(-3.5 * Math.PI, True), 12)
        ' A tiny negative angle must fold to 0, not to just under 2π.
        Assert.Equal(0.0, jaktools.EMath.AngleFit2pi(-1.0E-17, True))
        Assert.Equal(1.5 * Math.PI, jaktools.EMath.CalcHeading(0, 0, 0, -1), 12)
    End Sub
End Class

Public Class FormattingsTests
    <Fact>
    Public Sub SouthernLatitudeInEachSignStyle()
        Dim a As Double = -MathFunctions.DegRad(12.51)
        ' 12.51° is 12° plus 0.51 × 60 = 30.6′, that is 30′36″.
        Assert.Equal("-12:30:36.000", jaktools.Formattings.FormatDMS(a, jaktools.Formattings.DmsFormat.dd__mm__ss_ss, jaktools.Formattings.DmsSign.PlusMinus, 3, True))
        Assert.Equal("S12:30:36.000", jaktools.Formattings.FormatDMS(a, jaktools.Formattings.DmsFormat.dd__mm__ss_ss, jaktools.Formattings.DmsSign.Prefix, 3, True))
        ' Radians: one sign only, with the longitude letter by default.
        Assert.Equal("W0.218", jaktools.Formattings.FormatDMS(a, jaktools.Formattings.DmsFormat.rad, jaktools.Formattings.DmsSign.Prefix, 3))
        Dim names(0) As String
        jaktools.Formattings.ListDmsFormats(names)
        ' One name is expected for each DmsFormat value.
        Assert.Equal([Enum].GetValues(GetType(jaktools.Formattings.DmsFormat)).Length, names.Length)
    End Sub
End Class
