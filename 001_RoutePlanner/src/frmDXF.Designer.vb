<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDXF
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Label1 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblDXFfile = New System.Windows.Forms.Label
        Me.btSelDXF = New System.Windows.Forms.Button
        Me.btWriteDXF = New System.Windows.Forms.Button
        Me.pgb1 = New System.Windows.Forms.ProgressBar
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.lblProgress = New System.Windows.Forms.Label
        Me.SaveDXFdialog = New System.Windows.Forms.SaveFileDialog
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CheckBox1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CheckBox2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.CheckBox3, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.CheckBox4, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.CheckBox5, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDXFfile, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.btSelDXF, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.btWriteDXF, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.pgb1, 0, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.CheckBox6, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblProgress, 0, 13)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 14
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(269, 401)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(35, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(198, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Elements to be drawed:"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(9, 28)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(9, 3, 3, 3)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(135, 17)
        Me.CheckBox1.TabIndex = 1
        Me.CheckBox1.Text = "Projected Forward K.P."
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(9, 53)
        Me.CheckBox2.Margin = New System.Windows.Forms.Padding(9, 3, 3, 3)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(137, 17)
        Me.CheckBox2.TabIndex = 2
        Me.CheckBox2.Text = "Projected Reverse K.P."
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(9, 78)
        Me.CheckBox3.Margin = New System.Windows.Forms.Padding(9, 3, 3, 3)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(144, 17)
        Me.CheckBox3.TabIndex = 3
        Me.CheckBox3.Text = "Ellipsoidical Forward K.P."
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(9, 103)
        Me.CheckBox4.Margin = New System.Windows.Forms.Padding(9, 3, 3, 3)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(146, 17)
        Me.CheckBox4.TabIndex = 4
        Me.CheckBox4.Text = "Ellipsoidical Reverse K.P."
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(9, 128)
        Me.CheckBox5.Margin = New System.Windows.Forms.Padding(9, 3, 3, 3)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(89, 17)
        Me.CheckBox5.TabIndex = 5
        Me.CheckBox5.Text = "Turning Point"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(62, 205)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 20)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Output DXF File:"
        '
        'lblDXFfile
        '
        Me.lblDXFfile.AutoSize = True
        Me.lblDXFfile.Location = New System.Drawing.Point(3, 225)
        Me.lblDXFfile.Name = "lblDXFfile"
        Me.lblDXFfile.Size = New System.Drawing.Size(28, 13)
        Me.lblDXFfile.TabIndex = 9
        Me.lblDXFfile.Text = "*.dxf"
        '
        'btSelDXF
        '
        Me.btSelDXF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btSelDXF.Location = New System.Drawing.Point(3, 278)
        Me.btSelDXF.Name = "btSelDXF"
        Me.btSelDXF.Size = New System.Drawing.Size(263, 29)
        Me.btSelDXF.TabIndex = 10
        Me.btSelDXF.Text = "Select Output DXF File..."
        Me.btSelDXF.UseVisualStyleBackColor = True
        '
        'btWriteDXF
        '
        Me.btWriteDXF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btWriteDXF.Location = New System.Drawing.Point(3, 313)
        Me.btWriteDXF.Name = "btWriteDXF"
        Me.btWriteDXF.Size = New System.Drawing.Size(263, 29)
        Me.btWriteDXF.TabIndex = 11
        Me.btWriteDXF.Text = "Export To DXF File"
        Me.btWriteDXF.UseVisualStyleBackColor = True
        '
        'pgb1
        '
        Me.pgb1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgb1.Location = New System.Drawing.Point(3, 348)
        Me.pgb1.Maximum = 6
        Me.pgb1.Name = "pgb1"
        Me.pgb1.Size = New System.Drawing.Size(263, 24)
        Me.pgb1.TabIndex = 12
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(9, 153)
        Me.CheckBox6.Margin = New System.Windows.Forms.Padding(9, 3, 3, 3)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(55, 17)
        Me.CheckBox6.TabIndex = 7
        Me.CheckBox6.Text = "Route"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'lblProgress
        '
        Me.lblProgress.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblProgress.AutoSize = True
        Me.lblProgress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress.Location = New System.Drawing.Point(107, 375)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(55, 16)
        Me.lblProgress.TabIndex = 13
        Me.lblProgress.Text = "Label3"
        '
        'SaveDXFdialog
        '
        Me.SaveDXFdialog.DefaultExt = "*.dxf"
        Me.SaveDXFdialog.Filter = "DXF files (*.dxf)|*.dxf"
        Me.SaveDXFdialog.Title = "Save DXF file..."
        '
        'frmDXF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(269, 401)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDXF"
        Me.Text = "Export to DXF"
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDXFfile As System.Windows.Forms.Label
    Friend WithEvents btSelDXF As System.Windows.Forms.Button
    Friend WithEvents btWriteDXF As System.Windows.Forms.Button
    Friend WithEvents pgb1 As System.Windows.Forms.ProgressBar
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents SaveDXFdialog As System.Windows.Forms.SaveFileDialog
End Class
