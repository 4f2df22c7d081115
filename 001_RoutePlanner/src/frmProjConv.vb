' Converts a route and its per-KP point arrays from projected grid coordinates to
' longitude/latitude, then derives ellipsoidal forward and reverse chainages for them. Shown
' starts the first BackgroundWorker. Each RunWorkerCompleted handler shows the next step number
' and starts the next worker, so the steps run one after another. Each step reads what earlier
' steps wrote into the shared fields ActRte, GFKP, GRKP, EFKP, ERKP, MaxGKP and MaxEKP. A failed
' step closes the dialog with Abort and the last step closes it with OK; callers then read the
' results through the read-only properties.
Imports System.ComponentModel.BackgroundWorker
Imports System.IO
Imports jaktools

Public Class frmProjConv
    ''' <summary>
    ''' Passed unchanged to every GeoFunction call in the worker steps; neither is reassigned after
    ''' the constructor.
    ''' </summary>
    Private ProjParam As Projection
    Private Ellips As Ellipsoid
    ''' <summary>
    ''' Highest GFKP/GRKP index that the worker loops touch, so those arrays need at least MaxGKP +
    ''' 1 entries; set once in Load.
    ''' </summary>
    Dim MaxGKP As Integer
    ''' <summary>
    ''' Upper bound of the EFKP and ERKP arrays built in steps 7 and 8; both steps set it with the
    ''' same formula, and BgwChk reads it for its loop bounds.
    ''' </summary>
    Dim MaxEKP As Integer
    ''' <summary>
    ''' GFKP and GRKP come from the caller and are filled in place; EFKP and ERKP are replaced by
    ''' new arrays in steps 7 and 8.
    ''' </summary>
    Dim GFKP As RoutePointInfo()
    Dim GRKP As RoutePointInfo()
    Dim EFKP As RoutePointInfo()
    Dim ERKP As RoutePointInfo()
    ''' <summary>
    ''' tick is the step shown in lblProgress; maxTick decides whether the chain stops after step 8
    ''' or goes on to the check export.
    ''' </summary>
    Private tick As Integer, maxTick As Integer
    ''' <summary>
    ''' Segments of this route have Lon/Lat and ellipsoidal chainages written through this reference
    ''' by several steps.
    ''' </summary>
    Private ActRte As Class_Route
    ''' <summary>
    ''' When True, each completed handler writes a CSV snapshot of the data it just changed to the
    ''' desktop before the next step starts.
    ''' </summary>
    Private IsDebugVersion As Boolean = False

    Public ReadOnly Property ActiveRoute() As Class_Route
        Get
            Return ActRte
        End Get
    End Property

    ''' <summary>
    ''' Returns the caller's own array, now holding the Lon/Lat and EllFKP/EllRKP values written by
    ''' steps 2 and 4.
    ''' </summary>
    Public ReadOnly Property GridForwardKps() As RoutePointInfo()
        Get
            Return GFKP
        End Get
    End Property

    Public ReadOnly Property GridReverseKps() As RoutePointInfo()
        Get
            Return GRKP
        End Get
    End Property

    ''' <summary>
    ''' After steps 7 and 8 this and EllipsoidicReverseKps return the arrays made by ReDim in those
    ''' steps, not the arrays passed to the constructor, so read them only after the dialog returns
    ''' OK.
    ''' </summary>
    Public ReadOnly Property EllipsoidicForwardKps() As RoutePointInfo()
        Get
            Return EFKP
        End Get
    End Property

    Public ReadOnly Property EllipsoidicReverseKps() As RoutePointInfo()
        Get
            Return ERKP
        End Get
    End Property

    ''' <summary>
    ''' Only stores references: the route and all four arrays are worked on directly, so the
    ''' caller's route and the arrays it passed in see every change. ActiveRoute must have at least
    ''' one segment, and GFKPs and GRKPs must cover index MaxGKP as Load computes it.
    ''' </summary>
    Public Sub New(ByVal ActiveRoute As Class_Route, ByVal ActiveProjection As Projection, ByVal ActiveEllipsoid As Ellipsoid, _
                   ByVal GFKPs As RoutePointInfo(), ByVal GRKPs As RoutePointInfo(), ByVal EFKPs As RoutePointInfo(), ByVal ERKPs As RoutePointInfo())
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        ActRte = ActiveRoute
        ProjParam = ActiveProjection
        Ellips = ActiveEllipsoid
        GFKP = GFKPs
        GRKP = GRKPs
        EFKP = EFKPs
        ERKP = ERKPs
    End Sub

    ''' <summary>
    ''' Any close, including the title-bar button, is cancelled until a completed handler sets
    ''' DialogResult to OK, or to Abort when a step failed. The dialog therefore cannot be
    ''' dismissed while a worker runs.
    ''' </summary>
    Private Sub frmProjConv_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.DialogResult = Windows.Forms.DialogResult.OK Or Me.DialogResult = Windows.Forms.DialogResult.Abort Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub frmProjConv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' add the form icon
        Me.Icon = My.Resources.MoonStar1
        ' Every worker's ProgressChanged feeds pgbConv.Value, so reported percentages must stay
        ' between 0 and this maximum or setting Value throws.
        pgbConv.Maximum = 100
        Me.TopMost = True
        ' None keeps FormClosing cancelling until a completed handler sets OK or Abort.
        Me.DialogResult = Windows.Forms.DialogResult.None
        tick = 1
        ' With 8, BgwERKP_RunWorkerCompleted closes with OK; with 9 it starts BgwChk as step 9
        ' instead.
        maxTick = 8
        ' Taken from the end point of the last segment, where the forward chainage is largest. For
        ' example, an end FKP of 12 gives MaxGKP 13, so the loops use GFKP(0) to GFKP(13).
        MaxGKP = ActRte.Segments(ActRte.SegmentCount - 1).EndPoint.FKP
        If MaxGKP > ActRte.Segments(ActRte.SegmentCount - 1).EndPoint.FKP Then
            MaxGKP = MaxGKP - 1
        End If
        MaxGKP = MaxGKP + 1
    End Sub

    Private Sub frmProjConv_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Repaints the form before the label and bar change and again afterwards, so step 1 shows
        ' before the first worker starts.
        Me.Update()
        tick = 1
        pgbConv.Value = 0
        lblProgress.Text = "Step " & tick & " of " & maxTick & " ..."
        Me.Update()
        ' Starts the chain; steps 2 to 9 are started only from the completed handler of the step
        ' before them.
        BgwRteGeo.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' One handler serves all nine workers. ProgressChanged is raised on the UI thread, so it can
    ''' set the bar directly.
    ''' </summary>
    Private Sub BgwRteGeo_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BgwRteGeo.ProgressChanged, BgwGFKPgeo.ProgressChanged, BgwGRKPgeo.ProgressChanged, BgwGFKPell.ProgressChanged, BgwGRKPell.ProgressChanged, BgwRteEll.ProgressChanged, BgwEFKP.ProgressChanged, BgwERKP.ProgressChanged, BgwChk.ProgressChanged
        pgbConv.Value = e.ProgressPercentage
    End Sub

#Region "BgwRteGeo"
    ''' <summary>
    ''' Step 1: converts the start, end, centre and Ipoint of every segment to geographic
    ''' coordinates with Z set to 0. The converted point's X goes to Lon and its Y to Lat.
    ''' </summary>
    Private Sub BgwRteGeo_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgwRteGeo.DoWork
        ' update the route geograhic coordinates
        Dim GeoP As Point3D
        Dim TempP As Point3D
        Dim i As Integer
        Dim MaxProgress As Integer = 100
        ' Shows half progress before the first conversion. MaxProgress / 2 is a Double that
        ' becomes the Integer argument.
        BgwRteGeo.ReportProgress(MaxProgress / 2)
        For i = 0 To ActRte.SegmentCount - 1
            TempP.X = ActRte.Segments(i).StartPoint.X
            TempP.Y = ActRte.Segments(i).StartPoint.Y
            TempP.Z = 0
            GeoP = GeoFunction.EN2LL(Ellips, ProjParam, TempP)
            ActRte.Segments(i).StartPoint.Lon = GeoP.X
            ActRte.Segments(i).StartPoint.Lat = GeoP.Y
            TempP.X = ActRte.Segments(i).EndPoint.X
            TempP.Y = ActRte.Segments(i).EndPoint.Y
            TempP.Z = 0
            GeoP = GeoFunction.EN2LL(Ellips, ProjParam, TempP)
            ActRte.Segments(i).EndPoint.Lon = GeoP.X
            ActRte.Segments(i).EndPoint.Lat = GeoP.Y
            TempP.X = ActRte.Segments(i).CenterPoint.X
            TempP.Y = ActRte.Segments(i).CenterPoint.Y
            TempP.Z = 0
            GeoP = GeoFunction.EN2LL(Ellips, ProjParam, TempP)
            ActRte.Segments(i).CenterPoint.Lon = GeoP.X
            ActRte.Segments(i).CenterPoint.Lat = GeoP.Y
            TempP.X = ActRte.Segments(i).Ipoint.X
            TempP.Y = ActRte.Segments(i).Ipoint.Y
            TempP.Z = 0
            GeoP = GeoFunction.EN2LL(Ellips, ProjParam, TempP)
            ActRte.Segments(i).Ipoint.Lon = GeoP.X
            ActRte.Segments(i).Ipoint.Lat = GeoP.Y
            ' A one-segment route would divide by zero in the else branch, so it reports a fixed
            ' 75 instead.
            If ActRte.SegmentCount = 1 Then
                BgwRteGeo.ReportProgress(MaxProgress * 3 / 4)
            Else
                ' Progress follows the segment index. For example, with 3 segments, i = 1 gives 1
                ' / 2 * 100 = 50 and i = 2 gives 100.
                BgwRteGeo.ReportProgress(i / (ActRte.SegmentCount - 1) * 100)
            End If
        Next i
        BgwRteGeo.ReportProgress(MaxProgress)
    End Sub

    ''' <summary>
    ''' An exception thrown in DoWork arrives here as e.Error; the same check opens every later
    ''' completed handler except BgwChk's.
    ''' </summary>
    Private Sub BgwRteGeo_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwRteGeo.RunWorkerCompleted
        Dim MyLine As String
        Dim i As Integer
        Dim DskTopFN As String
        ' A step that threw ends the conversion: the dialog closes with Abort, which callers take as failed.
        If e.Error IsNot Nothing Then Me.DialogResult = Windows.Forms.DialogResult.Abort : Me.Close() : Return
        ' Debug dump: one CSV row each for the start, centre, Ipoint and end of every segment,
        ' tagged SP, CP, IP and EP.
        If IsDebugVersion Then
            ' write out the route
            DskTopFN = Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\Rte1.csv"
            Using sw As New StreamWriter(DskTopFN)
                For i = 0 To ActRte.SegmentCount - 1
                    ' Columns are X, Y, Lon, Lat, FKP, EllFKP, RKP, EllRKP; every debug dump uses
                    ' this order.
                    MyLine = "SP," & ActRte.Segments(i).StartPoint.X & "," & ActRte.Segments(i).StartPoint.Y & "," & ActRte.Segments(i).StartPoint.Lon & "," & ActRte.Segments(i).StartPoint.Lat & "," & ActRte.Segments(i).StartPoint.FKP & "," & ActRte.Segments(i).StartPoint.EllFKP & "," & ActRte.Segments(i).StartPoint.RKP & "," & ActRte.Segments(i).StartPoint.EllRKP
                    sw.WriteLine(MyLine)
                    MyLine = "CP," & ActRte.Segments(i).CenterPoint.X & "," & ActRte.Segments(i).CenterPoint.Y & "," & ActRte.Segments(i).CenterPoint.Lon & "," & ActRte.Segments(i).CenterPoint.Lat & "," & ActRte.Segments(i).CenterPoint.FKP & "," & ActRte.Segments(i).CenterPoint.EllFKP & "," & ActRte.Segments(i).CenterPoint.RKP & "," & ActRte.Segments(i).CenterPoint.EllRKP
                    sw.WriteLine(MyLine)
                    MyLine = "IP," & ActRte.Segments(i).Ipoint.X & "," & ActRte.Segments(i).Ipoint.Y & "," & ActRte.Segments(i).Ipoint.Lon & "," & ActRte.Segments(i).Ipoint.Lat & "," & ActRte.Segments(i).Ipoint.FKP & "," & ActRte.Segments(i).Ipoint.EllFKP & "," & ActRte.Segments(i).Ipoint.RKP & "," & ActRte.Segments(i).Ipoint.EllRKP
                    sw.WriteLine(MyLine)
                    MyLine = "EP," & ActRte.Segments(i).EndPoint.X & "," & ActRte.Segments(i).EndPoint.Y & "," & ActRte.Segments(i).EndPoint.Lon & "," & ActRte.Segments(i).EndPoint.Lat & "," & ActRte.Segments(i).EndPoint.FKP & "," & ActRte.Segments(i).EndPoint.EllFKP & "," & ActRte.Segments(i).EndPoint.RKP & "," & ActRte.Segments(i).EndPoint.EllRKP
                    sw.WriteLine(MyLine)
                Next i
            End Using
        End If
        ' This handler runs on the UI thread, so the label can be set directly before the next
        ' worker starts.
        tick = 2
        lblProgress.Text = "Step " & tick & " of " & maxTick & " ..."
        Me.Update()
        BgwGFKPgeo.RunWorkerAsync()
    End Sub
#End Region

#Region "BgwGFKPgeo"
    ''' <summary>
    ''' Step 2: gives every GFKP entry from 0 to MaxGKP its Lon/Lat in the same way as step 1 treats
    ''' route points.
    ''' </summary>
    Private Sub BgwGFKPgeo_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgwGFKPgeo.DoWork
        ' update the GFKPs geograhic coordinates
        Dim GeoP As Point3D
        Dim TempP As Point3D
        Dim i As Integer
        ' Inclusive bound: index MaxGKP is converted too, and step 4 reads it as the last KP.
        For i = 0 To MaxGKP
            TempP.X = GFKP(i).X
            TempP.Y = GFKP(i).Y
            TempP.Z = 0
            GeoP = GeoFunction.EN2LL(Ellips, ProjParam, TempP)
            GFKP(i).Lon = GeoP.X
            GFKP(i).Lat = GeoP.Y
            ' Reports only every 100th KP. For example, i = 100 with MaxGKP = 251 reports 39.84,
            ' which becomes 40.
            If i Mod 100 = 0 Then
                BgwGFKPgeo.ReportProgress(i / MaxGKP * 100)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Debug dumps here use GFKP.Count and so write the whole array, including any entries above
    ''' MaxGKP.
    ''' </summary>
    Private Sub BgwGFKPgeo_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwGFKPgeo.RunWorkerCompleted
        Dim MyLine As String
        Dim i As Integer
        Dim DskTopFN As String
        If e.Error IsNot Nothing Then Me.DialogResult = Windows.Forms.DialogResult.Abort : Me.Close() : Return
        If IsDebugVersion Then
            ' write out the GFKPs
            DskTopFN = Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\GFKP_1.csv"
            Using sw As New StreamWriter(DskTopFN)
                For i = 0 To GFKP.Count - 1
                    MyLine = "" & GFKP(i).X & "," & GFKP(i).Y & "," & GFKP(i).Lon & "," & GFKP(i).Lat & "," & GFKP(i).FKP & "," & GFKP(i).EllFKP & "," & GFKP(i).RKP & "," & GFKP(i).EllRKP
                    sw.WriteLine(MyLine)
                Next i
            End Using
        End If
        tick = 3
        lblProgress.Text = "Step " & tick & " of " & maxTick & " ..."
        Me.Update()
        ' Step 3 needs nothing from step 2; the steps are chained only so that one worker runs at
        ' a time.
        BgwGRKPgeo.RunWorkerAsync()
    End Sub
#End Region

#Region "BgwGRKPgeo"
    ''' <summary>
    ''' Step 3: same conversion as step 2, applied to GRKP.
    ''' </summary>
    Private Sub BgwGRKPgeo_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgwGRKPgeo.DoWork
        ' update the GRKPs geograhic coordinates
        Dim GeoP As Point3D
        Dim TempP As Point3D
        Dim i As Integer
        For i = 0 To MaxGKP
            TempP.X = GRKP(i).X
            TempP.Y = GRKP(i).Y
            TempP.Z = 0
            GeoP = GeoFunction.EN2LL(Ellips, ProjParam, TempP)
            GRKP(i).Lon = GeoP.X
            GRKP(i).Lat = GeoP.Y
            If i Mod 100 = 0 Then
                BgwGRKPgeo.ReportProgress(i / MaxGKP * 100)
            End If
        Next i
    End Sub

    Private Sub BgwGRKPgeo_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwGRKPgeo.RunWorkerCompleted
        Dim MyLine As String
        Dim i As Integer
        Dim DskTopFN As String
        If e.Error IsNot Nothing Then Me.DialogResult = Windows.Forms.DialogResult.Abort : Me.Close() : Return
        If IsDebugVersion Then
            ' write out the GRKPs
            DskTopFN = Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\GRKP_1.csv"
            Using sw As New StreamWriter(DskTopFN)
                For i = 0 To GRKP.Count - 1
                    MyLine = "" & GRKP(i).X & "," & GRKP(i).Y & "," & GRKP(i).Lon & "," & GRKP(i).Lat & "," & GRKP(i).FKP & "," & GRKP(i).EllFKP & "," & GRKP(i).RKP & "," & GRKP(i).EllRKP
                    sw.WriteLine(MyLine)
                Next i
            End Using
        End If
        tick = 4
        lblProgress.Text = "Step " & tick & " of " & maxTick & " ..."
        Me.Update()
        ' Step 4 needs the Lon/Lat of both the route points (step 1) and GFKP (step 2).
        BgwGFKPell.RunWorkerAsync()
    End Sub
