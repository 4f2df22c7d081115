' Builds lists of grid points at every whole KP value along a route, for the route itself and for
' a reversed copy. ComputeGridKPs makes that copy by saving the route as text, swapping arc sides
' and writing the lines back in reverse order, then calls CreateGKPlist once for each direction.
' CreateGKPlist walks each line or arc segment and stores each point at the array index equal to
' its KP. ComputeGeoKPs takes the grid lists already built, shows a projection dialog and passes
' its results back only when the dialog closes with OK.
Option Explicit On
Imports System
Imports jaktools
Imports System.IO
Module ProjFunctions
    Public Function ComputeGridKPs(ByVal RefRoute As Class_Route, ByRef GfKpArray() As RoutePointInfo, ByRef GrKpArray() As RoutePointInfo) As Boolean
        Dim ReverseRoute As New Class_Route, FwdRouteMemory As New MemoryStream, RevRouteMemory As New MemoryStream
        ' ReverseRoute is rebuilt only when the save succeeds; otherwise it stays the empty route
        ' created above and is still passed to CreateGKPlist.
        If RefRoute.SaveToMemory(FwdRouteMemory) Then
            FwdRouteMemory.Position = 0
            Dim WriterStream As StreamWriter
            Dim LineRead(0) As String, fk As Int32, i As Integer, rk As Int32
            Dim strings() As String
            fk = 0
            'Open route file and read into string array
            Using RteStream As New StreamReader(FwdRouteMemory)
                Do While Not RteStream.EndOfStream
                    LineRead(fk) = RteStream.ReadLine
                    fk += 1
                    ' LineRead always keeps one spare blank slot after the lines read, so after
                    ' the loop it has fk + 1 entries and LineRead(fk) is empty.
                    ReDim Preserve LineRead(fk)
                Loop
            End Using
            'change segment sides
            ReDim strings(0)
            For rk = 1 To fk - 1
                strings = LineRead(rk).Split(New [Char]() {","c})
                If strings(0) = "A" Then
                    If strings(2) = "LEFT" Then
                        LineRead(rk) = strings(0) & "," & strings(1) & ",RIGHT"
                    Else
                        LineRead(rk) = strings(0) & "," & strings(1) & ",LEFT"
                    End If
                End If
            Next
            'Finally, write route to string array backward to create the revers route
            WriterStream = New StreamWriter(RevRouteMemory)
            For i = 1 To fk
                WriterStream.WriteLine(LineRead(fk - i))
            Next
            ' Flush before rewinding, or buffered lines would not yet be in RevRouteMemory when
            ' Class_Route reads it.
            WriterStream.Flush()
            RevRouteMemory.Position = 0
            ReverseRoute = New Class_Route(RevRouteMemory)
        End If

        ' A forward failure returns before the reverse list is built.
        If Not ProjFunctions.CreateGKPlist(RefRoute, GfKpArray) Then Return False
        If Not ProjFunctions.CreateGKPlist(ReverseRoute, GrKpArray) Then Return False
        Return True
    End Function
    Public Function ComputeGeoKPs(ByRef RefRoute As Class_Route, ByVal RefProjection As Projection, ByVal RefEllipsoid As Ellipsoid, ByVal GfKpArray() As RoutePointInfo, ByVal GrKpArray() As RoutePointInfo, ByRef EfKpArray() As RoutePointInfo, ByRef ErKpArray() As RoutePointInfo) As Boolean
        ' RefRoute and the two ellipsoidal arrays reach the caller through ByRef; on a non-OK
        ' result they are left as passed in. The dialog is disposed on both paths.
        Dim PrjF As New frmProjConv(RefRoute, RefProjection, RefEllipsoid, GfKpArray, GrKpArray, EfKpArray, ErKpArray)
        If PrjF.ShowDialog = Windows.Forms.DialogResult.OK Then
            GfKpArray = PrjF.GridForwardKps
            GrKpArray = PrjF.GridReverseKps
            EfKpArray = PrjF.EllipsoidicForwardKps
            ErKpArray = PrjF.EllipsoidicReverseKps
            RefRoute = PrjF.ActiveRoute
            PrjF.Dispose()
            Return True
        End If
        PrjF.Dispose()
        Return False
    End Function

    ''' <summary>
    ''' Fills KPlist so that index k holds the grid X/Y at KP k, with index 0 at the route start and
    ''' the top index at the route end. Segment 0 and the last segment are read without a check, so
    ''' the route needs at least one segment.
    ''' </summary>
    Public Function CreateGKPlist(ByVal RefRoute As Class_Route, ByRef KPlist() As RoutePointInfo) As Boolean
        Dim Chordlength As Double, MidChord As Double, Angle1 As Double, Bearing As Double _
        , Angle2 As Double, Deflection As Double, Outer_radious As Double _
        , Step1 As Double, Step2 As Double, Station As RoutePointInfo, KompKP As Int32 _
        , Increment As Double
        Dim i As Int32, j As Int32, TotalLenght As Int32, LastStation As Int32, EndPointFKP As Double
        'assum k KPlist definition
        TotalLenght = RefRoute.Segments(RefRoute.SegmentCount - 1).EndPoint.FKP
        If TotalLenght > RefRoute.Segments(RefRoute.SegmentCount - 1).EndPoint.FKP Then TotalLenght = TotalLenght - 1
        TotalLenght = TotalLenght + 1
        ReDim KPlist(TotalLenght)
        'Insert First KP
        KPlist(0).X = RefRoute.Segments(0).StartPoint.X
        KPlist(0).Y = RefRoute.Segments(0).StartPoint.Y
        'define grid variables
        For i = 0 To RefRoute.SegmentCount - 1
            ' Increment is the fractional part of the start FKP. For a start FKP of 12.3 it is
            ' 0.3, so the first whole KP, 13, lies 0.7 into the segment (j - Increment).
            Increment = RefRoute.Segments(i).StartPoint.FKP - Fix(RefRoute.Segments(i).StartPoint.FKP)
            For j = 1 To (Fix(RefRoute.Segments(i).Length))
                If RefRoute.Segments(i).IsLine Then 'Hvis segment er en linje 
                    ' Straight segment: linear interpolation at distance j - Increment from the
                    ' start toward the end point.
                    Station.X = RefRoute.Segments(i).StartPoint.X - (j - Increment) / RefRoute.Segments(i).Length * (RefRoute.Segments(i).StartPoint.X - RefRoute.Segments(i).EndPoint.X)
                    Station.Y = RefRoute.Segments(i).StartPoint.Y - (j - Increment) / RefRoute.Segments(i).Length * (RefRoute.Segments(i).StartPoint.Y - RefRoute.Segments(i).EndPoint.Y)
                    ' Equals Fix(start FKP) + j, so the index is the whole KP value; the rounding
                    ' into Int32 absorbs tiny floating-point error.
                    KompKP = RefRoute.Segments(i).StartPoint.FKP + j - Increment
                Else                                            'Hvis segment er en buge
                    Outer_radious = RefRoute.Segments(i).Radious
                    Chordlength = Math.Sqrt((RefRoute.Segments(i).StartPoint.X - RefRoute.Segments(i).EndPoint.X) ^ 2 + (RefRoute.Segments(i).StartPoint.Y - RefRoute.Segments(i).EndPoint.Y) ^ 2)
                    ' Angle2 is the central angle of the whole arc, taken from its chord. Asin
                    ' caps it at π, so the chord must not exceed 2 × Radious.
                    Angle2 = 2 * Math.Asin(Chordlength / 2 / Outer_radious)
                    Bearing = EMath.CalcHeading(RefRoute.Segments(i).StartPoint.X, RefRoute.Segments(i).StartPoint.Y, RefRoute.Segments(i).EndPoint.X, RefRoute.Segments(i).EndPoint.Y)
                    ' Simplifies to arc distance / radius, the central angle swept from the
                    ' segment start to this station.
                    Deflection = (j - Increment) / (2 * Math.PI * Outer_radious) * (2 * Math.PI)
                    'finding midchord contant
                    MidChord = Outer_radious * Math.Sin(Deflection / 2) * 2
                    'find Center of arc
                    If RefRoute.Segments(i).IsBendLeft Then
                        Angle1 = Bearing + (2 * Math.PI - Angle2) / 2 + Math.PI
                        Step1 = (2 * Math.PI - Deflection) / 2
                        ' Works out to Bearing − Angle2/2 + Deflection/2 here and Bearing +
                        ' Angle2/2 − Deflection/2 for the other side (mod 2π). At Deflection 0
                        ' this is the start tangent; at Deflection = Angle2 it is the full-chord
                        ' bearing.
                        Step2 = EMath.AngleFit2pi(Angle1 - Step1 - Math.PI, True)
                    Else
                        Angle1 = Bearing - (2 * Math.PI - Angle2) / 2 + Math.PI
                        Step1 = (2 * Math.PI - Deflection) / 2
                        Step2 = EMath.AngleFit2pi(Angle1 + Step1 - Math.PI, True)
                    End If
                    'finding startpoint of subsidiary antimeridian
                    Station = EMath.RangeBearing(RefRoute.Segments(i).StartPoint, MidChord, Step2, True)
                    KompKP = RefRoute.Segments(i).StartPoint.FKP + j - Increment
                End If
                KPlist(KompKP).X = Station.X
                KPlist(KompKP).Y = Station.Y
            Next
            ' KompKP holds the last index written, which can come from an earlier segment when the
            ' loop above did not run. Example: start FKP 12.3, length 5.9 and end FKP 18.2. The
            ' loop places KPs 13..17, and since 18.2 − 17 ≥ 1, LastStation 6 (5.7 in) places KP
            ' 18.
            If (RefRoute.Segments(i).EndPoint.FKP - KompKP) >= 1 Then
                LastStation = Fix(RefRoute.Segments(i).Length) + 1
                If RefRoute.Segments(i).IsLine Then 'Hvis segment er en linje
                    Station.X = RefRoute.Segments(i).StartPoint.X - (LastStation - Increment) / RefRoute.Segments(i).Length * (RefRoute.Segments(i).StartPoint.X - RefRoute.Segments(i).EndPoint.X)
                    Station.Y = RefRoute.Segments(i).StartPoint.Y - (LastStation - Increment) / RefRoute.Segments(i).Length * (RefRoute.Segments(i).StartPoint.Y - RefRoute.Segments(i).EndPoint.Y)
                    KompKP = RefRoute.Segments(i).StartPoint.FKP + LastStation - Increment
                Else                                            'Hvis segment er en buge
                    Outer_radious = RefRoute.Segments(i).Radious
                    Chordlength = Math.Sqrt((RefRoute.Segments(i).StartPoint.X - RefRoute.Segments(i).EndPoint.X) ^ 2 + (RefRoute.Segments(i).StartPoint.Y - RefRoute.Segments(i).EndPoint.Y) ^ 2)
                    Angle2 = 2 * Math.Asin(Chordlength / 2 / Outer_radious)
                    Bearing = EMath.CalcHeading(RefRoute.Segments(i).StartPoint.X, RefRoute.Segments(i).StartPoint.Y, RefRoute.Segments(i).EndPoint.X, RefRoute.Segments(i).EndPoint.Y)
                    Deflection = (LastStation - Increment) / (2 * Math.PI * Outer_radious) * (2 * Math.PI)
                    'finding midchord contant
                    MidChord = Outer_radious * Math.Sin(Deflection / 2) * 2
                    'find Center of arc
                    If RefRoute.Segments(i).IsBendLeft Then
                        Angle1 = Bearing + (2 * Math.PI - Angle2) / 2 + Math.PI
                        Step1 = (2 * Math.PI - Deflection) / 2
                        Step2 = EMath.AngleFit2pi(Angle1 - Step1 - Math.PI, True)
                    Else
                        Angle1 = Bearing - (2 * Math.PI - Angle2) / 2 + Math.PI
                        Step1 = (2 * Math.PI - Deflection) / 2
                        Step2 = EMath.AngleFit2pi(Angle1 + Step1 - Math.PI, True)
                    End If
                    'finding startpoint of subsidiary antimeridian
                    Station = EMath.RangeBearing(RefRoute.Segments(i).StartPoint, MidChord, Step2, True)
                    KompKP = RefRoute.Segments(i).StartPoint.FKP + LastStation - Increment
                End If
                KPlist(KompKP).X = Station.X
                KPlist(KompKP).Y = Station.Y
            End If
        Next
        'Insert Last KP
        KPlist(TotalLenght).X = RefRoute.Segments(RefRoute.SegmentCount - 1).EndPoint.X
        KPlist(TotalLenght).Y = RefRoute.Segments(RefRoute.SegmentCount - 1).EndPoint.Y
        'Fill in RKP values
        EndPointFKP = RefRoute.Segments(RefRoute.SegmentCount - 1).EndPoint.FKP
        ' Inner slots take FKP = index and RKP = end FKP − index. With an end FKP of 18.2, slot 5
        ' gets RKP 13.2.
        For j = 1 To (TotalLenght - 1)
            KPlist(j).FKP = j
            KPlist(j).RKP = EndPointFKP - j
        Next
        KPlist(0).FKP = 0
        KPlist(0).RKP = EndPointFKP
        KPlist(TotalLenght).FKP = EndPointFKP
        KPlist(TotalLenght).RKP = 0
        Return True
    End Function
End Module
