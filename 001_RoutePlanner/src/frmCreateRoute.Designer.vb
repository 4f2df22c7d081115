<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateRoute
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
        Me.SplitRouteTab = New System.Windows.Forms.SplitContainer()
        Me.dgvInputRoute = New System.Windows.Forms.DataGridView()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Y = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lon0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lat0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TblPanInputRoute = New System.Windows.Forms.TableLayoutPanel()
        Me.LSegTitle = New System.Windows.Forms.Label()
        Me.LSegBend = New System.Windows.Forms.Label()
        Me.LPntID = New System.Windows.Forms.Label()
        Me.LPntEast = New System.Windows.Forms.Label()
        Me.LPntNorth = New System.Windows.Forms.Label()
        Me.LPntTitle = New System.Windows.Forms.Label()
        Me.cbSegBend = New System.Windows.Forms.ComboBox()
        Me.LSegRadious = New System.Windows.Forms.Label()
        Me.tbSegRad = New System.Windows.Forms.TextBox()
        Me.cbSegType = New System.Windows.Forms.ComboBox()
        Me.LSegType = New System.Windows.Forms.Label()
        Me.LSegID = New System.Windows.Forms.Label()
        Me.lblSegID = New System.Windows.Forms.Label()
        Me.lblTPID = New System.Windows.Forms.Label()
        Me.tbTPX = New System.Windows.Forms.TextBox()
        Me.tbTPY = New System.Windows.Forms.TextBox()
        Me.btAddPoint = New System.Windows.Forms.Button()
        Me.btEval = New System.Windows.Forms.Button()
        Me.btDelPoint = New System.Windows.Forms.Button()
        CType(Me.SplitRouteTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitRouteTab.Panel1.SuspendLayout()
        Me.SplitRouteTab.Panel2.SuspendLayout()
        Me.SplitRouteTab.SuspendLayout()
        CType(Me.dgvInputRoute, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TblPanInputRoute.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitRouteTab
        '
        Me.SplitRouteTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitRouteTab.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitRouteTab.Location = New System.Drawing.Point(0, 0)
        Me.SplitRouteTab.Name = "SplitRouteTab"
        Me.SplitRouteTab.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitRouteTab.Panel1
        '
        Me.SplitRouteTab.Panel1.Controls.Add(Me.dgvInputRoute)
        Me.SplitRouteTab.Panel1MinSize = 50
        '
        'SplitRouteTab.Panel2
        '
        Me.SplitRouteTab.Panel2.Controls.Add(Me.TblPanInputRoute)
        Me.SplitRouteTab.Panel2MinSize = 190
        Me.SplitRouteTab.Size = New System.Drawing.Size(496, 535)
        Me.SplitRouteTab.SplitterDistance = 288
        Me.SplitRouteTab.TabIndex = 1
        '
        'dgvInputRoute
        '
        Me.dgvInputRoute.AllowUserToAddRows = False
        Me.dgvInputRoute.AllowUserToDeleteRows = False
        Me.dgvInputRoute.AllowUserToResizeRows = False
        Me.dgvInputRoute.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvInputRoute.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.X, Me.Y, Me.KP, Me.lon0, Me.lat0})
        Me.dgvInputRoute.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvInputRoute.Location = New System.Drawing.Point(0, 0)
        Me.dgvInputRoute.Name = "dgvInputRoute"
        Me.dgvInputRoute.ReadOnly = True
        Me.dgvInputRoute.RowHeadersVisible = False
        Me.dgvInputRoute.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvInputRoute.Size = New System.Drawing.Size(496, 288)
        Me.dgvInputRoute.TabIndex = 0
        '
        'ID
        '
        Me.ID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Width = 43
        '
        'X
        '
        Me.X.HeaderText = "Easting"
        Me.X.Name = "X"
        Me.X.ReadOnly = True
        Me.X.Width = 80
        '
        'Y
        '
        Me.Y.HeaderText = "Nothing"
        Me.Y.Name = "Y"
        Me.Y.ReadOnly = True
        Me.Y.Width = 80
        '
        'KP
        '
        Me.KP.HeaderText = "K.P."
        Me.KP.Name = "KP"
        Me.KP.ReadOnly = True
        Me.KP.Width = 80
        '
        'lon0
        '
        Me.lon0.HeaderText = "Longitude"
        Me.lon0.Name = "lon0"
        Me.lon0.ReadOnly = True
        Me.lon0.Visible = False
        '
        'lat0
        '
        Me.lat0.HeaderText = "Latitude"
        Me.lat0.Name = "lat0"
        Me.lat0.ReadOnly = True
        Me.lat0.Visible = False
        '
        'TblPanInputRoute
        '
        Me.TblPanInputRoute.BackColor = System.Drawing.SystemColors.Control
        Me.TblPanInputRoute.ColumnCount = 4
        Me.TblPanInputRoute.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TblPanInputRoute.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TblPanInputRoute.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TblPanInputRoute.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TblPanInputRoute.Controls.Add(Me.LSegTitle, 0, 0)
        Me.TblPanInputRoute.Controls.Add(Me.LSegBend, 3, 1)
        Me.TblPanInputRoute.Controls.Add(Me.LPntID, 0, 5)
        Me.TblPanInputRoute.Controls.Add(Me.LPntEast, 1, 5)
        Me.TblPanInputRoute.Controls.Add(Me.LPntNorth, 2, 5)
        Me.TblPanInputRoute.Controls.Add(Me.LPntTitle, 0, 4)
        Me.TblPanInputRoute.Controls.Add(Me.cbSegBend, 3, 2)
        Me.TblPanInputRoute.Controls.Add(Me.LSegRadious, 2, 1)
        Me.TblPanInputRoute.Controls.Add(Me.tbSegRad, 2, 2)
        Me.TblPanInputRoute.Controls.Add(Me.cbSegType, 1, 2)
        Me.TblPanInputRoute.Controls.Add(Me.LSegType, 1, 1)
        Me.TblPanInputRoute.Controls.Add(Me.LSegID, 0, 1)
        Me.TblPanInputRoute.Controls.Add(Me.lblSegID, 0, 2)
        Me.TblPanInputRoute.Controls.Add(Me.lblTPID, 0, 6)
        Me.TblPanInputRoute.Controls.Add(Me.tbTPX, 1, 6)
        Me.TblPanInputRoute.Controls.Add(Me.tbTPY, 2, 6)
        Me.TblPanInputRoute.Controls.Add(Me.btAddPoint, 1, 7)
        Me.TblPanInputRoute.Controls.Add(Me.btEval, 2, 7)
        Me.TblPanInputRoute.Controls.Add(Me.btDelPoint, 0, 7)
        Me.TblPanInputRoute.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblPanInputRoute.Location = New System.Drawing.Point(0, 0)
        Me.TblPanInputRoute.Name = "TblPanInputRoute"
        Me.TblPanInputRoute.RowCount = 9
        Me.TblPanInputRoute.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TblPanInputRoute.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TblPanInputRoute.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TblPanInputRoute.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TblPanInputRoute.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TblPanInputRoute.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TblPanInputRoute.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TblPanInputRoute.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TblPanInputRoute.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TblPanInputRoute.Size = New System.Drawing.Size(496, 243)
        Me.TblPanInputRoute.TabIndex = 0
        '
        'LSegTitle
        '
        Me.LSegTitle.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LSegTitle.AutoSize = True
        Me.TblPanInputRoute.SetColumnSpan(Me.LSegTitle, 4)
        Me.LSegTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LSegTitle.Location = New System.Drawing.Point(181, 10)
        Me.LSegTitle.Name = "LSegTitle"
        Me.LSegTitle.Size = New System.Drawing.Size(134, 15)
        Me.LSegTitle.TabIndex = 0
        Me.LSegTitle.Text = "Segment Properties"
        '
        'LSegBend
        '
        Me.LSegBend.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LSegBend.AutoSize = True
        Me.LSegBend.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LSegBend.Location = New System.Drawing.Point(427, 37)
        Me.LSegBend.Name = "LSegBend"
        Me.LSegBend.Size = New System.Drawing.Size(36, 13)
        Me.LSegBend.TabIndex = 4
        Me.LSegBend.Text = "Bend"
        '
        'LPntID
        '
        Me.LPntID.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LPntID.AutoSize = True
        Me.LPntID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LPntID.Location = New System.Drawing.Point(39, 117)
        Me.LPntID.Name = "LPntID"
        Me.LPntID.Size = New System.Drawing.Size(20, 13)
        Me.LPntID.TabIndex = 5
        Me.LPntID.Text = "ID"
        '
        'LPntEast
        '
        Me.LPntEast.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LPntEast.AutoSize = True
        Me.LPntEast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LPntEast.Location = New System.Drawing.Point(148, 117)
        Me.LPntEast.Name = "LPntEast"
        Me.LPntEast.Size = New System.Drawing.Size(49, 13)
        Me.LPntEast.TabIndex = 6
        Me.LPntEast.Text = "Easting"
        '
        'LPntNorth
        '
        Me.LPntNorth.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LPntNorth.AutoSize = True
        Me.LPntNorth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LPntNorth.Location = New System.Drawing.Point(293, 117)
        Me.LPntNorth.Margin = New System.Windows.Forms.Padding(0)
        Me.LPntNorth.Name = "LPntNorth"
        Me.LPntNorth.Size = New System.Drawing.Size(55, 13)
        Me.LPntNorth.TabIndex = 7
        Me.LPntNorth.Text = "Northing"
        '
        'LPntTitle
        '
        Me.LPntTitle.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LPntTitle.AutoSize = True
        Me.TblPanInputRoute.SetColumnSpan(Me.LPntTitle, 4)
        Me.LPntTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LPntTitle.Location = New System.Drawing.Point(193, 90)
        Me.LPntTitle.Name = "LPntTitle"
        Me.LPntTitle.Size = New System.Drawing.Size(110, 15)
        Me.LPntTitle.TabIndex = 9
        Me.LPntTitle.Text = "Point Properties"
        '
        'cbSegBend
        '
        Me.cbSegBend.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbSegBend.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSegBend.FormattingEnabled = True
        Me.cbSegBend.Items.AddRange(New Object() {"Left", "Right"})
        Me.cbSegBend.Location = New System.Drawing.Point(398, 53)
        Me.cbSegBend.Name = "cbSegBend"
        Me.cbSegBend.Size = New System.Drawing.Size(95, 21)
        Me.cbSegBend.TabIndex = 12
        '
        'LSegRadious
        '
        Me.LSegRadious.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LSegRadious.AutoSize = True
        Me.LSegRadious.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LSegRadious.Location = New System.Drawing.Point(298, 37)
        Me.LSegRadious.Name = "LSegRadious"
        Me.LSegRadious.Size = New System.Drawing.Size(46, 13)
        Me.LSegRadious.TabIndex = 2
        Me.LSegRadious.Text = "Radius"
        '
        'tbSegRad
        '
        Me.tbSegRad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbSegRad.Location = New System.Drawing.Point(250, 53)
        Me.tbSegRad.Name = "tbSegRad"
        Me.tbSegRad.Size = New System.Drawing.Size(142, 20)
        Me.tbSegRad.TabIndex = 11
        Me.tbSegRad.Text = "0"
        Me.tbSegRad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cbSegType
        '
        Me.cbSegType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbSegType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSegType.FormattingEnabled = True
        Me.cbSegType.Items.AddRange(New Object() {"Line", "Arc"})
        Me.cbSegType.Location = New System.Drawing.Point(102, 53)
        Me.cbSegType.Name = "cbSegType"
        Me.cbSegType.Size = New System.Drawing.Size(142, 21)
        Me.cbSegType.TabIndex = 10
        '
        'LSegType
        '
        Me.LSegType.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LSegType.AutoSize = True
        Me.LSegType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LSegType.Location = New System.Drawing.Point(155, 37)
        Me.LSegType.Name = "LSegType"
        Me.LSegType.Size = New System.Drawing.Size(35, 13)
        Me.LSegType.TabIndex = 1
        Me.LSegType.Text = "Type"
        '
        'LSegID
        '
        Me.LSegID.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LSegID.AutoSize = True
        Me.LSegID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LSegID.Location = New System.Drawing.Point(39, 37)
        Me.LSegID.Name = "LSegID"
        Me.LSegID.Size = New System.Drawing.Size(20, 13)
        Me.LSegID.TabIndex = 13
        Me.LSegID.Text = "ID"
        '
        'lblSegID
        '
        Me.lblSegID.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblSegID.AutoSize = True
        Me.lblSegID.Location = New System.Drawing.Point(36, 56)
        Me.lblSegID.Name = "lblSegID"
        Me.lblSegID.Size = New System.Drawing.Size(26, 13)
        Me.lblSegID.TabIndex = 14
        Me.lblSegID.Text = "S00"
        '
        'lblTPID
        '
        Me.lblTPID.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblTPID.AutoSize = True
        Me.lblTPID.Location = New System.Drawing.Point(33, 136)
        Me.lblTPID.Name = "lblTPID"
        Me.lblTPID.Size = New System.Drawing.Size(33, 13)
        Me.lblTPID.TabIndex = 15
        Me.lblTPID.Text = "TP00"
        '
        'tbTPX
        '
        Me.tbTPX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbTPX.Location = New System.Drawing.Point(102, 133)
        Me.tbTPX.Name = "tbTPX"
        Me.tbTPX.Size = New System.Drawing.Size(142, 20)
        Me.tbTPX.TabIndex = 16
        Me.tbTPX.Text = "0"
        Me.tbTPX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbTPY
        '
        Me.tbTPY.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbTPY.Location = New System.Drawing.Point(250, 133)
        Me.tbTPY.Name = "tbTPY"
        Me.tbTPY.Size = New System.Drawing.Size(142, 20)
        Me.tbTPY.TabIndex = 17
        Me.tbTPY.Text = "0"
        Me.tbTPY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btAddPoint
        '
        Me.btAddPoint.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btAddPoint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAddPoint.Location = New System.Drawing.Point(102, 158)
        Me.btAddPoint.Name = "btAddPoint"
        Me.btAddPoint.Size = New System.Drawing.Size(142, 29)
        Me.btAddPoint.TabIndex = 18
        Me.btAddPoint.Text = "ADD"
        Me.btAddPoint.UseVisualStyleBackColor = True
        '
        'btEval
        '
        Me.TblPanInputRoute.SetColumnSpan(Me.btEval, 2)
        Me.btEval.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btEval.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btEval.Location = New System.Drawing.Point(250, 158)
        Me.btEval.Name = "btEval"
        Me.btEval.Size = New System.Drawing.Size(243, 29)
        Me.btEval.TabIndex = 19
        Me.btEval.Text = "Calculate KP"
        Me.btEval.UseVisualStyleBackColor = True
        '
        'btDelPoint
        '
        Me.btDelPoint.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btDelPoint.Location = New System.Drawing.Point(3, 158)
        Me.btDelPoint.Name = "btDelPoint"
        Me.btDelPoint.Size = New System.Drawing.Size(93, 29)
        Me.btDelPoint.TabIndex = 21
        Me.btDelPoint.Text = "DEL"
        Me.btDelPoint.UseVisualStyleBackColor = True
        '
        'frmCreateRoute
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(496, 535)
        Me.Controls.Add(Me.SplitRouteTab)
        Me.Name = "frmCreateRoute"
        Me.Text = "frmCreateRoute"
        Me.SplitRouteTab.Panel1.ResumeLayout(False)
        Me.SplitRouteTab.Panel2.ResumeLayout(False)
        CType(Me.SplitRouteTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitRouteTab.ResumeLayout(False)
        CType(Me.dgvInputRoute, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TblPanInputRoute.ResumeLayout(False)
        Me.TblPanInputRoute.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitRouteTab As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvInputRoute As System.Windows.Forms.DataGridView
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Y As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lon0 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lat0 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TblPanInputRoute As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LSegTitle As System.Windows.Forms.Label
    Friend WithEvents LSegBend As System.Windows.Forms.Label
    Friend WithEvents LPntID As System.Windows.Forms.Label
    Friend WithEvents LPntEast As System.Windows.Forms.Label
    Friend WithEvents LPntNorth As System.Windows.Forms.Label
    Friend WithEvents LPntTitle As System.Windows.Forms.Label
    Friend WithEvents cbSegBend As System.Windows.Forms.ComboBox
    Friend WithEvents LSegRadious As System.Windows.Forms.Label
    Friend WithEvents tbSegRad As System.Windows.Forms.TextBox
    Friend WithEvents cbSegType As System.Windows.Forms.ComboBox
    Friend WithEvents LSegType As System.Windows.Forms.Label
    Friend WithEvents LSegID As System.Windows.Forms.Label
    Friend WithEvents lblSegID As System.Windows.Forms.Label
    Friend WithEvents lblTPID As System.Windows.Forms.Label
    Friend WithEvents tbTPX As System.Windows.Forms.TextBox
    Friend WithEvents tbTPY As System.Windows.Forms.TextBox
    Friend WithEvents btAddPoint As System.Windows.Forms.Button
    Friend WithEvents btEval As System.Windows.Forms.Button
    Friend WithEvents btDelPoint As System.Windows.Forms.Button
End Class
