<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SplitMain = New System.Windows.Forms.SplitContainer()
        Me.TblPanSettings = New System.Windows.Forms.TableLayoutPanel()
        Me.cbGFKPactive = New System.Windows.Forms.CheckBox()
        Me.pbGFKPset = New System.Windows.Forms.PictureBox()
        Me.cbGRKPactive = New System.Windows.Forms.CheckBox()
        Me.cbEFKPactive = New System.Windows.Forms.CheckBox()
        Me.cbERKPactive = New System.Windows.Forms.CheckBox()
        Me.cbTPactive = New System.Windows.Forms.CheckBox()
        Me.pbGRKPset = New System.Windows.Forms.PictureBox()
        Me.pbEFKPset = New System.Windows.Forms.PictureBox()
        Me.pbERKPset = New System.Windows.Forms.PictureBox()
        Me.pbTPset = New System.Windows.Forms.PictureBox()
        Me.TsContTop = New System.Windows.Forms.ToolStripContainer()
        Me.dwgPanel = New System.Windows.Forms.Panel()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineProjKp = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.Tools0 = New System.Windows.Forms.ToolStrip()
        Me.tsRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tsItemZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.tsItemZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.tsItemZoomFit = New System.Windows.Forms.ToolStripButton()
        Me.tsItemPan = New System.Windows.Forms.ToolStripButton()
        Me.TsSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsItemDynKP = New System.Windows.Forms.ToolStripButton()
        Me.TsLblKPDCC = New System.Windows.Forms.ToolStripLabel()
        Me.Menu0 = New System.Windows.Forms.MenuStrip()
        Me.tsItemFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsItemImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsItemCreateRoute = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMastGeodesy = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMastView = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMastDefine = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMastLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMastSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsItemSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsItemSetLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsItemSetSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsItemExports = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsItemExpDGN = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsItemExpTxt = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsItemExpDXF = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsItemExpKML = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuickHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsQuickHelpIt = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.SplitMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitMain.Panel1.SuspendLayout()
        Me.SplitMain.Panel2.SuspendLayout()
        Me.SplitMain.SuspendLayout()
        Me.TblPanSettings.SuspendLayout()
        CType(Me.pbGFKPset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbGRKPset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbEFKPset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbERKPset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbTPset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TsContTop.ContentPanel.SuspendLayout()
        Me.TsContTop.TopToolStripPanel.SuspendLayout()
        Me.TsContTop.SuspendLayout()
        Me.dwgPanel.SuspendLayout()
        Me.Tools0.SuspendLayout()
        Me.Menu0.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitMain
        '
        Me.SplitMain.AllowDrop = True
        Me.SplitMain.BackColor = System.Drawing.Color.Transparent
        Me.SplitMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitMain.Location = New System.Drawing.Point(0, 28)
        Me.SplitMain.Margin = New System.Windows.Forms.Padding(4)
        Me.SplitMain.Name = "SplitMain"
        '
        'SplitMain.Panel1
        '
        Me.SplitMain.Panel1.AllowDrop = True
        Me.SplitMain.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitMain.Panel1.Controls.Add(Me.TblPanSettings)
        Me.SplitMain.Panel1.Padding = New System.Windows.Forms.Padding(4)
        Me.SplitMain.Panel1MinSize = 250
        '
        'SplitMain.Panel2
        '
        Me.SplitMain.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitMain.Panel2.Controls.Add(Me.TsContTop)
        Me.SplitMain.Size = New System.Drawing.Size(1069, 629)
        Me.SplitMain.SplitterDistance = 280
        Me.SplitMain.SplitterWidth = 5
        Me.SplitMain.TabIndex = 1
        '
        'TblPanSettings
        '
        Me.TblPanSettings.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TblPanSettings.ColumnCount = 2
        Me.TblPanSettings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 47.0!))
        Me.TblPanSettings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TblPanSettings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TblPanSettings.Controls.Add(Me.cbGFKPactive, 1, 0)
        Me.TblPanSettings.Controls.Add(Me.pbGFKPset, 0, 0)
        Me.TblPanSettings.Controls.Add(Me.cbGRKPactive, 1, 1)
        Me.TblPanSettings.Controls.Add(Me.cbEFKPactive, 1, 2)
        Me.TblPanSettings.Controls.Add(Me.cbERKPactive, 1, 3)
        Me.TblPanSettings.Controls.Add(Me.cbTPactive, 1, 4)
        Me.TblPanSettings.Controls.Add(Me.pbGRKPset, 0, 1)
        Me.TblPanSettings.Controls.Add(Me.pbEFKPset, 0, 2)
        Me.TblPanSettings.Controls.Add(Me.pbERKPset, 0, 3)
        Me.TblPanSettings.Controls.Add(Me.pbTPset, 0, 4)
        Me.TblPanSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblPanSettings.Location = New System.Drawing.Point(4, 4)
        Me.TblPanSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.TblPanSettings.Name = "TblPanSettings"
        Me.TblPanSettings.RowCount = 9
        Me.TblPanSettings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 43.0!))
        Me.TblPanSettings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 43.0!))
        Me.TblPanSettings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 43.0!))
        Me.TblPanSettings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 43.0!))
        Me.TblPanSettings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 43.0!))
        Me.TblPanSettings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 43.0!))
        Me.TblPanSettings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 43.0!))
        Me.TblPanSettings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 43.0!))
        Me.TblPanSettings.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TblPanSettings.Size = New System.Drawing.Size(272, 621)
        Me.TblPanSettings.TabIndex = 3
        '
        'cbGFKPactive
        '
        Me.cbGFKPactive.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbGFKPactive.AutoSize = True
        Me.cbGFKPactive.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbGFKPactive.Location = New System.Drawing.Point(51, 11)
        Me.cbGFKPactive.Margin = New System.Windows.Forms.Padding(4)
        Me.cbGFKPactive.Name = "cbGFKPactive"
        Me.cbGFKPactive.Size = New System.Drawing.Size(159, 21)
        Me.cbGFKPactive.TabIndex = 19
        Me.cbGFKPactive.Text = "Forward Grid K.P."
        Me.cbGFKPactive.UseVisualStyleBackColor = True
        '
        'pbGFKPset
        '
        Me.pbGFKPset.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbGFKPset.Image = Global.RoutePlanner.My.Resources.Resources.system_run_32
        Me.pbGFKPset.Location = New System.Drawing.Point(0, 0)
        Me.pbGFKPset.Margin = New System.Windows.Forms.Padding(0)
        Me.pbGFKPset.Name = "pbGFKPset"
        Me.pbGFKPset.Size = New System.Drawing.Size(47, 43)
        Me.pbGFKPset.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbGFKPset.TabIndex = 21
        Me.pbGFKPset.TabStop = False
        '
        'cbGRKPactive
        '
        Me.cbGRKPactive.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbGRKPactive.AutoSize = True
        Me.cbGRKPactive.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbGRKPactive.Location = New System.Drawing.Point(51, 54)
        Me.cbGRKPactive.Margin = New System.Windows.Forms.Padding(4)
        Me.cbGRKPactive.Name = "cbGRKPactive"
        Me.cbGRKPactive.Size = New System.Drawing.Size(161, 21)
        Me.cbGRKPactive.TabIndex = 22
        Me.cbGRKPactive.Text = "Reverse Grid K.P."
        Me.cbGRKPactive.UseVisualStyleBackColor = True
        '
        'cbEFKPactive
        '
        Me.cbEFKPactive.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbEFKPactive.AutoSize = True
        Me.cbEFKPactive.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbEFKPactive.Location = New System.Drawing.Point(51, 97)
        Me.cbEFKPactive.Margin = New System.Windows.Forms.Padding(4)
        Me.cbEFKPactive.Name = "cbEFKPactive"
        Me.cbEFKPactive.Size = New System.Drawing.Size(214, 21)
        Me.cbEFKPactive.TabIndex = 25
        Me.cbEFKPactive.Text = "Forward Ellipsoidical K.P."
        Me.cbEFKPactive.UseVisualStyleBackColor = True
        '
        'cbERKPactive
        '
        Me.cbERKPactive.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbERKPactive.AutoSize = True
        Me.cbERKPactive.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbERKPactive.Location = New System.Drawing.Point(51, 140)
        Me.cbERKPactive.Margin = New System.Windows.Forms.Padding(4)
        Me.cbERKPactive.Name = "cbERKPactive"
        Me.cbERKPactive.Size = New System.Drawing.Size(216, 21)
        Me.cbERKPactive.TabIndex = 28
        Me.cbERKPactive.Text = "Reverse Ellipsoidical K.P."
        Me.cbERKPactive.UseVisualStyleBackColor = True
        '
        'cbTPactive
        '
        Me.cbTPactive.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbTPactive.AutoSize = True
        Me.cbTPactive.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTPactive.Location = New System.Drawing.Point(51, 183)
        Me.cbTPactive.Margin = New System.Windows.Forms.Padding(4)
        Me.cbTPactive.Name = "cbTPactive"
        Me.cbTPactive.Size = New System.Drawing.Size(216, 21)
        Me.cbTPactive.TabIndex = 31
        Me.cbTPactive.Text = "Turning Points and Route"
        Me.cbTPactive.UseVisualStyleBackColor = True
        '
        'pbGRKPset
        '
        Me.pbGRKPset.Image = Global.RoutePlanner.My.Resources.Resources.system_run_32
        Me.pbGRKPset.Location = New System.Drawing.Point(0, 43)
        Me.pbGRKPset.Margin = New System.Windows.Forms.Padding(0)
        Me.pbGRKPset.Name = "pbGRKPset"
        Me.pbGRKPset.Size = New System.Drawing.Size(47, 43)
        Me.pbGRKPset.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbGRKPset.TabIndex = 36
        Me.pbGRKPset.TabStop = False
        '
        'pbEFKPset
        '
        Me.pbEFKPset.Image = Global.RoutePlanner.My.Resources.Resources.system_run_32
        Me.pbEFKPset.Location = New System.Drawing.Point(0, 86)
        Me.pbEFKPset.Margin = New System.Windows.Forms.Padding(0)
        Me.pbEFKPset.Name = "pbEFKPset"
        Me.pbEFKPset.Size = New System.Drawing.Size(47, 43)
        Me.pbEFKPset.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbEFKPset.TabIndex = 33
        Me.pbEFKPset.TabStop = False
        '
        'pbERKPset
        '
        Me.pbERKPset.Image = Global.RoutePlanner.My.Resources.Resources.system_run_32
        Me.pbERKPset.Location = New System.Drawing.Point(0, 129)
        Me.pbERKPset.Margin = New System.Windows.Forms.Padding(0)
        Me.pbERKPset.Name = "pbERKPset"
        Me.pbERKPset.Size = New System.Drawing.Size(47, 43)
        Me.pbERKPset.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbERKPset.TabIndex = 30
        Me.pbERKPset.TabStop = False
        '
        'pbTPset
        '
        Me.pbTPset.Image = Global.RoutePlanner.My.Resources.Resources.system_run_32
        Me.pbTPset.Location = New System.Drawing.Point(0, 172)
        Me.pbTPset.Margin = New System.Windows.Forms.Padding(0)
        Me.pbTPset.Name = "pbTPset"
        Me.pbTPset.Size = New System.Drawing.Size(47, 43)
        Me.pbTPset.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbTPset.TabIndex = 27
        Me.pbTPset.TabStop = False
        '
        'TsContTop
        '
        Me.TsContTop.BottomToolStripPanelVisible = False
        '
        'TsContTop.ContentPanel
        '
        Me.TsContTop.ContentPanel.Controls.Add(Me.dwgPanel)
        Me.TsContTop.ContentPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.TsContTop.ContentPanel.Size = New System.Drawing.Size(784, 590)
        Me.TsContTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TsContTop.LeftToolStripPanelVisible = False
        Me.TsContTop.Location = New System.Drawing.Point(0, 0)
        Me.TsContTop.Margin = New System.Windows.Forms.Padding(4)
        Me.TsContTop.Name = "TsContTop"
        Me.TsContTop.RightToolStripPanelVisible = False
        Me.TsContTop.Size = New System.Drawing.Size(784, 629)
        Me.TsContTop.TabIndex = 4
        Me.TsContTop.Text = "ToolStripContainer1"
        '
        'TsContTop.TopToolStripPanel
        '
        Me.TsContTop.TopToolStripPanel.Controls.Add(Me.Tools0)
        '
        'dwgPanel
        '
        Me.dwgPanel.AllowDrop = True
        Me.dwgPanel.Controls.Add(Me.ShapeContainer1)
        Me.dwgPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dwgPanel.Location = New System.Drawing.Point(0, 0)
        Me.dwgPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.dwgPanel.Name = "dwgPanel"
        Me.dwgPanel.Size = New System.Drawing.Size(784, 590)
        Me.dwgPanel.TabIndex = 3
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineProjKp})
        Me.ShapeContainer1.Size = New System.Drawing.Size(784, 590)
        Me.ShapeContainer1.TabIndex = 2
        Me.ShapeContainer1.TabStop = False
        '
        'LineProjKp
        '
        Me.LineProjKp.Name = "LineProjKp"
        Me.LineProjKp.X1 = 13
        Me.LineProjKp.X2 = 43
        Me.LineProjKp.Y1 = 21
        Me.LineProjKp.Y2 = 40
        '
        'Tools0
        '
        Me.Tools0.Dock = System.Windows.Forms.DockStyle.None
        Me.Tools0.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tools0.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.Tools0.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsRefresh, Me.tsItemZoomIn, Me.tsItemZoomOut, Me.tsItemZoomFit, Me.tsItemPan, Me.TsSep1, Me.tsItemDynKP, Me.TsLblKPDCC})
        Me.Tools0.Location = New System.Drawing.Point(3, 0)
        Me.Tools0.Name = "Tools0"
        Me.Tools0.Size = New System.Drawing.Size(314, 39)
        Me.Tools0.TabIndex = 0
        '
        'tsRefresh
        '
        Me.tsRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsRefresh.Image = Global.RoutePlanner.My.Resources.Resources.view_refresh_32
        Me.tsRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsRefresh.Name = "tsRefresh"
        Me.tsRefresh.Size = New System.Drawing.Size(36, 36)
        Me.tsRefresh.Text = "Redraw View"
        '
        'tsItemZoomIn
        '
        Me.tsItemZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsItemZoomIn.Image = Global.RoutePlanner.My.Resources.Resources.zoom_in_32
        Me.tsItemZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsItemZoomIn.Name = "tsItemZoomIn"
        Me.tsItemZoomIn.Size = New System.Drawing.Size(36, 36)
        Me.tsItemZoomIn.Text = "Zoom IN"
        '
        'tsItemZoomOut
        '
        Me.tsItemZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsItemZoomOut.Image = Global.RoutePlanner.My.Resources.Resources.zoom_out_32
        Me.tsItemZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsItemZoomOut.Name = "tsItemZoomOut"
        Me.tsItemZoomOut.Size = New System.Drawing.Size(36, 36)
        Me.tsItemZoomOut.Text = "Zoom OUT"
        '
        'tsItemZoomFit
        '
        Me.tsItemZoomFit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsItemZoomFit.Image = Global.RoutePlanner.My.Resources.Resources.zoom_fit_32
        Me.tsItemZoomFit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsItemZoomFit.Name = "tsItemZoomFit"
        Me.tsItemZoomFit.Size = New System.Drawing.Size(36, 36)
        Me.tsItemZoomFit.Text = "Zoom Fit"
        '
        'tsItemPan
        '
        Me.tsItemPan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsItemPan.Image = Global.RoutePlanner.My.Resources.Resources.transform_move_32
        Me.tsItemPan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsItemPan.Name = "tsItemPan"
        Me.tsItemPan.Size = New System.Drawing.Size(36, 36)
        Me.tsItemPan.Text = "Pan View"
        '
        'TsSep1
        '
        Me.TsSep1.Name = "TsSep1"
        Me.TsSep1.Size = New System.Drawing.Size(6, 39)
        '
        'tsItemDynKP
        '
        Me.tsItemDynKP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsItemDynKP.Image = Global.RoutePlanner.My.Resources.Resources.CheckBox_Unchecked
        Me.tsItemDynKP.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsItemDynKP.Name = "tsItemDynKP"
        Me.tsItemDynKP.Size = New System.Drawing.Size(36, 36)
        Me.tsItemDynKP.Text = "Dynamic KP/DCC"
        '
        'TsLblKPDCC
        '
        Me.TsLblKPDCC.Name = "TsLblKPDCC"
        Me.TsLblKPDCC.AutoSize = False
        Me.TsLblKPDCC.Size = New System.Drawing.Size(200, 36)
        Me.TsLblKPDCC.Text = "TsLblKPDCC"
        '
        'Menu0
        '
        Me.Menu0.AllowDrop = True
        Me.Menu0.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsItemFile, Me.tsItemSettings, Me.tsItemExports, Me.HelpToolStripMenuItem})
        Me.Menu0.Location = New System.Drawing.Point(0, 0)
        Me.Menu0.Name = "Menu0"
        Me.Menu0.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.Menu0.Size = New System.Drawing.Size(1069, 28)
        Me.Menu0.TabIndex = 2
        Me.Menu0.Text = "Menu"
        '
        'tsItemFile
        '
        Me.tsItemFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsItemImport, Me.TsItemCreateRoute, Me.tsMastGeodesy})
        Me.tsItemFile.Name = "tsItemFile"
        Me.tsItemFile.Size = New System.Drawing.Size(44, 24)
        Me.tsItemFile.Text = "File"
        '
        'tsItemImport
        '
        Me.tsItemImport.Image = Global.RoutePlanner.My.Resources.Resources.document_import_16
        Me.tsItemImport.Name = "tsItemImport"
        Me.tsItemImport.Size = New System.Drawing.Size(223, 24)
        Me.tsItemImport.Text = "Import Route Points ..."
        '
        'TsItemCreateRoute
        '
        Me.TsItemCreateRoute.Enabled = False
        Me.TsItemCreateRoute.Image = Global.RoutePlanner.My.Resources.Resources.document_new_16
        Me.TsItemCreateRoute.Name = "TsItemCreateRoute"
        Me.TsItemCreateRoute.Size = New System.Drawing.Size(223, 24)
        Me.TsItemCreateRoute.Text = "Create new route ..."
        '
        'tsMastGeodesy
        '
        Me.tsMastGeodesy.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsMastView, Me.tsMastDefine, Me.tsMastLoad, Me.tsMastSave})
        Me.tsMastGeodesy.Image = Global.RoutePlanner.My.Resources.Resources.setprj_16px
        Me.tsMastGeodesy.Name = "tsMastGeodesy"
        Me.tsMastGeodesy.Size = New System.Drawing.Size(223, 24)
        Me.tsMastGeodesy.Text = "Master Geodesy"
        '
        'tsMastView
        '
        Me.tsMastView.Name = "tsMastView"
        Me.tsMastView.Size = New System.Drawing.Size(174, 24)
        Me.tsMastView.Text = "View"
        '
        'tsMastDefine
        '
        Me.tsMastDefine.Name = "tsMastDefine"
        Me.tsMastDefine.Size = New System.Drawing.Size(174, 24)
        Me.tsMastDefine.Text = "Define"
        '
        'tsMastLoad
        '
        Me.tsMastLoad.Image = Global.RoutePlanner.My.Resources.Resources.document_open_16
        Me.tsMastLoad.Name = "tsMastLoad"
        Me.tsMastLoad.Size = New System.Drawing.Size(174, 24)
        Me.tsMastLoad.Text = "Load from File"
        '
        'tsMastSave
        '
        Me.tsMastSave.Image = Global.RoutePlanner.My.Resources.Resources.document_save_16
        Me.tsMastSave.Name = "tsMastSave"
        Me.tsMastSave.Size = New System.Drawing.Size(174, 24)
        Me.tsMastSave.Text = "Save to file"
        '
        'tsItemSettings
        '
        Me.tsItemSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsItemSetLoad, Me.tsItemSetSave})
        Me.tsItemSettings.Name = "tsItemSettings"
        Me.tsItemSettings.Size = New System.Drawing.Size(74, 24)
        Me.tsItemSettings.Text = "Settings"
        '
        'tsItemSetLoad
        '
        Me.tsItemSetLoad.Image = Global.RoutePlanner.My.Resources.Resources.document_open_16
        Me.tsItemSetLoad.Name = "tsItemSetLoad"
        Me.tsItemSetLoad.Size = New System.Drawing.Size(175, 24)
        Me.tsItemSetLoad.Text = "Load Setting ..."
        '
        'tsItemSetSave
        '
        Me.tsItemSetSave.Image = Global.RoutePlanner.My.Resources.Resources.document_save_16
        Me.tsItemSetSave.Name = "tsItemSetSave"
        Me.tsItemSetSave.Size = New System.Drawing.Size(175, 24)
        Me.tsItemSetSave.Text = "Save Setting ..."
        '
        'tsItemExports
        '
        Me.tsItemExports.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsItemExpDGN, Me.tsItemExpTxt, Me.tsItemExpDXF, Me.tsItemExpKML})
        Me.tsItemExports.Name = "tsItemExports"
        Me.tsItemExports.Size = New System.Drawing.Size(70, 24)
        Me.tsItemExports.Text = "Exports"
        '
        'tsItemExpDGN
        '
        Me.tsItemExpDGN.Name = "tsItemExpDGN"
        Me.tsItemExpDGN.Size = New System.Drawing.Size(171, 24)
        Me.tsItemExpDGN.Text = "To DGN File ..."
        '
        'tsItemExpTxt
        '
        Me.tsItemExpTxt.Name = "tsItemExpTxt"
        Me.tsItemExpTxt.Size = New System.Drawing.Size(171, 24)
        Me.tsItemExpTxt.Text = "To Text File ..."
        '
        'tsItemExpDXF
        '
        Me.tsItemExpDXF.Enabled = False
        Me.tsItemExpDXF.Name = "tsItemExpDXF"
        Me.tsItemExpDXF.Size = New System.Drawing.Size(171, 24)
        Me.tsItemExpDXF.Text = "To DXF File ..."
        Me.tsItemExpDXF.Visible = False
        '
        'tsItemExpKML
        '
        Me.tsItemExpKML.Enabled = False
        Me.tsItemExpKML.Name = "tsItemExpKML"
        Me.tsItemExpKML.Size = New System.Drawing.Size(171, 24)
        Me.tsItemExpKML.Text = "To KML file ..."
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QuickHelpToolStripMenuItem, Me.tsQuickHelpIt, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(53, 24)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'QuickHelpToolStripMenuItem
        '
        Me.QuickHelpToolStripMenuItem.Image = Global.RoutePlanner.My.Resources.Resources.help_contents_16
        Me.QuickHelpToolStripMenuItem.Name = "QuickHelpToolStripMenuItem"
        Me.QuickHelpToolStripMenuItem.Size = New System.Drawing.Size(175, 24)
        Me.QuickHelpToolStripMenuItem.Text = "Quick Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Image = Global.RoutePlanner.My.Resources.Resources.help_about_16
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(175, 24)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'tsQuickHelpIt
        '
        Me.tsQuickHelpIt.Image = Global.RoutePlanner.My.Resources.Resources.help_contents_16
        Me.tsQuickHelpIt.Name = "tsQuickHelpIt"
        Me.tsQuickHelpIt.Size = New System.Drawing.Size(175, 24)
        Me.tsQuickHelpIt.Text = "Guida Rapida"
        '
        'frmMain
        '
        Me.AllowDrop = True
        Me.KeyPreview = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1069, 657)
        Me.Controls.Add(Me.SplitMain)
        Me.Controls.Add(Me.Menu0)
        Me.MainMenuStrip = Me.Menu0
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimumSize = New System.Drawing.Size(845, 575)
        Me.Name = "frmMain"
        Me.Text = "Route Planner"
        Me.SplitMain.Panel1.ResumeLayout(False)
        Me.SplitMain.Panel2.ResumeLayout(False)
        CType(Me.SplitMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitMain.ResumeLayout(False)
        Me.TblPanSettings.ResumeLayout(False)
        Me.TblPanSettings.PerformLayout()
        CType(Me.pbGFKPset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbGRKPset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbEFKPset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbERKPset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbTPset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TsContTop.ContentPanel.ResumeLayout(False)
        Me.TsContTop.TopToolStripPanel.ResumeLayout(False)
        Me.TsContTop.TopToolStripPanel.PerformLayout()
        Me.TsContTop.ResumeLayout(False)
        Me.TsContTop.PerformLayout()
        Me.dwgPanel.ResumeLayout(False)
        Me.Tools0.ResumeLayout(False)
        Me.Tools0.PerformLayout()
        Me.Menu0.ResumeLayout(False)
        Me.Menu0.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SplitMain As System.Windows.Forms.SplitContainer
    Friend WithEvents dwgPanel As System.Windows.Forms.Panel
    Friend WithEvents Menu0 As System.Windows.Forms.MenuStrip
    Friend WithEvents tsItemFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsItemImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMastGeodesy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsItemExports As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsItemExpDGN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsItemExpTxt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsContTop As System.Windows.Forms.ToolStripContainer
    Friend WithEvents Tools0 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsItemZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsItemZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsItemZoomFit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsItemPan As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsItemExpDXF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuickHelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMastView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMastDefine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMastLoad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMastSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsItemExpKML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TsLblKPDCC As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TsItemCreateRoute As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TblPanSettings As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cbGFKPactive As System.Windows.Forms.CheckBox
    Friend WithEvents pbGFKPset As System.Windows.Forms.PictureBox
    Friend WithEvents cbGRKPactive As System.Windows.Forms.CheckBox
    Friend WithEvents cbEFKPactive As System.Windows.Forms.CheckBox
    Friend WithEvents cbERKPactive As System.Windows.Forms.CheckBox
    Friend WithEvents cbTPactive As System.Windows.Forms.CheckBox
    Friend WithEvents pbGRKPset As System.Windows.Forms.PictureBox
    Friend WithEvents pbEFKPset As System.Windows.Forms.PictureBox
    Friend WithEvents pbERKPset As System.Windows.Forms.PictureBox
    Friend WithEvents pbTPset As System.Windows.Forms.PictureBox
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineProjKp As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents tsItemDynKP As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsItemSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsItemSetLoad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsItemSetSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsQuickHelpIt As System.Windows.Forms.ToolStripMenuItem

End Class