#End Region

#Region "BgwGFKPell"
    ''' <summary>
    ''' Step 4: walks GFKP from index 0 upward and builds each EllFKP by adding ellipsoidal
    ''' distances. The route segments are walked alongside, with k as the current segment. Each
    ''' route end point it passes gets an EllFKP too, and so does the start point of the following
    ''' segment. GFKP(0).EllFKP is never written here, so the caller's value is the base. At the
    ''' end, every EllRKP is set to the total minus its EllFKP.
    ''' </summary>
    Private Sub BgwGFKPell_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgwGFKPell.DoWork
        ' update the Gridbased Forward Kp rhumbline coordinates
        Dim SPoint As Point3D
        Dim EPoint As Point3D
        Dim RLnormval As Double
        Dim i As Integer
        Dim k As Integer = 0
        Dim LastKP As Double
        Dim RflEllDist As Double
        Dim RLDist As Double
        Dim ElXt As Double, ElAt As Double ' not needed for evaluation

        ' LastKP holds the grid FKP at the end of segment k and moves forward each time a segment
        ' end is passed.
        LastKP = ActRte.Segments(k).EndPoint.FKP
        ' GFKP(i + 1) is written on each pass, so the loop fills indices 1 to MaxGKP - 1; index
        ' MaxGKP is done after the loop.
        For i = 0 To MaxGKP - 2 ' because we use i+1 within the loop 
            ' LastKP - i < 1 means segment k ends before GFKP(i + 1). For example, with LastKP =
            ' 12.4: i = 11 gives 1.4 and continues the segment, and i = 12 gives 0.4 and closes
            ' it.
            If ActRte.Segments(k).IsLine Then
                ' for the rhumbline the rhumbline distance equals the spherical distance of the great circle
                If LastKP - i < 1 Then
                    ' new segment
                    SPoint.X = ActRte.Segments(k).StartPoint.Lon
                    SPoint.Y = ActRte.Segments(k).StartPoint.Lat
                    'without altitude !!!
                    SPoint.Z = 0
                    EPoint.X = ActRte.Segments(k).EndPoint.Lon
                    EPoint.Y = ActRte.Segments(k).EndPoint.Lat
                    'without altitude !!!
                    EPoint.Z = 0
                    ' Straight segments are measured from their own start point rather than from
                    ' GFKP(i). Summing KP-to-KP steps along the segment therefore never builds up
                    ' error.
                    RLDist = GeoFunction.EllDistance(Ellips, SPoint, EPoint, ElXt, ElAt)
                    ' EllDistance returning 0 is replaced by the planar EMath.Distance added to
                    ' the chainage of GFKP(i).
                    If RLDist = 0 Then
                        ' if the KP and the enddpoint are within the same GPV
                        ' we have to take the GPV value and not the 0.0
                        RLDist = GFKP(i).EllFKP + EMath.Distance(GFKP(i), ActRte.Segments(k).EndPoint)
                    Else
                        ' Chainage of the segment end = chainage of the segment start +
                        ' ellipsoidal length of the whole segment.
                        RLDist = RLDist + ActRte.Segments(k).StartPoint.EllFKP
                    End If
                    ActRte.Segments(k).EndPoint.EllFKP = RLDist
                    ' Segments(k + 1) must exist, so this branch may only fire while k is below
                    ' the last segment. The next segment starts from the value just computed.
                    ActRte.Segments(k + 1).StartPoint.EllFKP = RLDist
                    SPoint.X = ActRte.Segments(k).EndPoint.Lon
                    SPoint.Y = ActRte.Segments(k).EndPoint.Lat
                    'without altitude !!!
                    SPoint.Z = 0
                    EPoint.X = GFKP(i + 1).Lon
                    EPoint.Y = GFKP(i + 1).Lat
                    'without altitude !!!
                    EPoint.Z = 0
                    RflEllDist = GeoFunction.EllDistance(Ellips, SPoint, EPoint, ElAt, ElXt)
                    If RflEllDist = 0 Then
                        ' if the KP and the enddpoint are within the same GPV
                        ' we have to take the GPV value and not the 0.0
                        RflEllDist = RLDist + EMath.Distance(GFKP(i + 1), ActRte.Segments(k).EndPoint)
                    Else
                        ' GFKP(i + 1) is measured from the segment end it has just passed, on top
                        ' of that end's chainage.
                        RflEllDist = RLDist + RflEllDist
                    End If
                    ' k moves on by one segment only, so at most one segment end is handled
                    ' between two neighbouring KPs.
                    k = k + 1
                    LastKP = ActRte.Segments(k).EndPoint.FKP
                Else
                    ' continue segment
                    SPoint.X = ActRte.Segments(k).StartPoint.Lon
                    SPoint.Y = ActRte.Segments(k).StartPoint.Lat
                    'without altitude !!!
                    SPoint.Z = 0
                    EPoint.X = GFKP(i + 1).Lon
                    EPoint.Y = GFKP(i + 1).Lat
                    'without altitude !!!
                    EPoint.Z = 0
                    RflEllDist = GeoFunction.EllDistance(Ellips, SPoint, EPoint, ElAt, ElXt)
                    If RflEllDist = 0 Then
                        ' if the KP and the enddpoint are within the same GPV
                        ' we have to take the GPV value and not the 0.0
                        RflEllDist = GFKP(i).EllFKP + EMath.Distance(GFKP(i), GFKP(i + 1))
                    Else
                        ' Example: segment start at EllFKP 20.0 and GFKP(i + 1) 3.2 from it gives
                        ' 23.2.
                        RflEllDist = RflEllDist + ActRte.Segments(k).StartPoint.EllFKP
                    End If
                End If
                ' The straight-segment branches write GFKP(i + 1) here; the curved-segment
                ' branches below write it themselves.
                GFKP(i + 1).EllFKP = RflEllDist
            ElseIf LastKP - i < 1 Then
                ' new segment
                SPoint.X = GFKP(i).Lon
                SPoint.Y = GFKP(i).Lat
                'without altitude !!!
                SPoint.Z = 0
                EPoint.X = ActRte.Segments(k).EndPoint.Lon
                EPoint.Y = ActRte.Segments(k).EndPoint.Lat
                'without altitude !!!
                EPoint.Z = 0
                ' Curved segment ending before GFKP(i + 1): the end point's chainage is
                ' GFKP(i).EllFKP plus the direct ellipsoidal distance from GFKP(i) to that end.
                RLDist = GeoFunction.EllDistance(Ellips, SPoint, EPoint, ElAt, ElXt)
                If RLDist = 0 Then
                    ' if the KP and the enddpoint are within the same GPV
                    ' we have to take the GPV value and not the 0.0
                    RLDist = GFKP(i).EllFKP + EMath.Distance(GFKP(i), ActRte.Segments(k).EndPoint)
                Else
                    RLDist = GFKP(i).EllFKP + RLDist
                End If
                ' Both sides of the joint get the same value, so segment k's end and segment k +
                ' 1's start agree.
                ActRte.Segments(k).EndPoint.EllFKP = RLDist
                ActRte.Segments(k + 1).StartPoint.EllFKP = RLDist
                SPoint.X = ActRte.Segments(k).EndPoint.Lon
                SPoint.Y = ActRte.Segments(k).EndPoint.Lat
                'without altitude !!!
                SPoint.Z = 0
                EPoint.X = GFKP(i + 1).Lon
                EPoint.Y = GFKP(i + 1).Lat
                'without altitude !!!
                EPoint.Z = 0
                RflEllDist = GeoFunction.EllDistance(Ellips, SPoint, EPoint, ElAt, ElXt)
                If RflEllDist = 0 Then
                    ' if the KP and the enddpoint are within the same GPV
                    ' we have to take the GPV value and not the 0.0
                    RflEllDist = RLDist + EMath.Distance(GFKP(i + 1), ActRte.Segments(k).EndPoint)
                Else
                    RflEllDist = RLDist + RflEllDist
                End If
                ' GFKP(i + 1) = end-point chainage + distance from the end point to GFKP(i + 1).
                GFKP(i + 1).EllFKP = RflEllDist
                k = k + 1
                LastKP = ActRte.Segments(k).EndPoint.FKP
            Else
                ' continue segment
                SPoint.X = GFKP(i).Lon
                SPoint.Y = GFKP(i).Lat
                'without altitude !!!
                SPoint.Z = 0
                EPoint.X = GFKP(i + 1).Lon
                EPoint.Y = GFKP(i + 1).Lat
                'without altitude !!!
                EPoint.Z = 0
                ' Inside a curved segment each step is the ellipsoidal distance between
                ' neighbouring KPs, scaled by how far their grid spacing is from 1.
                RflEllDist = GeoFunction.EllDistance(Ellips, SPoint, EPoint, ElAt, ElXt)
                RLnormval = 1 - EMath.Distance(GFKP(i), GFKP(i + 1))
                ' RLnormval is 1 minus the grid spacing. Example: spacing 0.98 gives 0.02, so an
                ' ellipsoidal step of 0.985 becomes 0.985 + 0.02 × 0.985 = 1.00497; with spacing
                ' exactly 1 the step is unchanged.
                RflEllDist = RflEllDist + RLnormval * RflEllDist
                ' Curved-segment steps add up, so any error in one step carries into every later
                ' EllFKP until the next straight segment resets the base.
                GFKP(i + 1).EllFKP = GFKP(i).EllFKP + RflEllDist
            End If
            ' Same every-100th-KP progress rule as steps 2 and 3.
            If i Mod 100 = 0 Then
                BgwGFKPell.ReportProgress(i / MaxGKP * 100)
            End If
        Next i
        ' update the EllFKP for the last kilometerpoint
        SPoint.X = GFKP(MaxGKP - 1).Lon
        SPoint.Y = GFKP(MaxGKP - 1).Lat
        'without altitude !!!
        SPoint.Z = 0
        EPoint.X = GFKP(MaxGKP).Lon
        EPoint.Y = GFKP(MaxGKP).Lat
        'without altitude !!!
        EPoint.Z = 0
        ' The last KP gets a single step with the same zero-distance fallback; it is not scaled by
        ' grid spacing.
        RflEllDist = GeoFunction.EllDistance(Ellips, SPoint, EPoint, ElAt, ElXt)
        If RflEllDist = 0 Then
            GFKP(MaxGKP).EllFKP = GFKP(MaxGKP - 1).EllFKP + EMath.Distance(GFKP(MaxGKP), GFKP(MaxGKP - 1))
        Else
            GFKP(MaxGKP).EllFKP = GFKP(MaxGKP - 1).EllFKP + RflEllDist
        End If
        ' update the EllRKP for every KP between point 0 and emax - and we have to do this also for the emax
        For i = 0 To MaxGKP
            ' Example: a total of 250.6 and an EllFKP of 100.2 give an EllRKP of 150.4;
            ' GFKP(MaxGKP) gets 0.
            GFKP(i).EllRKP = GFKP(MaxGKP).EllFKP - GFKP(i).EllFKP
        Next i
        ' Ends exactly at 100, since the loop reports only every 100th index.
        BgwGFKPell.ReportProgress(100)
    End Sub

    ''' <summary>
    ''' Debug dump of GFKP after EllFKP and EllRKP were filled.
    ''' </summary>
    Private Sub BgwGFKPell_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwGFKPell.RunWorkerCompleted
        Dim MyLine As String
        Dim i As Integer
        Dim DskTopFN As String
        If e.Error IsNot Nothing Then Me.DialogResult = Windows.Forms.DialogResult.Abort : Me.Close() : Return
        If IsDebugVersion Then
            ' write out the GFKPs
            DskTopFN = Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\GFKP_2.csv"
            Using sw As New StreamWriter(DskTopFN)
                For i = 0 To GFKP.Count - 1
                    MyLine = "" & GFKP(i).X & "," & GFKP(i).Y & "," & GFKP(i).Lon & "," & GFKP(i).Lat & "," & GFKP(i).FKP & "," & GFKP(i).EllFKP & "," & GFKP(i).RKP & "," & GFKP(i).EllRKP
                    sw.WriteLine(MyLine)
                Next i
            End Using
        End If
        tick = 5
        lblProgress.Text = "Step " & tick & " of " & maxTick & " ..."
        Me.Update()
        ' Step 5 runs with GFKP already complete; step 6 relies on that.
        BgwGRKPell.RunWorkerAsync()
    End Sub
