<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListing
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
        Me.dgv1 = New System.Windows.Forms.DataGridView()
        Me.SaveListFile = New System.Windows.Forms.SaveFileDialog()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsCSVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsTXTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsHTMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MetricDecimalsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMdec0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMdec01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMdec012 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMdec0123 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMdec01234 = New System.Windows.Forms.ToolStripMenuItem()
        Me.KPDecimalsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsKPdec0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsKPdec01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsKPdec012 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsKPdec0123 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsKPdec01234 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsKPdec012345 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AngleDecToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAdec_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAdec_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAdec_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAdec_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAdec_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAdec_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AngleFormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAfmt0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAfmt1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAfmt2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAfmt3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAfmt4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAfmt5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAfmt6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AngleSignToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsAngleSignPm = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsAngleSignPrefix = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsAngleSignSuffix = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsListRoute = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsListKP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsKPinterval = New System.Windows.Forms.ToolStripTextBox()
        Me.tsKPintApply = New System.Windows.Forms.ToolStripMenuItem()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Y = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lon0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lat0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RKP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EllFKP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EllRKP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.segType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bendRad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bendDir = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgv1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgv1
        '
        Me.dgv1.AllowUserToAddRows = False
        Me.dgv1.AllowUserToDeleteRows = False
        Me.dgv1.AllowUserToResizeRows = False
        Me.dgv1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgv1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgv1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.X, Me.Y, Me.lon0, Me.lat0, Me.KP, Me.RKP, Me.EllFKP, Me.EllRKP, Me.segType, Me.bendRad, Me.bendDir, Me.Column3, Me.Column1, Me.Column2})
        Me.dgv1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv1.Location = New System.Drawing.Point(0, 24)
        Me.dgv1.Margin = New System.Windows.Forms.Padding(2)
        Me.dgv1.Name = "dgv1"
        Me.dgv1.ReadOnly = True
        Me.dgv1.RowHeadersVisible = False
        Me.dgv1.RowTemplate.Height = 24
        Me.dgv1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv1.Size = New System.Drawing.Size(734, 288)
        Me.dgv1.TabIndex = 0
        '
        'SaveListFile
        '
        Me.SaveListFile.DefaultExt = "*.txt"
        Me.SaveListFile.Filter = "Text files (*.txt)|*.txt|CSV files (*.csv)|*.csv"
        Me.SaveListFile.Title = "Save File As ..."
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.ListModeToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(734, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAsCSVToolStripMenuItem, Me.SaveAsTXTToolStripMenuItem, Me.SaveAsHTMLToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'SaveAsCSVToolStripMenuItem
        '
        Me.SaveAsCSVToolStripMenuItem.Name = "SaveAsCSVToolStripMenuItem"
        Me.SaveAsCSVToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.SaveAsCSVToolStripMenuItem.Text = "Save as CSV..."
        '
        'SaveAsTXTToolStripMenuItem
        '
        Me.SaveAsTXTToolStripMenuItem.Name = "SaveAsTXTToolStripMenuItem"
        Me.SaveAsTXTToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.SaveAsTXTToolStripMenuItem.Text = "Save as TXT..."
        '
        'SaveAsHTMLToolStripMenuItem
        '
        Me.SaveAsHTMLToolStripMenuItem.Name = "SaveAsHTMLToolStripMenuItem"
        Me.SaveAsHTMLToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.SaveAsHTMLToolStripMenuItem.Text = "Save as HTML..."
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MetricDecimalsToolStripMenuItem, Me.KPDecimalsToolStripMenuItem, Me.AngleDecToolStripMenuItem, Me.AngleFormatToolStripMenuItem, Me.AngleSignToolStripMenuItem})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'MetricDecimalsToolStripMenuItem
        '
        Me.MetricDecimalsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsMdec0, Me.tsMdec01, Me.tsMdec012, Me.tsMdec0123, Me.tsMdec01234})
        Me.MetricDecimalsToolStripMenuItem.Name = "MetricDecimalsToolStripMenuItem"
        Me.MetricDecimalsToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.MetricDecimalsToolStripMenuItem.Text = "Metric Decimals"
        '
        'tsMdec0
        '
        Me.tsMdec0.Name = "tsMdec0"
        Me.tsMdec0.Size = New System.Drawing.Size(107, 22)
        Me.tsMdec0.Text = "0"
        '
        'tsMdec01
        '
        Me.tsMdec01.Name = "tsMdec01"
        Me.tsMdec01.Size = New System.Drawing.Size(107, 22)
        Me.tsMdec01.Text = "0.1"
        '
        'tsMdec012
        '
        Me.tsMdec012.Name = "tsMdec012"
        Me.tsMdec012.Size = New System.Drawing.Size(107, 22)
        Me.tsMdec012.Text = "0.12"
        '
        'tsMdec0123
        '
        Me.tsMdec0123.Name = "tsMdec0123"
        Me.tsMdec0123.Size = New System.Drawing.Size(107, 22)
        Me.tsMdec0123.Text = "0.123"
        '
        'tsMdec01234
        '
        Me.tsMdec01234.Name = "tsMdec01234"
        Me.tsMdec01234.Size = New System.Drawing.Size(107, 22)
        Me.tsMdec01234.Text = "0.1234"
        '
        'KPDecimalsToolStripMenuItem
        '
        Me.KPDecimalsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsKPdec0, Me.tsKPdec01, Me.tsKPdec012, Me.tsKPdec0123, Me.tsKPdec01234, Me.tsKPdec012345})
        Me.KPDecimalsToolStripMenuItem.Name = "KPDecimalsToolStripMenuItem"
        Me.KPDecimalsToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.KPDecimalsToolStripMenuItem.Text = "K.P. Decimals"
        '
        'tsKPdec0
        '
        Me.tsKPdec0.Name = "tsKPdec0"
        Me.tsKPdec0.Size = New System.Drawing.Size(113, 22)
        Me.tsKPdec0.Text = "0"
        '
        'tsKPdec01
        '
        Me.tsKPdec01.Name = "tsKPdec01"
        Me.tsKPdec01.Size = New System.Drawing.Size(113, 22)
        Me.tsKPdec01.Text = "0.1"
        '
        'tsKPdec012
        '
        Me.tsKPdec012.Name = "tsKPdec012"
        Me.tsKPdec012.Size = New System.Drawing.Size(113, 22)
        Me.tsKPdec012.Text = "0.12"
        '
        'tsKPdec0123
        '
        Me.tsKPdec0123.Name = "tsKPdec0123"
        Me.tsKPdec0123.Size = New System.Drawing.Size(113, 22)
        Me.tsKPdec0123.Text = "0.123"
        '
        'tsKPdec01234
        '
        Me.tsKPdec01234.Name = "tsKPdec01234"
        Me.tsKPdec01234.Size = New System.Drawing.Size(113, 22)
        Me.tsKPdec01234.Text = "0.1234"
        '
        'tsKPdec012345
        '
        Me.tsKPdec012345.Name = "tsKPdec012345"
        Me.tsKPdec012345.Size = New System.Drawing.Size(113, 22)
        Me.tsKPdec012345.Text = "0.12345"
        '
        'AngleDecToolStripMenuItem
        '
        Me.AngleDecToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsAdec_0, Me.tsAdec_1, Me.tsAdec_2, Me.tsAdec_3, Me.tsAdec_4, Me.tsAdec_5})
        Me.AngleDecToolStripMenuItem.Name = "AngleDecToolStripMenuItem"
        Me.AngleDecToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.AngleDecToolStripMenuItem.Text = "Angle Decimals"
        '
        'tsAdec_0
        '
        Me.tsAdec_0.Name = "tsAdec_0"
        Me.tsAdec_0.Size = New System.Drawing.Size(113, 22)
        Me.tsAdec_0.Text = "0"
        '
        'tsAdec_1
        '
        Me.tsAdec_1.Name = "tsAdec_1"
        Me.tsAdec_1.Size = New System.Drawing.Size(113, 22)
        Me.tsAdec_1.Text = "0.1"
        '
        'tsAdec_2
        '
        Me.tsAdec_2.Name = "tsAdec_2"
        Me.tsAdec_2.Size = New System.Drawing.Size(113, 22)
        Me.tsAdec_2.Text = "0.12"
        '
        'tsAdec_3
        '
        Me.tsAdec_3.Name = "tsAdec_3"
        Me.tsAdec_3.Size = New System.Drawing.Size(113, 22)
        Me.tsAdec_3.Text = "0.123"
        '
        'tsAdec_4
        '
        Me.tsAdec_4.Name = "tsAdec_4"
        Me.tsAdec_4.Size = New System.Drawing.Size(113, 22)
        Me.tsAdec_4.Text = "0.1234"
        '
        'tsAdec_5
        '
        Me.tsAdec_5.Name = "tsAdec_5"
        Me.tsAdec_5.Size = New System.Drawing.Size(113, 22)
        Me.tsAdec_5.Text = "0.12345"
        '
        'AngleFormatToolStripMenuItem
        '
        Me.AngleFormatToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsAfmt0, Me.tsAfmt1, Me.tsAfmt2, Me.tsAfmt3, Me.tsAfmt4, Me.tsAfmt5, Me.tsAfmt6})
        Me.AngleFormatToolStripMenuItem.Name = "AngleFormatToolStripMenuItem"
        Me.AngleFormatToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.AngleFormatToolStripMenuItem.Text = "Angle Format"
        '
        'tsAfmt0
        '
        Me.tsAfmt0.Name = "tsAfmt0"
        Me.tsAfmt0.Size = New System.Drawing.Size(133, 22)
        Me.tsAfmt0.Text = "dd:mm:ss"
        '
        'tsAfmt1
        '
        Me.tsAfmt1.Name = "tsAfmt1"
        Me.tsAfmt1.Size = New System.Drawing.Size(133, 22)
        Me.tsAfmt1.Text = "dd:mm"
        '
        'tsAfmt2
        '
        Me.tsAfmt2.Name = "tsAfmt2"
        Me.tsAfmt2.Size = New System.Drawing.Size(133, 22)
        Me.tsAfmt2.Text = "dd"
        '
        'tsAfmt3
        '
        Me.tsAfmt3.Name = "tsAfmt3"
        Me.tsAfmt3.Size = New System.Drawing.Size(133, 22)
        Me.tsAfmt3.Text = "dd°mm'ss"""
        '
        'tsAfmt4
        '
        Me.tsAfmt4.Name = "tsAfmt4"
        Me.tsAfmt4.Size = New System.Drawing.Size(133, 22)
        Me.tsAfmt4.Text = "dd°mm'"
        '
        'tsAfmt5
        '
        Me.tsAfmt5.Name = "tsAfmt5"
        Me.tsAfmt5.Size = New System.Drawing.Size(133, 22)
        Me.tsAfmt5.Text = "dd°"
        '
        'tsAfmt6
        '
        Me.tsAfmt6.Name = "tsAfmt6"
        Me.tsAfmt6.Size = New System.Drawing.Size(133, 22)
        Me.tsAfmt6.Text = "Radians"
        '
        'AngleSignToolStripMenuItem
        '
        Me.AngleSignToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsAngleSignPm, Me.TsAngleSignPrefix, Me.TsAngleSignSuffix})
        Me.AngleSignToolStripMenuItem.Name = "AngleSignToolStripMenuItem"
        Me.AngleSignToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.AngleSignToolStripMenuItem.Text = "Angle Sign"
        '
        'TsAngleSignPm
        '
        Me.TsAngleSignPm.Name = "TsAngleSignPm"
        Me.TsAngleSignPm.Size = New System.Drawing.Size(140, 22)
        Me.TsAngleSignPm.Text = "Plus / Minus"
        '
        'TsAngleSignPrefix
        '
        Me.TsAngleSignPrefix.Name = "TsAngleSignPrefix"
        Me.TsAngleSignPrefix.Size = New System.Drawing.Size(140, 22)
        Me.TsAngleSignPrefix.Text = "Prefix"
        '
        'TsAngleSignSuffix
        '
        Me.TsAngleSignSuffix.Name = "TsAngleSignSuffix"
        Me.TsAngleSignSuffix.Size = New System.Drawing.Size(140, 22)
        Me.TsAngleSignSuffix.Text = "Suffix"
        '
        'ListModeToolStripMenuItem
        '
        Me.ListModeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsListRoute, Me.tsListKP})
        Me.ListModeToolStripMenuItem.Name = "ListModeToolStripMenuItem"
        Me.ListModeToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.ListModeToolStripMenuItem.Text = "List Mode"
        '
        'tsListRoute
        '
        Me.tsListRoute.Name = "tsListRoute"
        Me.tsListRoute.Size = New System.Drawing.Size(126, 22)
        Me.tsListRoute.Text = "Route List"
        '
        'tsListKP
        '
        Me.tsListKP.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsKPinterval, Me.tsKPintApply})
        Me.tsListKP.Name = "tsListKP"
        Me.tsListKP.Size = New System.Drawing.Size(126, 22)
        Me.tsListKP.Text = "KP List"
        '
        'tsKPinterval
        '
        Me.tsKPinterval.Name = "tsKPinterval"
        Me.tsKPinterval.Size = New System.Drawing.Size(100, 23)
        Me.tsKPinterval.Text = "100"
        '
        'tsKPintApply
        '
        Me.tsKPintApply.Name = "tsKPintApply"
        Me.tsKPintApply.Size = New System.Drawing.Size(160, 22)
        Me.tsKPintApply.Text = "Apply"
        '
        'ID
        '
        Me.ID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ID.Width = 24
        '
        'X
        '
        Me.X.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.X.HeaderText = "Easting"
        Me.X.Name = "X"
        Me.X.ReadOnly = True
        Me.X.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.X.Width = 48
        '
        'Y
        '
        Me.Y.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Y.HeaderText = "Northing"
        Me.Y.Name = "Y"
        Me.Y.ReadOnly = True
        Me.Y.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Y.Width = 53
        '
        'lon0
        '
        Me.lon0.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.lon0.HeaderText = "Longitude"
        Me.lon0.Name = "lon0"
        Me.lon0.ReadOnly = True
        Me.lon0.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.lon0.Width = 60
        '
        'lat0
        '
        Me.lat0.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.lat0.HeaderText = "Latitude"
        Me.lat0.Name = "lat0"
        Me.lat0.ReadOnly = True
        Me.lat0.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.lat0.Width = 51
        '
        'KP
        '
        Me.KP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.KP.HeaderText = "Forward K.P."
        Me.KP.Name = "KP"
        Me.KP.ReadOnly = True
        Me.KP.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.KP.Width = 74
        '
        'RKP
        '
        Me.RKP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.RKP.HeaderText = "Reverse K.P."
        Me.RKP.Name = "RKP"
        Me.RKP.ReadOnly = True
        Me.RKP.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RKP.Width = 76
        '
        'EllFKP
        '
        Me.EllFKP.HeaderText = "Ellipsoidical Forward K.P."
        Me.EllFKP.Name = "EllFKP"
        Me.EllFKP.ReadOnly = True
        Me.EllFKP.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'EllRKP
        '
        Me.EllRKP.HeaderText = "Ellipsoidical Reverse K.P."
        Me.EllRKP.Name = "EllRKP"
        Me.EllRKP.ReadOnly = True
        Me.EllRKP.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.EllRKP.Width = 102
        '
        'segType
        '
        Me.segType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.segType.HeaderText = "Segment Type"
        Me.segType.Name = "segType"
        Me.segType.ReadOnly = True
        Me.segType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.segType.Width = 74
        '
        'bendRad
        '
        Me.bendRad.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.bendRad.HeaderText = "Bending Radius"
        Me.bendRad.Name = "bendRad"
        Me.bendRad.ReadOnly = True
        Me.bendRad.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.bendRad.Width = 79
        '
        'bendDir
        '
        Me.bendDir.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.bendDir.HeaderText = "Bending Direction"
        Me.bendDir.Name = "bendDir"
        Me.bendDir.ReadOnly = True
        Me.bendDir.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.bendDir.Width = 87
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column3.HeaderText = "Azimut"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 44
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column1.HeaderText = "Length"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 46
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column2.HeaderText = "Ellipsoidical Length"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 93
        '
        'frmListing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(734, 312)
        Me.Controls.Add(Me.dgv1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmListing"
        Me.Text = "Route Listing"
        CType(Me.dgv1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgv1 As System.Windows.Forms.DataGridView
    Friend WithEvents SaveListFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsCSVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsTXTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsHTMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MetricDecimalsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KPDecimalsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMdec0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMdec1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMdec01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMdec012 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMdec0123 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMdec01234 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsKPdec0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsKPdec01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsKPdec012 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsKPdec0123 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsKPdec01234 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsKPdec012345 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AngleFormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAfmt0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAfmt1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAfmt2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAfmt3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAfmt4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAfmt5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAfmt6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AngleDecToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAdec_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAdec_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAdec_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAdec_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAdec_4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsListRoute As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsListKP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsKPinterval As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsKPintApply As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAdec_5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AngleSignToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsAngleSignPm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsAngleSignPrefix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsAngleSignSuffix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Y As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lon0 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lat0 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RKP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EllFKP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EllRKP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents segType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents bendRad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents bendDir As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
