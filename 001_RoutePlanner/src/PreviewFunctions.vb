' Renders the route preview and small symbol previews onto GDI+ surfaces. The scale helpers depend
' on each other's output: SetDataRange grows a world bounding box point by point, SetCenter stores
' the viewport size and the box centre, SetMPP picks world units per pixel from both, and
' SetViewRange turns centre, size and scale into the world window that every drawing call reads.
' DrawRoute clears a bitmap and draws turning-point marks and labels, then the segment lines and
' arcs, then up to four KP flag sets through DrawKPflags, each toggled by a checkbox on frmMain.
' Every drawing routine maps a world point to pixels as x = (X − Xmin) / mpp and y = (Ymax − Y) /
' mpp, so world north is up on screen. UpdateSymbRange and DrawSymb size and draw single sample
' marks for the settings previews.
Imports jaktools

Module PreviewFunctions
    'Preview refresh section
    Public Function DrawRoute(ByRef DrawingSurface As Bitmap, ByVal BmpRange As DataRange, ByVal BmpMpP As Double, ByVal Route As Class_Route, _
                              ByVal TpSetting As RTEprop, _
                              ByVal GfKps() As RoutePointInfo, ByVal GfKpSetting As KPprop, _
                              ByVal GrKps() As RoutePointInfo, ByVal GrKpSetting As KPprop, _
                              ByVal EfKps() As RoutePointInfo, ByVal EfKpSetting As KPprop, _
                              ByVal ErKps() As RoutePointInfo, ByVal ErKpSetting As KPprop, _
                              ByVal IsMastDatumAvail As Boolean, ByVal IsRefDatumAvail As Boolean) As Boolean
        ' Draws the whole route preview into DrawingSurface in place and always returns True. The
        ' order sets the layering: the canvas is cleared, turning-point marks and labels come
        ' next, segment geometry is drawn over them, and KP flags go last, so later layers cover
        ' earlier ones where they cross. The Graphics, pen and brush made here are disposed at the
        ' end, and a font is created and disposed on each turning-point pass.
        Dim MyDwg As Graphics = Graphics.FromImage(DrawingSurface) 'get graphic object parent
        Dim ArcCenter As RoutePointInfo, ThisCP As PointF
        Dim CpLabel As String, IpLabel As String
        Dim CrsAngle As Double, IntAngle As Double
        Dim TpText As String
        Dim TLoc As Point, StartPoint As Point, EndPoint As Point
        Dim ChordLength As Double, CurveRadius As Double, RadChordHead As Double, SegmAngle As Double
        Dim TextOffset As Single
        Dim tVfont As Font, tVfont2 As Font
        Dim AngleRad0 As Double, AngleRad1 As Double
        Dim SegIndex As Integer
        ' Marks and their label text use TPColor. Route lines use RteColor, which gets its own pen
        ' in the segment loop.
        Dim VrepBrush As New SolidBrush(KPcolor(TpSetting.TPColor))
        Dim OldKPindex As Integer = 0
        Dim adfAngleRad0 As Double, adfAngleRad1 As Double
        Dim CrvCtrl As Rectangle

        Dim Ic As Integer
        Dim Tpvertex As New PointMark
        Dim Curve1 As RoutePointInfo, Curve2 As RoutePointInfo
        Dim VrepPen As New Pen(VrepBrush, 1)
        ' Format, decimal count and sign style for FormatDMS are read once and shared by every
        ' longitude and latitude label below.
        Dim cf As DmsFormat = TpSetting.InfoEformat
        Dim cd As Integer = TpSetting.InfoEdec
        Dim cs As DmsSign = TpSetting.InfoEsign

        TpText = ""
        MyDwg.Clear(Color.White) 'clear canvas with background color
        ' Each pass labels the segment's start point as a TP numbered by the loop index, so
        ' segment 0 gives TP00. For curved segments the pass also marks the centre (CP) and the
        ' Ipoint (IP). The route's final end point is handled after the loop.
        For Ic = 0 To Route.SegmentCount - 1 'starts to draw
            ' The "00" format pads to two digits: index 7 gives TP07, and 123 stays TP123.
            TpText = "TP" & Format(Ic, "00")
            CpLabel = "CP" & Format(Ic, "00") 'prepare label
            IpLabel = "IP" & Format(Ic, "00")
            ' The cbTPactive checkbox chooses between styled marks sized from TpSetting and a
            ' plain mode of fixed-size dots with 10-pixel text.
            If frmMain.cbTPactive.Checked Then
                ' Font size is FontSize divided by metres per pixel, so labels scale with zoom.
                ' FontSize 5 at BmpMpP 2 gives 2.5, but at BmpMpP 10 it gives 0.5, and the Size >
                ' 1 checks below then skip the text.
                tVfont = New Font(TpSetting.FontName, CSng(TpSetting.FontSize / BmpMpP))
                'starts to draw TP symbol
                If Not TpSetting.IsShapeAlign Then
                    ' GfKps is indexed here by whole units of forward KP. The truncated FKP picks
                    ' the entry at this turning point, and its neighbours give the incoming and
                    ' outgoing legs; at the route start the incoming leg is the outgoing one.
                    OldKPindex = CInt(Math.Truncate(Route.Segments(Ic).StartPoint.FKP))
                    'calculate angle of Local Tangent
                    AngleRad0 = EMath.CalcHeading(GfKps(Math.Max(OldKPindex - 1, 0)), GfKps(Math.Max(OldKPindex, 1))) 'angle incoming
                    AngleRad1 = EMath.CalcHeading(GfKps(OldKPindex), GfKps(OldKPindex + 1)) 'angle outgoing 
                    ' The mark faces along the mean of the incoming and outgoing headings, turned
                    ' back by π/2. Example: incoming 0 and outgoing π/2 give π/4 − π/2, fitted to
                    ' 7π/4. The mean lies half way along the turn, so 7π/4 and π/4 give 0.
                    Tpvertex.MarkHeading = AngleFit2pi(MeanHeading(AngleRad0, AngleRad1) - Math.PI / 2, True)
                Else
                    ' With shape alignment on, every TP mark keeps heading 0 whatever the route
                    ' direction.
                    Tpvertex.MarkHeading = 0
                End If
                With Route.Segments(Ic)
                    Tpvertex.BasePoint = .StartPoint 'get location
                End With
                ' PopulateMark runs after BasePoint and MarkHeading are set and before DrawMark
                ' reads the mark's points. The same order is kept for every mark in this method.
                PopulateMark(TpSetting, Tpvertex)
                DrawMark(Tpvertex, VrepPen, MyDwg, BmpRange, BmpMpP, TpSetting.ShapeType)
                ' P7 of the mark is converted with the module's world-to-pixel mapping. Example:
                ' Xmin 1000, Ymax 5000, BmpMpP 2 and a point at (1100, 4900) give pixel (50, 50).
                TLoc.X = CInt((Tpvertex.P7.X - BmpRange.Xmin) / BmpMpP)
                TLoc.Y = CInt(-(Tpvertex.P7.Y - BmpRange.Ymax) / BmpMpP)
                ' The origin moves to that pixel and the axes turn by −CrsAngle in degrees, so the
                ' text below is drawn at (0, TextOffset) from the anchor. This loop sets CrsAngle
                ' only in the centre-point block of curved segments, so here it holds the value
                ' from the latest such block, or 0 before any.
                MyDwg.TranslateTransform(TLoc.X, TLoc.Y)
                MyDwg.RotateTransform(CSng(RadDeg(AngleFit2pi(-CrsAngle, True))))
                'starts to draw TP information
                If TpSetting.IsInfoEnable Then 'write in route
                    If IsMastDatumAvail Then
                        With Route.Segments(Ic)
                            ' FormatNumber gives 2 decimals with a leading zero, a minus sign
                            ' rather than parentheses, and no digit grouping: 123456.789 prints as
                            ' 123456.79, never with thousands separators.
                            TpText = TpText & vbCrLf & FormatNumber(.StartPoint.X, 2, TriState.True, TriState.False, TriState.False) & "mE "
                            TpText = TpText & FormatNumber(.StartPoint.Y, 2, TriState.True, TriState.False, TriState.False) & "mN"
                            TpText = TpText & vbCrLf & FormatDMS(.StartPoint.Lon, cf, cs, cd, False)
                            TpText = TpText & " " & FormatDMS(.StartPoint.Lat, cf, cs, cd, True)
                            ' KP values are divided by 1000 and shown to 3 decimals, so FKP
                            ' 12345.6 prints as 12.346. RKP, EllFKP and EllRKP follow the same
                            ' rule.
                            TpText = TpText & vbCrLf & "FKP:" & FormatNumber(.StartPoint.FKP / 1000, 3, TriState.True, TriState.False, TriState.False)
                            TpText = TpText & "  RKP:" & FormatNumber(.StartPoint.RKP / 1000, 3, TriState.True, TriState.False, TriState.False)
                            TpText = TpText & vbCrLf & "EFKP:" & FormatNumber(.StartPoint.EllFKP / 1000, 3, TriState.True, TriState.False, TriState.False)
                            TpText = TpText & "  ERKP:" & FormatNumber(.StartPoint.EllRKP / 1000, 3, TriState.True, TriState.False, TriState.False)

                            CpLabel = CpLabel & vbCrLf & FormatNumber(.CenterPoint.X, 2, TriState.True, TriState.False, TriState.False) & "mE "
                            CpLabel = CpLabel & FormatNumber(.CenterPoint.Y, 2, TriState.True, TriState.False, TriState.False) & "mN"
                            CpLabel = CpLabel & vbCrLf & FormatDMS(.CenterPoint.Lon, cf, cs, cd, False)
                            CpLabel = CpLabel & " " & FormatDMS(.CenterPoint.Lat, cf, cs, cd, True)

                            IpLabel = IpLabel & vbCrLf & FormatNumber(.Ipoint.X, 2, TriState.True, TriState.False, TriState.False) & "mE "
                            IpLabel = IpLabel & FormatNumber(.Ipoint.Y, 2, TriState.True, TriState.False, TriState.False) & "mN"
                            IpLabel = IpLabel & vbCrLf & FormatDMS(.Ipoint.Lon, cf, cs, cd, False)
                            IpLabel = IpLabel & " " & FormatDMS(.Ipoint.Lat, cf, cs, cd, True)
                        End With
                    Else
                        ' Without a master datum, only grid coordinates and FKP/RKP go into the TP
                        ' label, and CP and IP labels get grid coordinates only.
                        With Route.Segments(Ic)
                            TpText = TpText & vbCrLf & FormatNumber(.StartPoint.X, 2, TriState.True, TriState.False, TriState.False) & "mE "
                            TpText = TpText & FormatNumber(.StartPoint.Y, 2, TriState.True, TriState.False, TriState.False) & "mN"
                            TpText = TpText & vbCrLf & "FKP:" & FormatNumber(.StartPoint.FKP / 1000, 3, TriState.True, TriState.False, TriState.False)
                            TpText = TpText & "  RKP:" & FormatNumber(.StartPoint.RKP / 1000, 3, TriState.True, TriState.False, TriState.False)

                            CpLabel = CpLabel & vbCrLf & FormatNumber(.CenterPoint.X, 2, TriState.True, TriState.False, TriState.False) & "mE "
                            CpLabel = CpLabel & FormatNumber(.CenterPoint.Y, 2, TriState.True, TriState.False, TriState.False) & "mN"

                            IpLabel = IpLabel & vbCrLf & FormatNumber(.Ipoint.X, 2, TriState.True, TriState.False, TriState.False) & "mE "
                            IpLabel = IpLabel & FormatNumber(.Ipoint.Y, 2, TriState.True, TriState.False, TriState.False) & "mN"
                        End With
                    End If
                End If
                ' TextOffset raises the text block above the anchor by an amount that grows with
                ' its line count. It is 3.5 font sizes for the datum label, 1.5 for the grid-only
                ' label and 0.5 for the bare TP name, each divided by BmpMpP to give pixels.
                If TpSetting.IsInfoEnable Then
                    If IsMastDatumAvail Then
                        TextOffset = -CSng(TpSetting.FontSize * 7 / 2 / BmpMpP)
                    Else
                        TextOffset = -CSng(TpSetting.FontSize * 3 / 2 / BmpMpP)
                    End If
                Else
                    TextOffset = -CSng(TpSetting.FontSize / 2 / BmpMpP)
                End If
                ' Text is drawn only when the scaled font exceeds 1, so labels vanish when zoomed
                ' far out while the mark itself is still drawn.
                If tVfont.Size > 1 Then MyDwg.DrawString(TpText, tVfont, VrepBrush, 0, TextOffset)
                'need to draw center point
                MyDwg.ResetTransform()
                ' Centre and Ipoint marks are drawn only for arcs, and only when IsCenterEnable is
                ' set.
                If TpSetting.IsCenterEnable Then
                    If Not Route.Segments(Ic).IsLine Then
                        CurveRadius = Route.Segments(Ic).Radious
                        Curve1.X = Route.Segments(Ic).StartPoint.X
                        Curve1.Y = Route.Segments(Ic).StartPoint.Y
                        Curve2.X = Route.Segments(Ic).EndPoint.X
                        Curve2.Y = Route.Segments(Ic).EndPoint.Y
                        ' The chord c between start and end gives the central angle θ = 2·asin(c /
                        ' 2R). With R = 100 and c = 100, asin(0.5) = π/6, so θ = π/3 (60°). θ and
                        ' the chord heading are rounded to Single.
                        ChordLength = Math.Sqrt((Curve1.X - Curve2.X) ^ 2 + (Curve1.Y - Curve2.Y) ^ 2)
                        SegmAngle = CSng(2 * Math.Asin(ChordLength / 2 / CurveRadius))
                        RadChordHead = CSng(EMath.CalcHeading(Curve1, Curve2))
                        ' IntAngle reduces to chord heading + π/2 − θ/2 on a left bend and chord
                        ' heading − π/2 + θ/2 on a right one. With heading 0 and θ = π/3, left
                        ' gives π/3 and right gives −π/3, fitted to 5π/3.
                        If Route.Segments(Ic).IsBendLeft Then
                            IntAngle = AngleFit2pi(RadChordHead + (2 * Math.PI - SegmAngle) / 2 - (Math.PI / 2), True)
                            adfAngleRad1 = AngleFit2pi(Math.PI - IntAngle - SegmAngle, True)
                        Else
                            IntAngle = AngleFit2pi(RadChordHead - (2 * Math.PI - SegmAngle) / 2 + (Math.PI / 2), True)
                            adfAngleRad1 = AngleFit2pi(Math.PI - IntAngle, True)
                        End If
                        ' CrsAngle turns the CP and IP labels and is also reused by the following
                        ' TP labels. It is 0 with shape alignment, IntAngle + π on a left bend,
                        ' and IntAngle on a right bend.
                        If TpSetting.IsShapeAlign Then
                            CrsAngle = 0
                        ElseIf Route.Segments(Ic).IsBendLeft Then 'angle for mark
                            CrsAngle = AngleFit2pi(IntAngle + Math.PI, True)
                        Else
                            CrsAngle = AngleFit2pi(IntAngle, True)
                        End If
                        'draw center label
                        Tpvertex.BasePoint = Route.Segments(Ic).CenterPoint
                        ' Tpvertex is reused, and this block assigns only BasePoint before
                        ' repeating PopulateMark and DrawMark for the arc centre.
                        PopulateMark(TpSetting, Tpvertex)
                        DrawMark(Tpvertex, VrepPen, MyDwg, BmpRange, BmpMpP, TpSetting.ShapeType)
                        TLoc.X = CInt((Tpvertex.P7.X - BmpRange.Xmin) / BmpMpP)
                        TLoc.Y = CInt((-(Tpvertex.P7.Y - BmpRange.Ymax)) / BmpMpP)
                        MyDwg.TranslateTransform(TLoc.X, TLoc.Y)
                        MyDwg.RotateTransform(CSng(RadDeg(AngleFit2pi(-CrsAngle, True))))
                        ' With a master datum the CP and IP labels have three lines, raised 1.5
                        ' font sizes; without one they have two lines, raised 1. With info off,
                        ' only the name is drawn, raised 0.5.
                        If TpSetting.IsInfoEnable Then
                            If IsMastDatumAvail Then
                                TextOffset = -CSng(TpSetting.FontSize * 3 / 2 / BmpMpP)
                            Else
                                TextOffset = -CSng(TpSetting.FontSize / BmpMpP)
                            End If
                        Else
                            TextOffset = -CSng(TpSetting.FontSize / 2 / BmpMpP)
                        End If
                        If tVfont.Size > 1 Then MyDwg.DrawString(CpLabel, tVfont, VrepBrush, 0, TextOffset)
                        MyDwg.ResetTransform()
                        'draw Ipoint
                        Tpvertex.BasePoint = Route.Segments(Ic).Ipoint
                        PopulateMark(TpSetting, Tpvertex)
                        DrawMark(Tpvertex, VrepPen, MyDwg, BmpRange, BmpMpP, TpSetting.ShapeType)
                        TLoc.X = CInt((Tpvertex.P7.X - BmpRange.Xmin) / BmpMpP)
                        TLoc.Y = CInt((-(Tpvertex.P7.Y - BmpRange.Ymax)) / BmpMpP)
                        MyDwg.TranslateTransform(TLoc.X, TLoc.Y)
                        MyDwg.RotateTransform(CSng(RadDeg(AngleFit2pi(-CrsAngle, True))))
                        If TpSetting.IsInfoEnable Then
                            If IsMastDatumAvail Then
                                TextOffset = -CSng(TpSetting.FontSize * 3 / 2 / BmpMpP)
                            Else
                                TextOffset = -CSng(TpSetting.FontSize / BmpMpP)
                            End If
                        Else
                            TextOffset = -CSng(TpSetting.FontSize / 2 / BmpMpP)
                        End If
                        If tVfont.Size > 1 Then MyDwg.DrawString(IpLabel, tVfont, VrepBrush, 0, TextOffset)
                        MyDwg.ResetTransform()
                    End If
                End If
                ' The scaled font is disposed here because the top of each pass creates a new one.
                tVfont.Dispose()
                'end draw TP symbol
            Else
                ' Plain mode ignores TpSetting sizes. It uses a bold 10-pixel font and 7×7 pixel
                ' dots that stay the same size at any zoom.
                tVfont2 = New Font("Microsoft Sans Serif", 10, FontStyle.Bold, GraphicsUnit.Pixel)
                TLoc.X = CInt((Route.Segments(Ic).StartPoint.X - BmpRange.Xmin) / BmpMpP)
                TLoc.Y = CInt((-(Route.Segments(Ic).StartPoint.Y - BmpRange.Ymax)) / BmpMpP)
                ' The dot's box starts 3 pixels up and left of the point so the 7-pixel circle is
                ' centred on it. The label's top-left corner sits 2 pixels to the right at the
                ' point's height.
                MyDwg.FillEllipse(Brushes.Black, TLoc.X - 3, TLoc.Y - 3, 7, 7)
                MyDwg.DrawString(TpText, tVfont2, Brushes.Black, TLoc.X + 2, TLoc.Y)
                ' In plain mode, curved segments get red dots with bare CP and IP names at the
                ' segment's CenterPoint and Ipoint.
                If Not Route.Segments(Ic).IsLine Then
                    CurveRadius = Route.Segments(Ic).Radious
                    Curve1.X = Route.Segments(Ic).StartPoint.X
                    Curve1.Y = Route.Segments(Ic).StartPoint.Y
                    Curve2.X = Route.Segments(Ic).EndPoint.X
                    Curve2.Y = Route.Segments(Ic).EndPoint.Y
                    ChordLength = Math.Sqrt((Curve1.X - Curve2.X) ^ 2 + (Curve1.Y - Curve2.Y) ^ 2)
                    SegmAngle = CSng(2 * Math.Asin(ChordLength / 2 / CurveRadius))
                    RadChordHead = CSng(EMath.CalcHeading(Curve1, Curve2))
                    If Route.Segments(Ic).IsBendLeft Then
                        IntAngle = AngleFit2pi(RadChordHead + (2 * Math.PI - SegmAngle) / 2 - (Math.PI / 2), True)
                        adfAngleRad1 = AngleFit2pi(Math.PI - IntAngle - SegmAngle, True)
                    Else
                        IntAngle = AngleFit2pi(RadChordHead - (2 * Math.PI - SegmAngle) / 2 + (Math.PI / 2), True)
                        adfAngleRad1 = AngleFit2pi(Math.PI - IntAngle, True)
                    End If
                    ArcCenter = Route.Segments(Ic).CenterPoint
                    ThisCP.X = CInt((ArcCenter.X - BmpRange.Xmin) / BmpMpP)
                    ThisCP.Y = CInt((-(ArcCenter.Y - BmpRange.Ymax)) / BmpMpP)
                    MyDwg.FillEllipse(Brushes.Red, ThisCP.X - 3, ThisCP.Y - 3, 7, 7)
                    ' CpLabel and IpLabel are only the names here, because the coordinate lines
                    ' are appended only in the styled branch.
                    MyDwg.DrawString(CpLabel, tVfont2, Brushes.Red, ThisCP)

                    ThisCP.X = CInt((Route.Segments(Ic).Ipoint.X - BmpRange.Xmin) / BmpMpP)
                    ThisCP.Y = CInt(-(Route.Segments(Ic).Ipoint.Y - BmpRange.Ymax) / BmpMpP)
                    MyDwg.FillEllipse(Brushes.Red, ThisCP.X - 3, ThisCP.Y - 3, 7, 7)
                    MyDwg.DrawString(IpLabel, tVfont2, Brushes.Red, ThisCP)
                End If
                tVfont2.Dispose()
            End If
        Next

        'TP's ending
        If frmMain.cbTPactive.Checked Then
            ' The last end point gets a label numbered SegmentCount, so a three-segment route ends
            ' at TP03 after TP00–TP02 from the loop.
            TpText = "TP" & Format(Route.SegmentCount, "00")
            If TpSetting.IsInfoEnable Then
                If IsMastDatumAvail Then
                    With Route.Segments(Route.SegmentCount - 1)
                        ' The label layout matches the loop, but values come from the last
                        ' segment's EndPoint, and the easting is followed by two spaces.
                        TpText = TpText & vbCrLf & FormatNumber(.EndPoint.X, 2, TriState.True, TriState.False, TriState.False) & "mE  "
                        TpText = TpText & FormatNumber(.EndPoint.Y, 2, TriState.True, TriState.False, TriState.False) & "mN"
                        TpText = TpText & vbCrLf & FormatDMS(.EndPoint.Lon, cf, cs, cd, False)
                        TpText = TpText & "  " & FormatDMS(.EndPoint.Lat, cf, cs, cd, True)
                        TpText = TpText & vbCrLf & "FKP:" & FormatNumber(.EndPoint.FKP / 1000, 3, TriState.True, TriState.False, TriState.False)
                        TpText = TpText & "  RKP:" & FormatNumber(.EndPoint.RKP / 1000, 3, TriState.True, TriState.False, TriState.False)
                        TpText = TpText & vbCrLf & "EFKP:" & FormatNumber(.EndPoint.EllFKP / 1000, 3, TriState.True, TriState.False, TriState.False)
                        TpText = TpText & "  ERKP:" & FormatNumber(.EndPoint.EllRKP / 1000, 3, TriState.True, TriState.False, TriState.False)
                    End With
                Else
                    With Route.Segments(Route.SegmentCount - 1)
                        TpText = TpText & vbCrLf & FormatNumber(.EndPoint.X, 2, TriState.True, TriState.False, TriState.False) & "mE  "
                        TpText = TpText & FormatNumber(.EndPoint.Y, 2, TriState.True, TriState.False, TriState.False) & "mN"
                        TpText = TpText & vbCrLf & "FKP:" & FormatNumber(.EndPoint.FKP / 1000, 3, TriState.True, TriState.False, TriState.False)
                        TpText = TpText & "  RKP:" & FormatNumber(.EndPoint.RKP / 1000, 3, TriState.True, TriState.False, TriState.False)
                    End With
                End If
            End If
            tVfont = New Font(TpSetting.FontName, CSng(TpSetting.FontSize / BmpMpP))
            'starts to draw TP symbol
            If Not TpSetting.IsShapeAlign Then
                ' The end mark's heading uses the GfKps entries just before the truncated FKP of
                ' the last end point. Both arguments passed to MeanHeading are that incoming
                ' heading.
                OldKPindex = CInt(Math.Truncate(Route.Segments(Route.SegmentCount - 1).EndPoint.FKP))
                'calculate angle of Local Tangent
                AngleRad0 = EMath.CalcHeading(GfKps(OldKPindex - 1), GfKps(OldKPindex)) 'angle incoming
                AngleRad1 = AngleRad0 'the route ends here, so the outgoing leg is the incoming one
                Tpvertex.MarkHeading = AngleFit2pi(MeanHeading(AngleRad0, AngleRad1) - Math.PI / 2, True)
            Else
                Tpvertex.MarkHeading = 0
            End If
            With Route.Segments(Route.SegmentCount - 1)
                Tpvertex.BasePoint = .EndPoint 'get location
            End With
            PopulateMark(TpSetting, Tpvertex)
            DrawMark(Tpvertex, VrepPen, MyDwg, BmpRange, BmpMpP, TpSetting.ShapeType)
            TLoc.X = CInt((Tpvertex.P7.X - BmpRange.Xmin) / BmpMpP)
            TLoc.Y = CInt((-(Tpvertex.P7.Y - BmpRange.Ymax)) / BmpMpP)
            MyDwg.TranslateTransform(TLoc.X, TLoc.Y)
            ' CrsAngle here still holds the last value set in the loop's centre-point block.
            MyDwg.RotateTransform(CSng(RadDeg(AngleFit2pi(-CrsAngle, True))))
            'starts to draw TP information
            If TpSetting.IsInfoEnable Then
                If IsMastDatumAvail Then
                    TextOffset = -CSng(TpSetting.FontSize * 7 / 2 / BmpMpP)
                Else
                    TextOffset = -CSng(TpSetting.FontSize * 3 / 2 / BmpMpP)
                End If
            Else
                TextOffset = -CSng(TpSetting.FontSize / 2 / BmpMpP)
            End If
            If tVfont.Size > 1 Then MyDwg.DrawString(TpText, tVfont, VrepBrush, 0, TextOffset)
            MyDwg.ResetTransform()
            tVfont.Dispose()
        Else
            TpText = "TP" & Format(Route.SegmentCount, "00")
            ' In plain mode the end point gets a black dot and TP label placed like the loop's
            ' plain branch.
            tVfont2 = New Font("Microsoft Sans Serif", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            TLoc.X = CInt((Route.Segments(Route.SegmentCount - 1).EndPoint.X - BmpRange.Xmin) / BmpMpP)
            TLoc.Y = CInt((-(Route.Segments(Route.SegmentCount - 1).EndPoint.Y - BmpRange.Ymax)) / BmpMpP)
            MyDwg.FillEllipse(Brushes.Black, TLoc.X - 3, TLoc.Y - 3, 7, 7)
            MyDwg.DrawString(TpText, tVfont2, Brushes.Black, TLoc.X + 2, TLoc.Y)
            tVfont2.Dispose()
        End If

        ' Route geometry is drawn after all marks, so segment lines lie on top of them. A new pen
        ' is created and disposed on each pass.
        For SegIndex = 0 To Route.SegmentCount - 1
            Dim RteColor As Pen = New Pen(KPcolor(TpSetting.RteColor))
            ' Start and end pixels use the usual mapping. A straight segment is one DrawLine
            ' between them, and arcs do not use these two points.
            StartPoint.X = CInt((Route.Segments(SegIndex).StartPoint.X - BmpRange.Xmin) / BmpMpP)
            StartPoint.Y = CInt(-(Route.Segments(SegIndex).StartPoint.Y - BmpRange.Ymax) / BmpMpP)
            EndPoint.X = CInt((Route.Segments(SegIndex).EndPoint.X - BmpRange.Xmin) / BmpMpP)
            EndPoint.Y = CInt(-(Route.Segments(SegIndex).EndPoint.Y - BmpRange.Ymax) / BmpMpP)
            If Route.Segments(SegIndex).IsLine Then
                MyDwg.DrawLine(RteColor, StartPoint, EndPoint)

            Else 'draw arc
                ' For an arc, ArcCenter comes from EMath.RangeBearing with Curve1, the radius and
                ' adfAngleRad0, not from the segment's CenterPoint.
                CurveRadius = Route.Segments(SegIndex).Radious 'calculate
                Curve1.X = Route.Segments(SegIndex).StartPoint.X
                Curve1.Y = Route.Segments(SegIndex).StartPoint.Y
                Curve2.X = Route.Segments(SegIndex).EndPoint.X
                Curve2.Y = Route.Segments(SegIndex).EndPoint.Y
                ChordLength = Math.Sqrt((Curve1.X - Curve2.X) ^ 2 + (Curve1.Y - Curve2.Y) ^ 2)
                SegmAngle = CSng(2 * Math.Asin(ChordLength / 2 / CurveRadius))
                RadChordHead = CSng(EMath.CalcHeading(Curve1, Curve2))
                If Route.Segments(SegIndex).IsBendLeft Then
                    ' adfAngleRad0 equals the IntAngle form above. adfAngleRad1 is the DrawArc
                    ' start angle: π − adfAngleRad0 on a right bend, and θ less than that on a
                    ' left bend. Both cases then sweep by a positive θ.
                    adfAngleRad0 = RadChordHead + (2 * Math.PI - SegmAngle) / 2 - (Math.PI / 2)
                    adfAngleRad1 = Math.PI - adfAngleRad0 - SegmAngle
                Else
                    adfAngleRad0 = RadChordHead - (2 * Math.PI - SegmAngle) / 2 + (Math.PI / 2)
                    adfAngleRad1 = Math.PI - adfAngleRad0
                End If
                adfAngleRad0 = AngleFit2pi(adfAngleRad0, True)
                adfAngleRad1 = AngleFit2pi(adfAngleRad1, True)
                ArcCenter = EMath.RangeBearing(Curve1, CurveRadius, adfAngleRad0, True)
                ' DrawArc needs the bounding square of the full circle. Its top-left corner is (cx
                ' − R, cy + R) in world terms, since world y grows up while pixel y grows down,
                ' and its side is 2R/BmpMpP. R = 100 at BmpMpP 2 gives a 100-pixel square.
                CrvCtrl.X = CInt((ArcCenter.X - CurveRadius - BmpRange.Xmin) / BmpMpP)
                CrvCtrl.Y = CInt(-(ArcCenter.Y + CurveRadius - BmpRange.Ymax) / BmpMpP)
                CrvCtrl.Width = CInt(CurveRadius * 2 / BmpMpP)
                CrvCtrl.Height = CInt(CurveRadius * 2 / BmpMpP)
                ' Start and sweep are passed in degrees, so θ = π/3 sweeps 60°.
                MyDwg.DrawArc(RteColor, CrvCtrl, CSng(RadDeg(adfAngleRad1)), CSng(RadDeg(SegmAngle)))
            End If
            RteColor.Dispose()
        Next SegIndex

        'draw KP flags
        If frmMain.cbGFKPactive.Checked Then
            DrawKPflags(MyDwg, BmpMpP, BmpRange, GfKps, GfKps.Count - 1, GfKpSetting)
        End If
        If frmMain.cbGRKPactive.Checked Then
            DrawKPflags(MyDwg, BmpMpP, BmpRange, GrKps, GrKps.Count - 1, GrKpSetting)
        End If
        If frmMain.cbEFKPactive.Checked Then
            DrawKPflags(MyDwg, BmpMpP, BmpRange, EfKps, EfKps.Count - 1, EfKpSetting)
        End If
        If frmMain.cbERKPactive.Checked Then
            DrawKPflags(MyDwg, BmpMpP, BmpRange, ErKps, ErKps.Count - 1, ErKpSetting)
        End If

        ' The pen and brush are disposed before the Graphics that used them. DrawingSurface itself
        ' stays with the caller.
        VrepPen.Dispose()
        VrepBrush.Dispose()
        MyDwg.Dispose()
        Return True
    End Function

    ''' <summary>
    ''' Stores the viewport size in Vrange.RangeX and RangeY, in pixels, since SetViewRange
    ''' multiplies them by the scale. CCoord is set to the centre of the data box: Xmin 1000 with
    ''' RangeX 400 gives X 1200. Vrange's bounds are left for SetViewRange to fill.
    ''' </summary>
    Public Function SetCenter(ByRef Vrange As DataRange, ByVal RefWidth As Double, ByVal RefHeight As Double, ByRef CCoord As PointF, ByVal Rrange As DataRange) As Boolean
        Vrange.RangeX = RefWidth
        Vrange.RangeY = RefHeight
        CCoord.X = CSng(Rrange.Xmin + Rrange.RangeX / 2)
        CCoord.Y = CSng(Rrange.Ymin + Rrange.RangeY / 2)
        Return True
    End Function

    ''' <summary>
    ''' Computes world units per pixel for each axis, keeping 100 pixels of the view as margin, and
    ''' returns the larger so the whole data box fits both ways. Example: data 5000 × 2000 in a 600
    ''' × 400 view gives 5000/500 = 10 and 2000/300 ≈ 6.67, so 10 is used. Each view side must
    ''' exceed 100 for a positive scale.
    ''' </summary>
    Public Function SetMPP(ByVal Vrange As DataRange, ByVal Rrange As DataRange) As Double
        Dim Xmpp As Double, Ympp As Double
        Xmpp = Rrange.RangeX / (Vrange.RangeX - 100)
        Ympp = Rrange.RangeY / (Vrange.RangeY - 100)
        If Ympp > Xmpp Then Return Ympp Else Return Xmpp
    End Function

    ''' <summary>
    ''' Turns centre, pixel size and scale into the world window. Centre X 1200, RangeX 600 and mpp
    ''' 10 give Xmin = 1200 − 3000 = −1800 and Xmax = 4200. RangeX and RangeY keep their pixel
    ''' values; only the four bounds change, and every world-to-pixel conversion reads them.
    ''' </summary>
    Public Function SetViewRange(ByRef Vrange As DataRange, ByVal Ccoord As PointF, ByVal mpp As Double) As Boolean
        Vrange.Xmax = Ccoord.X + Vrange.RangeX / 2 * mpp
        Vrange.Xmin = Ccoord.X - Vrange.RangeX / 2 * mpp
        Vrange.Ymax = Ccoord.Y + Vrange.RangeY / 2 * mpp
        Vrange.Ymin = Ccoord.Y - Vrange.RangeY / 2 * mpp
        Return True
    End Function

    ''' <summary>
    ''' Grows a bounding box one point at a time. The first point must be passed with IsFirstPoint
    ''' True to reset the box to that point; otherwise earlier bounds carry over. The extents are
    ''' recomputed after each point.
    ''' </summary>
    Public Function SetDataRange(ByVal lastpoint As RoutePointInfo, ByRef Rrange As DataRange, ByVal IsFirstPoint As Boolean) As Boolean
        If IsFirstPoint Then
            Rrange.Xmin = lastpoint.X
            Rrange.Xmax = lastpoint.X
            Rrange.Ymin = lastpoint.Y
            Rrange.Ymax = lastpoint.Y
        Else
            If lastpoint.X < Rrange.Xmin Then Rrange.Xmin = lastpoint.X
            If lastpoint.X > Rrange.Xmax Then Rrange.Xmax = lastpoint.X
            If lastpoint.Y < Rrange.Ymin Then Rrange.Ymin = lastpoint.Y
            If lastpoint.Y > Rrange.Ymax Then Rrange.Ymax = lastpoint.Y
        End If
        Rrange.RangeX = Rrange.Xmax - Rrange.Xmin
        Rrange.RangeY = Rrange.Ymax - Rrange.Ymin
        ' A zero extent, from a single point or a run along one axis, becomes 1. This keeps SetMPP
        ' from returning a zero scale, which every pixel conversion divides by.
        If Rrange.RangeX = 0 Then Rrange.RangeX = 1
        If Rrange.RangeY = 0 Then Rrange.RangeY = 1
        Return True
    End Function

    ''' <summary>
    ''' Maps the setting's colour enum to a GDI+ colour. Green is built as full RGB green, because
    ''' Color.Green is the darker (0,128,0). Any value not listed falls back to black.
    ''' </summary>
    Public Function KPcolor(ByVal colorName As ColorNames) As Color
        Select Case colorName
            Case ColorNames.Black
                Return Color.Black
            Case ColorNames.Blue
                Return Color.Blue
            Case ColorNames.Green
                Return Color.FromArgb(0, 255, 0)
            Case ColorNames.Red
                Return Color.Red
            Case ColorNames.Yellow
                Return Color.Yellow
            Case ColorNames.Magenta
                Return Color.Magenta
            Case ColorNames.Orange
                Return Color.Orange
            Case ColorNames.Cyan
                Return Color.Cyan
        End Select
        Return Color.Black
    End Function

    ''' <summary>
    ''' Draws a mark from its already-populated points, converting each to absolute pixels with the
    ''' view range and scale, so dwg must have no transform set. Triangle draws the closed outline
    ''' P1–P2–P3 plus lines P2–P4, P3–P5 and P1–P6. Square draws the outline P1–P2–P4–P3 plus lines
    ''' P5–P9 and P6–P8. Any other type draws lines P1–P3 and P2–P4 and an ellipse boxed by P8 and
    ''' P9. It always returns True.
    ''' </summary>
    Public Function DrawMark(ByVal points As PointMark, ByVal myPen As Pen, ByRef dwg As Graphics, _
                             ByVal Vrange As DataRange, ByVal mpp As Double, ByVal type As MarkType) As Boolean
        Dim LineStart As Point, LineEnd As Point

        Select Case type
            Case MarkType.Triangle 'drawing an arrow
                LineStart.X = CInt((points.P1.X - Vrange.Xmin) / mpp)
                LineStart.Y = CInt((-(points.P1.Y - Vrange.Ymax)) / mpp)
                LineEnd.X = CInt((points.P2.X - Vrange.Xmin) / mpp)
                LineEnd.Y = CInt((-(points.P2.Y - Vrange.Ymax)) / mpp)
                dwg.DrawLine(myPen, LineStart, LineEnd)
                LineStart.X = CInt((points.P2.X - Vrange.Xmin) / mpp)
                LineStart.Y = CInt((-(points.P2.Y - Vrange.Ymax)) / mpp)
                LineEnd.X = CInt((points.P3.X - Vrange.Xmin) / mpp)
                LineEnd.Y = CInt((-(points.P3.Y - Vrange.Ymax)) / mpp)
                dwg.DrawLine(myPen, LineStart, LineEnd)
                LineStart.X = CInt((points.P3.X - Vrange.Xmin) / mpp)
                LineStart.Y = CInt((-(points.P3.Y - Vrange.Ymax)) / mpp)
                LineEnd.X = CInt((points.P1.X - Vrange.Xmin) / mpp)
                LineEnd.Y = CInt((-(points.P1.Y - Vrange.Ymax)) / mpp)
                dwg.DrawLine(myPen, LineStart, LineEnd)
                LineStart.X = CInt((points.P2.X - Vrange.Xmin) / mpp)
                LineStart.Y = CInt((-(points.P2.Y - Vrange.Ymax)) / mpp)
                LineEnd.X = CInt((points.P4.X - Vrange.Xmin) / mpp)
                LineEnd.Y = CInt((-(points.P4.Y - Vrange.Ymax)) / mpp)
                dwg.DrawLine(myPen, LineStart, LineEnd)
                LineStart.X = CInt((points.P3.X - Vrange.Xmin) / mpp)
                LineStart.Y = CInt((-(points.P3.Y - Vrange.Ymax)) / mpp)
                LineEnd.X = CInt((points.P5.X - Vrange.Xmin) / mpp)
                LineEnd.Y = CInt((-(points.P5.Y - Vrange.Ymax)) / mpp)
                dwg.DrawLine(myPen, LineStart, LineEnd)
                LineStart.X = CInt((points.P1.X - Vrange.Xmin) / mpp)
                LineStart.Y = CInt((-(points.P1.Y - Vrange.Ymax)) / mpp)
                LineEnd.X = CInt((points.P6.X - Vrange.Xmin) / mpp)
                LineEnd.Y = CInt((-(points.P6.Y - Vrange.Ymax)) / mpp)
                dwg.DrawLine(myPen, LineStart, LineEnd)
            Case MarkType.Square 'drawing a square
                LineStart.X = CInt((points.P1.X - Vrange.Xmin) / mpp)
                LineStart.Y = CInt((-(points.P1.Y - Vrange.Ymax)) / mpp)
                LineEnd.X = CInt((points.P2.X - Vrange.Xmin) / mpp)
                LineEnd.Y = CInt((-(points.P2.Y - Vrange.Ymax)) / mpp)
                dwg.DrawLine(myPen, LineStart, LineEnd)
                LineStart.X = CInt((points.P2.X - Vrange.Xmin) / mpp)
                LineStart.Y = CInt((-(points.P2.Y - Vrange.Ymax)) / mpp)
                LineEnd.X = CInt((points.P4.X - Vrange.Xmin) / mpp)
                LineEnd.Y = CInt((-(points.P4.Y - Vrange.Ymax)) / mpp)
                dwg.DrawLine(myPen, LineStart, LineEnd)
                LineStart.X = CInt((points.P4.X - Vrange.Xmin) / mpp)
                LineStart.Y = CInt((-(points.P4.Y - Vrange.Ymax)) / mpp)
                LineEnd.X = CInt((points.P3.X - Vrange.Xmin) / mpp)
                LineEnd.Y = CInt((-(points.P3.Y - Vrange.Ymax)) / mpp)
                dwg.DrawLine(myPen, LineStart, LineEnd)
                LineStart.X = CInt((points.P3.X - Vrange.Xmin) / mpp)
                LineStart.Y = CInt((-(points.P3.Y - Vrange.Ymax)) / mpp)
                LineEnd.X = CInt((points.P1.X - Vrange.Xmin) / mpp)
                LineEnd.Y = CInt((-(points.P1.Y - Vrange.Ymax)) / mpp)
                dwg.DrawLine(myPen, LineStart, LineEnd)
                LineStart.X = CInt((points.P5.X - Vrange.Xmin) / mpp)
                LineStart.Y = CInt((-(points.P5.Y - Vrange.Ymax)) / mpp)
                LineEnd.X = CInt((points.P9.X - Vrange.Xmin) / mpp)
                LineEnd.Y = CInt((-(points.P9.Y - Vrange.Ymax)) / mpp)
                dwg.DrawLine(myPen, LineStart, LineEnd)
                LineStart.X = CInt((points.P6.X - Vrange.Xmin) / mpp)
                LineStart.Y = CInt((-(points.P6.Y - Vrange.Ymax)) / mpp)
                LineEnd.X = CInt((points.P8.X - Vrange.Xmin) / mpp)
                LineEnd.Y = CInt((-(points.P8.Y - Vrange.Ymax)) / mpp)
                dwg.DrawLine(myPen, LineStart, LineEnd)
            Case Else 'drawing circle
                LineStart.X = CInt((points.P1.X - Vrange.Xmin) / mpp)
                LineStart.Y = CInt((-(points.P1.Y - Vrange.Ymax)) / mpp)
                LineEnd.X = CInt((points.P3.X - Vrange.Xmin) / mpp)
                LineEnd.Y = CInt((-(points.P3.Y - Vrange.Ymax)) / mpp)
                dwg.DrawLine(myPen, LineStart, LineEnd)
                LineStart.X = CInt((points.P2.X - Vrange.Xmin) / mpp)
                LineStart.Y = CInt((-(points.P2.Y - Vrange.Ymax)) / mpp)
                LineEnd.X = CInt((points.P4.X - Vrange.Xmin) / mpp)
                LineEnd.Y = CInt((-(points.P4.Y - Vrange.Ymax)) / mpp)
                dwg.DrawLine(myPen, LineStart, LineEnd)
                LineStart.X = CInt((points.P8.X - Vrange.Xmin) / mpp)
                LineStart.Y = CInt((-(points.P8.Y - Vrange.Ymax)) / mpp)
                LineEnd.X = CInt((points.P9.X - Vrange.Xmin) / mpp)
                LineEnd.Y = CInt((-(points.P9.Y - Vrange.Ymax)) / mpp)
                ' The ellipse's width and height are P9 minus P8 in pixels, with P8 as the
                ' top-left corner. For a positive size, P9 must be right of P8 and, because pixel
                ' y grows downward, lower than P8 in world y.
                dwg.DrawEllipse(myPen, LineStart.X, LineStart.Y, LineEnd.X - LineStart.X, LineEnd.Y - LineStart.Y)
        End Select
        Return True
    End Function

    'end Preview refresh section

    'preview symbols section
    Public Function UpdateSymbRange(ByRef range As DataRange, ByVal prop As KPprop) As Boolean
        ' Sizes the preview box for one KP flag in world units, centred on the origin. At rotation
        ' 0 or π it is ShapeWidth wide and ShapeHeight + Offset tall; at π/2 or 3π/2 width and
        ' height swap because the shape is turned. Rotation is compared exactly, so any other
        ' value leaves RangeX and RangeY as passed in. Example: width 20, height 10, offset 15 at
        ' rotation 0 gives 20 × 25, so Xmin is −10 and Ymax is 12.5.
        Dim RotAngle As Double
        RotAngle = prop.Rotation
        If RotAngle = 0 Then 'no rotation
            range.RangeX = prop.ShapeWidth
            range.RangeY = prop.ShapeHeight + prop.Offset
        ElseIf RotAngle = Math.PI / 2 Then 'rotate 90 deg
            range.RangeX = prop.ShapeHeight
            range.RangeY = prop.ShapeWidth + prop.Offset
        ElseIf RotAngle = Math.PI Then
            range.RangeX = prop.ShapeWidth
            range.RangeY = prop.ShapeHeight + prop.Offset
        ElseIf RotAngle = Math.PI / 2 * 3 Then
            range.RangeX = prop.ShapeHeight
            range.RangeY = prop.ShapeWidth + prop.Offset
        End If
        range.Xmax = range.RangeX / 2
        range.Xmin = -range.RangeX / 2
        range.Ymax = range.RangeY / 2
        range.Ymin = -range.RangeY / 2
        Return True
    End Function

    ''' <summary>
    ''' Sizes the preview box for a turning-point mark and builds a sample label, with fixed dummy
    ''' coordinates and KP values, in DummyText0 for the caller to draw. Width is ShapeSize plus
    ''' half a font size plus 28, 24 or 4 font sizes for the datum, grid-only and name-only forms.
    ''' For example, ShapeSize 10 and FontSize 2 with a datum give 10 + 1 + 56 = 67. Height is just
    ''' ShapeSize, and the box is centred on the origin.
    ''' </summary>
    Public Function UpdateSymbRange(ByRef range As DataRange, ByVal prop As RTEprop, ByVal IsProjAvail As Boolean, _
                                    ByRef DummyText0 As String) As Boolean
        DummyText0 = "TP00"
        If prop.IsInfoEnable Then

            If IsProjAvail Then
                ' Grid values in the sample use prop.InfoGdec decimals.
                DummyText0 = DummyText0 & vbCrLf & FormatNumber(123456.1234, prop.InfoGdec) & "mE "
                DummyText0 = DummyText0 & FormatNumber(1234567.1234, prop.InfoGdec) & "mN"
                DummyText0 = DummyText0 & vbCrLf & FormatDMS(23.2342351, prop.InfoEformat, prop.InfoEsign, prop.InfoEdec, False)
                DummyText0 = DummyText0 & " " & FormatDMS(47.235245, prop.InfoEformat, prop.InfoEsign, prop.InfoEdec, True)
                DummyText0 = DummyText0 & vbCrLf & "FKP:12.123 RKP:12.123"
                DummyText0 = DummyText0 & vbCrLf & "EFKP:12.123 ERKP:12.123"
                range.RangeX = prop.ShapeSize + prop.FontSize / 2 + prop.FontSize * 28
                range.RangeY = prop.ShapeSize
            Else
                DummyText0 = DummyText0 & vbCrLf & FormatNumber(123456.1234, prop.InfoGdec) & "mE "
                DummyText0 = DummyText0 & FormatNumber(1234567.1234, prop.InfoGdec) & "mN"
                DummyText0 = DummyText0 & vbCrLf & "FKP:12.123 RKP:12.123"
                range.RangeX = prop.ShapeSize + prop.FontSize / 2 + prop.FontSize * 24
                range.RangeY = prop.ShapeSize
            End If
        Else
            range.RangeX = prop.ShapeSize + prop.FontSize / 2 + prop.FontSize * 4
            range.RangeY = prop.ShapeSize
        End If
        range.Xmax = range.RangeX / 2
        range.Xmin = -range.RangeX / 2
        range.Ymax = range.RangeY / 2
        range.Ymin = -range.RangeY / 2
        Return True
    End Function

    ''' <summary>
    ''' Clears dwg to white and draws one sample KP flag. A tick of length Offset rises from the
    ''' bottom of SymbRange at x = 0, and the shape and a sample number are centred RefH above that
    ''' bottom. The sample is 12.345678 rounded to prop.Decimals, e.g. 12.35 with 2 decimals.
    ''' </summary>
    Public Function DrawSymb(ByRef dwg As Graphics, ByVal SymbRange As DataRange, ByVal ViewRange As DataRange, _
                             ByVal mpp As Double, ByVal prop As KPprop) As Boolean
        Dim MyBrush As SolidBrush = New SolidBrush(KPcolor(prop.Color))
        Dim MyPen As New Pen(MyBrush, 1)
        Dim stringa As String
        Dim sfont As Font
        sfont = New Font(prop.FontName, CSng(prop.FontSize / mpp))
        stringa = FormatNumber(12.345678, prop.Decimals)
        Dim StrSize As SizeF
        Dim adfAngle As Double
        Dim PlotLoc As PointF, PlotTarget As PointF
        Dim ThisPoint As RoutePointInfo

        dwg.Clear(Color.White)
        ThisPoint.X = 0
        ThisPoint.Y = -SymbRange.RangeY / 2

        'draw direction line KP flag
        PlotLoc.X = CInt((ThisPoint.X - ViewRange.Xmin) / mpp)
        ' Adding Offset to the world y moves the tick's end upward on screen, because the pixel
        ' mapping flips y.
        PlotLoc.Y = CInt(-(ThisPoint.Y - ViewRange.Ymax) / mpp)
        PlotTarget.X = CInt((ThisPoint.X - ViewRange.Xmin) / mpp)
        PlotTarget.Y = CInt(-(ThisPoint.Y + prop.Offset - ViewRange.Ymax) / mpp)
        dwg.DrawLine(MyPen, PlotLoc, PlotTarget)

        Dim RefH As Double

        ' Rotation picks the turn for text and shape and the distance RefH from the tick base to
        ' the shape centre. At π/2 and 3π/2 the shape lies on its side, so half its width, not its
        ' height, is added to Offset. A Rotation outside the four exact values leaves adfAngle and
        ' RefH at 0, so the shape sits unrotated on the tick base.
        Select Case prop.Rotation
            Case 0 'no rotation
                adfAngle = 0
                RefH = prop.Offset + prop.ShapeHeight / 2
            Case Math.PI / 2 'rotate 90 deg
                ' RotateTransform turns clockwise on screen for positive degrees, so 3π/2 (270°)
                ' here is a quarter turn anticlockwise, while rotation 3π/2 maps to a quarter turn
                ' clockwise.
                adfAngle = 3 / 2 * Math.PI
                RefH = prop.Offset + prop.ShapeWidth / 2
            Case Math.PI
                adfAngle = Math.PI
                RefH = prop.Offset + prop.ShapeHeight / 2
            Case Math.PI / 2 * 3
                adfAngle = Math.PI / 2
                RefH = prop.Offset + prop.ShapeWidth / 2
        End Select

        ThisPoint.Y = ThisPoint.Y + RefH
        PlotLoc.X = CInt((ThisPoint.X - ViewRange.Xmin) / mpp)
        PlotLoc.Y = CInt((-(ThisPoint.Y - ViewRange.Ymax)) / mpp)
        ' The origin moves to the shape centre and is rotated, so text and outline are drawn
        ' around (0, 0). The text is shifted by half its measured size to centre it there.
        dwg.TranslateTransform(PlotLoc.X, PlotLoc.Y)
        dwg.RotateTransform(CSng(RadDeg(adfAngle)))

        StrSize = dwg.MeasureString(stringa, sfont)
        dwg.DrawString(stringa, sfont, MyBrush, CInt(-StrSize.Width / 2), CInt(-StrSize.Height / 2))

        Dim lo, ro As Integer
        ' ro and lo are half the shape width and height in pixels; ShapeWidth 20 at mpp 0.5 gives
        ' ro = 20. The ellipse uses the full sizes; the diamond and square use the halves as
        ' corner offsets.
        ro = CInt((prop.ShapeWidth / 2) / mpp)
        lo = CInt((prop.ShapeHeight / 2) / mpp)
        Select Case prop.ShapeType
            Case FlagType.Ellipse
                dwg.DrawEllipse(MyPen, -ro, -lo, CInt(prop.ShapeWidth / mpp), CInt(prop.ShapeHeight / mpp))
            Case FlagType.Diamond
                dwg.DrawLine(MyPen, -ro, 0, 0, lo)
                dwg.DrawLine(MyPen, 0, lo, ro, 0)
                dwg.DrawLine(MyPen, ro, 0, 0, -lo)
                dwg.DrawLine(MyPen, 0, -lo, -ro, 0)
            Case FlagType.Square
                dwg.DrawLine(MyPen, -ro, lo, ro, lo)
                dwg.DrawLine(MyPen, ro, lo, ro, -lo)
                dwg.DrawLine(MyPen, ro, -lo, -ro, -lo)
                dwg.DrawLine(MyPen, -ro, -lo, -ro, lo)
        End Select
        ' The transform is reset so dwg is back in plain pixel space for the caller.
        dwg.ResetTransform()

        Return True
    End Function

    ''' <summary>
    ''' Clears dwg and draws a sample turning-point mark with the TPlabel text that UpdateSymbRange
    ''' built. BasePoint.X is set half a ShapeSize in from the box's left bound: RangeX 67 and
    ''' ShapeSize 10 give 5 − 33.5 = −28.5. The label starts at the mark's LabelPoint, raised by
    ''' 3.5, 1.5 or 0.5 font sizes for the datum, grid-only and name-only forms.
    ''' </summary>
    Public Function DrawSymb(ByRef dwg As Graphics, ByVal SymbRange As DataRange, ByVal ViewRange As DataRange, _
                             ByVal mpp As Double, ByVal prop As RTEprop, ByVal TPlabel As String, _
                             ByVal IsProjAvail As Boolean) As Boolean
        Dim MyBrushV As SolidBrush = New SolidBrush(KPcolor(prop.TPColor))
        Dim MyPen As New Pen(MyBrushV, 1)
        Dim sfont As Font
        sfont = New Font(prop.FontName, CSng(prop.FontSize / mpp))
        Dim TextLoc As PointF
        Dim tpVertex As New PointMark

        dwg.Clear(Color.White)
        tpVertex.BasePoint.X = prop.ShapeSize / 2 - SymbRange.RangeX / 2
        tpVertex.BasePoint.Y = 0
        PopulateMark(prop, tpVertex)
        DrawMark(tpVertex, MyPen, dwg, ViewRange, mpp, prop.ShapeType)

        If prop.IsInfoEnable Then
            If IsProjAvail Then
                TextLoc.X = CInt((tpVertex.LabelPoint.X - ViewRange.Xmin) / mpp)
                ' The raise is added in world units before dividing by mpp, giving the same pixel
                ' shift as DrawRoute's TextOffset of FontSize·k / BmpMpP.
                TextLoc.Y = CInt(-(tpVertex.LabelPoint.Y - ViewRange.Ymax + prop.FontSize * 7 / 2) / mpp)
            Else
                TextLoc.X = CInt((tpVertex.LabelPoint.X - ViewRange.Xmin) / mpp)
                TextLoc.Y = CInt(-(tpVertex.LabelPoint.Y - ViewRange.Ymax + prop.FontSize * 3 / 2) / mpp)
            End If
        Else
            TextLoc.X = CInt((tpVertex.LabelPoint.X - ViewRange.Xmin) / mpp)
            TextLoc.Y = CInt(-(tpVertex.LabelPoint.Y - ViewRange.Ymax + prop.FontSize / 2) / mpp)
        End If
        ' This method applies no transform, so the text is placed by its top-left pixel and
        ' nothing needs resetting.
        dwg.DrawString(TPlabel, sfont, MyBrushV, TextLoc)
        Return True
    End Function

    ''' <summary>
    ''' Draws a KP flag every prop.Interval entries of KPlist, then one at the last index maxKP.
    ''' Each label is the entry index divided by 1000, so index 2500 at 3 decimals shows 2.500. A
    ''' flag is a tick of length Offset perpendicular to the local direction, plus a shape and the
    ''' number centred RefH along it. maxKP must be the last valid index, as the callers pass Count
    ''' − 1.
    ''' </summary>
    Public Function DrawKPflags(ByRef dwg As Graphics, ByVal mpp As Double, ByVal Vrange As DataRange, _
                                ByVal KPlist() As RoutePointInfo, ByVal maxKP As Integer, ByVal prop As KPprop) As Boolean

        Dim MyBrush As SolidBrush = New SolidBrush(KPcolor(prop.Color))
        Dim AngleFlagRad As Double
        Dim stringa As String
        Dim MyPen As New Pen(MyBrush, 1)
        Dim IpKps(1) As RoutePointInfo
        Dim NewKPflag As RoutePointInfo
        Dim sfont As Font = New Font(prop.FontName, CSng(prop.FontSize / mpp))
        Dim StrSize As SizeF
        Dim TextRot As Double
        Dim Plocation As PointF, Ptarget As PointF
        Dim RefH As Double, ShapeSizeRX As Integer, ShapeSizeRY As Integer
        ' The half shape sizes in pixels are computed once, because mpp and prop are the same for
        ' every flag.
        ShapeSizeRX = CInt((prop.ShapeWidth / 2) / mpp)
        ShapeSizeRY = CInt((prop.ShapeHeight / 2) / mpp)

        ' With maxKP 2350 and Interval 1000, the loop draws flags at 0, 1000 and 2000, and the
        ' flag at 2350 comes after the loop. Stopping at maxKP − 1 keeps Ic + 1 within the list.
        ' Interval must be positive for the loop to advance.
        For Ic As Integer = 0 To maxKP - 1 Step prop.Interval

            'draw direction line KP flag
            AngleFlagRad = EMath.CalcHeading(KPlist(Ic), KPlist(Ic + 1)) + Math.PI / 2
            ' The flag points along the heading from this entry to the next plus π/2. prop.Side
            ' turns it by π to the other side of the route.
            If prop.Side Then AngleFlagRad = AngleFit2pi(AngleFlagRad - Math.PI, True)
            IpKps(0).X = KPlist(Ic).X
            IpKps(0).Y = KPlist(Ic).Y
            ' IpKps(1), the far end of the tick, comes from EMath.RangeBearing with the KP point,
            ' Offset and the flag angle.
            IpKps(1) = EMath.RangeBearing(IpKps(0), prop.Offset, AngleFlagRad, True)
            Plocation.X = CSng((IpKps(0).X - Vrange.Xmin) / mpp)
            Plocation.Y = CSng(-(IpKps(0).Y - Vrange.Ymax) / mpp)
            Ptarget.X = CSng((IpKps(1).X - Vrange.Xmin) / mpp)
            Ptarget.Y = CSng(-(IpKps(1).Y - Vrange.Ymax) / mpp)
            dwg.DrawLine(MyPen, Plocation, Ptarget)

            stringa = FormatNumber(Ic / 1000, prop.Decimals, TriState.True, TriState.False, TriState.False)
            ' TextRot turns the flag direction into the angle for RotateTransform. At rotation 0
            ' it is π/2 − AngleFlagRad, and each further quarter turn of prop.Rotation subtracts
            ' π/2, modulo 2π. RefH is Offset plus half the shape's extent along the tick, using
            ' width instead of height at π/2 and 3π/2. Unmatched Rotation values keep the previous
            ' flag's TextRot and RefH, or 0 on the first flag.
            Select Case prop.Rotation
                Case 0 'no rotation
                    TextRot = AngleFit2pi(Math.PI / 2 - AngleFlagRad, True)
                    RefH = prop.Offset + prop.ShapeHeight / 2
                Case Math.PI / 2 'rotate 90 deg
                    TextRot = AngleFit2pi(-AngleFlagRad, True)
                    RefH = prop.Offset + prop.ShapeWidth / 2
                Case Math.PI
                    TextRot = AngleFit2pi(-AngleFlagRad - Math.PI / 2, True)
                    RefH = prop.Offset + prop.ShapeHeight / 2
                Case Math.PI / 2 * 3
                    TextRot = AngleFit2pi(-AngleFlagRad + Math.PI, True)
                    RefH = prop.Offset + prop.ShapeWidth / 2
            End Select
            ' NewKPflag, the shape centre, lies RefH out along the flag direction, which is half
            ' the shape's extent past the tick's end.
            NewKPflag = EMath.RangeBearing(IpKps(0), RefH, AngleFlagRad, True)
            Plocation.X = CInt((NewKPflag.X - Vrange.Xmin) / mpp)
            Plocation.Y = CInt(-(NewKPflag.Y - Vrange.Ymax) / mpp)
            dwg.TranslateTransform(Plocation.X, Plocation.Y)
            dwg.RotateTransform(CSng(RadDeg(TextRot)))
            ' The label is skipped when the scaled font is 1 or less, but the shape is still
            ' drawn.
            If sfont.Size > 1 Then
                StrSize = dwg.MeasureString(stringa, sfont)
                dwg.DrawString(stringa, sfont, MyBrush, CInt(-StrSize.Width / 2), CInt(-StrSize.Height / 2))
            End If

            ' Shapes are drawn around (0, 0) in the rotated frame: an ellipse in a 2·RX by 2·RY
            ' box, a diamond through the four axis points, or a square through the four corners.
            ' Any other ShapeType leaves only the tick and label.
            Select Case prop.ShapeType
                Case FlagType.Ellipse
                    dwg.DrawEllipse(MyPen, -ShapeSizeRX, -ShapeSizeRY, ShapeSizeRX * 2, ShapeSizeRY * 2)
                Case FlagType.Diamond
                    dwg.DrawLine(MyPen, -ShapeSizeRX, 0, 0, ShapeSizeRY)
                    dwg.DrawLine(MyPen, 0, ShapeSizeRY, ShapeSizeRX, 0)
                    dwg.DrawLine(MyPen, ShapeSizeRX, 0, 0, -ShapeSizeRY)
                    dwg.DrawLine(MyPen, 0, -ShapeSizeRY, -ShapeSizeRX, 0)
                Case FlagType.Square
                    dwg.DrawLine(MyPen, -ShapeSizeRX, ShapeSizeRY, ShapeSizeRX, ShapeSizeRY)
                    dwg.DrawLine(MyPen, ShapeSizeRX, ShapeSizeRY, ShapeSizeRX, -ShapeSizeRY)
                    dwg.DrawLine(MyPen, ShapeSizeRX, -ShapeSizeRY, -ShapeSizeRX, -ShapeSizeRY)
                    dwg.DrawLine(MyPen, -ShapeSizeRX, -ShapeSizeRY, -ShapeSizeRX, ShapeSizeRY)
            End Select
            ' The transform is reset before the next flag, whose position is computed in
            ' untransformed pixels.
            dwg.ResetTransform()
        Next

        'for final KP
        AngleFlagRad = AngleFit2pi(EMath.CalcHeading(KPlist(maxKP - 1), KPlist(maxKP)) + Math.PI / 2, True)
        ' The final KP always gets a flag, whatever the interval. With no next entry, its
        ' direction comes from the step between maxKP − 1 and maxKP.
        If prop.Side Then AngleFlagRad = AngleFit2pi(AngleFlagRad - Math.PI, True)
        IpKps(0).X = KPlist(maxKP).X
        IpKps(0).Y = KPlist(maxKP).Y
        IpKps(1) = EMath.RangeBearing(IpKps(0), prop.Offset, AngleFlagRad, True)
        Plocation.X = CInt((IpKps(0).X - Vrange.Xmin) / mpp)
        Plocation.Y = CInt(-(IpKps(0).Y - Vrange.Ymax) / mpp)
        Ptarget.X = CInt((IpKps(1).X - Vrange.Xmin) / mpp)
        Ptarget.Y = CInt(-(IpKps(1).Y - Vrange.Ymax) / mpp)
        dwg.DrawLine(MyPen, Plocation, Ptarget)

        ' Its label is maxKP / 1000, so 2350 shows 2.350 at 3 decimals. The remaining steps repeat
        ' the loop body for this one point.
        stringa = FormatNumber(maxKP / 1000, prop.Decimals, TriState.True, TriState.False, TriState.False)
        Select Case prop.Rotation
            Case 0 'no rotation
                TextRot = AngleFit2pi(Math.PI / 2 - AngleFlagRad, True)
                RefH = prop.Offset + prop.ShapeHeight / 2
            Case Math.PI / 2 'rotate 90 deg
                TextRot = AngleFit2pi(-AngleFlagRad, True)
                RefH = prop.Offset + prop.ShapeWidth / 2
            Case Math.PI
                TextRot = AngleFit2pi(-AngleFlagRad - Math.PI / 2, True)
                RefH = prop.Offset + prop.ShapeHeight / 2
            Case Math.PI / 2 * 3
                TextRot = AngleFit2pi(-AngleFlagRad + Math.PI, True)
                RefH = prop.Offset + prop.ShapeWidth / 2
        End Select
        NewKPflag = EMath.RangeBearing(IpKps(0), RefH, AngleFlagRad, True)
        Plocation.X = CInt((NewKPflag.X - Vrange.Xmin) / mpp)
        Plocation.Y = CInt((-(NewKPflag.Y - Vrange.Ymax)) / mpp)
        dwg.TranslateTransform(Plocation.X, Plocation.Y)
        dwg.RotateTransform(CSng(RadDeg(TextRot)))
        If sfont.Size > 1 Then
            StrSize = dwg.MeasureString(stringa, sfont)
            dwg.DrawString(stringa, sfont, MyBrush, CInt(-StrSize.Width / 2), CInt(-StrSize.Height / 2))
        End If

        Select Case prop.ShapeType
            Case FlagType.Ellipse
                dwg.DrawEllipse(MyPen, -ShapeSizeRX, -ShapeSizeRY, ShapeSizeRX * 2, ShapeSizeRY * 2)
            Case FlagType.Diamond
                dwg.DrawLine(MyPen, -ShapeSizeRX, 0, 0, ShapeSizeRY)
                dwg.DrawLine(MyPen, 0, ShapeSizeRY, ShapeSizeRX, 0)
                dwg.DrawLine(MyPen, ShapeSizeRX, 0, 0, -ShapeSizeRY)
                dwg.DrawLine(MyPen, 0, -ShapeSizeRY, -ShapeSizeRX, 0)
            Case FlagType.Square
                dwg.DrawLine(MyPen, -ShapeSizeRX, ShapeSizeRY, ShapeSizeRX, ShapeSizeRY)
                dwg.DrawLine(MyPen, ShapeSizeRX, ShapeSizeRY, ShapeSizeRX, -ShapeSizeRY)
                dwg.DrawLine(MyPen, ShapeSizeRX, -ShapeSizeRY, -ShapeSizeRX, -ShapeSizeRY)
                dwg.DrawLine(MyPen, -ShapeSizeRX, -ShapeSizeRY, -ShapeSizeRX, ShapeSizeRY)
        End Select
        dwg.ResetTransform()
        Return True
    End Function
    'end preview symbols section

End Module