#End Region

#Region "BgwGRKPell"
    ''' <summary>
    ''' Step 5: the reverse pass for GRKP. The route is walked from its last segment back to the
    ''' first, with k counting down and LastKP taken from the RKP of each segment's start. Running
    ''' chainage goes into GRKP(i).EllFKP, and the route points it passes get EllRKP values. At the
    ''' end EllRKP is again the total minus EllFKP.
    ''' </summary>
    Private Sub BgwGRKPell_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgwGRKPell.DoWork
        ' update the Gridbased Reverse Kp rhumbline coordinates
        Dim SPoint As Point3D
        Dim EPoint As Point3D
        Dim RLnormval As Double
        Dim i As Integer
        ' Starts at the last segment because index 0 of GRKP lies at the route's end point.
        Dim k As Integer = ActRte.SegmentCount - 1
        Dim LastKP As Double
        Dim ElXt As Double, ElAt As Double ' not needed for eval
        Dim RflEllDist As Double
        Dim RLDist As Double
        LastKP = ActRte.Segments(k).StartPoint.RKP
        ' Same bounds as the forward pass: GRKP(1) to GRKP(MaxGKP - 1) in the loop, GRKP(MaxGKP)
        ' after it.
        For i = 0 To MaxGKP - 2 ' because we use i+1 within the loop
            ' LastKP - i < 1 means the start of segment k lies before GRKP(i + 1) in reverse
            ' order.
            If ActRte.Segments(k).IsLine Then
                ' for the rhumbline the rhumbline distance equals the spherical distance
                If LastKP - i < 1 Then
                    ' new segment
                    SPoint.X = ActRte.Segments(k).EndPoint.Lon
                    SPoint.Y = ActRte.Segments(k).EndPoint.Lat
                    'without altitude !!!
                    SPoint.Z = 0
                    EPoint.X = ActRte.Segments(k).StartPoint.Lon
                    EPoint.Y = ActRte.Segments(k).StartPoint.Lat
                    'without altitude !!!
                    EPoint.Z = 0
                    RLDist = GeoFunction.EllDistance(Ellips, SPoint, EPoint, ElXt, ElAt)
                    If RLDist = 0 Then
                        ' if the KP and the enddpoint are within the same GPV
                        ' we have to take the GPV value and not the 0.0
                        RLDist = GRKP(i).EllFKP + EMath.Distance(GRKP(i), ActRte.Segments(k).StartPoint)
                    Else
                        ' Segment start chainage in reverse = EllRKP of the segment end +
                        ' ellipsoidal length of the segment.
                        RLDist = RLDist + ActRte.Segments(k).EndPoint.EllRKP
                    End If
                    ActRte.Segments(k).StartPoint.EllRKP = RLDist
                    ' Segments(k - 1) must exist here, so this branch may only fire while k is
                    ' above 0.
                    ActRte.Segments(k - 1).EndPoint.EllRKP = RLDist
                    SPoint.X = ActRte.Segments(k).StartPoint.Lon
                    SPoint.Y = ActRte.Segments(k).StartPoint.Lat
                    'without altitude !!!
                    SPoint.Z = 0
                    EPoint.X = GRKP(i + 1).Lon
                    EPoint.Y = GRKP(i + 1).Lat
                    'without altitude !!!
                    EPoint.Z = 0
                    RflEllDist = GeoFunction.EllDistance(Ellips, SPoint, EPoint, ElAt, ElXt)
                    If RflEllDist = 0 Then
                        ' if the KP and the enddpoint are within the same GPV
                        ' we have to take the GPV value and not the 0.0
                        RflEllDist = RLDist + EMath.Distance(GRKP(i + 1), ActRte.Segments(k).StartPoint)
                    Else
                        RflEllDist = RLDist + RflEllDist
                    End If
                    ' Moves one segment towards the route start; LastKP now holds that segment's
                    ' start RKP.
                    k = k - 1
                    LastKP = ActRte.Segments(k).StartPoint.RKP
                Else
                    ' continue segment
                    SPoint.X = ActRte.Segments(k).EndPoint.Lon
                    SPoint.Y = ActRte.Segments(k).EndPoint.Lat
                    'without altitude !!!
                    SPoint.Z = 0
                    EPoint.X = GRKP(i + 1).Lon
                    EPoint.Y = GRKP(i + 1).Lat
                    'without altitude !!!
                    EPoint.Z = 0
                    RflEllDist = GeoFunction.EllDistance(Ellips, SPoint, EPoint, ElAt, ElXt)
                    If RflEllDist = 0 Then
                        ' if the KP and the enddpoint are within the same GPV
                        ' we have to take the GPV value and not the 0.0
                        RflEllDist = GRKP(i).EllFKP + EMath.Distance(GRKP(i), GRKP(i + 1))
                    Else
                        ' Inside a straight segment GRKP(i + 1) is measured from the segment end,
                        ' which comes first in reverse order.
                        RflEllDist = RflEllDist + ActRte.Segments(k).EndPoint.EllRKP
                    End If
                End If
                ' GRKP stores its running reverse chainage in EllFKP; the loop at the end converts
                ' it into EllRKP.
                GRKP(i + 1).EllFKP = RflEllDist
            Else
                ' for the rhumbline the orthodrome distance differs from the loxodrome distance
                If LastKP - i < 1 Then
                    ' new segment
                    SPoint.X = GRKP(i).Lon
                    SPoint.Y = GRKP(i).Lat
                    'without altitude !!!
                    SPoint.Z = 0
                    EPoint.X = ActRte.Segments(k).StartPoint.Lon
                    EPoint.Y = ActRte.Segments(k).StartPoint.Lat
                    'without altitude !!!
                    EPoint.Z = 0
                    ' In this curved branch RLDist holds only the distance from GRKP(i) to the
                    ' segment start; GRKP(i).EllFKP is added when it is stored.
                    RLDist = GeoFunction.EllDistance(Ellips, SPoint, EPoint, ElXt, ElAt)
                    If RLDist = 0 Then
                        ' if the KP and the enddpoint are within the same GPV
                        ' we have to take the GPV value and not the 0.0
                        RLDist = EMath.Distance(GRKP(i), ActRte.Segments(k).StartPoint)
                    End If
                    ActRte.Segments(k).StartPoint.EllRKP = GRKP(i).EllFKP + RLDist
                    ActRte.Segments(k - 1).EndPoint.EllRKP = GRKP(i).EllFKP + RLDist
                    SPoint.X = ActRte.Segments(k).StartPoint.Lon
                    SPoint.Y = ActRte.Segments(k).StartPoint.Lat
                    'without altitude !!!
                    SPoint.Z = 0
                    EPoint.X = GRKP(i + 1).Lon
                    EPoint.Y = GRKP(i + 1).Lat
                    'without altitude !!!
                    EPoint.Z = 0
                    RflEllDist = GeoFunction.EllDistance(Ellips, SPoint, EPoint, ElXt, ElAt)
                    If RflEllDist = 0 Then
                        ' if the KP and the enddpoint are within the same GPV
                        ' we have to take the GPV value and not the 0.0
                        RflEllDist = RLDist + EMath.Distance(GRKP(i + 1), ActRte.Segments(k).StartPoint)
                    Else
                        RflEllDist = RLDist + RflEllDist
                    End If
                    k = k - 1
                    LastKP = ActRte.Segments(k).StartPoint.RKP
                Else
                    ' continue segment
                    SPoint.X = GRKP(i).Lon
                    SPoint.Y = GRKP(i).Lat
                    'without altitude !!!
                    SPoint.Z = 0
                    EPoint.X = GRKP(i + 1).Lon
                    EPoint.Y = GRKP(i + 1).Lat
                    'without altitude !!!
                    EPoint.Z = 0
                    RflEllDist = GeoFunction.EllDistance(Ellips, SPoint, EPoint, ElXt, ElAt)
                    ' Same grid-spacing scaling as the forward curved case: spacing 0.98 makes the
                    ' step 1.02 times the ellipsoidal distance.
                    RLnormval = 1 - EMath.Distance(GRKP(i), GRKP(i + 1))
                    RflEllDist = RflEllDist + RLnormval * RflEllDist
                End If
                GRKP(i + 1).EllFKP = GRKP(i).EllFKP + RflEllDist
            End If
            If i Mod 100 = 0 Then
                BgwGRKPell.ReportProgress(i / MaxGKP * 100)
            End If
        Next i
        ' update the EllFKP for the last kilometerpoint
        SPoint.X = GRKP(MaxGKP - 1).Lon
        SPoint.Y = GRKP(MaxGKP - 1).Lat
        'without altitude !!!
        SPoint.Z = 0
        EPoint.X = GRKP(MaxGKP).Lon
        EPoint.Y = GRKP(MaxGKP).Lat
        'without altitude !!!
        EPoint.Z = 0
        ' Closing step to GRKP(MaxGKP), handled exactly as in the forward pass.
        RflEllDist = GeoFunction.EllDistance(Ellips, SPoint, EPoint, ElAt, ElXt)
        If RflEllDist = 0 Then
            GRKP(MaxGKP).EllFKP = GRKP(MaxGKP - 1).EllFKP + EMath.Distance(GRKP(MaxGKP), GRKP(MaxGKP - 1))
        Else
            GRKP(MaxGKP).EllFKP = GRKP(MaxGKP - 1).EllFKP + RflEllDist
        End If
        ' update the EllRKP for every KP between point 0 and emax - and we have to do this also for the emax
        For i = 0 To MaxGKP
            ' GRKP(MaxGKP) ends with EllRKP 0.
            GRKP(i).EllRKP = GRKP(MaxGKP).EllFKP - GRKP(i).EllFKP
        Next i
        BgwGRKPell.ReportProgress(100)
    End Sub

    Private Sub BgwGRKPell_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwGRKPell.RunWorkerCompleted
        Dim MyLine As String
        Dim i As Integer
        Dim DskTopFN As String
        If e.Error IsNot Nothing Then Me.DialogResult = Windows.Forms.DialogResult.Abort : Me.Close() : Return
        If IsDebugVersion Then
            ' write out the GRKPs
            DskTopFN = Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\GRKP_2.csv"
            Using sw As New StreamWriter(DskTopFN)
                For i = 0 To GRKP.Count - 1
                    MyLine = "" & GRKP(i).X & "," & GRKP(i).Y & "," & GRKP(i).Lon & "," & GRKP(i).Lat & "," & GRKP(i).FKP & "," & GRKP(i).EllFKP & "," & GRKP(i).RKP & "," & GRKP(i).EllRKP
                    sw.WriteLine(MyLine)
                Next i
            End Using
        End If
        tick = 6
        lblProgress.Text = "Step " & tick & " of " & maxTick & " ..."
        Me.Update()
        ' Step 6 reads GFKP only, but the chain still holds it until step 5 has finished.
        BgwRteEll.RunWorkerAsync()
    End Sub
