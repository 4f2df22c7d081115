<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDGN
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
        Me.lblDGNfile = New System.Windows.Forms.Label
        Me.btSelDGN = New System.Windows.Forms.Button
        Me.btWriteDGN = New System.Windows.Forms.Button
        Me.pgb1 = New System.Windows.Forms.ProgressBar
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.lblProgress = New System.Windows.Forms.Label
        Me.sfdDGN = New System.Windows.Forms.SaveFileDialog
        Me.BgwKPs = New System.ComponentModel.BackgroundWorker
        Me.BgwRoute = New System.ComponentModel.BackgroundWorker
        Me.BgwPrepare = New System.ComponentModel.BackgroundWorker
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
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDGNfile, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.btSelDGN, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.btWriteDGN, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.pgb1, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.CheckBox6, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblProgress, 0, 12)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 13
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(359, 446)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(60, 6)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(238, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Elements to be drawed:"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(12, 35)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(12, 4, 4, 4)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(175, 21)
        Me.CheckBox1.TabIndex = 1
        Me.CheckBox1.Text = "Projected Forward K.P."
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(12, 66)
        Me.CheckBox2.Margin = New System.Windows.Forms.Padding(12, 4, 4, 4)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(177, 21)
        Me.CheckBox2.TabIndex = 2
        Me.CheckBox2.Text = "Projected Reverse K.P."
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(12, 97)
        Me.CheckBox3.Margin = New System.Windows.Forms.Padding(12, 4, 4, 4)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(188, 21)
        Me.CheckBox3.TabIndex = 3
        Me.CheckBox3.Text = "Ellipsoidical Forward K.P."
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(12, 128)
        Me.CheckBox4.Margin = New System.Windows.Forms.Padding(12, 4, 4, 4)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(190, 21)
        Me.CheckBox4.TabIndex = 4
        Me.CheckBox4.Text = "Ellipsoidical Reverse K.P."
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(12, 159)
        Me.CheckBox5.Margin = New System.Windows.Forms.Padding(12, 4, 4, 4)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(115, 21)
        Me.CheckBox5.TabIndex = 5
        Me.CheckBox5.Text = "Turning Point"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(91, 223)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(177, 25)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Output DGN File:"
        '
        'lblDGNfile
        '
        Me.lblDGNfile.AutoSize = True
        Me.lblDGNfile.Location = New System.Drawing.Point(4, 248)
        Me.lblDGNfile.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDGNfile.Name = "lblDGNfile"
        Me.lblDGNfile.Size = New System.Drawing.Size(41, 17)
        Me.lblDGNfile.TabIndex = 9
        Me.lblDGNfile.Text = "*.dgn"
        '
        'btSelDGN
        '
        Me.btSelDGN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btSelDGN.Location = New System.Drawing.Point(4, 305)
        Me.btSelDGN.Margin = New System.Windows.Forms.Padding(4)
        Me.btSelDGN.Name = "btSelDGN"
        Me.btSelDGN.Size = New System.Drawing.Size(351, 32)
        Me.btSelDGN.TabIndex = 10
        Me.btSelDGN.Text = "Select Output DGN File..."
        Me.btSelDGN.UseVisualStyleBackColor = True
        '
        'btWriteDGN
        '
        Me.btWriteDGN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btWriteDGN.Location = New System.Drawing.Point(4, 345)
        Me.btWriteDGN.Margin = New System.Windows.Forms.Padding(4)
        Me.btWriteDGN.Name = "btWriteDGN"
        Me.btWriteDGN.Size = New System.Drawing.Size(351, 32)
        Me.btWriteDGN.TabIndex = 11
        Me.btWriteDGN.Text = "Export To DGN File"
        Me.btWriteDGN.UseVisualStyleBackColor = True
        '
        'pgb1
        '
        Me.pgb1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgb1.Location = New System.Drawing.Point(4, 385)
        Me.pgb1.Margin = New System.Windows.Forms.Padding(4)
        Me.pgb1.Name = "pgb1"
        Me.pgb1.Size = New System.Drawing.Size(351, 27)
        Me.pgb1.TabIndex = 12
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(12, 190)
        Me.CheckBox6.Margin = New System.Windows.Forms.Padding(12, 4, 4, 4)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(68, 21)
        Me.CheckBox6.TabIndex = 7
        Me.CheckBox6.Text = "Route"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'lblProgress
        '
        Me.lblProgress.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblProgress.AutoSize = True
        Me.lblProgress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress.Location = New System.Drawing.Point(147, 416)
        Me.lblProgress.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(65, 20)
        Me.lblProgress.TabIndex = 13
        Me.lblProgress.Text = "Label3"
        '
        'sfdDGN
        '
        Me.sfdDGN.DefaultExt = "*.dgn"
        Me.sfdDGN.Filter = "MicroStation Design File (*.dgn)|*.dgn"
        Me.sfdDGN.OverwritePrompt = False
        Me.sfdDGN.Title = "Select the DGN file..."
        '
        'BgwKPs
        '
        Me.BgwKPs.WorkerReportsProgress = True
        '
        'BgwRoute
        '
        Me.BgwRoute.WorkerReportsProgress = True
        '
        'BgwPrepare
        '
        Me.BgwPrepare.WorkerReportsProgress = True
        '
        'frmDGN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(359, 446)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDGN"
        Me.Text = "Export to DGN"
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
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDGNfile As System.Windows.Forms.Label
    Friend WithEvents btSelDGN As System.Windows.Forms.Button
    Friend WithEvents btWriteDGN As System.Windows.Forms.Button
    Friend WithEvents pgb1 As System.Windows.Forms.ProgressBar
    Friend WithEvents sfdDGN As System.Windows.Forms.SaveFileDialog
    Friend WithEvents BgwKPs As System.ComponentModel.BackgroundWorker
    Friend WithEvents BgwRoute As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents BgwPrepare As System.ComponentModel.BackgroundWorker

End Class
