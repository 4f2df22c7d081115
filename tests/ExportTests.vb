''' <summary>
''' Exports > To Text File, To KML file and To DGN File, run through the main window on the example
''' route, reading back the file each writes.
''' </summary>
Public Class ExportTests
    ''' <summary>
    ''' File > Master Geodesy > Load of a CRS file in the XML form (the dialog's default filter), UTM
    ''' 32N on the ellipsoid and datum shift given; frmProjConv then computes the ellipsoidal lists.
    ''' </summary>
    Private Shared Sub LoadMaster(ByVal frm As frmMain, ByVal ell As Ellipsoid, ByVal shift As ConversionParameters)
        ' The master is written under a .crsx name, and Load is then answered with that file, so
        ' the test needs no existing CRS file on disk.
        Dim crs As String = TempFile(Nothing, ".crsx")
        ' Zone 32 north has its central meridian at 9°E, which is why the example route's easting
        ' 500000 lists as longitude 09:00:00.00E below.
        CrsFiles.SaveDatumX(crs, ell, ProjectionParam.SetUTM(32, True), shift)
        ' Assert.Empty on what Answering returns means a load that ends in any message fails the
        ' test here, before an export is tried.
        Assert.Empty(Answering(Sub() Click(frm, "tsMastLoad_Click"), FileAnswer(crs)))
    End Sub

    ' Passes over the dialog already open when a command on it opens the next one.
    Private Shared ReadOnly Skip As Action(Of Form) = Sub(f)
                                                      End Sub
    ' Presses Save on a file dialog, keeping the name it offers.
    Private Shared ReadOnly SaveOffered As Action(Of Form) = Sub(f) Controls(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Save").PerformClick()

    ''' <summary>
    ''' Exports > To DGN File: ticks the boxes named, selects a new file, exports, waits for the
    ''' completion and closes the dialog. Returns the records of the file.
    ''' </summary>
    Private Shared Function DgnExported(ByVal frm As frmMain, ParamArray boxes() As String) As String()
        ' said gathers what both Answering calls below return, so the single check at the end
        ' covers the export dialog and the file dialog together.
        Dim dgn As String = TempFile(Nothing, ".dgn"), said As New List(Of String)
        said.AddRange(Answering(Sub() Click(frm, "tsItemExpDGN_Click"),
            Sub(f)
                For Each box As String In boxes
                    ' First throws when no check box has that name, so a misspelt box fails the
                    ' test instead of being left unticked.
                    Controls(f).OfType(Of CheckBox)().First(Function(c) c.Name = box).Checked = True
                Next
                ' Skip is listed first for the export dialog, which is already open;
                ' FileAnswer(dgn) then answers the file dialog that btSelDGN_Click opens.
                said.AddRange(Answering(Sub()
                                            Click(f, "btSelDGN_Click")
                                            Click(f, "btWriteDGN_Click")
                                            ' The 30-second limit ends the wait if the label never
                                            ' changes; the check on said below then fails instead
                                            ' of the test hanging.
                                            Dim until As Date = Now.AddSeconds(30)
                                            While Controls(f).First(Function(c) c.Name = "lblProgress").Text <> "Export Completed" AndAlso Now < until
                                                ' The loop runs on the UI thread, so DoEvents is
                                                ' what lets pending window messages, the label
                                                ' update among them, be processed while it polls.
                                                Application.DoEvents()
                                            End While
                                        End Sub, Skip, FileAnswer(dgn)))
                ' The export dialog is closed here, so the outer Answering call can return.
                f.Close()
            End Sub))
        ' Exactly one message, "Export Completed", must come back; a timeout or a failure message
        ' leaves a different list.
        Assert.Equal({"Export Completed"}, said)
        Return File.ReadAllLines(dgn)
    End Function

    Private Shared Function Texts(ByVal records As String(), ByVal level As String) As String()
        ' The greedy pattern runs to the last quote on the line, and the capture stays in
        ' Records.Quote's escaped form, so it equals the label only when the label has no
        ' backslash, quote or line break.
        Return records.Where(Function(r) r.StartsWith("TEXT level=""" & level & """")).Select(Function(r) Regex.Match(r, "text=""(.*)""").Groups(1).Value).ToArray()
    End Function

    Private Shared Function Angle(ByVal records As String(), ByVal text As String) As Double
        ' Single throws unless exactly one record ends with that text, so each label passed in
        ' must be unique; parsing uses the invariant culture because Records.Number writes with
        ' it.
        Return Double.Parse(Regex.Match(records.Single(Function(r) r.EndsWith(" text=""" & text & """")), " angle=(\S+)").Groups(1).Value, Globalization.CultureInfo.InvariantCulture)
    End Function

    <Fact>
    Public Sub TextListingWritesTheGridAsCsvTxtAndHtml()
        OnUiThread(Sub()
                       Dim route As String = TempFile(Example)
                       Dim frm As frmMain = Opened(route)
                       ' UTM's scale factor of 0.9996 is why the ellipsoidal lengths come out
                       ' longer: 1000 / 0.9996 gives 1000.40, and 785.40 gives 785.71.
                       LoadMaster(frm, New Ellipsoid, ConversionParameters.SetConversion(0, 0, 0, "nd"))
                       Dim csv As String = TempFile(Nothing, ".csv"), txt As String = TempFile(Nothing, ".txt"), said As New List(Of String)
                       said.AddRange(Answering(Sub() Click(frm, "tsItemExpTxt_Click"),
                           Sub(f)
                               Dim lst As frmListing = CType(f, frmListing)
                               ' Route List at the defaults, under the name offered beside the route file.
                               said.AddRange(Answering(Sub() lst.SaveAsCSVToolStripMenuItem.PerformClick(), Skip, SaveOffered))
                               ' These clicks set the formats that the HTML row below shows: whole
                               ' metres, one decimal on KPs, four on angles, and decimal degrees
                               ' with the hemisphere as a prefix (E9.0118 instead of
                               ' 09:00:42.58E).
                               lst.tsMdec0.PerformClick()
                               lst.tsKPdec01.PerformClick()
                               lst.tsAdec_4.PerformClick()
                               lst.AngleFormatToolStripMenuItem.DropDownItems(2).PerformClick()
                               lst.TsAngleSignPrefix.PerformClick()
                               ' The HTML goes beside the CSV with only the extension changed, so
                               ' it can be read back from csv's name.
                               said.AddRange(Answering(Sub() lst.SaveAsHTMLToolStripMenuItem.PerformClick(), Skip, FileAnswer(IO.Path.ChangeExtension(csv, ".htm"))))
                               lst.tsKPinterval.Text = "1000"
                               ' From here the listing holds the KP list at a 1000 m interval,
                               ' which is what the CSV and TXT saves below write.
                               lst.tsListKP.PerformClick()
                               said.AddRange(Answering(Sub() lst.SaveAsCSVToolStripMenuItem.PerformClick(), Skip, FileAnswer(csv)))
                               said.AddRange(Answering(Sub() lst.SaveAsTXTToolStripMenuItem.PerformClick(), Skip, FileAnswer(txt)))
                               lst.Close()
                           End Sub))
                       ' There are four saves, and each must report "Export completed." exactly
                       ' once.
                       Assert.Equal(Enumerable.Repeat("Export completed.", 4), said)
                       ' The offered name drops the route file's last four characters, its
                       ' extension and dot, so a route at x.abc is listed to x_List.csv.
                       Dim rows As String() = File.ReadAllLines(route.Substring(0, route.Length - 4) & "_List.csv")
                       Assert.Equal("ID,Easting,Northing,Longitude,Latitude,Forward K.P.,Reverse K.P.,Ellipsoidical Forward K.P.,Ellipsoidical Reverse K.P.,Segment Type,Bending Radius,Bending Direction,Azimut,Length,Ellipsoidical Length", rows(0))
                       ' Seven rows: the header and the six points TP00 to TP05.
                       Assert.Equal(7, rows.Length)
                       Assert.Equal("TP00,500000.00,4500000.00,09:00:00.00E,40:39:03.08N,0.000,4.414,0.000,4.415,Line,,,90:00:00.00,1000.00,1000.40", rows(1))
                       ' The arc is a quarter circle of radius 500, so 500 × π / 2 gives 785.40;
                       ' its azimuth of 45° runs from 501000,4500000 to 501500,4500500.
                       Assert.Equal("TP01,501000.00,4500000.00,09:00:42.58E,40:39:03.08N,1.000,3.414,1.000,3.415,Arc,500.00,LEFT,45:00:00.00,785.40,785.71", rows(2))
                       ' The last point starts no segment, so the segment, radius, direction,
                       ' azimuth and length fields are empty.
                       Assert.Equal("TP05,502900.00,4501900.00,09:02:03.52E,40:40:04.69N,4.414,0.000,4.415,0.000,,,,,,", rows(6))
                       Assert.Contains("<tr><td>TP01</td><td>501000</td><td>4500000</td><td>E9.0118</td><td>N40.6509</td><td>1.0</td><td>3.4</td><td>1.0</td><td>3.4</td><td>Arc</td><td>500</td><td>LEFT</td><td>45.0000</td><td>785</td><td>786</td></tr>",
                                       File.ReadAllLines(IO.Path.ChangeExtension(csv, ".htm")))
                       ' KP List: every 1000th point and the route end; segment, azimuth and length are left out.
                       Assert.Equal({"ID,Easting,Northing,Longitude,Latitude,Forward K.P.,Reverse K.P.,Ellipsoidical Forward K.P.,Ellipsoidical Reverse K.P.,Ellipsoidical Length",
                                     "KP0,500000,4500000,E9.0000,N40.6509,0.0,4.4,0.0,4.4,1000",
                                     "KP1000,501000,4500000,E9.0118,N40.6509,1.0,3.4,1.0,3.4,1000",
                                     "KP2000,501500,4500715,E9.0177,N40.6573,2.0,2.4,2.0,2.4,1000",
                                     "KP3000,501556,4501704,E9.0184,N40.6662,3.0,1.4,3.0,1.4,1000",
                                     "KP4000,502486,4501900,E9.0294,N40.6680,4.0,0.4,4.0,0.4,414",
                                     "KP4414,502900,4501900,E9.0343,N40.6680,4.4,0.0,4.4,0.0,"}, File.ReadAllLines(csv))
                       ' Row 3 of the TXT is KP2000, after the header, KP0 and KP1000. Its
                       ' northing of 4500715 is 2000 − 1785.40 = 214.6 m up the northward leg from
                       ' 4500500.
                       Assert.Equal("KP2000" & vbTab & "501500" & vbTab & "4500715" & vbTab & "E9.0177" & vbTab & "N40.6573" & vbTab & "2.0" & vbTab & "2.4" & vbTab & "2.0" & vbTab & "2.4" & vbTab & "1000", File.ReadAllLines(txt)(3))
                       frm.Close()
                   End Sub)
    End Sub

    ''' <summary>
    ''' On International 1924 with a 3-parameter shift to WGS 84; the expected points are PROJ's
    ''' (cs2cs +proj=utm +zone=32 +ellps=intl +towgs84=-87,-98,-121 +to +proj=longlat +datum=WGS84).
    ''' </summary>
    <Fact>
    Public Sub KmlPlacesThePointsAndKPsOnWgs84()
        OnUiThread(Sub()
                       Dim frm As frmMain = Opened(TempFile(Example))
                       ' International 1924 is given by a = 6378388 and 1/f = 297.
                       LoadMaster(frm, New Ellipsoid(7022, "International 1924", 6378388, 297), ConversionParameters.SetConversion(-87, -98, -121))
                       Assert.True(frm.tsItemExpKML.Enabled)
                       Dim kml As String = TempFile(Nothing, ".kml")
                       ' The KML export reports exactly one message, worded differently from the
                       ' text and DGN exports.
                       Assert.Equal({"File KML exported."}, Answering(Sub() Click(frm, "tsItemExpKML_Click"), FileAnswer(kml)))
                       Dim folders As List(Of XElement) = XDocument.Load(kml).Root.Element("Document").Elements("Folder").ToList()
                       Dim names As Func(Of XElement, String()) = Function(x) x.Elements("Placemark").Select(Function(p) p.Element("name").Value).ToArray()
                       Assert.Equal({"Route", "Grid Forward K.P.", "Grid Reverse K.P.", "Ellipsoidal Forward K.P.", "Ellipsoidal Reverse K.P."}, folders.Select(Function(x) x.Element("name").Value))
                       ' Each arc's centre and intersection points follow the point that starts
                       ' it, so only TP01 and TP03 have a CP and an IP; the route line comes last.
                       Assert.Equal({"TP00", "TP01", "CP01", "IP01", "TP02", "TP03", "CP03", "IP03", "TP04", "TP05", "Route"}, names(folders(0)))
                       ' Five LineStrings match the route's five segments: three lines and two
                       ' arcs.
                       Assert.Equal(5, folders(0).Descendants("LineString").Count())
                       ' At 500 m there are flags at 0 to 4.000 and a tenth at the route end,
                       ' 4.414.
                       Assert.Equal({"G.F.K.P. 0.000", "G.F.K.P. 0.500", "G.F.K.P. 1.000", "G.F.K.P. 1.500", "G.F.K.P. 2.000", "G.F.K.P. 2.500", "G.F.K.P. 3.000", "G.F.K.P. 3.500", "G.F.K.P. 4.000", "G.F.K.P. 4.414"}, names(folders(1)))
                       Assert.Equal(10, names(folders(4)).Length)
                       ' Coordinates are read as longitude, latitude, height with the invariant
                       ' culture; Single requires each placemark to hold exactly one coordinates
                       ' element.
                       Dim at As Func(Of XElement, String, Double()) = Function(x, n) x.Elements("Placemark").First(Function(p) p.Element("name").Value = n).Descendants("coordinates").Single().Value.Split(","c).Select(Function(v) Double.Parse(v, Globalization.CultureInfo.InvariantCulture)).ToArray()
                       Assert.Equal({8.9990165154, 40.6491085299, 0}, at(folders(0), "TP00"), New RoundedEqual())
                       Assert.Equal({9.0108450256, 40.6536123773, 0}, at(folders(0), "CP01"), New RoundedEqual())
                       ' The ellipsoidal reverse KP at the route start is 4.416, against 4.414 on
                       ' the grid, and it must land on TP00's coordinates.
                       Assert.Equal(at(folders(0), "TP00"), at(folders(4), "E.R.K.P. 4.416"), New RoundedEqual())
                       ' KML colours run alpha, blue, green, red: the ellipsoidal sets are red, the route black.
                       Dim color As Func(Of String, String) = Function(id) XDocument.Load(kml).Descendants("Style").First(Function(x) CStr(x.Attribute("id")) = id).Element("LineStyle").Element("color").Value
                       Assert.Equal("ff0000ff", color("ERKP"))
                       Assert.Equal("ff000000", color("Route"))
                       ' Where a comma is the decimal separator, the coordinates still take a point.
                       Dim commaKml As String = TempFile(Nothing, ".kml")
                       Globalization.CultureInfo.DefaultThreadCurrentCulture = New Globalization.CultureInfo("it-IT")
                       Try
                           Answering(Sub() Click(frm, "tsItemExpKML_Click"), FileAnswer(commaKml))
                       Finally
                           ' Finally resets the default culture even when the export throws, so a
                           ' failure here leaves later tests under the usual culture.
                           Globalization.CultureInfo.DefaultThreadCurrentCulture = Nothing
                       End Try
                       ' The comparison has no tolerance, so the point written under it-IT must
                       ' parse to exactly the same doubles as the first export.
                       Assert.Equal(at(folders(0), "TP00"), at(XDocument.Load(commaKml).Root.Element("Document").Element("Folder"), "TP00"))
                       ' An export that throws, here with no KP lists, says so.
                       Dim broken As New frmKML With {.ActRte = Field(Of Class_Route)(frm, "ActiveRoute")}
                       Assert.StartsWith("KML export failed", Answering(Sub() broken.ShowDialog()).Single())
                       frm.Close()
                   End Sub)
    End Sub

    Private Class RoundedEqual
        Implements IEqualityComparer(Of Double)
        Public Overloads Function Equals(ByVal x As Double, ByVal y As Double) As Boolean Implements IEqualityComparer(Of Double).Equals
            ' The tolerance is absolute: 1e-10 in degrees for the KML coordinates.
            Return Math.Abs(x - y) < 0.0000000001
        End Function
        Public Overloads Function GetHashCode(ByVal obj As Double) As Integer Implements IEqualityComparer(Of Double).GetHashCode
            ' All values hash alike, so values within the tolerance never differ by hash; equality
            ' decides alone.
            Return 0
        End Function
    End Class

    <Fact>
    Public Sub DgnDrawsEachTickedSetOnItsLevel()
        OnUiThread(Sub()
                       Dim frm As frmMain = Opened(TempFile(Example))
                       LoadMaster(frm, New Ellipsoid, ConversionParameters.SetConversion(0, 0, 0, "nd"))
                       Dim records As String() = DgnExported(frm, "CheckBox1", "CheckBox2", "CheckBox3", "CheckBox4", "CheckBox5", "CheckBox6")
                       ' Default is listed before the six added levels because AddNewLevel appends
                       ' each LEVEL record after the ones already in the file.
                       Assert.Equal({"Default", "Route", "Turning Points", "Forward KP", "Reverse KP", "Ellipsoidical Forward KP", "Ellipsoidical Reverse KP"},
                                    records.Where(Function(r) r.StartsWith("LEVEL ")).Select(Function(r) Regex.Match(r, "name=""(.*)""").Groups(1).Value))
                       ' cw=0 on the first arc (radius 500, centre north of TP01) is the left
                       ' turn, and cw=1 on the second (radius 400, centre south) is the right
                       ' turn.
                       Assert.Equal("SMARTLINE level=""Route"" color=0 weight=0 style=""0"" start=500000,4500000,0 line=501000,4500000,0 arc=501500,4500500,0 center=501000,4500500,0 cw=0 big=0 line=501500,4501500,0 arc=501900,4501900,0 center=501900,4501500,0 cw=1 big=0 line=502900,4501900,0",
                                    records.Single(Function(r) r.StartsWith("SMARTLINE")))
                       ' Circle marks: a cross and an ellipse on each turning, centre and intersection point.
                       Assert.Equal({"TP00", "TP01", "TP02", "TP03", "TP04", "TP05", "CP01", "IP01", "CP03", "IP03"}, Texts(records, "Turning Points"))
                       ' Ten ellipses: six turning points, two centre points and two intersection
                       ' points.
                       Assert.Equal(10, records.Count(Function(r) r.StartsWith("ELLIPSE level=""Turning Points""")))
                       ' Both axes lie 12.5 m from the centre, so the mark is a circle.
                       Assert.Contains("ELLIPSE level=""Turning Points"" color=0 weight=0 style=""0"" center=502900,4501900,0 axis1=502912.5,4501900,0 axis2=502900,4501912.5,0", records)
                       ' A flag each 500 m and one at the end: the staff, the shape and the label.
                       Assert.Equal({"0.000", "0.500", "1.000", "1.500", "2.000", "2.500", "3.000", "3.500", "4.000", "4.414"}, Texts(records, "Forward KP"))
                       ' The forward staff at 0.500 runs 75 m south of the eastward leg, and the
                       ' reverse one below runs 75 m north. Reverse 0.500 is 500 m back from the
                       ' end at 502900, which gives 502400.
                       Assert.Contains("LINE level=""Forward KP"" color=0 weight=0 style=""0"" start=500500,4500000,0 end=500500,4499925,0", records)
                       Assert.Contains("LINE level=""Reverse KP"" color=0 weight=0 style=""0"" start=502400,4501900,0 end=502400,4501975,0", records)
                       Assert.Equal(10, records.Count(Function(r) r.StartsWith("SHAPE level=""Reverse KP""")))
                       Assert.Equal("4.416", Texts(records, "Ellipsoidical Forward KP").Last())
                       Assert.Equal(10, records.Count(Function(r) r.StartsWith("ELLIPSE level=""Ellipsoidical Reverse KP""")))
                       frm.Close()
                   End Sub)
    End Sub

    ''' <summary>
    ''' Marks "Aligned" to the route take its heading at their turning point, from the first to
    ''' the end mark, and the centre and intersection marks the heading of their arc's start; a
    ''' flag interval that divides the last index (4414) puts a loop flag on it.
    ''' </summary>
    <Fact>
    Public Sub DgnAlignedMarksAndAFlagOnTheLastIndex()
        OnUiThread(Sub()
                       Dim frm As frmMain = Opened(TempFile(Example))
                       Answering(Sub() Click(frm, "pbTPset_Click"), OkAnswer(Sub(f)
                                                                                 ' SelectedIndex 1 selects the Aligned shape
                                                                                 ' alignment the summary describes.
                                                                                 CType(f, frmProp).cbShapeAlign.SelectedIndex = 1
                                                                                 CType(f, frmProp).btUpdate.PerformClick()
                                                                             End Sub))
                       Answering(Sub() Click(frm, "pbGFKPset_Click"), OkAnswer(Sub(f)
                                                                                  ' 2207 is half of 4414, so the flags fall at 0, 2207
                                                                                  ' and 4414, and the end flag is then added on top of
                                                                                  ' the last one.
                                                                                  CType(f, frmProp).tbInterval.Text = "2207"
                                                                                  CType(f, frmProp).btUpdate.PerformClick()
                                                                              End Sub))
                       Dim records As String() = DgnExported(frm, "CheckBox1", "CheckBox5")
                       ' The first leg heads east, angle 0; 0 − π/2 wrapped into 0 to 2π gives
                       ' 3π/2.
                       Assert.Equal(3 * Math.PI / 2, Angle(records, "TP00"), 6)
                       Assert.Equal(3 * Math.PI / 2, Angle(records, "TP05"), 6)
                       Assert.Equal(3 * Math.PI / 2 + 0.0005, Angle(records, "TP01"), 6)
                       ' CP01 and IP01 must match TP01's angle exactly, not only to six decimals.
                       Assert.Equal(Angle(records, "TP01"), Angle(records, "CP01"))
                       Assert.Equal(Angle(records, "TP01"), Angle(records, "IP01"))
                       Assert.Equal({"0.000", "2.207", "4.414", "4.414"}, Texts(records, "Forward KP"))
                       Dim staffs As String() = records.Where(Function(r) r.StartsWith("LINE level=""Forward KP""")).ToArray()
                       Assert.Equal("LINE level=""Forward KP"" color=0 weight=0 style=""0"" start=502900,4501900,0 end=502900,4501825,0", staffs(2))
                       ' The flag on the last index and the end flag give identical staffs, both
                       ' at 502900, running 75 m south.
                       Assert.Equal(staffs(2), staffs(3))
                       ' A turn across east, between legs heading ±0.93 rad, keeps the mark at 0 − π/2.
                       Answering(Sub() Click(frm, "tsItemImport_Click"), FileAnswer(TempFile("500000,4500000|500600,4499200|501200,4500000")))
                       Dim turn As String() = DgnExported(frm, "CheckBox5")
                       Assert.Equal(3 * Math.PI / 2, Angle(turn, "TP01"), 6)
                       ' The end, on a whole metre, takes the heading of the last leg.
                       Assert.Equal(2 * Math.PI - Math.Atan2(600, 800), Angle(turn, "TP02"), 6)
                       frm.Close()
                   End Sub)
    End Sub
End Class