#End Region

#Region "BgwRteEll"
    ''' <summary>
    ''' Step 6: recomputes the EllFKP and EllRKP of every segment joint by interpolating GFKP. This
    ''' replaces the joint values that steps 4 and 5 wrote, and steps 7 and 8 use the new ones.
    ''' </summary>
    Private Sub BgwRteEll_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgwRteEll.DoWork
        ' update the route ellipsoidic KPs
        Dim i As Integer
        Dim EFKPlow As Double
        Dim EFKPhigh As Double
        Dim normvalue As Double
        ' The route start and end take the values of the first and last GFKP entries directly,
        ' with no interpolation.
        ActRte.Segments(0).StartPoint.EllFKP = GFKP(0).EllFKP
        ActRte.Segments(0).StartPoint.EllRKP = GFKP(0).EllRKP
        For i = 1 To ActRte.SegmentCount - 1
            ' Indexes GFKP by the whole part of the joint's FKP, so GFKP(n) must sit at grid FKP n
            ' and n + 1 must not go past MaxGKP.
            EFKPlow = GFKP(Math.Truncate(ActRte.Segments(i).StartPoint.FKP)).EllFKP
            EFKPhigh = GFKP(Math.Truncate(ActRte.Segments(i).StartPoint.FKP) + 1).EllFKP
            ' Linear interpolation that assumes neighbouring GFKP entries are 1 apart in FKP.
            ' Example: FKP 12.4, GFKP(12) at FKP 12 with EllFKP 12.05, GFKP(13) at 13.07 gives
            ' 1.02 × 0.4 + 12.05 = 12.458.
            normvalue = (EFKPhigh - EFKPlow) * (ActRte.Segments(i).StartPoint.FKP - GFKP(Math.Truncate(ActRte.Segments(i).StartPoint.FKP)).FKP) + EFKPlow
            ActRte.Segments(i).StartPoint.EllFKP = normvalue
            ' Segment i - 1's end and segment i's start get the same value, so the joint has one
            ' chainage.
            ActRte.Segments(i - 1).EndPoint.EllFKP = normvalue
            EFKPlow = GFKP(Math.Truncate(ActRte.Segments(i).StartPoint.FKP)).EllRKP
            EFKPhigh = GFKP(Math.Truncate(ActRte.Segments(i).StartPoint.FKP) + 1).EllRKP
            normvalue = (EFKPhigh - EFKPlow) * (ActRte.Segments(i).StartPoint.FKP - GFKP(Math.Truncate(ActRte.Segments(i).StartPoint.FKP)).FKP) + EFKPlow
            ActRte.Segments(i).StartPoint.EllRKP = normvalue
            ActRte.Segments(i - 1).EndPoint.EllRKP = normvalue
            BgwRteEll.ReportProgress(i / ActRte.SegmentCount * 100)
        Next i
        ActRte.Segments(ActRte.SegmentCount - 1).EndPoint.EllFKP = GFKP(MaxGKP).EllFKP
        ActRte.Segments(ActRte.SegmentCount - 1).EndPoint.EllRKP = GFKP(MaxGKP).EllRKP
        BgwRteEll.ReportProgress(100)
    End Sub

    ''' <summary>
    ''' Debug dump of the route after step 6 has replaced its joint chainages.
    ''' </summary>
    Private Sub BgwRteEll_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwRteEll.RunWorkerCompleted
        Dim MyLine As String
        Dim i As Integer
        Dim DskTopFN As String
        If e.Error IsNot Nothing Then Me.DialogResult = Windows.Forms.DialogResult.Abort : Me.Close() : Return
        If IsDebugVersion Then
            ' write out the route
            DskTopFN = Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\Rte_2.csv"
            Using sw As New StreamWriter(DskTopFN)
                For i = 0 To ActRte.SegmentCount - 1
                    MyLine = "SP," & ActRte.Segments(i).StartPoint.X & "," & ActRte.Segments(i).StartPoint.Y & "," & ActRte.Segments(i).StartPoint.Lon & "," & ActRte.Segments(i).StartPoint.Lat & "," & ActRte.Segments(i).StartPoint.FKP & "," & ActRte.Segments(i).StartPoint.EllFKP & "," & ActRte.Segments(i).StartPoint.RKP & "," & ActRte.Segments(i).StartPoint.EllRKP
                    sw.WriteLine(MyLine)
                    MyLine = "CP," & ActRte.Segments(i).CenterPoint.X & "," & ActRte.Segments(i).CenterPoint.Y & "," & ActRte.Segments(i).CenterPoint.Lon & "," & ActRte.Segments(i).CenterPoint.Lat & "," & ActRte.Segments(i).CenterPoint.FKP & "," & ActRte.Segments(i).CenterPoint.EllFKP & "," & ActRte.Segments(i).CenterPoint.RKP & "," & ActRte.Segments(i).CenterPoint.EllRKP
                    sw.WriteLine(MyLine)
                    MyLine = "IP," & ActRte.Segments(i).Ipoint.X & "," & ActRte.Segments(i).Ipoint.Y & "," & ActRte.Segments(i).Ipoint.Lon & "," & ActRte.Segments(i).Ipoint.Lat & "," & ActRte.Segments(i).Ipoint.FKP & "," & ActRte.Segments(i).Ipoint.EllFKP & "," & ActRte.Segments(i).Ipoint.RKP & "," & ActRte.Segments(i).Ipoint.EllRKP
                    sw.WriteLine(MyLine)
                    MyLine = "EP," & ActRte.Segments(i).EndPoint.X & "," & ActRte.Segments(i).EndPoint.Y & "," & ActRte.Segments(i).EndPoint.Lon & "," & ActRte.Segments(i).EndPoint.Lat & "," & ActRte.Segments(i).EndPoint.FKP & "," & ActRte.Segments(i).EndPoint.EllFKP & "," & ActRte.Segments(i).EndPoint.RKP & "," & ActRte.Segments(i).EndPoint.EllRKP
                    sw.WriteLine(MyLine)
                Next i
            End Using
        End If
        tick = 7
        lblProgress.Text = "Step " & tick & " of " & maxTick & " ..."
        Me.Update()
        ' Step 7 needs the route end chainages from step 6 and the GFKP values from step 4.
        BgwEFKP.RunWorkerAsync()
    End Sub
#End Region

#Region "BgwEFKP"
    ''' <summary>
    ''' Step 7: builds EFKP with one entry at each whole EllFKP value from 1 up to the largest whole
    ''' value below the total. Each entry is interpolated either between two GFKP entries or between
    ''' a GFKP entry and a route end point. The first and last entries come from GFKP(0) and
    ''' GFKP(MaxGKP).
    ''' </summary>
    Private Sub BgwEFKP_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgwEFKP.DoWork
        ' get the emax 
        ' updates the route ellipsoidical KP coordinates
        Dim RteCtr As Integer
        Dim TempRteEFKP As Double
        Dim i As Integer
        Dim j As Integer
        Dim v As Double
        Dim diff As Double
        Dim KPArr As Integer
        ' Example: a total of 250.6 gives MaxEKP 251; ReDim EFKP(251) then makes 252 entries, 0 to
        ' 251.
        MaxEKP = Math.Truncate(GFKP(MaxGKP).EllFKP) + 1
        Dim EMax As Double = GFKP(MaxGKP).EllFKP
        ' ReDim without Preserve creates a new array, so every entry from 1 to MaxEKP - 1 must be
        ' written by the loop below.
        ReDim EFKP(MaxEKP) ' no offset
        ' using all kp's between 0 to emax
        ' let the 0 and the emax be the same as the last for the gkps
        EFKP(0) = GFKP(0)
        ' The last entry keeps GFKP(MaxGKP)'s EllFKP (250.6 in the example) rather than a whole
        ' number.
        EFKP(MaxEKP) = GFKP(MaxGKP)
        ' select the method to will be used first segments or gfkps
        ' now looping to write the coordinates
        RteCtr = 0
        ' RteCtr and TempRteEFKP track the next route segment end the loop will meet.
        TempRteEFKP = ActRte.Segments(RteCtr).EndPoint.EllFKP
        ' not using the Kp = 0 and Kp = maxKp, becaue they are allready set
        For i = 1 To MaxEKP - 1
            ' search the lowest kp for the kp i within gkp starting from 0 to max-1 - if we have gfkp's at the route end it could be, that maxKP = maxGFKP
            ' in this case when this lowest kp == maxGFKP and it has to be exaclty on this kp
            KPArr = 0
            ' Finds the GFKP entry whose EllFKP is nearest to i; strict > keeps the lowest index
            ' when two are equally near.
            diff = System.Math.Abs(i - GFKP(0).EllFKP)
            ' Scans all of GFKP for every i, so this step costs about MaxEKP × MaxGKP comparisons.
            For j = 0 To MaxGKP - 1
                If diff > System.Math.Abs(i - GFKP(j).EllFKP) Then
                    diff = System.Math.Abs(i - GFKP(j).EllFKP)
                    KPArr = j
                End If
            Next j
            ' evaluate the coordinates
            If GFKP(KPArr).EllFKP > i Then
                ' j becomes the last GFKP entry at or below i. Example: i = 37, GFKP(36) at 36.8
                ' and GFKP(37) at 37.1: the nearest is 37, which lies above i, so j = 36.
                j = KPArr - 1
            Else
                j = KPArr
            End If
            ' When the current segment's end lies less than 1 above i, or anywhere below it, the
            ' segment end is used as the upper point instead of GFKP(j + 1).
            If TempRteEFKP - i < 1 Then
                ' if a segment ends between kp(0) and kp(max-1) also point to these points - we need the normvalue from it's and the prvious kp's
                v = (i - GFKP(j).EllFKP) / (ActRte.Segments(RteCtr).EndPoint.EllFKP - GFKP(j).EllFKP)
                ' Example: GFKP(36) at 36.8 and the segment end at 37.5 give v = (37 - 36.8) / 0.7
                ' ≈ 0.286 for i = 37; every field is interpolated with this v.
                EFKP(i).X = (ActRte.Segments(RteCtr).EndPoint.X - GFKP(j).X) * v + GFKP(j).X
                EFKP(i).Y = (ActRte.Segments(RteCtr).EndPoint.Y - GFKP(j).Y) * v + GFKP(j).Y
                EFKP(i).Lon = (ActRte.Segments(RteCtr).EndPoint.Lon - GFKP(j).Lon) * v + GFKP(j).Lon
                EFKP(i).Lat = (ActRte.Segments(RteCtr).EndPoint.Lat - GFKP(j).Lat) * v + GFKP(j).Lat
                EFKP(i).FKP = (ActRte.Segments(RteCtr).EndPoint.FKP - GFKP(j).FKP) * v + GFKP(j).FKP
                EFKP(i).RKP = (ActRte.Segments(RteCtr).EndPoint.RKP - GFKP(j).RKP) * v + GFKP(j).RKP
                ' EllFKP is the whole value i and EllRKP is measured from the total, so
                ' EFKP(i).EllFKP + EFKP(i).EllRKP equals EMax.
                EFKP(i).EllFKP = i
                EFKP(i).EllRKP = EMax - i
                ' Stays on the last segment once it is reached, so Segments(RteCtr) is always in
                ' range.
                If RteCtr <> ActRte.SegmentCount - 1 Then
                    RteCtr = RteCtr + 1
                    TempRteEFKP = ActRte.Segments(RteCtr).EndPoint.EllFKP
                End If
            Else
                ' we need the normvalue from kp(current) and the next kp
                v = (i - GFKP(j).EllFKP) / (GFKP(j + 1).EllFKP - GFKP(j).EllFKP)
                ' v = (i - GFKP(j).EllFKP) / (GFKP(j + 1).EllFKP - GFKP(j).EllFKP), so GFKP(j + 1)
                ' must lie above GFKP(j) in EllFKP.
                EFKP(i).X = (GFKP(j + 1).X - GFKP(j).X) * v + GFKP(j).X
                EFKP(i).Y = (GFKP(j + 1).Y - GFKP(j).Y) * v + GFKP(j).Y
                EFKP(i).Lon = (GFKP(j + 1).Lon - GFKP(j).Lon) * v + GFKP(j).Lon
                EFKP(i).Lat = (GFKP(j + 1).Lat - GFKP(j).Lat) * v + GFKP(j).Lat
                EFKP(i).FKP = (GFKP(j + 1).FKP - GFKP(j).FKP) * v + GFKP(j).FKP
                EFKP(i).RKP = (GFKP(j + 1).RKP - GFKP(j).RKP) * v + GFKP(j).RKP
                EFKP(i).EllFKP = i
                EFKP(i).EllRKP = EMax - i
            End If
            ' i / MaxEKP * 100 stays below 100 inside the loop; this step sends no final 100.
            If i Mod 100 = 0 Then
                BgwEFKP.ReportProgress(i / MaxEKP * 100)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Debug dump of the new EFKP array, written before step 8 starts.
    ''' </summary>
    Private Sub BgwEFKP_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwEFKP.RunWorkerCompleted
        Dim MyLine As String
        Dim i As Integer
        Dim DskTopFN As String
        If e.Error IsNot Nothing Then Me.DialogResult = Windows.Forms.DialogResult.Abort : Me.Close() : Return
        If IsDebugVersion Then
            ' write out the EFKPs
            DskTopFN = Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\EFKP_1.csv"
            Using sw As New StreamWriter(DskTopFN)
                For i = 0 To EFKP.Count - 1
                    MyLine = "" & EFKP(i).X & "," & EFKP(i).Y & "," & EFKP(i).Lon & "," & EFKP(i).Lat & "," & EFKP(i).FKP & "," & EFKP(i).EllFKP & "," & EFKP(i).RKP & "," & EFKP(i).EllRKP
                    sw.WriteLine(MyLine)
                Next i
            End Using
        End If
        tick = 8
        lblProgress.Text = "Step " & tick & " of " & maxTick & " ..."
        Me.Update()
        ' Step 8 reads GRKP from step 5, the route start chainages from step 6, and GFKP(MaxGKP)
        ' for its bounds.
        BgwERKP.RunWorkerAsync()
    End Sub
