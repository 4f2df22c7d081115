Imports jaktools

''' <summary>
''' Content of a *.rpcfg settings file: the four KP symbol sets and the route set.
''' </summary>
Public Class RouteConfig
    Public GridForward, GridReverse, EllForward, EllReverse As KPprop
    Public TurnPoints As RTEprop
End Class

''' <summary>
''' Settings files, symbol geometry for marks and flags, and the rows of the listing grid.
''' </summary>
Module OtherFunctions

    ''' <summary>
    ''' Reads a settings file. A missing or unreadable file returns False and leaves the sets as
    ''' they were.
    ''' </summary>
    Public Function LoadConf(ByVal FileName As String, ByRef GF As KPprop, ByRef GR As KPprop, ByRef EF As KPprop, _
                             ByRef ER As KPprop, ByRef TP As RTEprop) As Boolean
        Dim cfg As RouteConfig
        Try
            Using rd As New IO.StreamReader(FileName)
                cfg = CType(New Xml.Serialization.XmlSerializer(GetType(RouteConfig)).Deserialize(rd), RouteConfig)
            End Using
        Catch ex As Exception
            Return False
        End Try
        GF = cfg.GridForward
        GR = cfg.GridReverse
        EF = cfg.EllForward
        ER = cfg.EllReverse
        TP = cfg.TurnPoints
        Return True
    End Function

    ''' <summary>
    ''' Writes a settings file. Doubles are written so that they read back exactly.
    ''' </summary>
    Public Function SaveConf(ByVal FileName As String, ByVal GF As KPprop, ByVal GR As KPprop, ByVal EF As KPprop, _
                             ByVal ER As KPprop, ByVal TP As RTEprop) As Boolean
        Dim cfg As New RouteConfig With {.GridForward = GF, .GridReverse = GR, .EllForward = EF, .EllReverse = ER, .TurnPoints = TP}
        Using wr As New IO.StreamWriter(FileName)
            Call New Xml.Serialization.XmlSerializer(GetType(RouteConfig)).Serialize(wr, cfg)
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Copies the KP controls of frmProp into the set. Combo items are matched by their text,
    ''' since their order differs from the enums'.
    ''' </summary>
    Public Sub UpdateProp(ByRef prop As KPprop, ByVal frm As frmProp)
        prop.Interval = CInt(frm.tbInterval.Text)
        prop.Offset = CDbl(frm.tbOffset.Text)
        If frm.cbFontName.SelectedIndex >= 0 Then prop.FontName = frm.cbFontName.Text
        prop.FontSize = CDbl(frm.tbFontSize.Text)
        prop.ShapeType = CType([Enum].Parse(GetType(FlagType), frm.cbShapeType.Text), FlagType)
        prop.ShapeWidth = CDbl(frm.tbShapeWidth.Text)
        prop.ShapeHeight = CDbl(frm.tbShapeHeight.Text)
        prop.Side = (frm.cbDrawSide.SelectedIndex = 0)
        prop.Rotation = frm.cbRotation.SelectedIndex * Math.PI / 2
        prop.Decimals = frm.cbDecimals.SelectedIndex
        prop.Color = CType([Enum].Parse(GetType(ColorNames), frm.cbColor.Text), ColorNames)
    End Sub

    ''' <summary>
    ''' Copies the turning point and route controls of frmProp into the set.
    ''' </summary>
    Public Sub UpdateProp(ByRef prop As RTEprop, ByVal frm As frmProp)
        If frm.cbFontName1.SelectedIndex >= 0 Then prop.FontName = frm.cbFontName1.Text
        prop.FontSize = CDbl(frm.tbFontSize1.Text)
        prop.ShapeType = CType([Enum].Parse(GetType(MarkType), frm.cbShapeType1.Text), MarkType)
        prop.ShapeSize = CDbl(frm.tbShapeSize.Text)
        prop.IsShapeAlign = (frm.cbShapeAlign.SelectedIndex = 0)
        prop.TPColor = CType([Enum].Parse(GetType(ColorNames), frm.cbTPcolor.Text), ColorNames)
        prop.IsCenterEnable = frm.cbCenterEnable.Checked
        prop.IsInfoEnable = frm.cbInfoEnable.Checked
        prop.InfoGdec = frm.cbGridDec.SelectedIndex
        prop.InfoEdec = frm.cbDMSdec.SelectedIndex
        prop.InfoEformat = CType(frm.cbDMSformat.SelectedIndex, Formattings.DmsFormat)
        prop.InfoEsign = CType(frm.cbDMSsign.SelectedIndex, Formattings.DmsSign)
        prop.RteColor = CType([Enum].Parse(GetType(ColorNames), frm.cbRteColor.Text), ColorNames)
    End Sub

    ''' <summary>
    ''' The point u along heading hdg and v to its left, from base.
    ''' </summary>
    Private Function Offset(ByVal base As RoutePointInfo, ByVal hdg As Double, ByVal u As Double, ByVal v As Double) As Point3D
        Dim p As Point3D
        p.X = base.X + u * Math.Cos(hdg) - v * Math.Sin(hdg)
        p.Y = base.Y + u * Math.Sin(hdg) + v * Math.Cos(hdg)
        Return p
    End Function

    ''' <summary>
    ''' Fills the points of a turning point mark around BasePoint, turned by MarkHeading, as
    ''' DrawMark and the DGN export join them. P7 and LabelPoint are where the label starts.
    ''' </summary>
    Public Sub PopulateMark(ByVal prop As RTEprop, ByRef mark As PointMark)
        Dim s As Double = prop.ShapeSize / 2
        Dim h As Double = mark.MarkHeading
        Dim b As RoutePointInfo = mark.BasePoint
        Select Case prop.ShapeType
            Case MarkType.Triangle
                ' Vertices P1 (ahead) to P3; P4 to P6 lie opposite P2, P3 and P1 through the centre.
                mark.P1 = Offset(b, h, 0, s)
                mark.P2 = Offset(b, h, -s * Math.Cos(Math.PI / 6), -s / 2)
                mark.P3 = Offset(b, h, s * Math.Cos(Math.PI / 6), -s / 2)
                mark.P4 = Offset(b, h, s * Math.Cos(Math.PI / 6), s / 2)
                mark.P5 = Offset(b, h, -s * Math.Cos(Math.PI / 6), s / 2)
                mark.P6 = Offset(b, h, 0, -s)
            Case MarkType.Square
                ' Corners P1, P2, P4, P3 in turn; P5-P9 and P6-P8 cross the middle.
                mark.P1 = Offset(b, h, -s, s)
                mark.P2 = Offset(b, h, s, s)
                mark.P3 = Offset(b, h, -s, -s)
                mark.P4 = Offset(b, h, s, -s)
                mark.P5 = Offset(b, h, -s, 0)
                mark.P9 = Offset(b, h, s, 0)
                mark.P6 = Offset(b, h, 0, s)
                mark.P8 = Offset(b, h, 0, -s)
            Case Else
                ' Cross P1-P3 and P2-P4; P5 and P6 end the ellipse axes, P8 and P9 bound the circle.
                mark.P1 = Offset(b, h, -s, 0)
                mark.P3 = Offset(b, h, s, 0)
                mark.P2 = Offset(b, h, 0, s)
                mark.P4 = Offset(b, h, 0, -s)
                mark.P5 = mark.P3
                mark.P6 = mark.P2
                mark.P8 = Offset(b, 0, -s, s)
                mark.P9 = Offset(b, 0, s, -s)
        End Select
        mark.P7 = Offset(b, h, s + prop.FontSize / 2, 0)
        mark.LabelPoint = mark.P7
    End Sub

    ''' <summary>
    ''' Fills a KP flag from BasePoint1, FlagHeading and LabelHeading: the staff to BasePoint2, the
    ''' label centre and the shape around it, as DrawKPflags draws them.
    ''' </summary>
    Public Sub PopulateFlag(ByVal prop As KPprop, ByRef flag As KPFlag)
        Dim b As RoutePointInfo
        b.X = flag.BasePoint1.X
        b.Y = flag.BasePoint1.Y
        Dim w As Double = prop.ShapeWidth / 2, hh As Double = prop.ShapeHeight / 2
        Dim RefH As Double = prop.Offset + hh
        If prop.Rotation = Math.PI / 2 Or prop.Rotation = Math.PI / 2 * 3 Then RefH = prop.Offset + w
        flag.BasePoint2 = Offset(b, flag.FlagHeading, prop.Offset, 0)
        flag.LabelPoint = Offset(b, flag.FlagHeading, RefH, 0)
        b.X = flag.LabelPoint.X
        b.Y = flag.LabelPoint.Y
        If prop.ShapeType = FlagType.Square Then
            flag.ShapePoint1 = Offset(b, flag.LabelHeading, -w, hh)
            flag.ShapePoint2 = Offset(b, flag.LabelHeading, w, hh)
            flag.ShapePoint3 = Offset(b, flag.LabelHeading, w, -hh)
            flag.ShapePoint4 = Offset(b, flag.LabelHeading, -w, -hh)
        Else
            ' A diamond's corners; for an ellipse ShapePoint1 and ShapePoint2 end its axes.
            flag.ShapePoint1 = Offset(b, flag.LabelHeading, w, 0)
            flag.ShapePoint2 = Offset(b, flag.LabelHeading, 0, hh)
            flag.ShapePoint3 = Offset(b, flag.LabelHeading, -w, 0)
            flag.ShapePoint4 = Offset(b, flag.LabelHeading, 0, -hh)
        End If
    End Sub

    ''' <summary>
    ''' Mean of an incoming and an outgoing heading, half way along the turn from one to the other,
    ''' so 7π/4 and π/4 give 0 rather than π.
    ''' </summary>
    Public Function MeanHeading(ByVal Incoming As Double, ByVal Outgoing As Double) As Double
        Return Incoming + (EMath.AngleFit2pi(Outgoing - Incoming + Math.PI, True) - Math.PI) / 2
    End Function

    ''' <summary>
    ''' Text angle of a KP label, counter-clockwise from east: level across a flag at π/2 with no
    ''' rotation, as DrawKPflags turns it.
    ''' </summary>
    Public Function LabelHdg(ByVal Rotation As Double, ByVal FlagHeading As Double) As Double
        Return EMath.AngleFit2pi(FlagHeading - Math.PI / 2 + Rotation, True)
    End Function

    Public Function RoutePoint2Point3D(ByVal point As RoutePointInfo) As Point3D
        Dim p As Point3D
        p.X = point.X
        p.Y = point.Y
        Return p
    End Function

    ''' <summary>
    ''' Lists the turning points of the route, one row each, with the segment that starts there.
    ''' </summary>
    Public Sub UpdateList(ByVal grid As DataGridView, ByVal Segments() As RouteSegment, ByVal fmt As ExportFormats)
        grid.Rows.Clear()
        For i As Integer = 0 To Segments.Length
            If i < Segments.Length Then
                With Segments(i)
                    Dim az As Double = EMath.AngleFit2pi(Math.PI / 2 - EMath.CalcHeading(.StartPoint, .EndPoint), True)
                    grid.Rows.Add(ListRow("TP" & Format(i, "00"), .StartPoint, fmt, If(.IsLine, "Line", "Arc"), _
                                          If(.IsLine, "", FormatNumber(.Radious, fmt.MetricDecimals, TriState.True, TriState.False, TriState.False)), _
                                          If(.IsLine, "", If(.IsBendLeft, "LEFT", "RIGHT")), az, .Length, .EndPoint.EllFKP - .StartPoint.EllFKP))
                End With
            Else
                grid.Rows.Add(ListRow("TP" & Format(i, "00"), Segments(i - 1).EndPoint, fmt, "", "", "", -1, -1, 0))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lists every KPInterval-th point of a KP list and its last point, with the azimuth and
    ''' length to the next point listed.
    ''' </summary>
    Public Sub UpdateList(ByVal grid As DataGridView, ByVal KPs() As RoutePointInfo, ByVal fmt As ExportFormats)
        grid.Rows.Clear()
        Dim last As Integer = KPs.Length - 1
        Dim i As Integer = 0
        Do
            Dim nx As Integer = Math.Min(i + fmt.KPInterval, last)
            If i = last Then
                grid.Rows.Add(ListRow("KP" & i, KPs(i), fmt, "", "", "", -1, -1, 0))
                Exit Do
            End If
            grid.Rows.Add(ListRow("KP" & i, KPs(i), fmt, "", "", "", _
                                  EMath.AngleFit2pi(Math.PI / 2 - EMath.CalcHeading(KPs(i), KPs(nx)), True), _
                                  EMath.Distance(KPs(i), KPs(nx)), KPs(nx).EllFKP - KPs(i).EllFKP))
            i = nx
        Loop
    End Sub

    ''' <summary>
    ''' The 15 cells of a listing row; an azimuth or length below 0 leaves those cells empty.
    ''' </summary>
    Private Function ListRow(ByVal id As String, ByVal p As RoutePointInfo, ByVal fmt As ExportFormats, ByVal segType As String, _
                             ByVal bendRad As String, ByVal bendDir As String, ByVal az As Double, ByVal length As Double, _
                             ByVal ellLen As Double) As Object()
        Dim m As Integer = fmt.MetricDecimals, k As Integer = fmt.KPDecimals
        Return New Object() {id, FormatNumber(p.X, m, TriState.True, TriState.False, TriState.False), _
            FormatNumber(p.Y, m, TriState.True, TriState.False, TriState.False), _
            Formattings.FormatDMS(p.Lon, fmt.AngleFormat, fmt.AngleSign, fmt.AngleDecimals), _
            Formattings.FormatDMS(p.Lat, fmt.AngleFormat, fmt.AngleSign, fmt.AngleDecimals, True), _
            FormatNumber(p.FKP / 1000, k, TriState.True, TriState.False, TriState.False), _
            FormatNumber(p.RKP / 1000, k, TriState.True, TriState.False, TriState.False), _
            FormatNumber(p.EllFKP / 1000, k, TriState.True, TriState.False, TriState.False), _
            FormatNumber(p.EllRKP / 1000, k, TriState.True, TriState.False, TriState.False), _
            segType, bendRad, bendDir, _
            If(az < 0, "", Formattings.FormatDMS(az, fmt.AngleFormat, Formattings.DmsSign.PlusMinus, fmt.AngleDecimals)), _
            If(length < 0, "", FormatNumber(length, m, TriState.True, TriState.False, TriState.False)), _
            If(length < 0, "", FormatNumber(ellLen, m, TriState.True, TriState.False, TriState.False))}
    End Function

End Module
