' Main window of the route planner. It loads a route text file from the menu, by drag and drop or
' from the command line, and computes grid forward and reverse KPs for it. When master geodetic
' parameters are defined, it also derives ellipsoidal KPs, either through ComputeGeoKPs or through
' the interactive frmProjConv dialog. Every view change follows the same chain: RouteRange, then
' SetCenter and SetMPP, then SetViewRange, then DrawRoute into a new panel-sized bitmap. All
' handlers share private state (the active route, the four KP lists, the availability flags, the
' scale and the centre), and UpdateButtons brings the controls back in line after each load.
Option Explicit On
Option Strict On
Option Infer Off
Imports jaktools
Imports jaktools.Formattings
Imports RoutePlanner.ColorNames
Imports RoutePlanner.PreviewFunctions
Imports RoutePlanner.OtherFunctions
Imports RoutePlanner.DGNFunctions
Imports Microsoft.Win32
Imports jaktools.CrsFiles


''' <summary>
''' Holds all view and geodesy state as private fields that the handlers read and write directly. A
''' handler that replaces ActiveRoute must also refresh RouteRange, the KP lists and the flags
''' before it draws, or DrawRoute mixes old and new data.
''' </summary>
Public Class frmMain
#Region "GlobalPrivateVariables"
    
    ''' <summary>
    ''' Set in frmMain_Load to the executable's folder. The config folder, the CRS folder,
    ''' defaults.rpcfg and the help files are all built from it.
    ''' </summary>
    Private refPath As String ' Reference directory for local data files
    Private CrsPath As String ' Reference directory for CRS files
    Private CfgPath As String ' Reference directory for configuration files
    Private storeRTE As String ' Store the route file path. The variable is used to open the traceback file edit.
    Private workspaces8 As String ' Microstation workspace folder
    ''' <summary>
    ''' Gates the ellipsoidal computations: frmProjConv and ComputeGeoKPs run only while it is True.
    ''' It is cleared when any dialog in the master definition chain is cancelled.
    ''' </summary>
    Private IsMastDef As Boolean ' True if Master Geodetic Parameters are defined
    Private IsRefDef As Boolean ' True if Reference Geodetic Parameters are defined
    ''' <summary>
    ''' Set once at load from CheckMicrostationInstall. Each place that enables DGN export copies
    ''' this value into the menu item.
    ''' </summary>
    Private ms8avail As Boolean ' True if MicroStation 8 is installed
    Private routeeval As Boolean ' True if at least one Grid Point KPs has been computed
    ''' <summary>
    ''' On the load paths the grid pair is set together from the single ComputeGridKPs result, but
    ''' the symbol dialogs can set one flag alone.
    ''' </summary>
    Private IsGFKPAvail As Boolean 'True if grid kforward KPs has been computed
    Private IsGRKPAvail As Boolean 'True if grid reverse KPs has been computed
    ''' <summary>
    ''' The ellipsoidal pair moves together after frmProjConv or ComputeGeoKPs. In UpdateButtons,
    ''' the forward flag alone decides whether the ellipsoidal controls and KML export are enabled.
    ''' </summary>
    Private IsEFKPAvail As Boolean 'True if ellipsoidal forward KPs has been computed
    Private IsERKPAvail As Boolean 'True if ellipsoidal reverse KPs has been computed
    Private IsRteAvail As Boolean ' True if rotue is plotted
    ''' <summary>
    ''' Toggled by tsItemDynKP. While True, each mouse move over the panel reports KP and DCC for
    ''' the cursor projected on the route.
    ''' </summary>
    Private DynKPActive As Boolean ' True if DynamicKP is active
    ''' <summary>
    ''' Scale shared by drawing and by mouse-to-world mapping. Each zoom step multiplies or divides
    ''' it by 0.75, so 10 m per pixel becomes 7.5 on zoom in and about 13.33 on zoom out.
    ''' </summary>
    Private mpp As Double ' Metre Per Pixel
    ''' <summary>
    ''' Copied from the route extents whenever a route loads. Zoom-fit rebuilds the view from it, so
    ''' it must be filled before SetCenter and SetMPP are called.
    ''' </summary>
    Private RouteRange As DataRange ' Data range of the active route
    ''' <summary>
    ''' World extent currently shown. SetViewRange recomputes it from centralcoord and mpp, and the
    ''' mouse code uses its Xmin and Ymax as the panel's top-left corner.
    ''' </summary>
    Private ViewRange As DataRange ' Range of the active view
    ''' <summary>
    ''' Written on MouseDown and read on MouseUp. The pan offset is the pixel difference between the
    ''' two.
    ''' </summary>
    Private startpan As Point ' Starting point of pan operation
    ''' <summary>
    ''' Single precision, so every update converts with CSng. Pans and moves shift it, and the view
    ''' range is then recomputed around it.
    ''' </summary>
    Private centralcoord As PointF ' Central position of the view
    ''' <summary>
    ''' The four lists are passed to ComputeGridKPs and ComputeGeoKPs to be filled, or replaced by
    ''' frmProjConv's results. They are always handed to DrawRoute and the export forms together.
    ''' </summary>
    Private GFKPlist() As RoutePointInfo ' Grid Forward Km Point List
    Private GRKPlist() As RoutePointInfo ' Grid Reverse Km Point List
    Private EFKPlist() As RoutePointInfo ' Ellipsoidal Forward Km Point List
    Private ERKPlist() As RoutePointInfo ' Ellipsoidal REverse Km Point List
    ''' <summary>
    ''' Symbol properties come from defaults.rpcfg at start, from a chosen .rpcfg file, or from the
    ''' built-in defaults. The frmProp dialogs then edit them.
    ''' </summary>
    Private FwdKPprop As KPprop 'Points forward properties
    Private RevKPprop As KPprop ' Points reverse properties
    Private EFKPprop As KPprop ' Ellipsoidical forward points properties
    Private ERKPprop As KPprop ' Ellipsoidical reverse points properties
    Private TPprop As RTEprop ' Turn points and route properties
    Private EPSGellipsoidList() As Ellipsoid
    ''' <summary>
    ''' The Active values form the master geodesy: set by tsMastDefine or tsMastLoad and passed to
    ''' frmProjConv, ComputeGeoKPs, the KML export and the CRS save.
    ''' </summary>
    Private ActiveEllipsoid As Ellipsoid ' Current ellipsoid
    ''' <summary>
    ''' The reference set is only initialised at load in this form. IsRefDef is forwarded to drawing
    ''' and to the text export.
    ''' </summary>
    Private RefEllipsoid As Ellipsoid ' Reference ellipsoid
    Private ActiveProjParams As Projection ' Current gem-topographic system
    Private RefProjParams As Projection ' Reference gem-topographic system
    Private ActiveToWgs84 As DatumShift ' Current Datum shift to WGS84
    Private RefToWgs84 As DatumShift ' Reference Datum shift to WGS84
    ''' <summary>
    ''' Nothing until the first load attempt. A failed parse still replaces it with an object whose
    ''' IsRouteLoaded is False, which is why handlers test both.
    ''' </summary>
    Private ActiveRoute As Class_Route ' Active route. The actual loaded route.
    ''' <summary>
    ''' Last bitmap that DrawRoute completed. It is shown again when a later redraw fails, and it is
    ''' Nothing before the first success.
    ''' </summary>
    Private RouteBitmap As Bitmap
#End Region

    ' Keyboard CONTROL
    Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Returning True makes WinForms deliver the key to KeyDown instead of using it for focus
        ' navigation, which arrows would otherwise trigger. The final line returns True for every
        ' other key as well.
        If keyData = Keys.Left Then Return True
        If keyData = Keys.Right Then Return True
        If keyData = Keys.Up Then Return True
        If keyData = Keys.Down Then Return True
        Return True
    End Function

    ''' <summary>
    ''' Maps keys to view actions. Arrows pan by a third of the panel through the Move methods. The
    ''' zoom, fit and refresh keys call PerformClick on the toolbar items, so keyboard and toolbar
    ''' share one code path. Minus, PageDown and keypad Subtract zoom out; plus, PageUp and Add zoom
    ''' in; End fits the route.
    ''' </summary>
    Private Sub NavView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Left Then MoveWest()
        If e.KeyCode = Keys.Right Then MoveEast()
        If e.KeyCode = Keys.Up Then MoveNorth()
        If e.KeyCode = Keys.Down Then MoveSouth()
        If e.KeyCode = Keys.OemMinus Then tsItemZoomOut.PerformClick()
        If e.KeyCode = Keys.Oemplus Then tsItemZoomIn.PerformClick()
        If e.KeyCode = Keys.[End] Then tsItemZoomFit.PerformClick()
        If e.KeyCode = Keys.F5 Then tsRefresh.PerformClick()
        If e.KeyCode = Keys.PageDown Then tsItemZoomOut.PerformClick()
        If e.KeyCode = Keys.PageUp Then tsItemZoomIn.PerformClick()
        If e.KeyCode = Keys.Subtract Then tsItemZoomOut.PerformClick()
        If e.KeyCode = Keys.Add Then tsItemZoomIn.PerformClick()
    End Sub

#Region "Draging and Start parameters"
    ''' <summary>
    ''' Loads a dropped route file. Only the first file of the drop is used, and only when its name
    ''' ends in txt in any letter case, e.g. Route.TXT. Any other file is ignored without a message.
    ''' </summary>
    Private Sub frmMain_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragDrop, dwgPanel.DragDrop, Menu0.DragDrop, TblPanSettings.DragDrop
        Dim dataPresent() As String = e.Data.GetFormats
        ' Finds the file-drop format among the offered formats so the data can be fetched by that
        ' name; passing True to GetData allows conversion to that format.
        Dim fileDropIndex As Integer = Array.IndexOf(dataPresent, DataFormats.FileDrop)
        Dim droppedFiles() As String = TryCast(e.Data.GetData(dataPresent(fileDropIndex), True), String())
        Dim strFile As String = ""
        ' An empty drop leaves strFile empty, which fails the extension test below, so nothing is
        ' loaded.
        If droppedFiles IsNot Nothing AndAlso droppedFiles.Length > 0 Then strFile = droppedFiles(0)

        If LCase(Microsoft.VisualBasic.Right(strFile, 3)) = "txt" Then
            ' A new route object replaces the active one even when parsing fails. IsRouteLoaded
            ' then tells the two cases apart, and UpdateButtons hides the controls for a failed
            ' parse.
            ActiveRoute = New jaktools.Class_Route(strFile)
            ' Fill data to verify
            If ActiveRoute.IsRouteLoaded = True Then
                storeRTE = strFile
                ' Extents are copied before the view is set, because SetCenter and SetMPP read
                ' RouteRange.
                RouteRange.Xmax = ActiveRoute.MaximumX
                RouteRange.Xmin = ActiveRoute.MinimumX
                RouteRange.Ymax = ActiveRoute.MaximumY
                RouteRange.Ymin = ActiveRoute.MinimumY
                RouteRange.RangeX = ActiveRoute.RangeX
                RouteRange.RangeY = ActiveRoute.RangeY
                ' The forward and reverse grid lists come from one call, so both flags take its
                ' result.
                IsGFKPAvail = ComputeGridKPs(ActiveRoute, GFKPlist, GRKPlist)
                IsGRKPAvail = IsGFKPAvail
                ' As Import does, the ellipsoidal KPs of the new route come from frmProjConv.
                If IsMastDef = True Then
                    ' Cleared first, so a failed grid computation leaves the ellipsoidal KPs
                    ' marked unavailable for the new route.
                    IsEFKPAvail = False
                    If IsGFKPAvail = True Then
                        ' Unlike the menu import, this path computes ellipsoidal KPs directly from
                        ' the master projection and ellipsoid, without showing a dialog.
                        IsEFKPAvail = ComputeGeoKPs(ActiveRoute, ActiveProjParams, ActiveEllipsoid, GFKPlist, GRKPlist, EFKPlist, ERKPlist)
                        If IsEFKPAvail = False Then MessageBox.Show("Error in evaluate the route.", "Warning!", MessageBoxButtons.OK)
                    End If
                    ' The reverse ellipsoidal flag copies the forward one, so both lists count as
                    ' available or unavailable together.
                    IsERKPAvail = IsEFKPAvail
                End If
                ' Set the centre of the view and the Metre Per Pixel (mpp)
                SetCenter(ViewRange, dwgPanel.Width, dwgPanel.Height, centralcoord, RouteRange)
                mpp = SetMPP(ViewRange, RouteRange)
                SetViewRange(ViewRange, centralcoord, mpp)
                cbGFKPactive.Enabled = True
                cbGRKPactive.Enabled = True
                cbTPactive.Enabled = True
                pbGFKPset.Visible = True
                pbGRKPset.Visible = True
                pbTPset.Visible = True
                tsItemExports.Enabled = True
                tsItemExpTxt.Enabled = True
                ' DGN export depends on MicroStation having been found at load.
                tsItemExpDGN.Enabled = ms8avail
                ' A fresh bitmap the size of the panel is drawn each time. If drawing fails, the
                ' previous good image stays on screen.
                Dim bm As New Bitmap(dwgPanel.Width, dwgPanel.Height)
                'Draw the route
                If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                             EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
                    dwgPanel.BackgroundImage = bm
                    RouteBitmap = bm
                Else
                    dwgPanel.BackgroundImage = RouteBitmap
                End If
            Else
                MessageBox.Show("Error in parsing the file.", "Warning!", MessageBoxButtons.OK)
            End If
            ' Runs after both outcomes, so the controls match the new route state, including the
            ' ellipsoidal ones.
            UpdateButtons()
        End If
    End Sub ' FINE DragDrop

    ''' <summary>
    ''' Accepts any file drop with the Link effect. The file type is checked only in DragDrop, so a
    ''' file that is not txt is accepted here and then ignored.
    ''' </summary>
    Private Sub frmMain_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragEnter, dwgPanel.DragEnter, Menu0.DragEnter, TblPanSettings.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Link
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub ' Fine DragEnter

    ''' <summary>
    ''' Prepares paths, symbol defaults, geodesy defaults and the MicroStation check, then opens a
    ''' route passed on the command line. The symbol properties must exist before the first drawing,
    ''' because every DrawRoute call takes them.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer ' Counter
        Dim ControlFile As String ' Configuration file to load
        ' Set the program text intestation
        Me.Text = "Route Planner" + " v." + My.Application.Info.Version.ToString
        ' Set the program icon
        Me.Icon = My.Resources.MoonStar1
        ' Location is the full path of the executable. Cutting at the last path separator keeps its
        ' folder, for example "...\RP\RoutePlanner.exe" becomes "...\RP".
        refPath = System.Reflection.Assembly.GetEntryAssembly.Location
        Dim pos As Integer
        ' InStrRev gives the 1-based position of the last separator, so Left with pos - 1 drops
        ' both the separator and the file name.
        pos = InStrRev(refPath, IO.Path.DirectorySeparatorChar)
        refPath = Microsoft.VisualBasic.Left(refPath, pos - 1)
        ' The config and CRS folders live next to the executable. They are created when missing so
        ' the file dialogs can open in them.
        CfgPath = refPath + "\rpcfg"
        CrsPath = refPath + "\crs"
        ' Directory for config must exists otherwise create
        If IO.Directory.Exists(CfgPath) = False Then IO.Directory.CreateDirectory(CfgPath)
        If IO.Directory.Exists(CrsPath) = False Then IO.Directory.CreateDirectory(CrsPath)
        ' Initialise properties
        IsGFKPAvail = False
        IsGRKPAvail = False
        IsEFKPAvail = False
        IsERKPAvail = False
        IsRteAvail = False
        IsMastDef = False
        IsRefDef = False
        storeRTE = ""
        ms8avail = False
        routeeval = False
        DynKPActive = False
        ' The projection line stays hidden until dynamic KP is switched on.
        LineProjKp.Enabled = False
        LineProjKp.Visible = False
        ControlFile = refPath + "\defaults.rpcfg" ' Defaut config file
        ' Check or build a defaults.cfg file
        If IO.File.Exists(ControlFile) Then
            ' Config file exists. Load it
            If LoadConf(ControlFile, FwdKPprop, RevKPprop, EFKPprop, ERKPprop, TPprop) = False Then
                'Prepare a defaults configuration files
                FwdKPprop.Color = Black                    ' Color for marker and text  
                ' A defaults file that exists but fails to load is replaced with the same built-in
                ' values used when no file exists.
                FwdKPprop.Decimals = 3                    ' Number of Decimals
                FwdKPprop.FontName = "Arial"               ' Font Name
                FwdKPprop.FontSize = 12.5                    ' Font Size
                FwdKPprop.Interval = 500                 ' Interval between markers
                FwdKPprop.Offset = 75.0R                   ' Numeric offset of marker text (m)
                FwdKPprop.Rotation = 0.0R                   ' Rotation angle of marker text (rad)
                FwdKPprop.ShapeHeight = 75.0R                 ' Marker height
                FwdKPprop.ShapeType = FlagType.Diamond    ' Shape type
                FwdKPprop.ShapeWidth = 75.0R                 ' Marker width
                FwdKPprop.Side = True                     ' Points on a side
                RevKPprop = FwdKPprop                      ' Copy the same default.
                EFKPprop.Interval = 500                 ' Interval between markers
                EFKPprop.Offset = 50.0R
                EFKPprop.FontName = "Arial"               ' Font Name
                EFKPprop.FontSize = 12.5                    ' Font Size
                EFKPprop.ShapeType = FlagType.Ellipse    ' Shape type
                EFKPprop.ShapeWidth = 60.0R                 ' Marker width
                EFKPprop.ShapeHeight = 35.0R                 ' Marker height
                EFKPprop.Side = True                     ' Points on a side
                EFKPprop.Rotation = 0.0R                   ' Rotation angle of marker text (rad)
                EFKPprop.Decimals = 3                    ' Number of Decimals
                EFKPprop.Color = Red                    ' Color for marker and text  
                ERKPprop = EFKPprop                      ' Copy the same default.
                EFKPprop.Color = Red
                ERKPprop.Color = Red
                TPprop.FontName = "Arial"                         ' Font Name
                TPprop.FontSize = 12.5                              ' Font Size
                TPprop.IsCenterEnable = True
                TPprop.IsInfoEnable = False                 ' Info enabled
                TPprop.IsRouteEnable = True                 ' True if route is enabled
                TPprop.IsShapeAlign = True                  ' True if the text is aligned to marker shape
                TPprop.RteColor = Black                       ' Color of black
                TPprop.ShapeSize = 25.0R                            ' Size of markers
                TPprop.ShapeType = MarkType.Circle ' Enumerates the MARKER TYPE TO PLOT used as turning points marker
                TPprop.TPColor = Black                    ' Turn point color
                TPprop.InfoGdec = 2 ' Geodetic Info decimals
                TPprop.InfoEdec = 2 ' Geodetic Info decimals
                TPprop.InfoEformat = DmsFormat.dd__mm__ss_ss ' Geodetic info format
                ' The defaults are written back, so the next start finds a readable
                ' defaults.rpcfg.
                SaveConf(ControlFile, FwdKPprop, RevKPprop, EFKPprop, ERKPprop, TPprop)
            End If
        Else
            'Prepare a defaults configuration files
            FwdKPprop.Color = Black                    ' Color for marker and text  
            ' Same values as the branch above, used on a first start with no defaults.rpcfg.
            FwdKPprop.Decimals = 3                    ' Number of Decimals
            FwdKPprop.FontName = "Arial"               ' Font Name
            FwdKPprop.FontSize = 12.5                    ' Font Size
            FwdKPprop.Interval = 500                 ' Interval between markers
            FwdKPprop.Offset = 75.0R                   ' Numeric offset of marker text (m)
            FwdKPprop.Rotation = 0.0R                   ' Rotation angle of marker text (rad)
            FwdKPprop.ShapeHeight = 75.0R                 ' Marker height
            FwdKPprop.ShapeType = FlagType.Diamond    ' Shape type
            FwdKPprop.ShapeWidth = 75.0R                 ' Marker width
            FwdKPprop.Side = True                     ' Points on a side
            RevKPprop = FwdKPprop                      ' Copy the same default.
            EFKPprop.Interval = 500                 ' Interval between markers
            EFKPprop.Offset = 50.0R
            EFKPprop.FontName = "Arial"               ' Font Name
            EFKPprop.FontSize = 12.5                    ' Font Size
            EFKPprop.ShapeType = FlagType.Ellipse    ' Shape type
            EFKPprop.ShapeWidth = 60.0R                 ' Marker width
            EFKPprop.ShapeHeight = 35.0R                 ' Marker height
            EFKPprop.Side = True                     ' Points on a side
            EFKPprop.Rotation = 0.0R                   ' Rotation angle of marker text (rad)
            EFKPprop.Decimals = 3                    ' Number of Decimals
            EFKPprop.Color = Red                    ' Color for marker and text  
            ERKPprop = EFKPprop                      ' Copy the same default.
            EFKPprop.Color = Red
            ERKPprop.Color = Red
            TPprop.FontName = "Arial"                         ' Font Name
            TPprop.FontSize = 12.5                              ' Font Size
            TPprop.IsCenterEnable = True
            TPprop.IsInfoEnable = False                 ' Info enabled
            TPprop.IsRouteEnable = True                 ' True if route is enabled
            TPprop.IsShapeAlign = True                  ' True if the text is aligned to marker shape
            TPprop.RteColor = Black                       ' Color of black
            TPprop.ShapeSize = 25.0R                            ' Size of markers
            TPprop.ShapeType = MarkType.Circle ' Enumerates the MARKER TYPE TO PLOT used as turning points marker
            TPprop.TPColor = Black                    ' Turn point color
            TPprop.InfoGdec = 2 ' Geodetic Info decimals
            TPprop.InfoEdec = 2 ' Geodetic Info decimals
            TPprop.InfoEformat = DmsFormat.dd__mm__ss_ss ' Geodetic info format
            ' Saving here creates defaults.rpcfg, so later starts take the LoadConf branch.
            SaveConf(ControlFile, FwdKPprop, RevKPprop, EFKPprop, ERKPprop, TPprop)
        End If
        ' Initial Setttings to Disable
        cbGFKPactive.Enabled = False
        cbGRKPactive.Enabled = False
        cbEFKPactive.Enabled = False
        cbERKPactive.Enabled = False
        cbTPactive.Enabled = False
        pbGFKPset.Visible = False
        pbGRKPset.Visible = False
        pbEFKPset.Visible = False
        pbERKPset.Visible = False
        pbTPset.Visible = False
        tsItemExpDGN.Enabled = False
        tsItemExpTxt.Enabled = False
        tsItemExports.Enabled = False
        tsItemExpKML.Enabled = False
        ' Check and load for Microstation v8.0
        If CheckMicrostationInstall(workspaces8) = True Then
            ms8avail = True
        Else
            ms8avail = False
            MessageBox.Show("Microstation v8 not found on this computer.")
        End If
        ' Initialise variables
        ActiveProjParams = Projection.SetUTM(32, True)
        RefProjParams = Projection.SetUTM(32, True)
        ActiveEllipsoid = New Ellipsoid
        RefEllipsoid = ActiveEllipsoid
        ActiveToWgs84 = DatumShift.SetConversion(0.0R, 0.0R, 0.0R, "nd")
        RefToWgs84 = DatumShift.SetConversion(0.0R, 0.0R, 0.0R, "nd")
        ' Load an array of Ellipsoid available from EPSG for future use.
        i = EPSGellipsoids.PopulateArray(EPSGellipsoidList)
        ' Management of parameters, a way to open a file from maybe an Explorer.exe
        Dim NumArg As Integer
        Dim arg() As String ' Hold all the passed arguments

        ' GetCommandLineArgs puts the program path at index 0, so an upper bound above 0 means at
        ' least one argument, and only arg(1) is tried. For example, opening route.txt from
        ' Explorer gives two entries, and route.txt is loaded.
        NumArg = System.Environment.GetCommandLineArgs.GetUpperBound(0)
        arg = System.Environment.GetCommandLineArgs()

        If NumArg > 0 Then
            ' Try to open the file passed as arguments
            ActiveRoute = New jaktools.Class_Route(arg(1))
            ' Fill data to verify
            If ActiveRoute.IsRouteLoaded = True Then
                storeRTE = arg(1)
                RouteRange.Xmax = ActiveRoute.MaximumX
                RouteRange.Xmin = ActiveRoute.MinimumX
                RouteRange.Ymax = ActiveRoute.MaximumY
                RouteRange.Ymin = ActiveRoute.MinimumY
                RouteRange.RangeX = ActiveRoute.RangeX
                RouteRange.RangeY = ActiveRoute.RangeY
                ' Only grid KPs are computed on this path: IsMastDef was set False earlier in this
                ' method, so ellipsoidal KPs cannot be derived yet.
                IsGFKPAvail = ComputeGridKPs(ActiveRoute, GFKPlist, GRKPlist)
                IsGRKPAvail = IsGFKPAvail
                ' Set the centre of the view and the Metre Per Pixel (mpp)
                SetCenter(ViewRange, dwgPanel.Width, dwgPanel.Height, centralcoord, RouteRange)
                mpp = SetMPP(ViewRange, RouteRange)
                SetViewRange(ViewRange, centralcoord, mpp)
                cbGFKPactive.Enabled = True
                cbGRKPactive.Enabled = True
                cbTPactive.Enabled = True
                pbGFKPset.Visible = True
                pbGRKPset.Visible = True
                pbTPset.Visible = True
                tsItemExports.Enabled = True
                tsItemExpTxt.Enabled = True
                tsItemExpDGN.Enabled = ms8avail
                Dim bm As New Bitmap(dwgPanel.Width, dwgPanel.Height)
                'Draw the route
                If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                             EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
                    dwgPanel.BackgroundImage = bm
                    RouteBitmap = bm
                Else
                    dwgPanel.BackgroundImage = RouteBitmap
                End If
            Else
                MessageBox.Show("Error in parsing the file.", "Warning!", MessageBoxButtons.OK)
            End If
        End If

    End Sub 'frmMain_Load

#End Region

#Region "Keyboard Iteractions"


#End Region

#Region "View interaction"
    ''' <summary>
    ''' Bound to splitter moves, size changes and the end of a form resize. The centre and scale are
    ''' kept and only the visible extent is recomputed, so a larger panel shows more of the map at
    ''' the same metres per pixel.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplitMain.SplitterMoved, SplitMain.SizeChanged, MyBase.ResizeEnd
        If IsNothing(ActiveRoute) Then Exit Sub
        If ActiveRoute.IsRouteLoaded Then
            ' Update View
            SetViewRange(ViewRange, centralcoord, mpp)
            Dim bm As New Bitmap(dwgPanel.Width, dwgPanel.Height)
            If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                    EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
                dwgPanel.BackgroundImage = bm
                RouteBitmap = bm
            Else
                dwgPanel.BackgroundImage = RouteBitmap
            End If
        End If
    End Sub ' Fine Resize

    Private Sub dwgPanel_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles dwgPanel.MouseHover

    End Sub ' Fine MouseHover
    Private Sub dwgPanel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dwgPanel.MouseLeave

    End Sub ' Fine MouseLeave

    ''' <summary>
    ''' With dynamic KP on, converts the cursor to world coordinates and projects it on the route.
    ''' The KP and DCC are shown with one decimal, and LineProjKp is drawn from the cursor to the
    ''' projected point.
    ''' </summary>
    Private Sub dwgPanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dwgPanel.MouseMove
        If DynKPActive = True Then
            Dim ClientMouse As Point
            Dim tmppnt As Point
            Dim MousePoint As Point3D
            Dim ProjPoint As Point3D
            Dim kp, dcc As Double
            ClientMouse = dwgPanel.PointToClient(Control.MousePosition)
            ' Screen Y grows downward while northing grows upward, hence Ymax minus. Example: Xmin
            ' 1000, Ymax 5000, mpp 2 and pixel (50, 20) give X 1100 and Y 4960.
            MousePoint.X = ViewRange.Xmin + ClientMouse.X * mpp
            MousePoint.Y = ViewRange.Ymax - ClientMouse.Y * mpp
            If IsNothing(ActiveRoute) Then
                TsLblKPDCC.Text = "KP # DCC #"
            Else
                'looking for kp in pending status print on toolstrip kp and dcc.
                If dwgPanel.Cursor = Cursors.Hand Or DynKPActive = False Then
                    LineProjKp.Enabled = False : LineProjKp.Visible = False
                Else
                    LineProjKp.Enabled = True : LineProjKp.Visible = True
                    ' When no projection is found, the label shows placeholders and the line keeps
                    ' its last end points.
                    If ActiveRoute.ProjectPointOnRoute(MousePoint, ProjPoint, kp, dcc) = True Then
                        TsLblKPDCC.Text = "KP " & kp.ToString("0.0") & " " & "DCC " & dcc.ToString("0.0")
                        ' Inverse of the mapping above: in the same view, a projected point at
                        ' (1100, 4960) lands back on pixel (50, 20). CInt rounds to the nearest
                        ' pixel.
                        tmppnt.X = CInt((ProjPoint.X - ViewRange.Xmin) / mpp)
                        tmppnt.Y = CInt((ViewRange.Ymax - ProjPoint.Y) / mpp)
                        LineProjKp.StartPoint = ClientMouse
                        LineProjKp.EndPoint = tmppnt
                    Else
                        TsLblKPDCC.Text = "KP # DCC #"
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reports KP and DCC for the clicked point whether or not dynamic KP is on. The line end
    ''' points are moved even while LineProjKp is hidden.
    ''' </summary>
    Private Sub dwgPanel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dwgPanel.MouseClick
        Dim ClientMouse As Point
        Dim tmppnt As Point
        Dim MousePoint As Point3D
        Dim ProjPoint As Point3D
        Dim kp, dcc As Double
        ClientMouse = dwgPanel.PointToClient(Control.MousePosition)
        ' Same pixel-to-world mapping as in MouseMove, with Y inverted.
        MousePoint.X = ViewRange.Xmin + ClientMouse.X * mpp
        MousePoint.Y = ViewRange.Ymax - ClientMouse.Y * mpp
        If IsNothing(ActiveRoute) Then
            TsLblKPDCC.Text = "KP # DCC #"
        Else
            If ActiveRoute.ProjectPointOnRoute(MousePoint, ProjPoint, kp, dcc) = True Then
                TsLblKPDCC.Text = "KP " & kp.ToString("0.0") & " " & "DCC " & dcc.ToString("0.0")
                tmppnt.X = CInt((ProjPoint.X - ViewRange.Xmin) / mpp)
                tmppnt.Y = CInt((ViewRange.Ymax - ProjPoint.Y) / mpp)
                LineProjKp.StartPoint = ClientMouse
                LineProjKp.EndPoint = tmppnt
            Else
                TsLblKPDCC.Text = "KP # DCC #"
            End If
        End If
    End Sub ' Fine MouseClick

    ''' <summary>
    ''' A pan starts either in pan mode or, at any time, with the middle button. LineProjKp routes
    ''' its mouse events here too, so pressing on the line does not break the drag.
    ''' </summary>
    Private Sub dwgPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dwgPanel.MouseDown, LineProjKp.MouseDown
        If dwgPanel.Cursor = Cursors.Hand Or e.Button = Windows.Forms.MouseButtons.Middle Then
            startpan = (dwgPanel.PointToClient(Control.MousePosition))
        End If
    End Sub
    Private Sub dwgPanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dwgPanel.MouseUp, LineProjKp.MouseUp
        Dim tmppnt, pann As Point
        ' Must test the same condition as MouseDown; otherwise startpan would hold a stale point.
        If dwgPanel.Cursor = Cursors.Hand Or e.Button = Windows.Forms.MouseButtons.Middle Then
            tmppnt = (dwgPanel.PointToClient(Control.MousePosition))
            pann.X = tmppnt.X - startpan.X
            pann.Y = tmppnt.Y - startpan.Y
            If Not IsNothing(ActiveRoute) AndAlso ActiveRoute.IsRouteLoaded = True Then
                ' Dragging right by 100 px at 2 m per pixel moves the centre 200 m west, so the
                ' map follows the mouse. Y is added because screen Y is inverted.
                centralcoord.X = centralcoord.X - CSng(pann.X * mpp)
                centralcoord.Y = centralcoord.Y + CSng(pann.Y * mpp)
                SetViewRange(ViewRange, centralcoord, mpp)
                Dim bm As New Bitmap(dwgPanel.Width, dwgPanel.Height)
                If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                             EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
                    dwgPanel.BackgroundImage = bm
                    RouteBitmap = bm
                Else
                    dwgPanel.BackgroundImage = RouteBitmap
                End If
            End If
            ' The cursor goes back to the default after every pan, so the pan tool lasts for one
            ' drag.
            dwgPanel.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub dwgPanel_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dwgPanel.MouseWheel, LineProjKp.MouseWheel
        If IsNothing(ActiveRoute) Then Exit Sub
        If ActiveRoute.IsRouteLoaded = True Then
            ' A positive delta (wheel forward) zooms in by the same 0.75 factor as the toolbar.
            ' The centre stays fixed, so zooming happens around the view centre, not the cursor.
            If e.Delta > 0 Then mpp *= 0.75 Else mpp /= 0.75
            SetViewRange(ViewRange, centralcoord, mpp)
            Dim bm As New Bitmap(dwgPanel.Width, dwgPanel.Height)
            If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                 EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
                dwgPanel.BackgroundImage = bm
                RouteBitmap = bm
            Else
                dwgPanel.BackgroundImage = RouteBitmap
            End If
        End If
    End Sub

    Private Sub dwgPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles dwgPanel.Paint
    End Sub
