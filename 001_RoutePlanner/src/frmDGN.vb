' Exports a loaded route to a MicroStation design file: the route as one SmartLine, its turning,
' centre and intersection points as marked and labelled symbols, and up to four series of KP
' flags. The caller sets the public fields (availability flags, point lists, property sets,
' ActiveRoute, workspace folder) before showing the form. The write button copies a seed design
' file to the chosen path, opens it in the shared MicroStation instance, and computes the checked
' flags and marks on the UI thread into arrays held as fields. Two BackgroundWorkers then draw in
' sequence: BgwRoute draws the route and marks, and its completion starts BgwKPs for the flags.
' Both workers use the same check boxes that chose what to compute. The design file that was
' active when the form loaded is closed on load and reopened on disposal.
Imports MicroStationDGN
Public Class frmDGN
    ''' <summary>
    ''' Each of the four availability flags enables the matching KP check box on load, so they must
    ''' be set before the form is shown.
    ''' </summary>
    Public IsGFKPAvail As Boolean
    Public IsGRKPAvail As Boolean
    Public IsEFKPAvail As Boolean
    Public IsERKPAvail As Boolean
    ''' <summary>
    ''' When True, turning, centre and intersection point labels also carry longitude and latitude,
    ''' and TP labels also carry the ellipsoidal KPs.
    ''' </summary>
    Public isProjDef As Boolean
    ''' <summary>
    ''' Workspace folder; the seed file is read from its System\Seed\seed2d.dgn subpath, and a
    ''' missing seed stops the export before anything is written.
    ''' </summary>
    Public workspaces8 As String

    ''' <summary>
    ''' One MicroStation application object, created with the form and used by the UI thread and
    ''' both background workers for the whole export.
    ''' </summary>
    Public dgn As New MicroStationDGN.Application
    ''' <summary>
    ''' Full name of the design file that was active when the form loaded. An empty value means none
    ''' was open, and disposal then quits MicroStation instead of reopening a file.
    ''' </summary>
    Public storeDGN As String = ""

    ''' <summary>
    ''' Point lists for the four KP series, read by index: the flag at index i is labelled i / 1000,
    ''' and index i + 1 is read to get the outgoing heading.
    ''' </summary>
    Public GFKPlist As jaktools.RoutePointInfo()
    Public GRKPlist As jaktools.RoutePointInfo()
    Public EFKPlist As jaktools.RoutePointInfo()
    Public ERKPlist As jaktools.RoutePointInfo()
    ''' <summary>
    ''' Upper index of TpMarks: one TP per segment start, one for the route end, and a CP and an IP
    ''' for each arc segment.
    ''' </summary>
    Public MarkID As Integer
    ''' <summary>
    ''' Must be set before the form loads, because Load reads IsRouteLoaded from it.
    ''' </summary>
    Public ActiveRoute As jaktools.Class_Route

    ''' <summary>
    ''' Drawing properties per KP series: Interval is the index step between flags, Side moves flags
    ''' to the other side, Decimals sets the label format, Rotation feeds the label angle and
    ''' ShapeType picks an ellipse or a four-corner shape.
    ''' </summary>
    Public GFKPprop As KPprop
    Public GRKPprop As KPprop
    Public EFKPprop As KPprop
    Public ERKPprop As KPprop
    ''' <summary>
    ''' Turning point properties: mark shape, whether marks keep a zero heading, and which
    ''' coordinate and KP lines go into labels.
    ''' </summary>
    Public TPprop As RTEprop
    ''' <summary>
    ''' Flag and mark arrays are rebuilt on the UI thread on each write, before the workers start,
    ''' and are only read by the workers afterwards.
    ''' </summary>
    Public GFflags As KPFlag()
    Public GRflags As KPFlag()
    Public EFflags As KPFlag()
    Public ERflags As KPFlag()
    Public TpMarks As PointMark()

    ''' <summary>
    ''' Restores MicroStation to its state before the form. It reopens the design file stored on
    ''' load, replacing the exported file as the active one, or quits when no file was open.
    ''' </summary>
    Private Sub frmDGN_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If storeDGN <> "" Then
            dgn.OpenDesignFile(storeDGN)
        Else
            dgn.Quit()
        End If
    End Sub
    ''' <summary>
    ''' Closes the active design file so the export can open its own target, and keeps its name for
    ''' Disposed. It then enables only the series that have data and keeps Write off until a target
    ''' file is chosen.
    ''' </summary>
    Private Sub frmDGN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.MoonStar1
        If dgn.HasActiveDesignFile Then
            storeDGN = dgn.ActiveDesignFile.FullName
            dgn.ActiveDesignFile.Close()
        End If

        CheckBox1.Enabled = IsGFKPAvail
        CheckBox2.Enabled = IsGRKPAvail
        CheckBox3.Enabled = IsEFKPAvail
        CheckBox4.Enabled = IsERKPAvail
        ' Route and turning point output both need a loaded route; ActiveRoute must not be Nothing
        ' when the form loads.
        CheckBox5.Enabled = ActiveRoute.IsRouteLoaded
        CheckBox6.Enabled = ActiveRoute.IsRouteLoaded

        btWriteDGN.Enabled = False
        pgb1.Visible = False
        lblProgress.Text = ""
    End Sub

    ''' <summary>
    ''' A confirmed file choice is the only place Write becomes enabled. Completion disables it
    ''' again, so each export needs a fresh choice.
    ''' </summary>
    Private Sub btSelDGN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelDGN.Click
        If sfdDGN.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblDGNfile.Text = sfdDGN.FileName
            btWriteDGN.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Prepares the target file, computes the checked flags and marks, then starts BgwRoute; BgwKPs
    ''' follows from BgwRoute's completion. Nothing is computed or drawn when the target cannot
    ''' become the active design file.
    ''' </summary>
    Private Sub btWriteDGN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWriteDGN.Click
        Dim myseed As String = workspaces8 & "\System\Seed\seed2d.dgn"
        If Not IO.File.Exists(myseed) Then
            MessageBox.Show("Seed DGN file not found!" & vbNewLine & myseed, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim filename As String = lblDGNfile.Text
        ' Yes replaces the file with a fresh seed copy. No keeps the existing file and draws into
        ' it. Cancel, or closing the box, ends the export.
        If (IO.File.Exists(filename)) Then
            Dim answer As DialogResult = MessageBox.Show("File exist! Do you want to overwrite?", "Warning", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
            If answer = Windows.Forms.DialogResult.Yes Then
                ' The target is closed first when MicroStation has it open, so it is not the
                ' active file while the seed is copied over it.
                If dgn.HasActiveDesignFile Then
                    If dgn.ActiveDesignFile.FullName = filename Then
                        dgn.ActiveDesignFile.Close()
                    End If
                End If
                IO.File.Copy(myseed, filename, True)
            ElseIf answer <> Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        Else
            ' Without the overwrite flag, this copy throws if a file appears at the path between
            ' the existence check and the copy.
            IO.File.Copy(myseed, filename)
        End If
        ' After any exception the open is tried once more. A failure of that second call is not
        ' caught here and leaves the handler.
        Try
            dgn.OpenDesignFile(filename)
        Catch ex As NullReferenceException
            dgn.OpenDesignFile(filename)
        Catch ex As Exception
            dgn.OpenDesignFile(filename)
        End Try

        ' The names are compared exactly as strings. If MicroStation reports another active file,
        ' the handler ends silently with nothing computed or drawn.
        If dgn.ActiveDesignFile.FullName = filename Then
            btSelDGN.Enabled = False
            pgb1.Visible = True

            ' Minimizes MicroStation's main window through ShowWindow while the export drives it.
            Dim MyDGNproc As System.Diagnostics.Process = Process.GetProcessById(dgn.ProcessID)
            ShowWindow(MyDGNproc.MainWindowHandle, SHOW_WINDOW.SW_FORCEMINIMIZE)

            ' Radian angle format makes the headings later assigned to ActiveSettings.Angle for
            ' text placement take effect as radians.
            dgn.ActiveSettings.AngleMode = MsdAngleMode.msdAngleModeConventional
            dgn.ActiveSettings.AngleFormat = MsdAngleFormat.msdFormatRadians

            Dim indGFKP, IndGRKP, IndEFKP, IndERKP As Integer
            Dim counter As Integer
            pgb1.Value = 20
            lblProgress.Text = "Step 1 of 3 ..."
            ' The taller form shows the progress bar and label; completion sets the height back to
            ' 380.
            Me.Height = 435
            Me.Update()

            Dim HdgIn, HdgOut As Double
            Dim gfkp As Integer
            Dim indTP, IndCP, LastKP, LastEKP As Integer
            Dim label As String

            ' Both geodetic series use LastKP from GFKPlist, so GRKPlist is read up to the same
            ' index.
            LastKP = GFKPlist.Count - 1
            ' LastEKP is the last index of EFKPlist. Both ellipsoidal blocks use it, so ERKPlist
            ' must have at least as many points as EFKPlist.
            If IsEFKPAvail = True Then
                LastEKP = EFKPlist.Count - 1
            Else
                LastEKP = 0
            End If
            ' Highest flag index per series. The loop places Floor(Last / Interval) + 1 flags and
            ' one more goes at the last point. For example, LastKP 2500 with Interval 1000 gives
            ' loop flags at 0, 1000 and 2000 (indices 0 to 2) and the end flag at index 3.
            indGFKP = CInt(Math.Floor(LastKP / GFKPprop.Interval)) + 1
            IndGRKP = CInt(Math.Floor(LastKP / GRKPprop.Interval)) + 1
            ' With no ellipsoidal data LastEKP is 0, so each ellipsoidal array gets indices 0 to
            ' 1. Their check boxes are disabled in that case, so these arrays are not filled.
            IndEFKP = CInt(Math.Floor(LastEKP / EFKPprop.Interval)) + 1
            IndERKP = CInt(Math.Floor(LastEKP / ERKPprop.Interval)) + 1

            ' ReDim sets the upper bound, so each array holds index + 1 elements, which matches
            ' the flags written below. Earlier contents are discarded on every write.
            ReDim GFflags(indGFKP)
            ReDim GRflags(IndGRKP)
            ReDim EFflags(IndEFKP)
            ReDim ERflags(IndERKP)

            ' Counts the marks: SegmentCount TP starts plus the route end fill indices 0 to
            ' SegmentCount, and each arc adds a CP and an IP after them. For example, three
            ' segments with one arc give MarkID 5, with TPs at 0 to 3 and the CP and IP at 4 and
            ' 5.
            MarkID = ActiveRoute.SegmentCount
            For counter = 0 To ActiveRoute.SegmentCount - 1
                If Not ActiveRoute.Segments(counter).IsLine Then
                    MarkID += 2
                End If
            Next
            ReDim TpMarks(MarkID)

            ' Geodetic forward flags: one at every Interval index from 0, plus a closing flag at
            ' the last point. GFKPlist needs at least two points, because index 0 reads index 1.
            If CheckBox1.Checked Then
                indGFKP = 0
                For counter = 0 To LastKP Step GFKPprop.Interval
                    If counter > 0 Then
                        ' The heading at a KP is the mean of the incoming and outgoing headings,
                        ' half way along the turn from one to the other. At index 0 both are the outgoing
                        ' heading; at the last index both are the incoming one.
                        HdgIn = jaktools.EMath.CalcHeading(GFKPlist(counter - 1), GFKPlist(counter))
                        HdgOut = jaktools.EMath.CalcHeading(GFKPlist(Math.Min(counter, LastKP - 1)), GFKPlist(Math.Min(counter + 1, LastKP)))
                    Else
                        HdgIn = jaktools.EMath.CalcHeading(GFKPlist(counter), GFKPlist(counter + 1))
                        HdgOut = jaktools.EMath.CalcHeading(GFKPlist(counter), GFKPlist(counter + 1))
                    End If
                    ' The flag stands a quarter turn (π/2) from the averaged heading, and Side
                    ' turns it a further half turn to the opposite side of the route.
                    GFflags(indGFKP).FlagHeading = jaktools.EMath.AngleFit2pi(MeanHeading(HdgIn, HdgOut) + Math.PI / 2, True)
                    If GFKPprop.Side Then
                        GFflags(indGFKP).FlagHeading = jaktools.EMath.AngleFit2pi(GFflags(indGFKP).FlagHeading - Math.PI, True)
                    End If
                    ' The label is the index divided by 1000 with Decimals places, a leading zero
                    ' and no digit grouping; for example, index 1500 with 2 decimals gives 1.50.
                    GFflags(indGFKP).LabelString = FormatNumber(counter / 1000, GFKPprop.Decimals, True, False, False)
                    ' LabelHdg derives the text angle from the flag heading using the series'
                    ' Rotation setting.
                    GFflags(indGFKP).LabelHeading = LabelHdg(GFKPprop.Rotation, GFflags(indGFKP).FlagHeading)
                    GFflags(indGFKP).BasePoint1 = RoutePoint2Point3D(GFKPlist(counter))
                    ' PopulateFlag is called last, once heading, label, label heading and base
                    ' point are set.
                    PopulateFlag(GFKPprop, GFflags(indGFKP))
                    indGFKP += 1
                Next
                ' The closing flag at the last point uses only the incoming leg, since there is no
                ' outgoing one.
                HdgIn = jaktools.EMath.CalcHeading(GFKPlist(LastKP - 1), GFKPlist(LastKP))
                GFflags(indGFKP).FlagHeading = jaktools.EMath.AngleFit2pi(HdgIn + Math.PI / 2, True)
                If GFKPprop.Side Then
                    GFflags(indGFKP).FlagHeading = jaktools.EMath.AngleFit2pi(GFflags(indGFKP).FlagHeading - Math.PI, True)
                End If
                ' Its label uses LastKP, so a list ending at index 2537 gets 2.537 with three
                ' decimals even when that is off the interval grid.
                GFflags(indGFKP).LabelString = FormatNumber(LastKP / 1000, GFKPprop.Decimals, True, False, False)
                GFflags(indGFKP).LabelHeading = LabelHdg(GFKPprop.Rotation, GFflags(indGFKP).FlagHeading)
                GFflags(indGFKP).BasePoint1 = RoutePoint2Point3D(GFKPlist(LastKP))
                PopulateFlag(GFKPprop, GFflags(indGFKP))
            End If

            ' Geodetic reverse flags follow the same steps on GRKPlist with GRKPprop, reusing
            ' indGFKP as the write index into GRflags.
            If CheckBox2.Checked Then
                indGFKP = 0
                For counter = 0 To LastKP Step GRKPprop.Interval
                    If counter > 0 Then
                        HdgIn = jaktools.EMath.CalcHeading(GRKPlist(counter - 1), GRKPlist(counter))
                        HdgOut = jaktools.EMath.CalcHeading(GRKPlist(Math.Min(counter, LastKP - 1)), GRKPlist(Math.Min(counter + 1, LastKP)))
                    Else
                        HdgIn = jaktools.EMath.CalcHeading(GRKPlist(counter), GRKPlist(counter + 1))
                        HdgOut = jaktools.EMath.CalcHeading(GRKPlist(counter), GRKPlist(counter + 1))
                    End If

                    GRflags(indGFKP).FlagHeading = jaktools.EMath.AngleFit2pi(MeanHeading(HdgIn, HdgOut) + Math.PI / 2, True)
                    If GRKPprop.Side Then
                        GRflags(indGFKP).FlagHeading = jaktools.EMath.AngleFit2pi(GRflags(indGFKP).FlagHeading - Math.PI, True)
                    End If
                    GRflags(indGFKP).LabelString = FormatNumber(counter / 1000, GRKPprop.Decimals, True, False, False)
                    GRflags(indGFKP).LabelHeading = LabelHdg(GRKPprop.Rotation, GRflags(indGFKP).FlagHeading)
                    GRflags(indGFKP).BasePoint1 = RoutePoint2Point3D(GRKPlist(counter))
                    PopulateFlag(GRKPprop, GRflags(indGFKP))
                    indGFKP += 1
                Next
                HdgIn = jaktools.EMath.CalcHeading(GRKPlist(LastKP - 1), GRKPlist(LastKP))
                GRflags(indGFKP).FlagHeading = jaktools.EMath.AngleFit2pi(HdgIn + Math.PI / 2, True)
                If GRKPprop.Side Then
                    GRflags(indGFKP).FlagHeading = jaktools.EMath.AngleFit2pi(GRflags(indGFKP).FlagHeading - Math.PI, True)
                End If
                GRflags(indGFKP).LabelString = FormatNumber(LastKP / 1000, GRKPprop.Decimals, True, False, False)
                GRflags(indGFKP).LabelHeading = LabelHdg(GRKPprop.Rotation, GRflags(indGFKP).FlagHeading)
                GRflags(indGFKP).BasePoint1 = RoutePoint2Point3D(GRKPlist(LastKP))
                PopulateFlag(GRKPprop, GRflags(indGFKP))
            End If

            ' Ellipsoidal forward flags follow the same steps on EFKPlist, bounded by LastEKP
            ' instead of LastKP.
            If CheckBox3.Checked Then
                indGFKP = 0
                For counter = 0 To LastEKP Step EFKPprop.Interval
                    If counter > 0 Then
                        HdgIn = jaktools.EMath.CalcHeading(EFKPlist(counter - 1), EFKPlist(counter))
                        HdgOut = jaktools.EMath.CalcHeading(EFKPlist(Math.Min(counter, LastEKP - 1)), EFKPlist(Math.Min(counter + 1, LastEKP)))
                    Else
                        HdgIn = jaktools.EMath.CalcHeading(EFKPlist(counter), EFKPlist(counter + 1))
                        HdgOut = jaktools.EMath.CalcHeading(EFKPlist(counter), EFKPlist(counter + 1))
                    End If
                    EFflags(indGFKP).FlagHeading = jaktools.EMath.AngleFit2pi(MeanHeading(HdgIn, HdgOut) + Math.PI / 2, True)
                    If EFKPprop.Side Then
                        EFflags(indGFKP).FlagHeading = jaktools.EMath.AngleFit2pi(EFflags(indGFKP).FlagHeading - Math.PI, True)
                    End If
                    EFflags(indGFKP).LabelString = FormatNumber(counter / 1000, EFKPprop.Decimals, True, False, False)
                    EFflags(indGFKP).LabelHeading = LabelHdg(EFKPprop.Rotation, EFflags(indGFKP).FlagHeading)
                    EFflags(indGFKP).BasePoint1 = RoutePoint2Point3D(EFKPlist(counter))
                    PopulateFlag(EFKPprop, EFflags(indGFKP))
                    indGFKP += 1
                Next
                HdgIn = jaktools.EMath.CalcHeading(EFKPlist(LastEKP - 1), EFKPlist(LastEKP))
                EFflags(indGFKP).FlagHeading = jaktools.EMath.AngleFit2pi(HdgIn + Math.PI / 2, True)
                If EFKPprop.Side Then
                    EFflags(indGFKP).FlagHeading = jaktools.EMath.AngleFit2pi(EFflags(indGFKP).FlagHeading - Math.PI, True)
                End If
                EFflags(indGFKP).LabelString = FormatNumber(LastEKP / 1000, EFKPprop.Decimals, True, False, False)
                EFflags(indGFKP).LabelHeading = LabelHdg(EFKPprop.Rotation, EFflags(indGFKP).FlagHeading)
                EFflags(indGFKP).BasePoint1 = RoutePoint2Point3D(EFKPlist(LastEKP))
                PopulateFlag(EFKPprop, EFflags(indGFKP))
            End If


            ' Ellipsoidal reverse flags follow the same steps on ERKPlist, with the LastEKP bound
            ' shared with the forward series.
            If CheckBox4.Checked Then
                indGFKP = 0
                For counter = 0 To LastEKP Step ERKPprop.Interval
                    If counter > 0 Then
                        HdgIn = jaktools.EMath.CalcHeading(ERKPlist(counter - 1), ERKPlist(counter))
                        HdgOut = jaktools.EMath.CalcHeading(ERKPlist(Math.Min(counter, LastEKP - 1)), ERKPlist(Math.Min(counter + 1, LastEKP)))
                    Else
                        HdgIn = jaktools.EMath.CalcHeading(ERKPlist(counter), ERKPlist(counter + 1))
                        HdgOut = jaktools.EMath.CalcHeading(ERKPlist(counter), ERKPlist(counter + 1))
                    End If
                    ERflags(indGFKP).FlagHeading = jaktools.EMath.AngleFit2pi(MeanHeading(HdgIn, HdgOut) + Math.PI / 2, True)
                    If ERKPprop.Side Then
                        ERflags(indGFKP).FlagHeading = jaktools.EMath.AngleFit2pi(ERflags(indGFKP).FlagHeading - Math.PI, True)
                    End If
                    ERflags(indGFKP).LabelString = FormatNumber(counter / 1000, ERKPprop.Decimals, True, False, False)
                    ERflags(indGFKP).LabelHeading = LabelHdg(ERKPprop.Rotation, ERflags(indGFKP).FlagHeading)
                    ERflags(indGFKP).BasePoint1 = RoutePoint2Point3D(ERKPlist(counter))
                    PopulateFlag(ERKPprop, ERflags(indGFKP))
                    indGFKP += 1
                Next
                HdgIn = jaktools.EMath.CalcHeading(ERKPlist(LastEKP - 1), ERKPlist(LastEKP))
                ERflags(indGFKP).FlagHeading = jaktools.EMath.AngleFit2pi(HdgIn + Math.PI / 2, True)
                If ERKPprop.Side Then
                    ERflags(indGFKP).FlagHeading = jaktools.EMath.AngleFit2pi(ERflags(indGFKP).FlagHeading - Math.PI, True)
                End If
                ERflags(indGFKP).LabelString = FormatNumber(LastEKP / 1000, ERKPprop.Decimals, True, False, False)
                ERflags(indGFKP).LabelHeading = LabelHdg(ERKPprop.Rotation, ERflags(indGFKP).FlagHeading)
                ERflags(indGFKP).BasePoint1 = RoutePoint2Point3D(ERKPlist(LastEKP))
                PopulateFlag(ERKPprop, ERflags(indGFKP))
            End If

            ' Turning point marks: TP00 onward at each segment start in indices 0 to SegmentCount
            ' - 1, the route end at SegmentCount, then CP and IP pairs for arcs.
            If CheckBox5.Checked Then
                For indTP = 0 To ActiveRoute.SegmentCount - 1
                    ' With shape alignment on, marks keep heading 0. Otherwise they stand a
                    ' quarter turn from the averaged local heading, subtracting π/2 where the
                    ' flags add it.
                    If TPprop.IsShapeAlign Then
                        TpMarks(indTP).MarkHeading = 0
                    Else
                        ' The truncated start FKP is used as an index into GFKPlist, and the
                        ' neighbours on both sides are read; index 0 stands in for -1 at the start.
                        gfkp = Math.Truncate(ActiveRoute.Segments(indTP).StartPoint.FKP)
                        ' For example, a start FKP of 1234.7 gives index 1234, so HdgIn runs from
                        ' point 1233 to 1234 and HdgOut from 1234 to 1235.
                        HdgIn = jaktools.EMath.CalcHeading(GFKPlist(Math.Max(gfkp - 1, 0)), GFKPlist(Math.Max(gfkp, 1)))
                        HdgOut = jaktools.EMath.CalcHeading(GFKPlist(gfkp), GFKPlist(gfkp + 1))
                        TpMarks(indTP).MarkHeading = jaktools.EMath.AngleFit2pi(MeanHeading(HdgIn, HdgOut) - Math.PI / 2, True)
                    End If
                    TpMarks(indTP).BasePoint = ActiveRoute.Segments(indTP).StartPoint
                    PopulateMark(TPprop, TpMarks(indTP))
                    ' The label starts with the two-digit index (TP00, TP01 and so on). When info
                    ' is enabled, it adds grid easting and northing with InfoGdec decimals and the
                    ' geodetic KPs. DMS longitude and latitude and the ellipsoidal KPs are added
                    ' only when a projection is defined.
                    label = "TP" & Format(indTP, "00")
                    If TPprop.IsInfoEnable Then
                        ' vbLf separates the lines of the multi-line text placed later.
                        label &= vbLf & FormatNumber(TpMarks(indTP).BasePoint.X, TPprop.InfoGdec, True, False, False) & "mE "
                        label &= FormatNumber(TpMarks(indTP).BasePoint.Y, TPprop.InfoGdec, True, False, False) & "mN"
                        If isProjDef Then
                            ' Longitude and latitude are passed to FormatDMS as absolute values,
                            ' with the TP format, sign and decimal settings.
                            label &= vbLf & jaktools.Formattings.FormatDMS(Math.Abs(TpMarks(indTP).BasePoint.Lon), TPprop.InfoEformat, TPprop.InfoEsign, TPprop.InfoEdec) & " "
                            label &= jaktools.Formattings.FormatDMS(Math.Abs(TpMarks(indTP).BasePoint.Lat), TPprop.InfoEformat, TPprop.InfoEsign, TPprop.InfoEdec, True)
                        End If
                        ' KP values are divided by 1000 and shown with three decimals; for
                        ' example, FKP 12345.6 appears as 12.346.
                        label &= vbLf & "GFKP:" & FormatNumber(TpMarks(indTP).BasePoint.FKP / 1000, 3)
                        label &= " GRKP:" & FormatNumber(TpMarks(indTP).BasePoint.RKP / 1000, 3)
                        If isProjDef Then
                            label &= vbLf & "EFKP:" & FormatNumber(TpMarks(indTP).BasePoint.EllFKP / 1000, 3)
                            label &= " ERKP:" & FormatNumber(TpMarks(indTP).BasePoint.EllRKP / 1000, 3)
                        End If
                    End If
                    TpMarks(indTP).LabelString = label
                Next
                'last
                If TPprop.IsShapeAlign Then
                    TpMarks(ActiveRoute.SegmentCount).MarkHeading = 0
                Else
                    ' The end-of-route heading reads the point at gfkp - 1, so the last segment's
                    ' end FKP must be at least 1.
                    gfkp = Math.Truncate(ActiveRoute.Segments(ActiveRoute.SegmentCount - 1).EndPoint.FKP)
                    HdgIn = jaktools.EMath.CalcHeading(GFKPlist(gfkp - 1), GFKPlist(gfkp))
                    ' The route ends here, so the outgoing leg is the incoming one.
                    HdgOut = HdgIn
                    TpMarks(ActiveRoute.SegmentCount).MarkHeading = jaktools.EMath.AngleFit2pi(MeanHeading(HdgIn, HdgOut) - Math.PI / 2, True)
                End If
                ' The end mark is labelled with SegmentCount (TP03 for a three-segment route) and
                ' sits at the last segment's end point.
                TpMarks(ActiveRoute.SegmentCount).BasePoint = ActiveRoute.Segments(ActiveRoute.SegmentCount - 1).EndPoint
                PopulateMark(TPprop, TpMarks(ActiveRoute.SegmentCount))
                label = "TP" & Format(ActiveRoute.SegmentCount, "00")
                If TPprop.IsInfoEnable Then
                    label &= vbLf & FormatNumber(TpMarks(ActiveRoute.SegmentCount).BasePoint.X, TPprop.InfoGdec, True, False, False) & "mE "
                    label &= FormatNumber(TpMarks(ActiveRoute.SegmentCount).BasePoint.Y, TPprop.InfoGdec, True, False, False) & "mN"
                    If isProjDef Then
                        label &= vbLf & jaktools.Formattings.FormatDMS(Math.Abs(TpMarks(ActiveRoute.SegmentCount).BasePoint.Lon), TPprop.InfoEformat, TPprop.InfoEsign, TPprop.InfoEdec) & " "
                        label &= jaktools.Formattings.FormatDMS(Math.Abs(TpMarks(ActiveRoute.SegmentCount).BasePoint.Lat), TPprop.InfoEformat, TPprop.InfoEsign, TPprop.InfoEdec, True)
                    End If
                    label &= vbLf & "GFKP:" & FormatNumber(TpMarks(ActiveRoute.SegmentCount).BasePoint.FKP / 1000, 3)
                    label &= " GRKP:" & FormatNumber(TpMarks(ActiveRoute.SegmentCount).BasePoint.RKP / 1000, 3)
                    If isProjDef Then
                        label &= vbLf & "EFKP:" & FormatNumber(TpMarks(ActiveRoute.SegmentCount).BasePoint.EllFKP / 1000, 3)
                        label &= " ERKP:" & FormatNumber(TpMarks(ActiveRoute.SegmentCount).BasePoint.EllRKP / 1000, 3)
                    End If
                End If
                TpMarks(ActiveRoute.SegmentCount).LabelString = label

                ' CP and IP marks fill the slots from SegmentCount + 1 in arc order, two slots per
                ' arc, matching the count in MarkID.
                IndCP = ActiveRoute.SegmentCount + 1
                For indTP = 0 To ActiveRoute.SegmentCount - 1
                    If Not ActiveRoute.Segments(indTP).IsLine Then
                        If TPprop.IsShapeAlign Then
                            TpMarks(IndCP).MarkHeading = 0
                        Else
                            gfkp = Math.Truncate(ActiveRoute.Segments(indTP).StartPoint.FKP)
                            HdgIn = jaktools.EMath.CalcHeading(GFKPlist(Math.Max(gfkp - 1, 0)), GFKPlist(Math.Max(gfkp, 1)))
                            HdgOut = jaktools.EMath.CalcHeading(GFKPlist(gfkp), GFKPlist(gfkp + 1))
                            TpMarks(IndCP).MarkHeading = jaktools.EMath.AngleFit2pi(MeanHeading(HdgIn, HdgOut) - Math.PI / 2, True)
                        End If
                        ' The IP mark takes the CP's heading, so both are oriented by the arc's
                        ' start point.
                        TpMarks(IndCP + 1).MarkHeading = TpMarks(IndCP).MarkHeading

                        TpMarks(IndCP).BasePoint = ActiveRoute.Segments(indTP).CenterPoint
                        PopulateMark(TPprop, TpMarks(IndCP))
                        ' CP and IP labels carry the segment index, so an arc on segment 2 gives
                        ' CP02 and IP02. Their info lines hold coordinates only, no KPs, and end
                        ' with a line break.
                        label = "CP" & Format(indTP, "00")
                        If TPprop.IsInfoEnable Then
                            label &= vbLf & FormatNumber(TpMarks(IndCP).BasePoint.X, TPprop.InfoGdec, True, False, False) & "mE "
                            label &= FormatNumber(TpMarks(IndCP).BasePoint.Y, TPprop.InfoGdec, True, False, False) & "mN" & vbLf
                            If isProjDef Then
                                label &= jaktools.Formattings.FormatDMS(Math.Abs(TpMarks(IndCP).BasePoint.Lon), TPprop.InfoEformat, TPprop.InfoEsign, TPprop.InfoEdec) & " "
                                label &= jaktools.Formattings.FormatDMS(Math.Abs(TpMarks(IndCP).BasePoint.Lat), TPprop.InfoEformat, TPprop.InfoEsign, TPprop.InfoEdec, True) & vbLf
                            End If
                        End If
                        TpMarks(IndCP).LabelString = label
                        IndCP += 1

                        TpMarks(IndCP).BasePoint = ActiveRoute.Segments(indTP).Ipoint
                        PopulateMark(TPprop, TpMarks(IndCP))
                        label = "IP" & Format(indTP, "00")
                        If TPprop.IsInfoEnable Then
                            label &= vbLf & FormatNumber(TpMarks(IndCP).BasePoint.X, TPprop.InfoGdec, True, False, False) & "mE "
                            label &= FormatNumber(TpMarks(IndCP).BasePoint.Y, TPprop.InfoGdec, True, False, False) & "mN" & vbLf
                            If isProjDef Then
                                label &= jaktools.Formattings.FormatDMS(Math.Abs(TpMarks(IndCP).BasePoint.Lon), TPprop.InfoEformat, TPprop.InfoEsign, TPprop.InfoEdec) & " "
                                label &= jaktools.Formattings.FormatDMS(Math.Abs(TpMarks(IndCP).BasePoint.Lat), TPprop.InfoEformat, TPprop.InfoEsign, TPprop.InfoEdec, True) & vbLf
                            End If
                        End If
                        TpMarks(IndCP).LabelString = label
                        IndCP += 1
                    End If
                Next
            End If
            pgb1.Value = 40
            lblProgress.Text = "Step 2 of 3 ..."
            ' Drawing runs on BgwRoute, and the arrays filled above must stay as computed until
            ' BgwKPs completes.
            BgwRoute.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Draws the route and then the turning point marks on the worker thread. It feeds
    ''' MicroStation's input queue with commands, key-ins, data points and resets as a user would
    ''' enter them.
    ''' </summary>
    Private Sub BgwRoute_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgwRoute.DoWork
        If CheckBox6.Checked Then
            Dim indSegment As Integer
            Dim centralAngle, chordLenght, chordHdg, StartArc As Double
            ' UpdateDGNsettings applies the property set under the given group name before any
            ' element of that group is placed.
            UpdateDGNsettings(dgn, TPprop, "Route")
            ' The route is one SmartLine. The first data point is the start of segment 0. Each
            ' line segment adds its end point, and each arc adds its centre and then its end.
            dgn.CadInputQueue.SendCommand("PLACE SMARTLINE")
            dgn.CadInputQueue.SendDataPoint(MSpoint(ActiveRoute.Segments(0).StartPoint), 1)
            For indSegment = 0 To ActiveRoute.SegmentCount - 1
                If ActiveRoute.Segments(indSegment).IsLine Then
                    dgn.CadInputQueue.SendCommand("SMARTLINE SEGMENT LINES")
                    dgn.CadInputQueue.SendDataPoint(MSpoint(ActiveRoute.Segments(indSegment).EndPoint), 1)
                Else
                    dgn.CadInputQueue.SendCommand("SMARTLINE SEGMENT ARCS")
                    ' The central angle comes from the chord length c and radius R as 2·asin(c /
                    ' 2R). For example, R 100 and chord 100 give asin(0.5) = π/6, so the angle is
                    ' π/3.
                    chordLenght = Math.Sqrt((ActiveRoute.Segments(indSegment).StartPoint.X - ActiveRoute.Segments(indSegment).EndPoint.X) ^ 2 + (ActiveRoute.Segments(indSegment).StartPoint.Y - ActiveRoute.Segments(indSegment).EndPoint.Y) ^ 2)
                    centralAngle = 2 * Math.Asin(chordLenght / 2 / ActiveRoute.Segments(indSegment).Radious)
                    chordHdg = jaktools.EMath.CalcHeading(ActiveRoute.Segments(indSegment).StartPoint.X, ActiveRoute.Segments(indSegment).StartPoint.Y, ActiveRoute.Segments(indSegment).EndPoint.X, ActiveRoute.Segments(indSegment).EndPoint.Y)
                    ' cwArcs is set to 0 for a left bend and 1 otherwise, selecting which
                    ' direction the SmartLine arc takes between the points.
                    If ActiveRoute.Segments(indSegment).IsBendLeft Then
                        StartArc = jaktools.EMath.AngleFit2pi(chordHdg + (2 * Math.PI - centralAngle) / 2 - Math.PI / 2, True)
                        dgn.SetCExpressionValue("smrtlineInfo.cwArcs", 0)
                    Else
                        StartArc = jaktools.EMath.AngleFit2pi(chordHdg - (2 * Math.PI - centralAngle) / 2 + Math.PI / 2, True)
                        dgn.SetCExpressionValue("smrtlineInfo.cwArcs", 1)
                    End If
                    ' bigArc is 0 while the central angle is below π and 1 once it reaches π.
                    If centralAngle < Math.PI Then
                        dgn.SetCExpressionValue("smrtlineInfo.bigArc", 0)
                    Else
                        dgn.SetCExpressionValue("smrtlineInfo.bigArc", 1)
                    End If
                    ' The centre and then the end point define the arc from the current SmartLine
                    ' end.
                    dgn.CadInputQueue.SendDataPoint(MSpoint(ActiveRoute.Segments(indSegment).CenterPoint), 1)
                    dgn.CadInputQueue.SendDataPoint(MSpoint(ActiveRoute.Segments(indSegment).EndPoint), 1)
                End If
            Next
            ' The reset ends the SmartLine after the last segment.
            dgn.CadInputQueue.SendReset()
        End If

        ' Marks are drawn in one command pass per element kind over every TpMarks entry, followed
        ' by a separate text pass for the labels.
        If CheckBox5.Checked Then
            Dim indTP As Integer
            UpdateDGNsettings(dgn, TPprop, "Turning Points")
            Select Case TPprop.ShapeType
                ' Triangle: an outline P1-P2-P3-P1 ended by a reset, then three strokes, each
                ' running from a vertex through BasePoint to P4, P5 or P6 and ended by its own
                ' reset.
                Case MarkType.Triangle
                    dgn.CadInputQueue.SendCommand("PLACE SMARTLINE")
                    For indTP = 0 To (TpMarks.Count - 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P1), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P2), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P3), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P1), 1)
                        dgn.CadInputQueue.SendReset()
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P2), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).BasePoint), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P4), 1)
                        dgn.CadInputQueue.SendReset()
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P3), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).BasePoint), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P5), 1)
                        dgn.CadInputQueue.SendReset()
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P1), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).BasePoint), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P6), 1)
                        dgn.CadInputQueue.SendReset()
                    Next

                ' Square: a closed SmartLine P1-P2-P4-P3-P1 for each mark, then two lines per
                ' mark, P5-P9 and P6-P8, drawn with PLACE LINE.
                Case MarkType.Square
                    dgn.CadInputQueue.SendCommand("PLACE SMARTLINE")
                    For indTP = 0 To (TpMarks.Count - 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P1), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P2), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P4), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P3), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P1), 1)
                    Next
                    dgn.CadInputQueue.SendCommand("PLACE LINE")
                    For indTP = 0 To (TpMarks.Count - 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P5), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P9), 1)
                        dgn.CadInputQueue.SendReset()
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P6), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P8), 1)
                        dgn.CadInputQueue.SendReset()
                    Next

                ' Any other shape: two lines, P1-P3 and P2-P4, then an ellipse centred on
                ' BasePoint, with P5 and P6 as the next two points.
                Case Else
                    dgn.CadInputQueue.SendCommand("PLACE LINE")
                    For indTP = 0 To (TpMarks.Count - 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P1), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P3), 1)
                        dgn.CadInputQueue.SendReset()
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P2), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P4), 1)
                        dgn.CadInputQueue.SendReset()
                    Next
                    dgn.CadInputQueue.SendCommand("PLACE ELLIPSE CENTER")
                    For indTP = 0 To (TpMarks.Count - 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).BasePoint), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P5), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P6), 1)
                    Next

            End Select

            ' The active angle is set before each keyin, so each label takes its own MarkHeading
            ' in radians and is placed at P7.
            dgn.CadInputQueue.SendCommand("PLACE TEXT")
            For indTP = 0 To (TpMarks.Count - 1)
                dgn.ActiveSettings.Angle = TpMarks(indTP).MarkHeading
                dgn.CadInputQueue.SendKeyin(TpMarks(indTP).LabelString)
                dgn.CadInputQueue.SendDataPoint(MSpoint(TpMarks(indTP).P7), 1)
                dgn.CadInputQueue.SendReset()
            Next

        End If
    End Sub

    ''' <summary>
    ''' Chains the second drawing step. On error it reuses the KP completion handler to reset the
    ''' form and report the failure.
    ''' </summary>
    Private Sub BgwRoute_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwRoute.RunWorkerCompleted
        ' A route step that threw ends the export there, as a failed one.
        If e.Error IsNot Nothing Then BgwKPs_RunWorkerCompleted(sender, e) : Return
        pgb1.Value = 60
        lblProgress.Text = "Step 3 of 3 ..."
        BgwKPs.RunWorkerAsync()
    End Sub


    ''' <summary>
    ''' Draws each checked KP series in turn, each in three passes: leader lines from BasePoint1 to
    ''' BasePoint2, then the flag shapes, then the labels.
    ''' </summary>
    Private Sub BgwKPs_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgwKPs.DoWork
        Dim indFLAG As Integer

        If CheckBox1.Checked Then
            UpdateDGNsettings(dgn, GFKPprop, "Forward KP")
            dgn.CadInputQueue.SendCommand("PLACE LINE")
            For indFLAG = 0 To (GFflags.Count - 1)
                dgn.CadInputQueue.SendDataPoint(MSpoint(GFflags(indFLAG).BasePoint1), 1)
                dgn.CadInputQueue.SendDataPoint(MSpoint(GFflags(indFLAG).BasePoint2), 1)
                dgn.CadInputQueue.SendReset()
            Next
            ' Ellipse flags are centred on LabelPoint, with ShapePoint1 and ShapePoint2 as the
            ' next points. Any other type is a closed SmartLine through ShapePoint1 to ShapePoint4
            ' and back to ShapePoint1.
            Select Case GFKPprop.ShapeType
                Case FlagType.Ellipse
                    dgn.CadInputQueue.SendCommand("PLACE ELLIPSE CENTER")
                    For indFLAG = 0 To (GFflags.Count - 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(GFflags(indFLAG).LabelPoint), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(GFflags(indFLAG).ShapePoint1), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(GFflags(indFLAG).ShapePoint2), 1)
                    Next
                Case Else
                    dgn.CadInputQueue.SendCommand("PLACE SMARTLINE")
                    For indFLAG = 0 To (GFflags.Count - 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(GFflags(indFLAG).ShapePoint1), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(GFflags(indFLAG).ShapePoint2), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(GFflags(indFLAG).ShapePoint3), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(GFflags(indFLAG).ShapePoint4), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(GFflags(indFLAG).ShapePoint1), 1)
                    Next
            End Select
            ' Each label is placed at LabelPoint with its own LabelHeading set as the active angle
            ' just before its keyin.
            dgn.CadInputQueue.SendCommand("PLACE TEXT")
            For indFLAG = 0 To (GFflags.Count - 1)
                dgn.ActiveSettings.Angle = GFflags(indFLAG).LabelHeading
                dgn.CadInputQueue.SendKeyin(GFflags(indFLAG).LabelString)
                dgn.CadInputQueue.SendDataPoint(MSpoint(GFflags(indFLAG).LabelPoint), 1)
                dgn.CadInputQueue.SendReset()
            Next

        End If

        ' Reverse KP flags use the same three passes on GRflags with GRKPprop.
        If CheckBox2.Checked Then
            UpdateDGNsettings(dgn, GRKPprop, "Reverse KP")
            dgn.CadInputQueue.SendCommand("PLACE LINE")
            For indFLAG = 0 To (GRflags.Count - 1)
                dgn.CadInputQueue.SendDataPoint(MSpoint(GRflags(indFLAG).BasePoint1), 1)
                dgn.CadInputQueue.SendDataPoint(MSpoint(GRflags(indFLAG).BasePoint2), 1)
                dgn.CadInputQueue.SendReset()
            Next
            Select Case GRKPprop.ShapeType
                Case FlagType.Ellipse
                    dgn.CadInputQueue.SendCommand("PLACE ELLIPSE CENTER")
                    For indFLAG = 0 To (GRflags.Count - 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(GRflags(indFLAG).LabelPoint), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(GRflags(indFLAG).ShapePoint1), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(GRflags(indFLAG).ShapePoint2), 1)
                    Next
                Case Else
                    dgn.CadInputQueue.SendCommand("PLACE SMARTLINE")
                    For indFLAG = 0 To (GRflags.Count - 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(GRflags(indFLAG).ShapePoint1), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(GRflags(indFLAG).ShapePoint2), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(GRflags(indFLAG).ShapePoint3), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(GRflags(indFLAG).ShapePoint4), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(GRflags(indFLAG).ShapePoint1), 1)
                    Next
            End Select
            dgn.CadInputQueue.SendCommand("PLACE TEXT")
            For indFLAG = 0 To (GRflags.Count - 1)
                dgn.ActiveSettings.Angle = GRflags(indFLAG).LabelHeading
                dgn.CadInputQueue.SendKeyin(GRflags(indFLAG).LabelString)
                dgn.CadInputQueue.SendDataPoint(MSpoint(GRflags(indFLAG).LabelPoint), 1)
                dgn.CadInputQueue.SendReset()
            Next

        End If

        ' Ellipsoidal forward flags use the same three passes on EFflags with EFKPprop.
        If CheckBox3.Checked Then
            UpdateDGNsettings(dgn, EFKPprop, "Ellipsoidical Forward KP")
            dgn.CadInputQueue.SendCommand("PLACE LINE")
            For indFLAG = 0 To (EFflags.Count - 1)
                dgn.CadInputQueue.SendDataPoint(MSpoint(EFflags(indFLAG).BasePoint1), 1)
                dgn.CadInputQueue.SendDataPoint(MSpoint(EFflags(indFLAG).BasePoint2), 1)
                dgn.CadInputQueue.SendReset()
            Next
            Select Case EFKPprop.ShapeType
                Case FlagType.Ellipse
                    dgn.CadInputQueue.SendCommand("PLACE ELLIPSE CENTER")
                    For indFLAG = 0 To (EFflags.Count - 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(EFflags(indFLAG).LabelPoint), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(EFflags(indFLAG).ShapePoint1), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(EFflags(indFLAG).ShapePoint2), 1)
                    Next
                Case Else
                    dgn.CadInputQueue.SendCommand("PLACE SMARTLINE")
                    For indFLAG = 0 To (EFflags.Count - 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(EFflags(indFLAG).ShapePoint1), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(EFflags(indFLAG).ShapePoint2), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(EFflags(indFLAG).ShapePoint3), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(EFflags(indFLAG).ShapePoint4), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(EFflags(indFLAG).ShapePoint1), 1)
                    Next
            End Select
            dgn.CadInputQueue.SendCommand("PLACE TEXT")
            For indFLAG = 0 To (EFflags.Count - 1)
                dgn.ActiveSettings.Angle = EFflags(indFLAG).LabelHeading
                dgn.CadInputQueue.SendKeyin(EFflags(indFLAG).LabelString)
                dgn.CadInputQueue.SendDataPoint(MSpoint(EFflags(indFLAG).LabelPoint), 1)
                dgn.CadInputQueue.SendReset()
            Next

        End If

        ' Ellipsoidal reverse flags use the same three passes on ERflags with ERKPprop.
        If CheckBox4.Checked Then
            UpdateDGNsettings(dgn, ERKPprop, "Ellipsoidical Reverse KP")
            dgn.CadInputQueue.SendCommand("PLACE LINE")
            For indFLAG = 0 To (ERflags.Count - 1)
                dgn.CadInputQueue.SendDataPoint(MSpoint(ERflags(indFLAG).BasePoint1), 1)
                dgn.CadInputQueue.SendDataPoint(MSpoint(ERflags(indFLAG).BasePoint2), 1)
                dgn.CadInputQueue.SendReset()
            Next
            Select Case ERKPprop.ShapeType
                Case FlagType.Ellipse
                    dgn.CadInputQueue.SendCommand("PLACE ELLIPSE CENTER")
                    For indFLAG = 0 To (ERflags.Count - 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(ERflags(indFLAG).LabelPoint), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(ERflags(indFLAG).ShapePoint1), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(ERflags(indFLAG).ShapePoint2), 1)
                    Next
                Case Else
                    dgn.CadInputQueue.SendCommand("PLACE SMARTLINE")
                    For indFLAG = 0 To (ERflags.Count - 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(ERflags(indFLAG).ShapePoint1), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(ERflags(indFLAG).ShapePoint2), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(ERflags(indFLAG).ShapePoint3), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(ERflags(indFLAG).ShapePoint4), 1)
                        dgn.CadInputQueue.SendDataPoint(MSpoint(ERflags(indFLAG).ShapePoint1), 1)
                    Next
            End Select
            dgn.CadInputQueue.SendCommand("PLACE TEXT")
            For indFLAG = 0 To (ERflags.Count - 1)
                dgn.ActiveSettings.Angle = ERflags(indFLAG).LabelHeading
                dgn.CadInputQueue.SendKeyin(ERflags(indFLAG).LabelString)
                dgn.CadInputQueue.SendDataPoint(MSpoint(ERflags(indFLAG).LabelPoint), 1)
                dgn.CadInputQueue.SendReset()
            Next

        End If

    End Sub

    ''' <summary>
    ''' Final step for both success and failure. It resets the form height and re-enables the file
    ''' choice. It also disables Write until a new target is chosen, then shows the worker's error
    ''' message if one threw.
    ''' </summary>
    Private Sub BgwKPs_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwKPs.RunWorkerCompleted
        pgb1.Value = 100
        Me.Height = 380
        btSelDGN.Enabled = True
        btWriteDGN.Enabled = False
        If e.Error Is Nothing Then
            MessageBox.Show("Export Completed")
            lblProgress.Text = "Export Completed"
        Else
            MessageBox.Show("Export failed: " & e.Error.Message)
            lblProgress.Text = "Export failed"
        End If
    End Sub
End Class
