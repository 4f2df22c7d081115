<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjConv
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblProgress = New System.Windows.Forms.Label
        Me.pgbConv = New System.Windows.Forms.ProgressBar
        Me.BgwRteGeo = New System.ComponentModel.BackgroundWorker
        Me.BgwGFKPgeo = New System.ComponentModel.BackgroundWorker
        Me.BgwGRKPgeo = New System.ComponentModel.BackgroundWorker
        Me.BgwGFKPell = New System.ComponentModel.BackgroundWorker
        Me.BgwGRKPell = New System.ComponentModel.BackgroundWorker
        Me.BgwRteEll = New System.ComponentModel.BackgroundWorker
        Me.BgwEFKP = New System.ComponentModel.BackgroundWorker
        Me.BgwERKP = New System.ComponentModel.BackgroundWorker
        Me.BgwChk = New System.ComponentModel.BackgroundWorker
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(261, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Evaluation of the geographic coordinates..."
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress.Location = New System.Drawing.Point(12, 32)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(81, 16)
        Me.lblProgress.TabIndex = 2
        Me.lblProgress.Text = "Step 1 of 6"
        '
        'pgbConv
        '
        Me.pgbConv.Location = New System.Drawing.Point(12, 54)
        Me.pgbConv.Maximum = 7
        Me.pgbConv.Name = "pgbConv"
        Me.pgbConv.Size = New System.Drawing.Size(304, 16)
        Me.pgbConv.TabIndex = 3
        '
        'BgwRteGeo
        '
        Me.BgwRteGeo.WorkerReportsProgress = True
        '
        'BgwGFKPgeo
        '
        Me.BgwGFKPgeo.WorkerReportsProgress = True
        '
        'BgwGRKPgeo
        '
        Me.BgwGRKPgeo.WorkerReportsProgress = True
        '
        'BgwGFKPell
        '
        Me.BgwGFKPell.WorkerReportsProgress = True
        '
        'BgwGRKPell
        '
        Me.BgwGRKPell.WorkerReportsProgress = True
        '
        'BgwRteEll
        '
        Me.BgwRteEll.WorkerReportsProgress = True
        '
        'BgwEFKP
        '
        Me.BgwEFKP.WorkerReportsProgress = True
        '
        'BgwERKP
        '
        Me.BgwERKP.WorkerReportsProgress = True
        '
        'BgwChk
        '
        Me.BgwChk.WorkerReportsProgress = True
        '
        'frmProjConv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(328, 81)
        Me.Controls.Add(Me.pgbConv)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProjConv"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Route Evaluation Progress"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents pgbConv As System.Windows.Forms.ProgressBar
    Friend WithEvents BgwRteGeo As System.ComponentModel.BackgroundWorker
    Friend WithEvents BgwGFKPgeo As System.ComponentModel.BackgroundWorker
    Friend WithEvents BgwGRKPgeo As System.ComponentModel.BackgroundWorker
    Friend WithEvents BgwGFKPell As System.ComponentModel.BackgroundWorker
    Friend WithEvents BgwGRKPell As System.ComponentModel.BackgroundWorker
    Friend WithEvents BgwRteEll As System.ComponentModel.BackgroundWorker
    Friend WithEvents BgwEFKP As System.ComponentModel.BackgroundWorker
    Friend WithEvents BgwERKP As System.ComponentModel.BackgroundWorker
    Friend WithEvents BgwChk As System.ComponentModel.BackgroundWorker
End Class