#End Region

#Region "MenuCommandHandlers"

    ''' <summary>
    ''' Loads symbol properties from a chosen .rpcfg file. On success, the ellipsoidal flags are
    ''' kept only if master geodesy exists and forward ellipsoidal KPs were already computed; the
    ''' reverse flag and KML export follow that result. Nothing is redrawn here, so the new symbols
    ''' appear at the next redraw.
    ''' </summary>
    Private Sub btLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsItemSetLoad.Click
        Dim openFileDialog1 As New OpenFileDialog()
        openFileDialog1.AddExtension = True
        openFileDialog1.DefaultExt = "rpcfg"
        openFileDialog1.Filter = "RoutePlanner config (*.rpcfg)|*.rpcfg"
        openFileDialog1.FilterIndex = 1
        openFileDialog1.Multiselect = False
        openFileDialog1.Title = "Select the configuration file..."
        ' Falls back to the desktop when the config folder is missing.
        If IO.Directory.Exists(CfgPath) = True Then openFileDialog1.InitialDirectory = CfgPath Else openFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Load the configuration files
            If LoadConf(openFileDialog1.FileName, FwdKPprop, RevKPprop, EFKPprop, ERKPprop, TPprop) = True Then
                ' Check if the Master Geodesy is defined and its ellipsoidal KPs computed, else set
                ' them to false.
                If IsMastDef = True And IsEFKPAvail = True Then
                    IsEFKPAvail = True
                    IsERKPAvail = True
                    tsItemExpKML.Enabled = True
                Else
                    IsEFKPAvail = False
                    IsERKPAvail = False
                    tsItemExpKML.Enabled = False
                End If
            End If
        End If
    End Sub ' Close btLoad_Click

    ''' <summary>
    ''' Writes the five symbol property sets currently in use to the chosen file, which LoadConf can
    ''' read back.
    ''' </summary>
    Private Sub btSaveCFG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsItemSetSave.Click
        Dim saveFileDialog1 As New SaveFileDialog()

        saveFileDialog1.AddExtension = True
        saveFileDialog1.DefaultExt = "rpcfg"
        saveFileDialog1.Filter = "RoutePlanner config (*.rpcfg)|*.rpcfg"
        saveFileDialog1.FilterIndex = 1
        saveFileDialog1.Title = "Select the configuration file..."
        If IO.Directory.Exists(CfgPath) = True Then saveFileDialog1.InitialDirectory = CfgPath Else saveFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        If saveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SaveConf(saveFileDialog1.FileName, FwdKPprop, RevKPprop, EFKPprop, ERKPprop, TPprop)
        End If
    End Sub

    ''' <summary>
    ''' Menu route load. Unlike drag and drop, the view is set before any KP is computed, and when
    ''' master geodesy is defined the ellipsoidal KPs come from the interactive frmProjConv dialog.
    ''' </summary>
    Private Sub tsItemImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsItemImport.Click
        ' Import the traceback items using External file
        ' L'esterno ritorna una classe che contiene la coordinata dei punti di coordinate e eventuali altri dati
        ' analizza la classe e, se punti x,y  o se punti lat/long trasformali in coordinate di progetto.
        Dim OpenFileDialog1 As OpenFileDialog
        ' The bitmap is created before the dialog opens, at the panel size of that moment.
        Dim bm As Bitmap = New Bitmap(dwgPanel.Width, dwgPanel.Height)
        OpenFileDialog1 = New OpenFileDialog
        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.DefaultExt = "rpcfg"
        OpenFileDialog1.Filter = "Route Definition file (*.txt)|*.txt"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.Title = "Select the route file..."
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Inizialize the class
            ActiveRoute = New jaktools.Class_Route(OpenFileDialog1.FileName)
            ' Fill data to verify
            If ActiveRoute.IsRouteLoaded = True Then
                storeRTE = OpenFileDialog1.FileName
                ' Setting of RouteRange property
                RouteRange.Xmax = ActiveRoute.MaximumX
                RouteRange.Xmin = ActiveRoute.MinimumX
                RouteRange.Ymax = ActiveRoute.MaximumY
                RouteRange.Ymin = ActiveRoute.MinimumY
                RouteRange.RangeX = ActiveRoute.RangeX
                RouteRange.RangeY = ActiveRoute.RangeY
                ' Set the centre of the view and the Metre Per Pixel (mpp)
                SetCenter(ViewRange, dwgPanel.Width, dwgPanel.Height, centralcoord, RouteRange)
                mpp = SetMPP(ViewRange, RouteRange)
                SetViewRange(ViewRange, centralcoord, mpp)
                ' Create a list of kp Grid forward and reverse
                If ComputeGridKPs(ActiveRoute, GFKPlist, GRKPlist) = True Then
                    IsGFKPAvail = True
                    IsGRKPAvail = True
                Else
                    IsGFKPAvail = False
                    IsGRKPAvail = False
                End If
                ' Activate the dialog for ellipsoidical kps
                If IsMastDef = True Then
                    ' Grid KPs are computed again here and must succeed before frmProjConv opens,
                    ' because the dialog takes the grid lists as input.
                    If ComputeGridKPs(ActiveRoute, GFKPlist, GRKPlist) = True Then
                        ' frmProjConv receives the route, the master projection and ellipsoid, and
                        ' the four lists. Its results replace all five only when it closes with
                        ' OK.
                        Dim ConvProj As New frmProjConv(ActiveRoute, ActiveProjParams, ActiveEllipsoid,
                                         GFKPlist, GRKPlist, EFKPlist, ERKPlist)
                        If ConvProj.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                            ActiveRoute = ConvProj.ActiveRoute
                            GFKPlist = ConvProj.GridForwardKps
                            GRKPlist = ConvProj.GridReverseKps
                            EFKPlist = ConvProj.EllipsoidicForwardKps
                            ERKPlist = ConvProj.EllipsoidicReverseKps
                            IsEFKPAvail = True
                            IsERKPAvail = True
                        Else
                            ' Any other dialog result counts as a failure: the ellipsoidal KPs are
                            ' marked unavailable and a warning is shown.
                            IsEFKPAvail = False
                            IsERKPAvail = False
                            MessageBox.Show("Error in evaluate the route.", "Warning!", MessageBoxButtons.OK)
                        End If
                    Else
                        IsEFKPAvail = False
                        IsERKPAvail = False
                    End If
                End If
                ' Draw the route
                If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                             EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
                    dwgPanel.BackgroundImage = bm
                    RouteBitmap = bm
                Else
                    dwgPanel.BackgroundImage = RouteBitmap
                End If
            Else
                MessageBox.Show("Error in parsing the file.", "Warning!", MessageBoxButtons.OK)
            End If
            UpdateButtons()
        End If
    End Sub ' Fine Import Traceback

    ''' <summary>
    ''' Runs three dialogs in order (ellipsoid, projection, datum shift), each seeded with the
    ''' current value. Master geodesy counts as defined only when all three return OK. A cancel at a
    ''' later step clears IsMastDef but keeps values already accepted from earlier dialogs. With a
    ''' loaded route, frmProjConv then recomputes the ellipsoidal KPs.
    ''' </summary>
    Private Sub tsMastDefine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMastDefine.Click
        ' Parameters are added or modified using a dialog. It checks for some data error.
        Dim ell As frmEllipsoid ' EllipsoidDialog
        Dim prj As frmProjection ' Projection dialog
        Dim dtmX As frmConvParam ' DatumShift Dialog
        ell = New frmEllipsoid(ActiveEllipsoid)
        prj = New frmProjection(ActiveProjParams)
        dtmX = New frmConvParam(ActiveToWgs84)
        ' Open the ellipsoid selector 
        If ell.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ActiveEllipsoid = ell.SelectedEllipsoid

            ' Open the projection selector 
            If prj.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ActiveProjParams = prj.SelectedProjection

                If dtmX.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ActiveToWgs84 = dtmX.SelectedToWgs84
                    ' Set before the route check, so the new geodesy counts as defined even when
                    ' no route is loaded yet.
                    IsMastDef = True
                    ' Control if some Keypoint has been already calculated.
                    If IsNothing(ActiveRoute) Then

                    Else
                        If ActiveRoute.IsRouteLoaded = True Then
                            Dim ConvProj As New frmProjConv(ActiveRoute, ActiveProjParams, ActiveEllipsoid,
                                             GFKPlist, GRKPlist, EFKPlist, ERKPlist)
                            If ConvProj.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                ActiveRoute = ConvProj.ActiveRoute
                                GFKPlist = ConvProj.GridForwardKps
                                GRKPlist = ConvProj.GridReverseKps
                                EFKPlist = ConvProj.EllipsoidicForwardKps
                                ERKPlist = ConvProj.EllipsoidicReverseKps
                                IsEFKPAvail = True
                                IsERKPAvail = True
                            Else
                                IsEFKPAvail = False
                                IsERKPAvail = False
                                MessageBox.Show("Error in evaluate the route.", "Warning!", MessageBoxButtons.OK)
                            End If
                        End If

                    End If
                Else
                    IsMastDef = False
                End If
            Else
                IsMastDef = False
            End If
        Else
            IsMastDef = False
        End If
        ' Called after every outcome, so the ellipsoidal controls match the flags that frmProjConv
        ' left.
        UpdateButtons()
    End Sub ' Fine Master Define

    ''' <summary>
    ''' Hands the current master values and IsMastDef to frmGeodetic. Nothing is read back after the
    ''' dialog closes.
    ''' </summary>
    Private Sub tsMastView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMastView.Click
        Dim frmgeo As New frmGeodetic

        frmgeo.ActiveEllipsoid = ActiveEllipsoid
        frmgeo.ActiveProjection = ActiveProjParams
        frmgeo.ActiveConv = ActiveToWgs84
        frmgeo.IsDatumAvail = IsMastDef
        frmgeo.ShowDialog()


    End Sub

    ''' <summary>
    ''' The format is chosen by the selected filter, not by the file's extension. Index 2, the
    ''' default, reads XML through LoadDatumX; index 1 reads through LoadDatum. On success, a loaded
    ''' route goes through frmProjConv as in tsMastDefine.
    ''' </summary>
    Private Sub tsMastLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMastLoad.Click
        ' Load the parameter from a file with path passed as an argument
        Dim path As String
        Dim openDialog As New OpenFileDialog()
        openDialog.DefaultExt = "*.crsx"
        openDialog.Filter = "Coordinate Reference System (*.crs)|*.crs|Coordinate Reference System XML (*.crsx)|*.crsx"
        openDialog.FilterIndex = 2
        openDialog.Multiselect = False
        openDialog.RestoreDirectory = True
        openDialog.Title = "Select a CRS file to load..."
        If IO.Directory.Exists(CrsPath) = True Then openDialog.InitialDirectory = CrsPath Else openDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        If openDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            path = openDialog.FileName
            ' FilterIndex is 1-based, so 2 is the second filter entry, the .crsx one.
            If openDialog.FilterIndex = 2 Then
                If LoadDatumX(path, ActiveEllipsoid, ActiveProjParams, ActiveToWgs84) = True Then
                    IsMastDef = True
                    ' Control if some Keypoint has been already calculated.
                    If IsNothing(ActiveRoute) Then

                    Else
                        If ActiveRoute.IsRouteLoaded = True Then
                            Dim ConvProj As New frmProjConv(ActiveRoute, ActiveProjParams, ActiveEllipsoid,
                                             GFKPlist, GRKPlist, EFKPlist, ERKPlist)
                            If ConvProj.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                ActiveRoute = ConvProj.ActiveRoute
                                GFKPlist = ConvProj.GridForwardKps
                                GRKPlist = ConvProj.GridReverseKps
                                EFKPlist = ConvProj.EllipsoidicForwardKps
                                ERKPlist = ConvProj.EllipsoidicReverseKps
                                IsEFKPAvail = True
                                IsERKPAvail = True
                            Else
                                IsEFKPAvail = False
                                IsERKPAvail = False
                                MessageBox.Show("Error in evaluate the route.", "Warning!", MessageBoxButtons.OK)
                            End If
                        End If
                    End If
                Else
                    ' On a failed load, IsMastDef keeps its earlier value.
                    MessageBox.Show("ERROR!!!!!!", "Load Source Coordinate Reference System Parameters", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                If LoadDatum(path, ActiveEllipsoid, ActiveProjParams, ActiveToWgs84) = True Then
                    IsMastDef = True
                    ' Control if some Keypoint has been already calculated.
                    If IsNothing(ActiveRoute) Then

                    Else
                        If ActiveRoute.IsRouteLoaded = True Then
                            Dim ConvProj As New frmProjConv(ActiveRoute, ActiveProjParams, ActiveEllipsoid,
                                             GFKPlist, GRKPlist, EFKPlist, ERKPlist)
                            If ConvProj.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                ActiveRoute = ConvProj.ActiveRoute
                                GFKPlist = ConvProj.GridForwardKps
                                GRKPlist = ConvProj.GridReverseKps
                                EFKPlist = ConvProj.EllipsoidicForwardKps
                                ERKPlist = ConvProj.EllipsoidicReverseKps
                                IsEFKPAvail = True
                                IsERKPAvail = True
                            Else
                                IsEFKPAvail = False
                                IsERKPAvail = False
                                MessageBox.Show("Error in evaluate the route.", "Warning!", MessageBoxButtons.OK)
                            End If
                        End If
                    End If
                Else
                    MessageBox.Show("ERROR!!!!!!", "Load Source Coordinate Reference System Parameters", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

        End If
        UpdateButtons()
    End Sub ' Fine Load Master

    ''' <summary>
    ''' Uses the same filter rule as loading: index 2 writes XML through SaveDatumX, and index 1
    ''' writes through SaveDatum. The dialog opens on index 1. The active values are saved whether
    ''' or not IsMastDef is set.
    ''' </summary>
    Private Sub tsMastSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMastSave.Click
        ' Save the parameters to a file with path passed as argument
        ' Salva il file con estensione crs o crsx 

        Dim path As String
        Dim SaveFileDialog As New SaveFileDialog()
        SaveFileDialog.DefaultExt = "*.crsx"
        SaveFileDialog.Filter = "Coordinate Reference System file (*.crs)|*.crs|Coordinate Reference System XML (*.crsx)|*.crsx"
        SaveFileDialog.FilterIndex = 1
        SaveFileDialog.RestoreDirectory = True
        SaveFileDialog.Title = "Select where to save the CRS file..."
        If IO.Directory.Exists(CrsPath) = True Then SaveFileDialog.InitialDirectory = CrsPath Else SaveFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        If SaveFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            path = SaveFileDialog.FileName
            If SaveFileDialog.FilterIndex = 2 Then
                If SaveDatumX(path, ActiveEllipsoid, ActiveProjParams, ActiveToWgs84) = True Then
                    MessageBox.Show("Coordinate Reference System Parameters Saved!", "Save Source Coordinate Reference System Parameters", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("ERROR!!!!!!", "Save Source Coordinate Reference System Parameters", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                If SaveDatum(path, ActiveEllipsoid, ActiveProjParams, ActiveToWgs84) = True Then
                    MessageBox.Show("Coordinate Reference System Parameters Saved!", "Save Source Coordinate Reference System Parameters", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("ERROR!!!!!!", "Save Source Coordinate Reference System Parameters", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End If
    End Sub ' Fine Save Master

    ''' <summary>
    ''' Edits the forward grid KP symbols in frmProp, passing IsMastDef as IsProjAvail. OK marks the
    ''' forward grid KPs available. The panel is then redrawn with the current properties whether or
    ''' not the dialog was accepted.
    ''' </summary>
    Private Sub pbGFKPset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbGFKPset.Click
        ' Open the dialog to fastset the properties
        ' Forward Grid Point  KPs
        Dim rtep As New frmProp
        rtep.Symbols0 = FwdKPprop
        rtep.ItemSent = "KP"
        rtep.IsProjAvail = IsMastDef
        If rtep.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            FwdKPprop = rtep.Symbols0
            IsGFKPAvail = True
        End If
        ' DGN export follows ms8avail in both branches. KML export also needs master geodesy, the
        ' ellipsoidal KPs and at least one availability flag.
        If IsGFKPAvail = True Or IsGRKPAvail = True Or IsEFKPAvail = True Or IsERKPAvail = True Or IsRteAvail = True Then
            tsItemExpDGN.Enabled = ms8avail
            ' KML needs both master geodesy and forward ellipsoidal KPs. For example, with only
            ' grid KPs and no CRS, it stays off.
            tsItemExpKML.Enabled = IsMastDef And IsEFKPAvail
        Else
            tsItemExpDGN.Enabled = ms8avail
            tsItemExpKML.Enabled = False
        End If

        ' Redrawn even after a cancel. The button is made visible only on paths where a route
        ' loaded, so ActiveRoute is set when this runs.
        Dim bm As Bitmap = New Bitmap(dwgPanel.Width, dwgPanel.Height)
        If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                     EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
            dwgPanel.BackgroundImage = bm
            RouteBitmap = bm
        Else
            dwgPanel.BackgroundImage = RouteBitmap
        End If

    End Sub ' Fine Set symbol parameters Forward Grid Point KPs

    ''' <summary>
    ''' Same flow as the forward grid handler, for the reverse grid KP symbols and IsGRKPAvail.
    ''' </summary>
    Private Sub pbGRKPset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbGRKPset.Click
        ' Open the dialog to fastset the properties
        ' Reverse Grid Point  KPs
        Dim rtep As New frmProp
        rtep.Symbols0 = RevKPprop
        rtep.ItemSent = "KP"
        rtep.IsProjAvail = IsMastDef
        If rtep.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            RevKPprop = rtep.Symbols0
            IsGRKPAvail = True
        End If
        If IsGFKPAvail = True Or IsGRKPAvail = True Or IsEFKPAvail = True Or IsERKPAvail = True Or IsRteAvail = True Then
            tsItemExpDGN.Enabled = ms8avail
            tsItemExpKML.Enabled = IsMastDef And IsEFKPAvail
        Else
            tsItemExpDGN.Enabled = ms8avail
            tsItemExpKML.Enabled = False
        End If
        Dim bm As Bitmap = New Bitmap(dwgPanel.Width, dwgPanel.Height)
        If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                     EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
            dwgPanel.BackgroundImage = bm
            RouteBitmap = bm
        Else
            dwgPanel.BackgroundImage = RouteBitmap
        End If
    End Sub ' Fine Set symbol parameters Reverse Grid Point KPs

    ''' <summary>
    ''' Same flow for the forward ellipsoidal symbols. Accepting sets IsEFKPAvail, which also
    ''' decides KML availability below.
    ''' </summary>
    Private Sub pbEFKPset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEFKPset.Click
        ' Open the dialog to fastset the properties
        ' Forward Ellipsoidical Point  KPs
        Dim rtep As New frmProp
        rtep.Symbols0 = EFKPprop
        rtep.ItemSent = "KP"
        rtep.IsProjAvail = IsMastDef
        If rtep.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            EFKPprop = rtep.Symbols0
            IsEFKPAvail = True
        End If
        If IsGFKPAvail = True Or IsGRKPAvail = True Or IsEFKPAvail = True Or IsERKPAvail = True Or IsRteAvail = True Then
            tsItemExpDGN.Enabled = ms8avail
            tsItemExpKML.Enabled = IsMastDef And IsEFKPAvail
        Else
            tsItemExpDGN.Enabled = ms8avail
            tsItemExpKML.Enabled = False
        End If
        Dim bm As Bitmap = New Bitmap(dwgPanel.Width, dwgPanel.Height)
        If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                     EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
            dwgPanel.BackgroundImage = bm
            RouteBitmap = bm
        Else
            dwgPanel.BackgroundImage = RouteBitmap
        End If

    End Sub ' Fine Set symbol parameters Forward Ellipsoidical Point  KPs

    ''' <summary>
    ''' Same flow for the reverse ellipsoidal symbols. Accepting sets only IsERKPAvail, so KML
    ''' availability still depends on the forward flag.
    ''' </summary>
    Private Sub pbERKPset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbERKPset.Click
        ' Open the dialog to fastset the properties
        ' Reverse Ellipsoidical Point  KPs
        Dim rtep As New frmProp
        rtep.Symbols0 = ERKPprop
        rtep.ItemSent = "KP"
        rtep.IsProjAvail = IsMastDef
        If rtep.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ERKPprop = rtep.Symbols0
            IsERKPAvail = True
        End If
        If IsGFKPAvail = True Or IsGRKPAvail = True Or IsEFKPAvail = True Or IsERKPAvail = True Or IsRteAvail = True Then
            tsItemExpDGN.Enabled = ms8avail
            tsItemExpKML.Enabled = IsMastDef And IsEFKPAvail
        Else
            tsItemExpDGN.Enabled = ms8avail
            tsItemExpKML.Enabled = False
        End If
        Dim bm As Bitmap = New Bitmap(dwgPanel.Width, dwgPanel.Height)
        If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                     EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
            dwgPanel.BackgroundImage = bm
            RouteBitmap = bm
        Else
            dwgPanel.BackgroundImage = RouteBitmap
        End If

    End Sub ' Fine Set symbol parameters Reverse Ellipsoidical Point  KPs

    ''' <summary>
    ''' Turn point and route symbols travel in Symbols1 with ItemSent "TP", while the KP dialogs use
    ''' Symbols0 with "KP". Accepting sets IsRteAvail.
    ''' </summary>
    Private Sub pbTPset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbTPset.Click
        ' Open the dialog to fastset the properties
        ' Traveling point
        Dim rtep As New frmProp
        rtep.Symbols1 = TPprop
        rtep.ItemSent = "TP"
        rtep.IsProjAvail = IsMastDef
        If rtep.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            TPprop = rtep.Symbols1
            IsRteAvail = True
        End If
        If IsGFKPAvail = True Or IsGRKPAvail = True Or IsEFKPAvail = True Or IsERKPAvail = True Or IsRteAvail = True Then
            tsItemExpDGN.Enabled = ms8avail
            tsItemExpKML.Enabled = IsMastDef And IsEFKPAvail
        Else
            tsItemExpDGN.Enabled = ms8avail
            tsItemExpKML.Enabled = False
        End If
        Dim bm As Bitmap = New Bitmap(dwgPanel.Width, dwgPanel.Height)
        If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                     EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
            dwgPanel.BackgroundImage = bm
            RouteBitmap = bm
        Else
            dwgPanel.BackgroundImage = RouteBitmap
        End If
    End Sub ' Fine Set symbol parameters Traveling Point
#End Region

#Region "Toolbar Event Handlers"
    ' Toolbar button processing with images
    Private Sub tsItemZoomFit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsItemZoomFit.Click
        ' Rebuilds centre, scale and extent from RouteRange, in the same order a fresh load uses,
        ' so the whole route fits the current panel size.
        If IsNothing(ActiveRoute) Then Exit Sub
        If ActiveRoute.IsRouteLoaded = True Then
            ' Set center and mpp for the view
            SetCenter(ViewRange, dwgPanel.Width, dwgPanel.Height, centralcoord, RouteRange)
            mpp = SetMPP(ViewRange, RouteRange)
            SetViewRange(ViewRange, centralcoord, mpp)
            Dim bm As New Bitmap(dwgPanel.Width, dwgPanel.Height)
            If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                 EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
                dwgPanel.BackgroundImage = bm
                RouteBitmap = bm
            Else
                dwgPanel.BackgroundImage = RouteBitmap
            End If
        End If
    End Sub ' Fine tsItemZoomFit_Click

    ''' <summary>
    ''' Each click cuts the metres per pixel by a quarter around the current centre. Three clicks
    ''' take 8 m per pixel to 6, then 4.5, then 3.375.
    ''' </summary>
    Private Sub tsItemZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsItemZoomIn.Click
        If IsNothing(ActiveRoute) Then Exit Sub
        If ActiveRoute.IsRouteLoaded = True Then
            mpp *= 0.75
            SetViewRange(ViewRange, centralcoord, mpp)
            Dim bm As New Bitmap(dwgPanel.Width, dwgPanel.Height)
            If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                 EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
                dwgPanel.BackgroundImage = bm
                RouteBitmap = bm
            Else
                dwgPanel.BackgroundImage = RouteBitmap
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dividing by 0.75 exactly reverses a zoom in, e.g. 6 goes back to 8.
    ''' </summary>
    Private Sub tsItemZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsItemZoomOut.Click
        If IsNothing(ActiveRoute) Then Exit Sub
        If ActiveRoute.IsRouteLoaded = True Then
            mpp /= 0.75
            SetViewRange(ViewRange, centralcoord, mpp)
            Dim bm As New Bitmap(dwgPanel.Width, dwgPanel.Height)
            If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                 EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
                dwgPanel.BackgroundImage = bm
                RouteBitmap = bm
            Else
                dwgPanel.BackgroundImage = RouteBitmap
            End If
        End If
    End Sub
    ''' <summary>
    ''' Redraws with the current view and properties without moving or rescaling the view. F5
    ''' reaches this handler through PerformClick.
    ''' </summary>
    Private Sub tsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsRefresh.Click
        If IsNothing(ActiveRoute) Then Exit Sub
        If ActiveRoute.IsRouteLoaded = True Then
            Dim bm As New Bitmap(dwgPanel.Width, dwgPanel.Height)
            If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                 EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
                dwgPanel.BackgroundImage = bm
                RouteBitmap = bm
            Else
                dwgPanel.BackgroundImage = RouteBitmap
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the centre by a third of the panel height, in metres. With a 600 px panel at 5 m per
    ''' pixel, the view shifts 1000 m north.
    ''' </summary>
    Public Sub MoveNorth()
        If IsNothing(ActiveRoute) Then Exit Sub
        If ActiveRoute.IsRouteLoaded = True Then
            centralcoord.Y = CSng(centralcoord.Y + dwgPanel.Height / 3.0R * mpp)
            SetViewRange(ViewRange, centralcoord, mpp)
            Dim bm As New Bitmap(dwgPanel.Width, dwgPanel.Height)
            If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                         EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
                dwgPanel.BackgroundImage = bm
                RouteBitmap = bm
            Else
                dwgPanel.BackgroundImage = RouteBitmap
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of MoveNorth: the same third of the panel height, subtracted from the centre's Y.
    ''' </summary>
    Public Sub MoveSouth()
        If IsNothing(ActiveRoute) Then Exit Sub
        If ActiveRoute.IsRouteLoaded = True Then
            centralcoord.Y = CSng(centralcoord.Y - dwgPanel.Height / 3.0R * mpp)
            SetViewRange(ViewRange, centralcoord, mpp)
            Dim bm As New Bitmap(dwgPanel.Width, dwgPanel.Height)
            If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                         EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
                dwgPanel.BackgroundImage = bm
                RouteBitmap = bm
            Else
                dwgPanel.BackgroundImage = RouteBitmap
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the panel width for X. A 900 px panel at 2 m per pixel moves the view 600 m west.
    ''' </summary>
    Public Sub MoveWest()
        If IsNothing(ActiveRoute) Then Exit Sub
        If ActiveRoute.IsRouteLoaded = True Then
            centralcoord.X = CSng(centralcoord.X - dwgPanel.Width / 3.0R * mpp)
            SetViewRange(ViewRange, centralcoord, mpp)
            Dim bm As New Bitmap(dwgPanel.Width, dwgPanel.Height)
            If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                         EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
                dwgPanel.BackgroundImage = bm
                RouteBitmap = bm
            Else
                dwgPanel.BackgroundImage = RouteBitmap
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirror of MoveWest: the same third of the panel width, added to the centre's X.
    ''' </summary>
    Public Sub MoveEast()
        If IsNothing(ActiveRoute) Then Exit Sub
        If ActiveRoute.IsRouteLoaded = True Then
            centralcoord.X = CSng(centralcoord.X + dwgPanel.Width / 3.0R * mpp)
            SetViewRange(ViewRange, centralcoord, mpp)
            Dim bm As New Bitmap(dwgPanel.Width, dwgPanel.Height)
            If DrawRoute(bm, ViewRange, mpp, ActiveRoute, TPprop, GFKPlist, FwdKPprop, GRKPlist, RevKPprop,
                         EFKPlist, EFKPprop, ERKPlist, ERKPprop, IsMastDef, IsRefDef) = True Then
                dwgPanel.BackgroundImage = bm
                RouteBitmap = bm
            Else
                dwgPanel.BackgroundImage = RouteBitmap
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only switches the cursor. MouseDown and MouseUp test for the hand cursor, and MouseUp resets
    ''' it, so each use of the tool allows one drag.
    ''' </summary>
    Private Sub tsItemPan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsItemPan.Click
        If IsNothing(ActiveRoute) Then Exit Sub
        If ActiveRoute.IsRouteLoaded = True Then
            dwgPanel.Cursor = Cursors.Hand
        End If
    End Sub

    ''' <summary>
    ''' frmListing receives only the forward grid list, plus the route file path kept in storeRTE.
    ''' </summary>
    Private Sub tsItemExpTxt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsItemExpTxt.Click
        Dim frmExp As New frmListing(ActiveRoute, GFKPlist, IsMastDef, IsRefDef, storeRTE)
        frmExp.ShowDialog()
    End Sub

    ''' <summary>
    ''' Without master geodesy the ellipsoidal flags are passed as False, so the export form offers
    ''' ellipsoidal KPs only while a CRS is defined. All four lists and symbol sets are passed as
    ''' they are.
    ''' </summary>
    Private Sub tsItemExpDGN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsItemExpDGN.Click
        Dim frmExp As New frmDGN
        If IsMastDef = True Then
            frmExp.IsEFKPAvail = IsEFKPAvail
            frmExp.IsERKPAvail = IsERKPAvail
        Else
            frmExp.IsEFKPAvail = False
            frmExp.IsERKPAvail = False
        End If
        frmExp.IsGFKPAvail = IsGFKPAvail
        frmExp.IsGRKPAvail = IsGRKPAvail
        frmExp.isProjDef = IsMastDef
        frmExp.workspaces8 = workspaces8
        frmExp.GFKPlist = GFKPlist
        frmExp.GRKPlist = GRKPlist
        frmExp.EFKPlist = EFKPlist
        frmExp.ERKPlist = ERKPlist
        frmExp.GFKPprop = FwdKPprop
        frmExp.GRKPprop = RevKPprop
        frmExp.EFKPprop = EFKPprop
        frmExp.ERKPprop = ERKPprop
        frmExp.TPprop = TPprop
        frmExp.ActiveRoute = ActiveRoute
        frmExp.ShowDialog()
    End Sub
    Private Sub QuickHelpENG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuickHelpToolStripMenuItem.Click
        Dim pathFile As String
        ' The help file is expected beside the executable and is opened through its shell
        ' association, which on Unix is the desktop's, reached through xdg-open.
        pathFile = IO.Path.Combine(refPath, "RoutePlanner_EN.chm")

        If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", pathFile) Else Process.Start(pathFile)
    End Sub
    ''' <summary>
    ''' Italian counterpart of the English help handler, opened the same way.
    ''' </summary>
    Private Sub QuickHelpITA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsQuickHelpIt.Click
        Dim pathFile As String
        pathFile = IO.Path.Combine(refPath, "RoutePlanner_IT.chm")
        If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", pathFile) Else Process.Start(pathFile)
    End Sub
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        frmAboutBox.ShowDialog()
    End Sub
    ''' <summary>
    ''' Asks for the target file first, then shows frmKML with the route, the master geodesy, all
    ''' four KP lists with their symbols, and the chosen path in its label.
    ''' </summary>
    Private Sub tsItemExpKML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsItemExpKML.Click
        Dim SaveFileDialog1 As New SaveFileDialog
        SaveFileDialog1.CheckPathExists = True
        SaveFileDialog1.CheckFileExists = False
        SaveFileDialog1.DefaultExt = "*.kml"
        SaveFileDialog1.Filter = "Google Kml file (*.kml)|*.kml"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        SaveFileDialog1.OverwritePrompt = True
        SaveFileDialog1.RestoreDirectory = True
        SaveFileDialog1.Title = "Save KML file ..."
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim kmlf As New frmKML
            kmlf.ActRte = ActiveRoute
            kmlf.Ellips = ActiveEllipsoid
            kmlf.ProjParam = ActiveProjParams
            kmlf.ConvParam = ActiveToWgs84
            kmlf.LbKmlFile.Text = SaveFileDialog1.FileName
            ' MaxGKP and MaxEKP are last indexes, not counts: a forward grid list of 21 points
            ' gives 20.
            kmlf.MaxGKP = GFKPlist.Count - 1
            kmlf.MaxEKP = EFKPlist.Count - 1
            kmlf.GFKP = GFKPlist
            kmlf.GRKP = GRKPlist
            kmlf.EFKP = EFKPlist
            kmlf.ERKP = ERKPlist
            kmlf.GFKPprop = FwdKPprop
            kmlf.GRKPprop = RevKPprop
            kmlf.EFKPprop = EFKPprop
            kmlf.ERKPprop = ERKPprop
            kmlf.TPprop = TPprop
            kmlf.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Derives every route-related control from ActiveRoute, IsGFKPAvail, IsEFKPAvail and ms8avail.
    ''' The ellipsoidal block runs after the grid block, so its setting for KML export is the one
    ''' that stays: with both grid and ellipsoidal KPs available, KML ends up enabled.
    ''' </summary>
    Private Sub UpdateButtons()
        ' Enable/disable button according to the state.
        If IsNothing(ActiveRoute) Then
            cbGFKPactive.Enabled = False
            cbGRKPactive.Enabled = False
            cbTPactive.Enabled = False
            pbGFKPset.Visible = False
            pbGRKPset.Visible = False
            pbTPset.Visible = False
            tsItemExports.Enabled = False
            tsItemExpTxt.Enabled = False
            tsItemExpDGN.Enabled = False
            tsItemExpKML.Enabled = False
        Else
            If ActiveRoute.IsRouteLoaded = True Then
                ' Grid KPs gate the turn-point controls and the text export as well, not only the
                ' grid KP controls.
                If IsGFKPAvail = True Then
                    cbGFKPactive.Enabled = True
                    cbGRKPactive.Enabled = True
                    cbTPactive.Enabled = True
                    pbGFKPset.Visible = True
                    pbGRKPset.Visible = True
                    pbTPset.Visible = True
                    tsItemExports.Enabled = True
                    tsItemExpTxt.Enabled = True
                    tsItemExpDGN.Enabled = ms8avail
                    tsItemExpKML.Enabled = False
                Else
                    cbGFKPactive.Enabled = False
                    cbGRKPactive.Enabled = False
                    cbTPactive.Enabled = False
                    pbGFKPset.Visible = False
                    pbGRKPset.Visible = False
                    pbTPset.Visible = False
                    tsItemExports.Enabled = False
                    tsItemExpTxt.Enabled = False
                    tsItemExpDGN.Enabled = False
                    tsItemExpKML.Enabled = False
                End If
                ' The reverse ellipsoidal checkbox and button follow the forward flag here, since
                ' the two are set as a pair on every computation path.
                If IsEFKPAvail = True Then
                    cbEFKPactive.Enabled = True
                    cbERKPactive.Enabled = True
                    pbEFKPset.Visible = True
                    pbERKPset.Visible = True
                    tsItemExpKML.Enabled = True
                Else
                    cbEFKPactive.Enabled = False
                    cbERKPactive.Enabled = False
                    pbEFKPset.Visible = False
                    pbERKPset.Visible = False
                    tsItemExpKML.Enabled = False
                End If
            Else
                ' A route object that failed to parse disables everything, including the
                ' ellipsoidal controls.
                cbGFKPactive.Enabled = False
                cbGRKPactive.Enabled = False
                cbTPactive.Enabled = False
                pbGFKPset.Visible = False
                pbGRKPset.Visible = False
                pbTPset.Visible = False
                tsItemExports.Enabled = False
                tsItemExpTxt.Enabled = False
                tsItemExpDGN.Enabled = False
                tsItemExpKML.Enabled = False
                cbEFKPactive.Enabled = False
                cbERKPactive.Enabled = False
                pbEFKPset.Visible = False
                pbERKPset.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Flips dynamic KP and shows its state through the checkbox image. Turning it off hides the
    ''' projection line at once rather than at the next mouse move.
    ''' </summary>
    Private Sub tsItemDynKP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsItemDynKP.Click
        If DynKPActive = True Then
            DynKPActive = False
            tsItemDynKP.Image = My.Resources.CheckBox_Unchecked
            LineProjKp.Enabled = False : LineProjKp.Visible = False
        Else
            DynKPActive = True
            tsItemDynKP.Image = My.Resources.CheckBox_Checked
            LineProjKp.Enabled = True : LineProjKp.Visible = True
        End If
    End Sub
#End Region

End Class