#End Region

#Region "BgwERKP"
    ''' <summary>
    ''' Step 8: builds ERKP from GRKP in the same way step 7 builds EFKP from GFKP. The route
    ''' segments are walked from the last one back towards the first, and each segment start point
    ''' is used as the interpolation end when it comes within 1.
    ''' </summary>
    Private Sub BgwERKP_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgwERKP.DoWork
        ' get the emax 
        ' updates the route ellipsoidical KP coordinates
        Dim RteCtr As Integer
        Dim TempRteERKP As Double
        Dim i As Integer
        Dim j As Integer
        Dim v As Double
        Dim diff As Double
        Dim KPArr As Integer
        ' The size comes from GFKP's forward total, the same as EFKP, so both new arrays have the
        ' same bounds.
        MaxEKP = Math.Truncate(GFKP(MaxGKP).EllFKP) + 1
        Dim EMax As Double = GFKP(MaxGKP).EllFKP
        ReDim ERKP(MaxEKP) ' no offset
        ' using all kp's between 0 to emax
        ' let the 0 and the emax be the same as the last for the gkps
        ERKP(0) = GRKP(0)
        ' ERKP(0) is the route end as seen in reverse, and ERKP(MaxEKP) is GRKP's last entry.
        ERKP(MaxEKP) = GRKP(MaxGKP)
        ' select the method to will be used first segments or gfkps
        ' look at the last segments - and start from the end of the route
        RteCtr = ActRte.SegmentCount - 1
        ' The reverse pass meets the segment starts, from the last segment's back to the route start.
        TempRteERKP = ActRte.Segments(RteCtr).StartPoint.EllRKP
        ' not using the Kp = 0 and Kp = maxKp, becaue they are allready set
        For i = 1 To MaxEKP - 1
            ' in this case when this lowest kp == maxGFKP and it has to be exaclty on this kp
            KPArr = 0
            ' Same nearest-entry search as step 7, over GRKP's running chainage in EllFKP.
            diff = System.Math.Abs(i - GRKP(0).EllFKP)
            For j = 0 To MaxGKP - 1
                If diff > System.Math.Abs(i - GRKP(j).EllFKP) Then
                    diff = System.Math.Abs(i - GRKP(j).EllFKP)
                    KPArr = j
                End If
            Next j
            ' evaluate the coordinates
            If GRKP(KPArr).EllFKP > i Then
                j = KPArr - 1
            Else
                j = KPArr
            End If
            ' TempRteERKP is the EllRKP of segment RteCtr's start; when it lies less than 1 above
            ' i, or below it, the start point becomes the upper interpolation point.
            If TempRteERKP - i < 1 Then
                ' Example: GRKP(j) at 36.8 and the segment start at EllRKP 37.5 give v ≈ 0.286 for
                ' i = 37.
                v = (i - GRKP(j).EllFKP) / (ActRte.Segments(RteCtr).StartPoint.EllRKP - GRKP(j).EllFKP)
                ERKP(i).X = (ActRte.Segments(RteCtr).StartPoint.X - GRKP(j).X) * v + GRKP(j).X
                ERKP(i).Y = (ActRte.Segments(RteCtr).StartPoint.Y - GRKP(j).Y) * v + GRKP(j).Y
                ERKP(i).Lon = (ActRte.Segments(RteCtr).StartPoint.Lon - GRKP(j).Lon) * v + GRKP(j).Lon
                ERKP(i).Lat = (ActRte.Segments(RteCtr).StartPoint.Lat - GRKP(j).Lat) * v + GRKP(j).Lat
                ERKP(i).FKP = (ActRte.Segments(RteCtr).StartPoint.RKP - GRKP(j).FKP) * v + GRKP(j).FKP
                ERKP(i).RKP = (ActRte.Segments(RteCtr).StartPoint.FKP - GRKP(j).RKP) * v + GRKP(j).RKP
                ERKP(i).EllFKP = i
                ERKP(i).EllRKP = EMax - i
                ' Stops at segment 0, so RteCtr never goes below the first segment.
                If RteCtr <> 0 Then
                    RteCtr = RteCtr - 1
                    TempRteERKP = ActRte.Segments(RteCtr).StartPoint.EllRKP
                End If
            Else
                ' Between two GRKP entries; GRKP(j + 1) must lie above GRKP(j) in EllFKP.
                v = (i - GRKP(j).EllFKP) / (GRKP(j + 1).EllFKP - GRKP(j).EllFKP)
                ERKP(i).X = (GRKP(j + 1).X - GRKP(j).X) * v + GRKP(j).X
                ERKP(i).Y = (GRKP(j + 1).Y - GRKP(j).Y) * v + GRKP(j).Y
                ERKP(i).Lon = (GRKP(j + 1).Lon - GRKP(j).Lon) * v + GRKP(j).Lon
                ERKP(i).Lat = (GRKP(j + 1).Lat - GRKP(j).Lat) * v + GRKP(j).Lat
                ERKP(i).FKP = (GRKP(j + 1).FKP - GRKP(j).FKP) * v + GRKP(j).FKP
                ERKP(i).RKP = (GRKP(j + 1).RKP - GRKP(j).RKP) * v + GRKP(j).RKP
                ERKP(i).EllFKP = i
                ERKP(i).EllRKP = EMax - i
            End If
            If i Mod 100 = 0 Then
                BgwERKP.ReportProgress(i / MaxEKP * 100)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Debug dump of the new ERKP array before the dialog finishes or step 9 starts.
    ''' </summary>
    Private Sub BgwERKP_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwERKP.RunWorkerCompleted
        Dim MyLine As String
        Dim i As Integer
        Dim DskTopFN As String
        If e.Error IsNot Nothing Then Me.DialogResult = Windows.Forms.DialogResult.Abort : Me.Close() : Return
        If IsDebugVersion Then
            ' write out the ERKPs
            DskTopFN = Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\ERKP_1.csv"
            Using sw As New StreamWriter(DskTopFN)
                For i = 0 To ERKP.Count - 1
                    MyLine = "" & ERKP(i).X & "," & ERKP(i).Y & "," & ERKP(i).Lon & "," & ERKP(i).Lat & "," & ERKP(i).FKP & "," & ERKP(i).EllFKP & "," & ERKP(i).RKP & "," & ERKP(i).EllRKP
                    sw.WriteLine(MyLine)
                Next i
            End Using
        End If
        ' maxTick is set to 8 in Load, so the result depends on that value.
        If maxTick = 9 Then
            tick = 9
            lblProgress.Text = "Step " & tick & " of " & maxTick & " ..."
            Me.Update()
            BgwChk.RunWorkerAsync()
        Else
            ' OK lets FormClosing allow the close; callers can now read all four arrays and the
            ' route.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
