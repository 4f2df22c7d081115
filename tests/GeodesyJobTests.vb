''' <summary>
''' File > Master Geodesy as a user runs it: Define, View, Load and Save, and the ellipsoidal KPs
''' that frmProjConv computes for the route.
''' </summary>
Public Class GeodesyJobTests
    ''' <summary>
    ''' A file dialog answer that first chooses the filter (1-based, as FilterIndex counts).
    ''' </summary>
    Private Shared Function FilterAnswer(ByVal filter As Integer, ByVal path As String) As Action(Of Form)
        ' The filter is set before FileAnswer enters the path and closes the dialog, so the save
        ' test can pass a bare name and still get the chosen filter's extension.
        Return Sub(f)
                   ' The filter box is taken to be the first drop-down list with exactly two
                   ' items, and First throws if there is none; SelectedIndex is filter - 1, so
                   ' filter 2 selects item 1.
                   Controls(f).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDownList AndAlso c.Items.Count = 2).SelectedIndex = filter - 1
                   FileAnswer(path)(f)
               End Sub
    End Function

    ''' <summary>
    ''' Joins the ellipsoid name, UTM zone, DeltaX of the WGS 84 shift and the IsMastDef flag with
    ''' slashes, e.g. "International 1924/33/-87/True", so one string comparison tells whether a
    ''' load changed the master geodesy.
    ''' </summary>
    Private Shared Function Geodesy(ByVal frm As frmMain) As String
        Return Field(Of Ellipsoid)(frm, "ActiveEllipsoid").Name & "/" & Field(Of ProjectionParam)(frm, "ActiveProjParams").UTMzone & "/" & Field(Of ConversionParameters)(frm, "ActiveToWgs84").DeltaX & "/" & Field(Of Boolean)(frm, "IsMastDef")
    End Function

    ''' <summary>
    ''' Defines the master geodesy over the example route with three OK answers, then checks that
    ''' the ellipsoidal KP boxes unlock and that drawing their marks changes the picture.
    ''' </summary>
    <Fact>
    Public Sub DefineWithARouteGivesEllipsoidalKPsThatDraw()
        OnUiThread(Sub()
                       Dim frm As frmMain = Opened(TempFile(Example))
                       ' The ellipsoidal forward KP box stays disabled until a geodesy is defined.
                       Assert.False(frm.cbEFKPactive.Enabled)
                       ' Each OkAnswer accepts one of the three Define dialogs in turn: ellipsoid,
                       ' projection and datum shift, as the View test fills them; an empty result
                       ' means no message came up.
                       Assert.Empty(Answering(Sub() Click(frm, "tsMastDefine_Click"), OkAnswer(), OkAnswer(), OkAnswer()))
                       Assert.True(Field(Of Boolean)(frm, "IsMastDef"))
                       Assert.True(frm.cbEFKPactive.Enabled And frm.cbERKPactive.Enabled)
                       ' 4417 fits one ellipsoidal KP per whole metre from 0 to 4415, plus the
                       ' route end, for a length of about 4415.48 m (4413.71669 / 0.9996).
                       Assert.Equal(4417, Field(Of RoutePointInfo())(frm, "ERKPlist").Length)
                       ' The before and after images can only differ if tsRefresh gives the panel
                       ' a new bitmap; a redraw into the same object would make every sample
                       ' equal.
                       Dim before As Bitmap = CType(frm.dwgPanel.BackgroundImage, Bitmap)
                       frm.cbEFKPactive.Checked = True
                       frm.cbERKPactive.Checked = True
                       Click(frm, "tsRefresh_Click")
                       Dim after As Bitmap = CType(frm.dwgPanel.BackgroundImage, Bitmap)
                       Dim changed As Integer = 0
                       ' Every second pixel in each direction is sampled, a quarter of the image;
                       ' both images are read at after's size, so the two must be the same size.
                       For x As Integer = 0 To after.Width - 1 Step 2
                           For y As Integer = 0 To after.Height - 1 Step 2
                               If after.GetPixel(x, y) <> before.GetPixel(x, y) Then changed += 1
                           Next
                       Next
                       ' Any changed sample counts as the KP marks having been drawn.
                       Assert.True(changed > 0)
                       ' A step that throws, here on grid lists shorter than the route, fails the conversion.
                       Dim few(1) As RoutePointInfo
                       ' few(1) holds two elements, at indices 0 and 1, and the same array is
                       ' passed as both grid lists.
                       Assert.Equal(DialogResult.Abort, New frmProjConv(Field(Of Class_Route)(frm, "ActiveRoute"), ProjectionParam.SetUTM(32, True), New Ellipsoid, few, few, Nothing, Nothing).ShowDialog())
                       frm.Close()
                   End Sub)
    End Sub

    ''' <summary>
    ''' Loads a saved .crs before importing, so the import itself must produce the ellipsoidal KPs;
    ''' then checks that the reverse list mirrors the forward one.
    ''' </summary>
    <Fact>
    Public Sub ImportUnderLoadedGeodesyMirrorsTheReverseEllipsoidalKPs()
        OnUiThread(Sub()
                       Dim crs As String = TempFile(Nothing, ".crs")
                       ' Default ellipsoid, UTM 32 north and the "nd" zero shift are the same set
                       ' that EN2LL uses below, so the recomputed latitudes must match the route's
                       ' to 1e-12 rad.
                       Assert.True(SaveDatum(crs, New Ellipsoid, ProjectionParam.SetUTM(32, True), ConversionParameters.SetConversion(0, 0, 0, "nd")))
                       Dim frm As frmMain = Opened()
                       ' Filter 1 is the plain .crs form; an empty list means the load raised no
                       ' message.
                       Assert.Empty(Answering(Sub() Click(frm, "tsMastLoad_Click"), FilterAnswer(1, crs)))
                       Answering(Sub() Click(frm, "tsItemImport_Click"), FileAnswer(TempFile(Example)))
                       Dim rte As Class_Route = Field(Of Class_Route)(frm, "ActiveRoute")
                       Dim ef() As RoutePointInfo = Field(Of RoutePointInfo())(frm, "EFKPlist")
                       Dim er() As RoutePointInfo = Field(Of RoutePointInfo())(frm, "ERKPlist")
                       ' The end of segment 4, the last one the loop below visits, is taken as the
                       ' full ellipsoidal length; 4413.71669 / 0.9996 is about 4415.483 m.
                       Dim total As Double = rte.Segments(4).EndPoint.EllFKP
                       ' Grid length over the UTM scale at the central meridian.
                       Assert.Equal(4413.71669 / 0.9996, total, 0.01)
                       ' The forward list ends exactly at that length, with no tolerance.
                       Assert.Equal(total, ef(ef.Length - 1).EllFKP)
                       For s As Integer = 0 To 4
                           ' Each segment end is re-projected with the loaded parameters, and the
                           ' route's stored Lat must agree within 1e-12 rad.
                           Dim ll As Point3D = GeoFunction.EN2LL(New Ellipsoid, ProjectionParam.SetUTM(32, True), RoutePoint2Point3D(rte.Segments(s).EndPoint))
                           Assert.Equal(ll.Y, rte.Segments(s).EndPoint.Lat, 0.000000000001)
                           ' At every segment start, forward plus reverse ellipsoidal KP adds up
                           ' to the total.
                           Assert.Equal(total, rte.Segments(s).StartPoint.EllFKP + rte.Segments(s).StartPoint.EllRKP, 0.000001)
                       Next
                       ' Every grid reverse KP has had a latitude filled in.
                       Assert.DoesNotContain(Field(Of RoutePointInfo())(frm, "GRKPlist"), Function(p) p.Lat = 0)
                       ' Reverse KP i lies where the forward list puts ellipsoidal KP total - i.
                       Assert.Equal(ef.Length, er.Length)
                       For i As Integer = 0 To er.Length - 1
                           ' pos is the forward KP that matches reverse entry i.
                           Dim pos As Double = total - er(i).EllFKP
                           ' The forward list is indexed by floor(pos), so this relies on its KPs
                           ' sitting at whole metres from 0; the clamp keeps k + 1 inside the
                           ' list, e.g. pos 4415.48 with 4417 entries gives k = 4415.
                           Dim k As Integer = Math.Max(0, Math.Min(CInt(Math.Floor(pos)), ef.Length - 2))
                           ' t is the fraction between the two neighbours, e.g. KPs 10 and 11 with
                           ' pos 10.3 give t = 0.3; the last pair is less than 1 m apart.
                           Dim t As Double = (pos - ef(k).EllFKP) / (ef(k + 1).EllFKP - ef(k).EllFKP)
                           ' The interpolated forward position must match within 1 cm in X and Y.
                           Assert.Equal(ef(k).X + t * (ef(k + 1).X - ef(k).X), er(i).X, 0.01)
                           Assert.Equal(ef(k).Y + t * (ef(k + 1).Y - ef(k).Y), er(i).Y, 0.01)
                           Assert.Equal(total - er(i).EllFKP, er(i).EllRKP, 0.000001)
                       Next
                       frm.Close()
                   End Sub)
    End Sub

    ''' <summary>
    ''' Runs View before and after a Define fed with invalid inputs, and checks the dialogs'
    ''' messages and reformatted fields along the way.
    ''' </summary>
    <Fact>
    Public Sub ViewShowsWhatIsDefined()
        OnUiThread(Sub()
                       Dim frm As frmMain = Opened()
                       Dim shown As String = Nothing, seen As New List(Of String)
                       ' view opens View, copies the first text box's text into shown, then
                       ' presses OK; shown is replaced on each call.
                       Dim view As Action = Sub() Answering(Sub() Click(frm, "tsMastView_Click"), OkAnswer(Sub(f) shown = Controls(f).OfType(Of TextBox)().First().Text))
                       view()
                       Assert.Contains("NOT defined", shown)
                       ' c finds a control on a dialog by Name; First throws if the name is
                       ' missing.
                       Dim c As Func(Of Form, String, Control) = Function(f, n) Controls(f).First(Function(x) x.Name = n)
                       ' Bad input on the way: a custom axis that is no number, then Standard with
                       ' nothing picked; a method change there and back; a cleared datum shift box.
                       Answering(Sub() Click(frm, "tsMastDefine_Click"),
                           OkAnswer(Sub(f)
                                        CType(c(f, "rbCustom"), RadioButton).Checked = True
                                        c(f, "tbSMaxis").Text = ""
                                        ' OK is pressed inside the first dialog's answer under its
                                        ' own Answering, so the validation message goes into seen
                                        ' while the dialog stays open for the changes that follow.
                                        seen.AddRange(Answering(Sub() OkAnswer()(f)))
                                        CType(c(f, "rbStandard"), RadioButton).Checked = True
                                        ' With nothing picked in the list, the later View still
                                        ' reports WGS 84 (7030).
                                        CType(c(f, "cbEllipsList"), ComboBox).SelectedIndex = -1
                                    End Sub),
                           OkAnswer(Sub(f)
                                        CType(c(f, "cbProjMethod"), ComboBox).SelectedIndex = 1
                                        ' The parameter boxes are read right after the method
                                        ' change, so seen holds the text that change put there.
                                        seen.Add(c(f, "tbParam2").Text & " " & c(f, "tbParam3").Text)
                                        CType(c(f, "cbProjMethod"), ComboBox).SelectedIndex = 2
                                    End Sub),
                           OkAnswer(Sub(f)
                                        c(f, "tbDX").Text = ""
                                        ' ConvParam_Changed is called directly, as typing would
                                        ' trigger it; the emptied box comes back as 0.0000.
                                        Invoke(f, "ConvParam_Changed")
                                        seen.Add(c(f, "tbDX").Text)
                                    End Sub))
                       ' seen is in dialog order: the first dialog's message, then the second's
                       ' parameter texts, then the third's shift box.
                       Assert.Equal({"Semi major axis and inverse flattening must be numbers.", "09.000000 0.999600000", "0.0000"}, seen)
                       view()
                       Assert.StartsWith("Geodetic parameters are defined.", shown)
                       Assert.Contains("Ellipsoid: WGS 84 (7030)", shown)
                       Assert.Contains("Zone: 32 North", shown)
                       ' Settings loaded with no route leave KML export off: there are no ellipsoidal KPs.
                       Dim cfg As String = TempFile(Nothing, ".rpcfg")
                       ' Settings are saved and loaded with no route loaded; even with the geodesy
                       ' defined, KML export stays off.
                       Answering(Sub() Click(frm, "btSaveCFG_Click"), FileAnswer(cfg))
                       Answering(Sub() Click(frm, "btLoad_Click"), FileAnswer(cfg))
                       Assert.False(frm.tsItemExpKML.Enabled)
                       frm.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub SaveThenLoadRoundTripsInBothForms()
        OnUiThread(Sub()
                       Dim frm As frmMain = Opened()
                       ' start has IsMastDef False; a successful load sets it True, hence the
                       ' Replace below.
                       Dim start As String = Geodesy(frm)
                       For filter As Integer = 1 To 2
                           ' The name has no extension: the dialog adds the chosen filter's.
                           Dim name As String = TempFile(Nothing, "")
                           Dim path As String = name & If(filter = 1, ".crs", ".crsx")
                           ' The save shows exactly one confirmation message.
                           Assert.Equal({"Coordinate Reference System Parameters Saved!"}, Answering(Sub() Click(frm, "tsMastSave_Click"), FilterAnswer(filter, name)))
                           ' Filter 2 writes XML, which starts with "<"; filter 1 must not.
                           Assert.Equal(filter = 2, File.ReadAllText(path).StartsWith("<"))
                           Dim other As String = TempFile(Nothing, IO.Path.GetExtension(path))
                           ' A geodesy unlike the start in every compared part: International
                           ' 1924, UTM 33 south and DeltaX -87.
                           Dim ell As New Ellipsoid(7022, "International 1924", 6378388, 297), prj As ProjectionParam = ProjectionParam.SetUTM(33, False), cnv As ConversionParameters = ConversionParameters.SetConversion(-87, -98, -121)
                           ' The other file is written by the library functions rather than
                           ' through the menu, so loading it checks that the menu reads each form.
                           If filter = 1 Then SaveDatum(other, ell, prj, cnv) Else SaveDatumX(other, ell, prj, cnv)
                           Assert.Empty(Answering(Sub() Click(frm, "tsMastLoad_Click"), FilterAnswer(filter, other)))
                           Assert.Equal("International 1924/33/-87/True", Geodesy(frm))
                           Assert.Empty(Answering(Sub() Click(frm, "tsMastLoad_Click"), FilterAnswer(filter, path)))
                           Assert.Equal(start.Replace("False", "True"), Geodesy(frm))
                       Next
                       frm.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub LoadOfAnUnreadableFileShowsTheErrorAndKeepsTheGeodesy()
        OnUiThread(Sub()
                       Dim frm As frmMain = Opened()
                       Dim start As String = Geodesy(frm)
                       For Each c In {Tuple.Create(1, "Colour: blue"), Tuple.Create(2, "<crs><ellipsoid")}
                           Dim path As String = TempFile(c.Item2, If(c.Item1 = 1, ".crs", ".crsx"))
                           ' A failed load shows one error message and nothing else.
                           Assert.Equal({"ERROR!!!!!!"}, Answering(Sub() Click(frm, "tsMastLoad_Click"), FilterAnswer(c.Item1, path)))
                           ' The fingerprint is unchanged, including IsMastDef, so a failed load
                           ' leaves the geodesy as it was.
                           Assert.Equal(start, Geodesy(frm))
                       Next
                       frm.Close()
                   End Sub)
    End Sub
End Class
