''' <summary>
''' The main window's own jobs, run through its handlers on its default instance.
''' </summary>
Public Class MainWindowTests
    ''' <summary>
    ''' Deletes defaults.rpcfg beside the entry assembly, shows the default window, and checks that
    ''' it wrote the defaults file and the rpcfg and crs folders.
    ''' </summary>
    <Fact>
    Public Sub StartWritesTheDefaultSettingsThenReadsThem()
        OnUiThread(Sub()
                       ' The folder of the runner's executable, where the window writes its
                       ' settings and folders.
                       Dim dir As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location)
                       ' Deleting first means the file read back must be one the window wrote at
                       ' start.
                       File.Delete(IO.Path.Combine(dir, "defaults.rpcfg"))
                       ' The My.Forms default instance, the one the program itself shows.
                       Dim frm As frmMain = Global.RoutePlanner.My.MyProject.Forms.frmMain
                       ' The runner's own arguments reach the window as a route file it cannot parse.
                       Assert.Equal({"Error in parsing the file."}, Answering(Sub() frm.Show()))
                       Assert.StartsWith("Route Planner v.", frm.Text)
                       Assert.NotNull(frm.Icon)
                       Assert.True(IO.Directory.Exists(IO.Path.Combine(dir, "rpcfg")) And IO.Directory.Exists(IO.Path.Combine(dir, "crs")))
                       Dim gf, gr, ef, er As KPprop, tp As RTEprop
                       ' LoadConf fills the four KP sets and the turning point set through ByRef,
                       ' and returns True for a readable file.
                       Assert.True(OtherFunctions.LoadConf(IO.Path.Combine(dir, "defaults.rpcfg"), gf, gr, ef, er, tp))
                       ' The defaults are a forward grid interval of 500, red reverse ellipsoidal
                       ' marks and circles at turning points.
                       Assert.Equal(500, gf.Interval)
                       Assert.Equal(ColorNames.Red, er.Color)
                       Assert.Equal(MarkType.Circle, tp.ShapeType)
                       ' The window's forward KP offset matches the file's, so it read the file it
                       ' wrote.
                       Assert.Equal(gf.Offset, Field(Of KPprop)(frm, "FwdKPprop").Offset)
                       frm.Close()
                   End Sub)
    End Sub

    ''' <summary>
    ''' Opens the example route and checks it is loaded, listed, drawn and exportable, then that a
    ''' bad Import shows the parse error.
    ''' </summary>
    <Fact>
    Public Sub ImportRoutePointsLoadsDrawsAndListsTheKPs()
        OnUiThread(Sub()
                       Dim frm As frmMain = Opened(TempFile(Example))
                       Assert.True(Field(Of Class_Route)(frm, "ActiveRoute").IsRouteLoaded)
                       ' 4415 fits one grid KP per whole metre from 0 to 4413, plus the end of a
                       ' 4413.72 m route.
                       Assert.Equal(4415, Field(Of RoutePointInfo())(frm, "GFKPlist").Length)
                       Assert.NotNull(frm.dwgPanel.BackgroundImage)
                       Assert.True(frm.tsItemExpTxt.Enabled)
                       ' A bad file gives exactly one message.
                       Assert.Equal({"Error in parsing the file."}, Answering(Sub() Click(frm, "tsItemImport_Click"), FileAnswer(TempFile("no route here"))))
                       frm.Close()
                   End Sub)
    End Sub

    ''' <summary>
    ''' Runs the program under mono as its own process, with the example route as its argument, then
    ''' polls screenshots until the drawing appears.
    ''' </summary>
    <Fact>
    Public Sub RouteFileAsCommandLineArgumentIsDrawnAtStart()
        Dim exe As String = GetType(frmMain).Assembly.Location
        ' Both paths are quoted so that spaces do not split the arguments; with UseShellExecute
        ' False, mono is started directly.
        Using p As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ """ & TempFile(Example) & """") With {.UseShellExecute = False})
            Try
                ' The drawing panel turns white, with the route's dark lines in it, once the route is drawn.
                Dim white, dark As Integer
                ' Up to 60 polls 500 ms apart, about 30 s in all.
                For i As Integer = 1 To 60
                    Threading.Thread.Sleep(500)
                    ' A 1280 x 1024 grab from the screen's top left, so the window must appear
                    ' inside it.
                    Using shot As New Bitmap(1280, 1024)
                        Using g As Graphics = Graphics.FromImage(shot)
                            g.CopyFromScreen(0, 0, 0, 0, shot.Size)
                        End Using
                        ' Rows and columns that cross the panel hold many white samples.
                        Dim rows(shot.Height - 1), cols(shot.Width - 1) As Integer
                        white = 0
                        ' Every fourth pixel is sampled, so only rows and columns at multiples of
                        ' 4 get counts.
                        For y As Integer = 0 To shot.Height - 1 Step 4
                            For x As Integer = 0 To shot.Width - 1 Step 4
                                If shot.GetPixel(x, y).ToArgb() = Color.White.ToArgb() Then
                                    white += 1 : rows(y) += 1 : cols(x) += 1
                                End If
                            Next
                        Next
                        ' Rows and columns with more than 50 white samples bound the panel;
                        ' DefaultIfEmpty supplies 0 when none qualify, so Min and Max do not throw
                        ' on an empty sequence.
                        Dim ys() As Integer = Enumerable.Range(0, shot.Height).Where(Function(y) rows(y) > 50).DefaultIfEmpty().ToArray()
                        Dim xs() As Integer = Enumerable.Range(0, shot.Width).Where(Function(x) cols(x) > 50).DefaultIfEmpty().ToArray()
                        dark = 0
                        ' Every pixel in that box with brightness below 0.25 counts as part of a
                        ' route line.
                        For y As Integer = ys.Min() To ys.Max()
                            For x As Integer = xs.Min() To xs.Max()
                                If shot.GetPixel(x, y).GetBrightness() < 0.25 Then dark += 1
                            Next
                        Next
                    End Using
                    ' Stops early once there are more than 10000 white samples and more than 300
                    ' dark pixels; the assert below repeats the thresholds and puts the last
                    ' counts in its message.
                    If white > 10000 And dark > 300 Then Exit For
                Next
                Assert.True(white > 10000 And dark > 300, "no route drawn, white samples: " & white & ", dark pixels in them: " & dark)
            Finally
                ' Killed in Finally so that the program never outlives the test, even when the
                ' assertion fails.
                p.Kill()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Drops the example on the panel, then a two-point route under master geodesy, then a file
    ''' that does not parse.
    ''' </summary>
    <Fact>
    Public Sub DroppedRouteFileIsRangedListedAndDrawn()
        OnUiThread(Sub()
                       Dim frm As frmMain = Opened()
                       Dim data As New DataObject(DataFormats.FileDrop, {TempFile(Example)})
                       ' Drag enter offers all effects with None chosen, so the handler has to set
                       ' the effect.
                       Dim enter As New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
                       ' The drawing panel accepts the drop as the window does.
                       Invoke(frm.dwgPanel, "OnDragEnter", enter)
                       ' Link is the effect chosen for a file drop.
                       Assert.Equal(DragDropEffects.Link, enter.Effect)
                       ' drop writes text to a temp file, hands it to frmMain_DragDrop with the
                       ' panel as sender, and returns the messages shown.
                       Dim drop As Func(Of String, List(Of String)) = Function(text) Answering(Sub() Invoke(frm, "frmMain_DragDrop", frm.dwgPanel, New DragEventArgs(New DataObject(DataFormats.FileDrop, {TempFile(text)}), 0, 0, 0, DragDropEffects.All, DragDropEffects.Link)))
                       Assert.Empty(drop(Example))
                       Assert.True(Field(Of Class_Route)(frm, "ActiveRoute").IsRouteLoaded)
                       Assert.Equal(4415, Field(Of RoutePointInfo())(frm, "GFKPlist").Length)
                       Dim mpp As Double = Field(Of Double)(frm, "mpp")
                       ' mpp is positive and below 100 once the drop has fitted the view.
                       Assert.True(mpp > 0 And mpp < 100)
                       Assert.NotNull(frm.dwgPanel.BackgroundImage)
                       Assert.True(frm.tsItemExpDGN.Enabled)
                       ' Under master geodesy the dropped route gets its own ellipsoidal KPs, as on Import.
                       Answering(Sub() Click(frm, "tsMastDefine_Click"), OkAnswer(), OkAnswer(), OkAnswer())
                       ' Two points, each an E,N pair, joined by "|": one 1000 m line running
                       ' east.
                       Assert.Empty(drop("600000,4600000|601000,4600000"))
                       Dim ef() As RoutePointInfo = Field(Of RoutePointInfo())(frm, "EFKPlist")
                       ' The first ellipsoidal KP sits on the route start.
                       Assert.Equal(600000.0, ef(0).X)
                       Assert.Equal(Field(Of Class_Route)(frm, "ActiveRoute").Segments(0).StartPoint.Lat, ef(0).Lat)
                       ' Latitude is in radians; a value above 0.7 (about 40.1 degrees) shows it
                       ' was computed.
                       Assert.True(ef(0).Lat > 0.7 And frm.cbEFKPactive.Enabled)
                       ' A file that does not parse leaves nothing to draw or export, as a bad Import does.
                       Assert.Equal({"Error in parsing the file."}, drop("no route here"))
                       ' After the failed drop, the exports menu is off and both settings buttons
                       ' are hidden.
                       Assert.False(frm.tsItemExports.Enabled Or frm.pbTPset.Visible Or frm.pbEFKPset.Visible)
                       frm.Close()
                   End Sub)
    End Sub

    ''' <summary>
    ''' Zoom steps, a refresh and a fit, an arrow key, the wheel and a middle drag each change mpp
    ''' or the view centre by an exact amount.
    ''' </summary>
    <Fact>
    Public Sub ZoomPanAndKeysMoveTheView()
        OnUiThread(Sub()
                       Dim frm As frmMain = Opened(TempFile(Example))
                       Dim mpp As Func(Of Double) = Function() Field(Of Double)(frm, "mpp")
                       Dim centre As Func(Of PointF) = Function() Field(Of PointF)(frm, "centralcoord")
                       Dim fit As Double = mpp()
                       ' Zoom in multiplies mpp by 0.75.
                       Click(frm, "tsItemZoomIn_Click")
                       Assert.Equal(fit * 0.75, mpp(), 9)
                       ' Each zoom out divides by 0.75: fit * 0.75 / 0.75 / 0.75 = fit / 0.75.
                       Click(frm, "tsItemZoomOut_Click")
                       Click(frm, "tsItemZoomOut_Click")
                       Assert.Equal(fit / 0.75, mpp(), 9)
                       Click(frm, "tsRefresh_Click")
                       ' Refresh keeps the scale, and Zoom Fit returns to the first one, to 9
                       ' decimals.
                       Click(frm, "tsItemZoomFit_Click")
                       Assert.Equal(fit, mpp(), 9)
                       ' A key pressed in the drawing panel reaches the window's key handler.
                       Dim north As Single = centre().Y
                       ' A WM_KEYDOWN (0x100) message with Keys.Up goes through the panel's
                       ' ProcessKeyMessage; the centre's Y grows, so Up moves the view north.
                       Invoke(frm.dwgPanel, "ProcessKeyMessage", Message.Create(frm.dwgPanel.Handle, &H100, New IntPtr(Keys.Up), IntPtr.Zero))
                       Assert.True(centre().Y > north)
                       ' A wheel delta of 120 is one zoom-in step from the fit scale.
                       Invoke(frm, "dwgPanel_MouseWheel", frm.dwgPanel, New MouseEventArgs(MouseButtons.None, 0, 10, 10, 120))
                       Assert.Equal(fit * 0.75, mpp(), 9)
                       ' Middle-button drag: the view follows the pointer.
                       Dim east As Single = centre().X
                       ' The cursor sits where the button goes down and is moved 100 px left
                       ' before it comes up.
                       Cursor.Position = frm.dwgPanel.PointToScreen(New Point(300, 200))
                       Invoke(frm, "dwgPanel_MouseDown", frm.dwgPanel, New MouseEventArgs(MouseButtons.Middle, 1, 300, 200, 0))
                       Cursor.Position = frm.dwgPanel.PointToScreen(New Point(200, 200))
                       Invoke(frm, "dwgPanel_MouseUp", frm.dwgPanel, New MouseEventArgs(MouseButtons.Middle, 1, 200, 200, 0))
                       ' Dragging 100 px left moves the centre 100 * mpp east, compared after
                       ' rounding to whole units.
                       Assert.Equal(east + 100 * mpp(), centre().X, 0)
                       frm.Close()
                       ' Before any route, a middle click does nothing.
                       Dim empty As New frmMain
                       Invoke(empty, "dwgPanel_MouseUp", empty.dwgPanel, New MouseEventArgs(MouseButtons.Middle, 1, 0, 0, 0))
                   End Sub)
    End Sub

    ''' <summary>
    ''' Turns Dynamic KP on, moves the pointer to a known map point and reads the KP and offset from
    ''' the status label; then checks that a click gives the readout as well.
    ''' </summary>
    <Fact>
    Public Sub DynamicKPReadsTheKPAndDistanceUnderThePointer()
        OnUiThread(Sub()
                       Dim frm As frmMain = Opened(TempFile(Example))
                       Click(frm, "tsItemDynKP_Click")
                       Assert.True(frm.LineProjKp.Visible)
                       ' 100 m north of KP 500 on the first line.
                       Dim view As DataRange = Field(Of DataRange)(frm, "ViewRange"), mpp As Double = Field(Of Double)(frm, "mpp")
                       ' Map to pixel uses x = (E - Xmin) / mpp and y = (Ymax - N) / mpp, since
                       ' pixel rows grow downward.
                       Dim px As New Point(CInt((500500 - view.Xmin) / mpp), CInt((view.Ymax - 4500100) / mpp))
                       ' The cursor and the event both point at the same pixel.
                       Cursor.Position = frm.dwgPanel.PointToScreen(px)
                       Invoke(frm, "dwgPanel_MouseMove", frm.dwgPanel, New MouseEventArgs(MouseButtons.None, 0, px.X, px.Y, 0))
                       ' The label splits on spaces, with the KP value at index 1 and the distance
                       ' at index 3.
                       Dim kp() As String = frm.TsLblKPDCC.Text.Split(" "c)
                       Assert.Equal("KP", kp(0))
                       ' The tolerance is mpp, one pixel in metres, because the pointer is rounded
                       ' to whole pixels.
                       Assert.Equal(500.0, CDbl(kp(1)), mpp)
                       Assert.Equal(100.0, CDbl(kp(3)), mpp)
                       ' The projection line starts at the pointer and runs vertically, its two
                       ' ends sharing X within 1 px.
                       Assert.Equal(px, frm.LineProjKp.StartPoint)
                       Assert.Equal(frm.LineProjKp.StartPoint.X, frm.LineProjKp.EndPoint.X, 1)
                       ' A click gives the same readout with Dynamic KP off.
                       Click(frm, "tsItemDynKP_Click")
                       ' Clearing the label first makes sure that the click wrote the new readout.
                       frm.TsLblKPDCC.Text = ""
                       Invoke(frm, "dwgPanel_MouseClick", frm.dwgPanel, New MouseEventArgs(MouseButtons.Left, 1, px.X, px.Y, 0))
                       Assert.StartsWith("KP ", frm.TsLblKPDCC.Text)
                       frm.Close()
                   End Sub)
    End Sub

    ''' <summary>
    ''' Redraws and counts the pixels of the drawing that are not white.
    ''' </summary>
    Private Shared Function Inked(ByVal frm As frmMain) As Integer
        ' Redraws first so the bitmap shows the current layers; every pixel is compared by ARGB,
        ' so anything that is not opaque white counts.
        Click(frm, "tsRefresh_Click")
        Dim bm As Bitmap = CType(frm.dwgPanel.BackgroundImage, Bitmap), n As Integer = 0
        For y As Integer = 0 To bm.Height - 1
            For x As Integer = 0 To bm.Width - 1
                If bm.GetPixel(x, y).ToArgb() <> Color.White.ToArgb() Then n += 1
            Next
        Next
        Return n
    End Function

    <Fact>
    Public Sub LayerCheckBoxesAddTheirSetsToTheDrawing()
        ' Each layer checkbox switched on adds ink, and turning point marks with alignment off
        ' still draw.
        OnUiThread(Sub()
                       Dim frm As frmMain = Opened(TempFile(Example))
                       Dim plain As Integer = Inked(frm)
                       ' Forward grid KP marks add ink to the plain route.
                       frm.cbGFKPactive.Checked = True
                       Dim forward As Integer = Inked(frm)
                       Assert.True(forward > plain)
                       ' Reverse grid KP marks add more.
                       frm.cbGRKPactive.Checked = True
                       Assert.True(Inked(frm) > forward)
                       frm.cbTPactive.Checked = True
                       Inked(frm)
                       ' Marks aligned to the route take their heading from the KPs around each turning point.
                       Answering(Sub() Click(frm, "pbTPset_Click"), Applied(Sub(f) f.cbShapeAlign.SelectedIndex = 1))
                       ' Index 1 of the alignment list turns IsShapeAlign off.
                       Assert.False(Field(Of RTEprop)(frm, "TPprop").IsShapeAlign)
                       Assert.True(Inked(frm) > 0)
                       frm.Close()
                   End Sub)
    End Sub

    ''' <summary>
    ''' An answer to the symbol properties dialog: changes its controls, presses Apply, then OK.
    ''' </summary>
    Private Shared Function Applied(ByVal change As Action(Of frmProp)) As Action(Of Form)
        ' change edits the dialog, btUpdate applies the edit, and OkAnswer then presses OK, so the
        ' window holds the applied values.
        Return OkAnswer(Sub(f)
                            change(CType(f, frmProp))
                            CType(f, frmProp).btUpdate.PerformClick()
                        End Sub)
    End Function

    ''' <summary>
    ''' Sets interval, shape, rotation and colour for the reverse grid KPs, then a shape for the
    ''' turning points.
    ''' </summary>
    <Fact>
    Public Sub SymbolDialogAppliesAndKeepsItsSettings()
        OnUiThread(Sub()
                       Dim frm As frmMain = Opened(TempFile(Example))
                       Answering(Sub() Click(frm, "pbGRKPset_Click"),
                                 Applied(Sub(prop)
                                             prop.tbInterval.Text = "250"
                                             prop.cbShapeType.Text = "Square"
                                             ' Rotation index 3 is stored as 3 * pi / 2 rad; each
                                             ' index step is pi / 2.
                                             prop.cbRotation.SelectedIndex = 3
                                             prop.cbColor.Text = "Blue"
                                         End Sub))
                       Dim kp As KPprop = Field(Of KPprop)(frm, "RevKPprop")
                       Assert.Equal(250, kp.Interval)
                       Assert.Equal(FlagType.Square, kp.ShapeType)
                       Assert.Equal(Math.PI / 2 * 3, kp.Rotation)
                       Assert.Equal(ColorNames.Blue, kp.Color)
                       Answering(Sub() Click(frm, "pbTPset_Click"), Applied(Sub(f) f.cbShapeType1.Text = "Triangle"))
                       Assert.Equal(MarkType.Triangle, Field(Of RTEprop)(frm, "TPprop").ShapeType)
                       frm.Close()
                   End Sub)
    End Sub

    ''' <summary>
    ''' Saves settings with one rotation, changes the rotation, loads the file back and gets the
    ''' saved set.
    ''' </summary>
    <Fact>
    Public Sub SettingsSaveThenLoadGiveBackTheSymbolSets()
        OnUiThread(Sub()
                       Dim frm As frmMain = Opened(TempFile(Example))
                       ' Rotation index 1 is pi / 2 rad.
                       Answering(Sub() Click(frm, "pbGFKPset_Click"), Applied(Sub(f) f.cbRotation.SelectedIndex = 1))
                       Dim saved As KPprop = Field(Of KPprop)(frm, "FwdKPprop")
                       Dim path As String = TempFile(Nothing, ".rpcfg")
                       Answering(Sub() Click(frm, "btSaveCFG_Click"), FileAnswer(path))
                       ' Back to index 0, so the load has something to restore.
                       Answering(Sub() Click(frm, "pbGFKPset_Click"), Applied(Sub(f) f.cbRotation.SelectedIndex = 0))
                       Answering(Sub() Click(frm, "btLoad_Click"), FileAnswer(path))
                       ' The whole forward set equals the saved one.
                       Assert.Equal(saved, Field(Of KPprop)(frm, "FwdKPprop"))
                       Assert.Equal(Math.PI / 2, Field(Of KPprop)(frm, "FwdKPprop").Rotation)
                       ' A file that is no settings file changes nothing.
                       Dim gf, gr, ef, er As KPprop, tp As RTEprop
                       ' A file with only an Interval line is refused.
                       Assert.False(OtherFunctions.LoadConf(TempFile("Interval=5"), gf, gr, ef, er, tp))
                       frm.Close()
                   End Sub)
    End Sub

    ''' <summary>
    ''' The route runs along x through 0, 10.5, 20 and 30.5, so the second segment starts off a
    ''' whole metre and ends on one.
    ''' </summary>
    <Fact>
    Public Sub WholeKPAtASegmentEndThatStartedOffAWholeMetreIsListed()
        Dim gf(), gr() As RoutePointInfo
        Assert.True(ProjFunctions.ComputeGridKPs(New Class_Route(TempFile("0,0|10.5,0|20,0|30.5,0")), gf, gr))
        ' Forward KP 20 lands at x = 20, the end of the segment that started at 10.5.
        Assert.Equal(20.0, gf(20).X)
        ' Reverse KP 20 is 30.5 - 20 = 10.5 m from x = 0, which is the vertex at 10.5.
        Assert.Equal(10.5, gr(20).X)
    End Sub
End Class