#End Region

#Region "BgwChk"
    ''' <summary>
    ''' Step 9: writes GFKP, GRKP, EFKP, ERKP and the route to five CSV files on the desktop,
    ''' replacing any existing files with those names. KP rows are X, Y, FKP, EllFKP, RKP, EllRKP,
    ''' without Lon/Lat.
    ''' </summary>
    Private Sub BgwChk_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgwChk.DoWork
        Dim MyLine As String
        Dim FN As String
        Dim i As Integer
        ' The bounds 0 To MaxGKP and 0 To MaxEKP write only the entries the conversion steps used.
        FN = Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\GFKP.csv"
        Using sw As New StreamWriter(FN)
            For i = 0 To MaxGKP
                MyLine = "" & GFKP(i).X & "," & GFKP(i).Y & "," & GFKP(i).FKP & "," & GFKP(i).EllFKP & "," & GFKP(i).RKP & "," & GFKP(i).EllRKP
                sw.WriteLine(MyLine)
            Next i
        End Using
        BgwChk.ReportProgress(25)
        FN = Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\GRKP.csv"
        Using sw As New StreamWriter(FN)
            For i = 0 To MaxGKP
                MyLine = "" & GRKP(i).X & "," & GRKP(i).Y & "," & GRKP(i).FKP & "," & GRKP(i).EllFKP & "," & GRKP(i).RKP & "," & GRKP(i).EllRKP
                sw.WriteLine(MyLine)
            Next i
        End Using
        BgwChk.ReportProgress(50)
        FN = Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\EFKP.csv"
        Using sw As New StreamWriter(FN)
            For i = 0 To MaxEKP
                MyLine = "" & EFKP(i).X & "," & EFKP(i).Y & "," & EFKP(i).FKP & "," & EFKP(i).EllFKP & "," & EFKP(i).RKP & "," & EFKP(i).EllRKP
                sw.WriteLine(MyLine)
            Next i
        End Using
        BgwChk.ReportProgress(70)
        FN = Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\ERKP.csv"
        Using sw As New StreamWriter(FN)
            For i = 0 To MaxEKP
                MyLine = "" & ERKP(i).X & "," & ERKP(i).Y & "," & ERKP(i).FKP & "," & ERKP(i).EllFKP & "," & ERKP(i).RKP & "," & ERKP(i).EllRKP
                sw.WriteLine(MyLine)
            Next i
        End Using
        BgwChk.ReportProgress(90)
        FN = Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\Rte.csv"
        Using sw As New StreamWriter(FN)
            ' One row per segment start, then the last segment's end on its own row, so a route
            ' with n segments gives n + 1 rows.
            For i = 0 To ActRte.SegmentCount - 1
                MyLine = "" & ActRte.Segments(i).StartPoint.X & "," & ActRte.Segments(i).StartPoint.Y & "," & ActRte.Segments(i).StartPoint.Lon & "," & ActRte.Segments(i).StartPoint.Lat & "," & ActRte.Segments(i).StartPoint.FKP & "," & ActRte.Segments(i).StartPoint.EllFKP & "," & ActRte.Segments(i).StartPoint.RKP & "," & ActRte.Segments(i).StartPoint.EllRKP
                sw.WriteLine(MyLine)
            Next i
            ' Route rows include Lon and Lat between Y and FKP, unlike the KP files.
            MyLine = "" & ActRte.Segments(ActRte.SegmentCount - 1).EndPoint.X & "," & ActRte.Segments(ActRte.SegmentCount - 1).EndPoint.Y & "," & ActRte.Segments(ActRte.SegmentCount - 1).EndPoint.Lon & "," & ActRte.Segments(ActRte.SegmentCount - 1).EndPoint.Lat & "," & ActRte.Segments(ActRte.SegmentCount - 1).EndPoint.FKP & "," & ActRte.Segments(ActRte.SegmentCount - 1).EndPoint.EllFKP & "," & ActRte.Segments(ActRte.SegmentCount - 1).EndPoint.RKP & "," & ActRte.Segments(ActRte.SegmentCount - 1).EndPoint.EllRKP
            sw.WriteLine(MyLine)
        End Using
        ' The percentages 25, 50, 70, 90 and 100 are fixed points between the five files.
        BgwChk.ReportProgress(100)
    End Sub

    ''' <summary>
    ''' Sets OK and closes once the check export has finished.
    ''' </summary>
    Private Sub BgwChk_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwChk.RunWorkerCompleted
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
#End Region

End Class
