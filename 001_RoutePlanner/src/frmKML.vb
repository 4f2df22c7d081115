' Writes the active route and four point series held in public fields (GFKP, GRKP, EFKP, ERKP) to
' a KML file, with a BackgroundWorker building the XML while a progress bar advances. The caller
' fills the fields, Load takes the segment count, and Shown starts the worker. DoWork builds one
' style per layer, then a Route folder holding the route points and the route line, then one
' folder per series, and saves to the path in LbKmlFile. Each coordinate goes from the Ellips
' datum through ConvParam to WGS 84 before it is written as decimal degrees. RunWorkerCompleted
' sets the dialog result that FormClosing waits for, then closes the form.
Imports jaktools

Public Class frmKML
    ''' <summary>
    ''' Ellips and ConvParam describe the datum the points are stored in and the shift applied to
    ''' them. DoWork reads both for every point, so the caller must set them before the form is
    ''' shown.
    ''' </summary>
    Public ProjParam As Projection, Ellips As Ellipsoid, ConvParam As DatumShift
    ''' <summary>
    ''' MaxGKP is the last index read from GFKP and GRKP, and MaxEKP the last index read from EFKP
    ''' and ERKP. Both bounds are inclusive, so each array needs at least Max + 1 elements.
    ''' IndexPoint is filled from the route in Load.
    ''' </summary>
    Public MaxGKP As Integer, MaxEKP As Integer, IndexPoint As Integer
    Public tick As Integer, maxTick As Integer
    ''' <summary>
    ''' Each element supplies a Lon and a Lat in the Ellips datum. DoWork reads elements by index,
    ''' from 0 up to and including the matching Max value.
    ''' </summary>
    Public GFKP() As jaktools.RoutePointInfo
    Public GRKP() As jaktools.RoutePointInfo
    Public EFKP() As jaktools.RoutePointInfo
    Public ERKP() As jaktools.RoutePointInfo
    ''' <summary>
    ''' Each set gives a Color for its layer's style and an Interval that DoWork uses as the For
    ''' step over its series. Interval must therefore be at least 1 for that loop to advance.
    ''' </summary>
    Public GFKPprop As KPprop
    Public GRKPprop As KPprop
    Public EFKPprop As KPprop
    Public ERKPprop As KPprop
    ''' <summary>
    ''' TPColor colours the route point icons and RteColor colours the route line.
    ''' </summary>
    Public TPprop As RTEprop
    ''' <summary>
    ''' Must be set before the form loads, because Load reads its SegmentCount and DoWork reads its
    ''' Segments.
    ''' </summary>
    Public ActRte As jaktools.Class_Route
    
    ''' <summary>
    ''' Closing is refused until DialogResult is OK or Abort, and only RunWorkerCompleted sets
    ''' them, so the window cannot be closed while the export is running.
    ''' </summary>
    Private Sub frmKML_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.DialogResult = Windows.Forms.DialogResult.OK Or Me.DialogResult = Windows.Forms.DialogResult.Abort Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Runs before Shown. Setting DialogResult to None keeps FormClosing refusing to close until
    ''' the worker sets a result. The bar's Maximum of 100 matches the largest percentage DoWork
    ''' reports.
    ''' </summary>
    Private Sub frmKML_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.MoonStar1
        Me.PgbKml.Maximum = 100
        Me.TopMost = True
        Me.DialogResult = Windows.Forms.DialogResult.None

        Me.Text = "Export to Kml file ..."
        Me.tick = 1
        Me.maxTick = 8

        ' DoWork writes one TP per segment start plus one for the last segment's end. It reads
        ' Segments(IndexPoint - 1), so the route needs at least one segment.
        Me.IndexPoint = Me.ActRte.SegmentCount
    End Sub

    ''' <summary>
    ''' Starting the worker here rather than in Load lets the form and its empty bar be painted
    ''' before the export begins. The Update calls force that paint at once.
    ''' </summary>
    Private Sub frmKML_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Me.Update()

        Me.tick = 1
        Me.PgbKml.Value = 0
        Me.Update()
        Me.BgwExport.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' Runs on the worker thread and builds the whole KML tree in memory in a fixed order: styles
    ''' first, then the Route folder, then the four series folders. The file is written in one call
    ''' at the end, so nothing is saved if a step before that call throws. The exception then
    ''' reaches RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub BgwExport_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgwExport.DoWork
        Dim fileName As String = Me.LbKmlFile.Text
        Dim ColorName As String, GfkpColor As String, GrkpColor As String, EfkpColor As String, ErkpColor As String
        Dim pt As Integer

        Dim Pgeo As Point3D, Pxyz As Point3D, Pxyzt As Point3D
        Dim Wgs84 As New Ellipsoid ' the default ellipsoid is WGS 84
        ' Coordinates always take a point as decimal separator, since a comma separates them.
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Dim doc As XDocument
        Dim DocKml As XElement
        Dim eDocument As XElement
        Dim eStyle As XElement, eStyleIconTP As XElement
        Dim eStyleLineRte As XElement
        Dim eStyleLineGFKP As XElement, eStyleIconGFKP As XElement, eStyleLabelGFKP As XElement
        Dim eStyleLineGRKP As XElement, eStyleIconGRKP As XElement, eStyleLabelGRKP As XElement
        Dim eStyleLineEFKP As XElement, eStyleIconEFKP As XElement, eStyleLabelEFKP As XElement
        Dim eStyleLineERKP As XElement, eStyleIconERKP As XElement, eStyleLabelERKP As XElement


        ' Colours are turned into KML hex strings once, before any loop, and each string is then
        ' shared by the icon, label and line of its layer.
        ColorName = WebColor(Me.TPprop.TPColor)
        Dim ColorNameRte As String = WebColor(Me.TPprop.RteColor)

        GfkpColor = WebColor(Me.GFKPprop.Color)
        GrkpColor = WebColor(Me.GRKPprop.Color)
        EfkpColor = WebColor(Me.EFKPprop.Color)
        ErkpColor = WebColor(Me.ERKPprop.Color)

        'DocKml
        doc = New XDocument()

        ' The kml root is attached to doc only after the whole Document has been filled.
        DocKml = New XElement("kml")


        eDocument = New XElement("Document")
        eDocument.Add(New XElement("name", "RoutePlanner"))

        ' Placemarks refer to a style through a styleUrl made of # followed by the style's id. The
        ' ids set here and the styleUrl texts below must therefore match exactly.
        eStyle = New XElement("Style")
        eStyle.SetAttributeValue("id", "Points")

        eStyleIconTP = New XElement("IconStyle")
        eStyleIconTP.Add(New XElement("scale", "1.0"))
        eStyleIconTP.Add(New XElement("color", ColorName))
        eStyleIconTP.Add(New XElement("Icon", New XElement("href", "http://maps.google.com/mapfiles/kml/shapes/placemark_square.png")))

        eStyle.Add(eStyleIconTP)



        ' Only the route line placemark uses this style, and it draws with this LineStyle alone.
        Dim eStyleRte As New XElement("Style")
        eStyleRte.SetAttributeValue("id", "Route")

        eStyleLineRte = New XElement("LineStyle")
        eStyleLineRte.Add(New XElement("color", ColorNameRte))
        eStyleLineRte.Add(New XElement("width", "2"))

        eStyleRte.Add(eStyleLineRte)

        '   GFKP
        Dim eStyleGFKP As New XElement("Style")
        ' The four series styles are built the same way, each with an icon, a label and a line in
        ' one colour. Only the id and the colour differ between them.
        eStyleGFKP.SetAttributeValue("id", "GFKP")

        eStyleLineGFKP = New XElement("LineStyle")
        eStyleLineGFKP.Add(New XElement("color", GfkpColor))
        eStyleLineGFKP.Add(New XElement("width", "2"))

        eStyleIconGFKP = New XElement("IconStyle")
        ' Series icons are drawn at scale 0.8, smaller than the 1.0 used for route points.
        eStyleIconGFKP.Add(New XElement("scale", "0.8"))
        eStyleIconGFKP.Add(New XElement("color", GfkpColor))
        eStyleIconGFKP.Add(New XElement("Icon", New XElement("href", "http://maps.google.com/mapfiles/kml/shapes/placemark_circle.png")))
        eStyleLabelGFKP = New XElement("LabelStyle")
        eStyleLabelGFKP.Add(New XElement("color", GfkpColor))

        eStyleGFKP.Add(eStyleIconGFKP)
        eStyleGFKP.Add(eStyleLabelGFKP)

        eStyleGFKP.Add(eStyleLineGFKP)

        'GRKP
        Dim eStyleGRKP As New XElement("Style")
        eStyleGRKP.SetAttributeValue("id", "GRKP")

        eStyleLineGRKP = New XElement("LineStyle")
        eStyleLineGRKP.Add(New XElement("color", GrkpColor))
        eStyleLineGRKP.Add(New XElement("width", "2"))

        eStyleIconGRKP = New XElement("IconStyle")
        eStyleIconGRKP.Add(New XElement("scale", "0.8"))
        eStyleIconGRKP.Add(New XElement("color", GrkpColor))
        eStyleIconGRKP.Add(New XElement("Icon", New XElement("href", "http://maps.google.com/mapfiles/kml/shapes/placemark_circle.png")))

        eStyleLabelGRKP = New XElement("LabelStyle")
        eStyleLabelGRKP.Add(New XElement("color", GrkpColor))

        eStyleGRKP.Add(eStyleIconGRKP)
        eStyleGRKP.Add(eStyleLabelGRKP)

        eStyleGRKP.Add(eStyleLineGRKP)

        'EFKP
        Dim eStyleEFKP As New XElement("Style")
        eStyleEFKP.SetAttributeValue("id", "EFKP")

        eStyleLineEFKP = New XElement("LineStyle")
        eStyleLineEFKP.Add(New XElement("color", EfkpColor))
        eStyleLineEFKP.Add(New XElement("width", "2"))

        eStyleIconEFKP = New XElement("IconStyle")
        eStyleIconEFKP.Add(New XElement("scale", "0.8"))
        eStyleIconEFKP.Add(New XElement("color", EfkpColor))
        eStyleIconEFKP.Add(New XElement("Icon", New XElement("href", "http://maps.google.com/mapfiles/kml/shapes/placemark_circle.png")))

        eStyleLabelEFKP = New XElement("LabelStyle")
        eStyleLabelEFKP.Add(New XElement("color", EfkpColor))

        eStyleEFKP.Add(eStyleIconEFKP)
        eStyleEFKP.Add(eStyleLabelEFKP)

        eStyleEFKP.Add(eStyleLineEFKP)

        'ERKP
        Dim eStyleERKP As New XElement("Style")
        eStyleERKP.SetAttributeValue("id", "ERKP")

        eStyleLineERKP = New XElement("LineStyle")
        eStyleLineERKP.Add(New XElement("color", ErkpColor))
        eStyleLineERKP.Add(New XElement("width", "2"))

        eStyleIconERKP = New XElement("IconStyle")
        eStyleIconERKP.Add(New XElement("scale", "0.8"))
        eStyleIconERKP.Add(New XElement("color", ErkpColor))
        eStyleIconERKP.Add(New XElement("Icon", New XElement("href", "http://maps.google.com/mapfiles/kml/shapes/placemark_circle.png")))

        eStyleLabelERKP = New XElement("LabelStyle")
        eStyleLabelERKP.Add(New XElement("color", ErkpColor))

        eStyleERKP.Add(eStyleIconERKP)
        eStyleERKP.Add(eStyleLabelERKP)

        eStyleERKP.Add(eStyleLineERKP)

        ' Styles are appended before any folder, so they come first in the Document, ahead of the
        ' placemarks that refer to them.
        eDocument.Add(eStyle)
        eDocument.Add(eStyleRte)
        eDocument.Add(eStyleGFKP)
        eDocument.Add(eStyleGRKP)
        eDocument.Add(eStyleEFKP)
        eDocument.Add(eStyleERKP)

        ' The values 5, 10, 20, 40, 60, 80 and 100 are fixed milestones reached after each stage,
        ' not counts of points written.
        Me.BgwExport.ReportProgress(5)
        '3. TP
        Dim eFolderTP As New XElement("Folder")
        eFolderTP.Add(New XElement("name", "Route"))

        ' Writes one TP for each segment start. A segment whose IsLine is False also gets a CP at
        ' its CenterPoint and an IP at its Ipoint, right after its TP. With three segments where
        ' only the second is not a line, the order is TP00, TP01, CP01, IP01, TP02.
        For pt = 0 To Me.IndexPoint - 1
            ' Every point goes through the same chain: geographic to XYZ on Ellips, shifted by
            ' ConvParam, then back to geographic on WGS 84.
            Pgeo.X = Me.ActRte.Segments(pt).StartPoint.Lon : Pgeo.Y = Me.ActRte.Segments(pt).StartPoint.Lat : Pgeo.Z = 0.0
            Pxyz = LL2XYZ(Me.Ellips, Pgeo) : Pxyzt = XYZ2XYZ(Me.ConvParam, Pxyz, True)
            Pgeo = XYZ2LL(Wgs84, Pxyzt)

            ' Descendants("Placemark").Last returns the placemark just added, because it is
            ' appended at the end of the folder and holds no placemark of its own. The next lines
            ' fill it in.
            eFolderTP.Add(New XElement("Placemark"))
            ' Format "00" pads the index to at least two digits: 7 gives TP07, and 120 gives
            ' TP120.
            eFolderTP.Descendants("Placemark").Last.Add(New XElement("name", "TP" & Format(pt, "00")))
            eFolderTP.Descendants("Placemark").Last.Add(New XElement("styleUrl", "#Points"))
            ' Coordinates are written longitude first and then latitude, the order KML uses, with
            ' altitude 0. RadDeg is applied to both angles before they are written.
            eFolderTP.Descendants("Placemark").Last.Add(New XElement("Point", New XElement("coordinates", RadDeg(Pgeo.X).ToString(inv) & "," & RadDeg(Pgeo.Y).ToString(inv) & ",0")))

            If Me.ActRte.Segments(pt).IsLine = False Then
                Pgeo.X = Me.ActRte.Segments(pt).CenterPoint.Lon : Pgeo.Y = Me.ActRte.Segments(pt).CenterPoint.Lat : Pgeo.Z = 0.0
                Pxyz = LL2XYZ(Me.Ellips, Pgeo) : Pxyzt = XYZ2XYZ(Me.ConvParam, Pxyz, True)
                Pgeo = XYZ2LL(Wgs84, Pxyzt)

                eFolderTP.Add(New XElement("Placemark"))
                eFolderTP.Descendants("Placemark").Last.Add(New XElement("name", "CP" & Format(pt, "00")))
                eFolderTP.Descendants("Placemark").Last.Add(New XElement("styleUrl", "#Points"))
                eFolderTP.Descendants("Placemark").Last.Add(New XElement("Point", New XElement("coordinates", RadDeg(Pgeo.X).ToString(inv) & "," & RadDeg(Pgeo.Y).ToString(inv) & ",0")))

                Pgeo.X = Me.ActRte.Segments(pt).Ipoint.Lon : Pgeo.Y = Me.ActRte.Segments(pt).Ipoint.Lat : Pgeo.Z = 0.0
                Pxyz = LL2XYZ(Me.Ellips, Pgeo) : Pxyzt = XYZ2XYZ(Me.ConvParam, Pxyz, True)
                Pgeo = XYZ2LL(Wgs84, Pxyzt)

                eFolderTP.Add(New XElement("Placemark"))
                eFolderTP.Descendants("Placemark").Last.Add(New XElement("name", "IP" & Format(pt, "00")))
                eFolderTP.Descendants("Placemark").Last.Add(New XElement("styleUrl", "#Points"))
                eFolderTP.Descendants("Placemark").Last.Add(New XElement("Point", New XElement("coordinates", RadDeg(Pgeo.X).ToString(inv) & "," & RadDeg(Pgeo.Y).ToString(inv) & ",0")))
            End If
        Next pt
        'TP.end
        Pgeo.X = Me.ActRte.Segments(Me.IndexPoint - 1).EndPoint.Lon : Pgeo.Y = Me.ActRte.Segments(Me.IndexPoint - 1).EndPoint.Lat : Pgeo.Z = 0.0
        Pxyz = LL2XYZ(Me.Ellips, Pgeo) : Pxyzt = XYZ2XYZ(Me.ConvParam, Pxyz, True)
        Pgeo = XYZ2LL(Wgs84, Pxyzt)

        eFolderTP.Add(New XElement("Placemark"))
        eFolderTP.Descendants("Placemark").Last.Add(New XElement("name", "TP" & Format(Me.IndexPoint, "00")))
        eFolderTP.Descendants("Placemark").Last.Add(New XElement("styleUrl", "#Points"))
        eFolderTP.Descendants("Placemark").Last.Add(New XElement("Point", New XElement("coordinates", RadDeg(Pgeo.X).ToString(inv) & "," & RadDeg(Pgeo.Y).ToString(inv) & ",0")))

        BgwExport.ReportProgress(10)

        '   4. Folder Route
        Dim ePlacemarkRte As New XElement("Placemark")
        ePlacemarkRte.Add(New XElement("name", "Route"))
        ePlacemarkRte.Add(New XElement("styleUrl", "#Route"))

        Dim eMulti As New XElement("MultiGeometry")
        Dim coordinat As String = ""
        ' The line is cut into several LineStrings at every 1000th point after 0, which also
        ' starts the next piece. With MaxGKP = 2500, the pieces hold points 0 to 1000, 1000 to
        ' 2000 and 2000 to 2500.
        For pt = 0 To Me.MaxGKP
            ' The pt > 0 test stops point 0, for which pt Mod 1000 is also 0, from closing a piece
            ' that holds only that point.
            If (pt Mod 1000 = 0 And pt > 0) Then
                Pgeo.X = Me.GFKP(pt).Lon : Pgeo.Y = Me.GFKP(pt).Lat : Pgeo.Z = 0.0
                Pxyz = LL2XYZ(Me.Ellips, Pgeo) : Pxyzt = XYZ2XYZ(Me.ConvParam, Pxyz, True)
                Pgeo = XYZ2LL(Wgs84, Pxyzt)

                ' The boundary point is appended without a trailing space to close the current
                ' piece. It then starts the next piece, so consecutive LineStrings share that
                ' point and the drawn line has no gap.
                coordinat = coordinat & RadDeg(Pgeo.X).ToString(inv) & "," & RadDeg(Pgeo.Y).ToString(inv) & ",0"
                eMulti.Add(New XElement("LineString", New XElement("coordinates", coordinat)))
                coordinat = RadDeg(Pgeo.X).ToString(inv) & "," & RadDeg(Pgeo.Y).ToString(inv) & ",0 "
            Else
                Pgeo.X = Me.GFKP(pt).Lon : Pgeo.Y = Me.GFKP(pt).Lat : Pgeo.Z = 0.0
                Pxyz = LL2XYZ(Me.Ellips, Pgeo) : Pxyzt = XYZ2XYZ(Me.ConvParam, Pxyz, True)
                Pgeo = XYZ2LL(Wgs84, Pxyzt)

                ' Points inside a piece are separated by the trailing space, which is how KML
                ' separates coordinate tuples.
                coordinat = coordinat & RadDeg(Pgeo.X).ToString(inv) & "," & RadDeg(Pgeo.Y).ToString(inv) & ",0 "
            End If


        Next pt
        ' This adds the remaining points. When MaxGKP is an exact multiple of 1000, this
        ' LineString holds only that last point.
        eMulti.Add(New XElement("LineString", New XElement("coordinates", coordinat)))
        ePlacemarkRte.Add(eMulti)


        eFolderTP.Add(ePlacemarkRte)

        ' The Route folder, holding the TPs and the line, becomes the first folder after the
        ' styles.
        eDocument.Add(eFolderTP)
        BgwExport.ReportProgress(20)

        '   5. Folder GFKP
        Dim eFolderGFKP As New XElement("Folder")
        eFolderGFKP.Add(New XElement("name", "Grid Forward K.P."))

        ' Writes every Interval-th GFKP point, starting at index 0, labelled with its index / 1000
        ' to three decimals. VB's / always gives a Double, so 1500 becomes 1.500. With Interval
        ' 500 and MaxGKP 1750, the loop writes 0.000, 0.500, 1.000 and 1.500.
        For pt = 0 To Me.MaxGKP Step GFKPprop.Interval
            Pgeo.X = Me.GFKP(pt).Lon : Pgeo.Y = Me.GFKP(pt).Lat : Pgeo.Z = 0.0
            Pxyz = LL2XYZ(Me.Ellips, Pgeo) : Pxyzt = XYZ2XYZ(Me.ConvParam, Pxyz, True)
            Pgeo = XYZ2LL(Wgs84, Pxyzt)

            eFolderGFKP.Add(New XElement("Placemark"))
            eFolderGFKP.Descendants("Placemark").Last.Add(New XElement("name", "G.F.K.P. " & Format(pt / 1000, "0.000")))
            eFolderGFKP.Descendants("Placemark").Last.Add(New XElement("styleUrl", "#GFKP"))
            eFolderGFKP.Descendants("Placemark").Last.Add(New XElement("Point", New XElement("coordinates", RadDeg(Pgeo.X).ToString(inv) & "," & RadDeg(Pgeo.Y).ToString(inv) & ",0")))
        Next pt


        ' The point at MaxGKP is added after every loop, so each series ends at its last point; in
        ' the example above this adds 1.750. When MaxGKP is a multiple of Interval, the loop has
        ' already written that point, and it appears twice.
        Pgeo.X = Me.GFKP(Me.MaxGKP).Lon : Pgeo.Y = Me.GFKP(Me.MaxGKP).Lat : Pgeo.Z = 0.0
        Pxyz = LL2XYZ(Me.Ellips, Pgeo) : Pxyzt = XYZ2XYZ(Me.ConvParam, Pxyz, True)
        Pgeo = XYZ2LL(Wgs84, Pxyzt)
        eFolderGFKP.Add(New XElement("Placemark"))
        eFolderGFKP.Descendants("Placemark").Last.Add(New XElement("name", "G.F.K.P. " & Format(Me.MaxGKP / 1000, "0.000")))
        eFolderGFKP.Descendants("Placemark").Last.Add(New XElement("styleUrl", "#GFKP"))
        eFolderGFKP.Descendants("Placemark").Last.Add(New XElement("Point", New XElement("coordinates", RadDeg(Pgeo.X).ToString(inv) & "," & RadDeg(Pgeo.Y).ToString(inv) & ",0")))

        eDocument.Add(eFolderGFKP)
        BgwExport.ReportProgress(40)

        '6. Folder GRKP
        Dim eFolderGRKP As New XElement("Folder")
        eFolderGRKP.Add(New XElement("name", "Grid Reverse K.P."))

        ' GRKP is walked like GFKP with the same MaxGKP bound, but with its own Interval and
        ' style. GRKP must therefore hold as many points as GFKP.
        For pt = 0 To Me.MaxGKP Step GRKPprop.Interval
            Pgeo.X = Me.GRKP(pt).Lon : Pgeo.Y = Me.GRKP(pt).Lat : Pgeo.Z = 0.0
            Pxyz = LL2XYZ(Me.Ellips, Pgeo) : Pxyzt = XYZ2XYZ(Me.ConvParam, Pxyz, True)
            Pgeo = XYZ2LL(Wgs84, Pxyzt)

            eFolderGRKP.Add(New XElement("Placemark"))
            eFolderGRKP.Descendants("Placemark").Last.Add(New XElement("name", "G.R.K.P. " & Format(pt / 1000, "0.000")))
            eFolderGRKP.Descendants("Placemark").Last.Add(New XElement("styleUrl", "#GRKP"))
            eFolderGRKP.Descendants("Placemark").Last.Add(New XElement("Point", New XElement("coordinates", RadDeg(Pgeo.X).ToString(inv) & "," & RadDeg(Pgeo.Y).ToString(inv) & ",0")))
        Next pt

        ' Adds the closing point for GRKP, taken from GRKP(MaxGKP), in the same way as for GFKP.
        Pgeo.X = Me.GRKP(Me.MaxGKP).Lon : Pgeo.Y = Me.GRKP(Me.MaxGKP).Lat : Pgeo.Z = 0.0
        Pxyz = LL2XYZ(Me.Ellips, Pgeo) : Pxyzt = XYZ2XYZ(Me.ConvParam, Pxyz, True)
        Pgeo = XYZ2LL(Wgs84, Pxyzt)
        eFolderGRKP.Add(New XElement("Placemark"))
        eFolderGRKP.Descendants("Placemark").Last.Add(New XElement("name", "G.R.K.P. " & Format(Me.MaxGKP / 1000, "0.000")))
        eFolderGRKP.Descendants("Placemark").Last.Add(New XElement("styleUrl", "#GRKP"))
        eFolderGRKP.Descendants("Placemark").Last.Add(New XElement("Point", New XElement("coordinates", RadDeg(Pgeo.X).ToString(inv) & "," & RadDeg(Pgeo.Y).ToString(inv) & ",0")))

        eDocument.Add(eFolderGRKP)

        BgwExport.ReportProgress(60)
        '7. Folder EFKP
        Dim eFolderEFKP As New XElement("Folder")
        eFolderEFKP.Add(New XElement("name", "Ellipsoidal Forward K.P."))

        ' The two E series use MaxEKP as their bound, which can differ from MaxGKP. Otherwise they
        ' follow the same steps as the G folders.
        For pt = 0 To Me.MaxEKP Step EFKPprop.Interval
            Pgeo.X = Me.EFKP(pt).Lon : Pgeo.Y = Me.EFKP(pt).Lat : Pgeo.Z = 0.0
            Pxyz = LL2XYZ(Me.Ellips, Pgeo) : Pxyzt = XYZ2XYZ(Me.ConvParam, Pxyz, True)
            Pgeo = XYZ2LL(Wgs84, Pxyzt)
            eFolderEFKP.Add(New XElement("Placemark"))
            eFolderEFKP.Descendants("Placemark").Last.Add(New XElement("name", "E.F.K.P. " & Format(pt / 1000, "0.000")))
            eFolderEFKP.Descendants("Placemark").Last.Add(New XElement("styleUrl", "#EFKP"))
            eFolderEFKP.Descendants("Placemark").Last.Add(New XElement("Point", New XElement("coordinates", RadDeg(Pgeo.X).ToString(inv) & "," & RadDeg(Pgeo.Y).ToString(inv) & ",0")))
        Next pt

        Pgeo.X = Me.EFKP(Me.MaxEKP).Lon : Pgeo.Y = Me.EFKP(Me.MaxEKP).Lat : Pgeo.Z = 0.0
        Pxyz = LL2XYZ(Me.Ellips, Pgeo) : Pxyzt = XYZ2XYZ(Me.ConvParam, Pxyz, True)
        Pgeo = XYZ2LL(Wgs84, Pxyzt)
        eFolderEFKP.Add(New XElement("Placemark"))
        eFolderEFKP.Descendants("Placemark").Last.Add(New XElement("name", "E.F.K.P. " & Format(Me.MaxEKP / 1000, "0.000")))
        eFolderEFKP.Descendants("Placemark").Last.Add(New XElement("styleUrl", "#EFKP"))
        eFolderEFKP.Descendants("Placemark").Last.Add(New XElement("Point", New XElement("coordinates", RadDeg(Pgeo.X).ToString(inv) & "," & RadDeg(Pgeo.Y).ToString(inv) & ",0")))

        eDocument.Add(eFolderEFKP)
        BgwExport.ReportProgress(80)
        '8. Folder ERKP
        Dim eFolderERKP As New XElement("Folder")
        eFolderERKP.Add(New XElement("name", "Ellipsoidal Reverse K.P."))

        ' ERKP follows EFKP, with its own Interval and its own style.
        For pt = 0 To Me.MaxEKP Step ERKPprop.Interval
            Pgeo.X = Me.ERKP(pt).Lon : Pgeo.Y = Me.ERKP(pt).Lat : Pgeo.Z = 0.0
            Pxyz = LL2XYZ(Me.Ellips, Pgeo) : Pxyzt = XYZ2XYZ(Me.ConvParam, Pxyz, True)
            Pgeo = XYZ2LL(Wgs84, Pxyzt)
            eFolderERKP.Add(New XElement("Placemark"))
            eFolderERKP.Descendants("Placemark").Last.Add(New XElement("name", "E.R.K.P. " & Format(pt / 1000, "0.000")))
            eFolderERKP.Descendants("Placemark").Last.Add(New XElement("styleUrl", "#ERKP"))
            eFolderERKP.Descendants("Placemark").Last.Add(New XElement("Point", New XElement("coordinates", RadDeg(Pgeo.X).ToString(inv) & "," & RadDeg(Pgeo.Y).ToString(inv) & ",0")))
        Next pt
        Pgeo.X = Me.ERKP(Me.MaxEKP).Lon : Pgeo.Y = Me.ERKP(Me.MaxEKP).Lat : Pgeo.Z = 0.0
        Pxyz = LL2XYZ(Me.Ellips, Pgeo) : Pxyzt = XYZ2XYZ(Me.ConvParam, Pxyz, True)
        Pgeo = XYZ2LL(Wgs84, Pxyzt)
        eFolderERKP.Add(New XElement("Placemark"))
        eFolderERKP.Descendants("Placemark").Last.Add(New XElement("name", "E.R.K.P. " & Format(Me.MaxEKP / 1000, "0.000")))
        eFolderERKP.Descendants("Placemark").Last.Add(New XElement("styleUrl", "#ERKP"))
        eFolderERKP.Descendants("Placemark").Last.Add(New XElement("Point", New XElement("coordinates", RadDeg(Pgeo.X).ToString(inv) & "," & RadDeg(Pgeo.Y).ToString(inv) & ",0")))

        eDocument.Add(eFolderERKP)
        ' 100 is reported before the save, so the bar is already full while the file is still
        ' being written.
        BgwExport.ReportProgress(100)

        '-------------------------------------------------------
        'Simpan Ke Bentukan File
        DocKml.Add(eDocument)

        doc.Add(DocKml)
        ' Save writes the whole tree at once to the label's path and replaces any file already
        ' there. An exception thrown here also ends DoWork and reaches RunWorkerCompleted as
        ' e.Error.
        doc.Save(fileName)

        '-------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Each result is eight hex digits in KML's order, alpha ff then blue, green, red. Any name
    ''' not listed falls through to Case Else.
    ''' </summary>
    Public Function WebColor(ByVal ColorName As ColorNames) As String
        Select Case ColorName
            Case ColorNames.Black
                Return "ff000000"

            Case ColorNames.Blue
                Return "ffff0000"

            Case ColorNames.Green
                Return "ff00ff00"

            Case ColorNames.Red
                Return "ff0000ff"

            Case ColorNames.Yellow
                Return "ff00ffff"

            Case ColorNames.Magenta
                Return "ffff00ff"

            Case ColorNames.Orange
                ' Orange shows the channel order used here: the web colour ffa500 is stored with
                ' red last, as 00a5ff after the alpha.
                Return "ff00a5ff"

            Case ColorNames.Cyan
                Return "ffffff00"
            Case Else
                Return "ff000000"
        End Select
    End Function

    ''' <summary>
    ''' Runs on the UI thread for each ReportProgress call, so it can set the bar directly. The
    ''' reported values stay within the 0 to 100 range set in Load.
    ''' </summary>
    Private Sub BgwExport_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BgwExport.ProgressChanged
        Me.PgbKml.Value = e.ProgressPercentage
        Me.Update()
    End Sub

    Private Sub BgwExport_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwExport.RunWorkerCompleted
        ' OK, or Abort when the export threw, must be set before Close, or FormClosing cancels the
        ' close.
        If e.Error Is Nothing Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            ' The message box blocks until it is dismissed, so the form stays open until the user
            ' has seen the result.
            MessageBox.Show("File KML exported.")
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            MessageBox.Show("KML export failed: " & e.Error.Message)
        End If
        Me.Close()
    End Sub

End Class
