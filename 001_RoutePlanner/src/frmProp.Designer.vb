<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProp
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TblDialog = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.TblKP = New System.Windows.Forms.TableLayoutPanel()
        Me.cbDecimals = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.tbInterval = New System.Windows.Forms.TextBox()
        Me.tbOffset = New System.Windows.Forms.TextBox()
        Me.tbFontSize = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.cbShapeType = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.tbShapeWidth = New System.Windows.Forms.TextBox()
        Me.tbShapeHeight = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.cbFontName = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.cbDrawSide = New System.Windows.Forms.ComboBox()
        Me.cbRotation = New System.Windows.Forms.ComboBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.cbColor = New System.Windows.Forms.ComboBox()
        Me.PreviewBox = New System.Windows.Forms.GroupBox()
        Me.dwgPanel = New System.Windows.Forms.Panel()
        Me.btUpdate = New System.Windows.Forms.Button()
        Me.TblMain = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelTable = New System.Windows.Forms.Panel()
        Me.TblTP = New System.Windows.Forms.TableLayoutPanel()
        Me.cbRteColor = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbFontSize1 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbShapeType1 = New System.Windows.Forms.ComboBox()
        Me.tbShapeSize = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbFontName1 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cbShapeAlign = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cbTPcolor = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbCenterEnable = New System.Windows.Forms.CheckBox()
        Me.cbInfoEnable = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbGridDec = New System.Windows.Forms.ComboBox()
        Me.cbDMSformat = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cbDMSdec = New System.Windows.Forms.ComboBox()
        Me.cbDMSsign = New System.Windows.Forms.ComboBox()
        Me.TblDialog.SuspendLayout()
        Me.TblKP.SuspendLayout()
        Me.PreviewBox.SuspendLayout()
        Me.TblMain.SuspendLayout()
        Me.PanelTable.SuspendLayout()
        Me.TblTP.SuspendLayout()
        Me.SuspendLayout()
        '
        'TblDialog
        '
        Me.TblDialog.ColumnCount = 2
        Me.TblDialog.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TblDialog.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TblDialog.Controls.Add(Me.OK_Button, 0, 0)
        Me.TblDialog.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TblDialog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblDialog.Location = New System.Drawing.Point(386, 421)
        Me.TblDialog.Margin = New System.Windows.Forms.Padding(0)
        Me.TblDialog.Name = "TblDialog"
        Me.TblDialog.RowCount = 1
        Me.TblDialog.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TblDialog.Size = New System.Drawing.Size(386, 73)
        Me.TblDialog.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OK_Button.Location = New System.Drawing.Point(4, 4)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(185, 65)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel_Button.Location = New System.Drawing.Point(197, 4)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(185, 65)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'TblKP
        '
        Me.TblKP.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TblKP.ColumnCount = 2
        Me.TblKP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TblKP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 65.0!))
        Me.TblKP.Controls.Add(Me.cbDecimals, 1, 9)
        Me.TblKP.Controls.Add(Me.Label30, 0, 9)
        Me.TblKP.Controls.Add(Me.Label31, 0, 0)
        Me.TblKP.Controls.Add(Me.Label32, 0, 1)
        Me.TblKP.Controls.Add(Me.Label35, 0, 3)
        Me.TblKP.Controls.Add(Me.tbInterval, 1, 0)
        Me.TblKP.Controls.Add(Me.tbOffset, 1, 1)
        Me.TblKP.Controls.Add(Me.tbFontSize, 1, 3)
        Me.TblKP.Controls.Add(Me.Label42, 0, 4)
        Me.TblKP.Controls.Add(Me.cbShapeType, 1, 4)
        Me.TblKP.Controls.Add(Me.Label43, 0, 5)
        Me.TblKP.Controls.Add(Me.Label44, 0, 6)
        Me.TblKP.Controls.Add(Me.tbShapeWidth, 1, 5)
        Me.TblKP.Controls.Add(Me.tbShapeHeight, 1, 6)
        Me.TblKP.Controls.Add(Me.Label45, 0, 2)
        Me.TblKP.Controls.Add(Me.cbFontName, 1, 2)
        Me.TblKP.Controls.Add(Me.Label46, 0, 7)
        Me.TblKP.Controls.Add(Me.Label47, 0, 8)
        Me.TblKP.Controls.Add(Me.cbDrawSide, 1, 7)
        Me.TblKP.Controls.Add(Me.cbRotation, 1, 8)
        Me.TblKP.Controls.Add(Me.Label48, 0, 10)
        Me.TblKP.Controls.Add(Me.cbColor, 1, 10)
        Me.TblKP.Location = New System.Drawing.Point(4, 4)
        Me.TblKP.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TblKP.Name = "TblKP"
        Me.TblKP.RowCount = 12
        Me.TblKP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblKP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblKP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblKP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblKP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblKP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblKP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblKP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblKP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblKP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblKP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblKP.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TblKP.Size = New System.Drawing.Size(195, 356)
        Me.TblKP.TabIndex = 3
        '
        'cbDecimals
        '
        Me.cbDecimals.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbDecimals.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDecimals.FormattingEnabled = True
        Me.cbDecimals.Items.AddRange(New Object() {"0", "0.1", "0.12", "0.123", "0.1234", "0.12345"})
        Me.cbDecimals.Location = New System.Drawing.Point(72, 283)
        Me.cbDecimals.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbDecimals.Name = "cbDecimals"
        Me.cbDecimals.Size = New System.Drawing.Size(119, 24)
        Me.cbDecimals.TabIndex = 2
        '
        'Label30
        '
        Me.Label30.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(6, 279)
        Me.Label30.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(58, 31)
        Me.Label30.TabIndex = 2
        Me.Label30.Text = "KP Decimals"
        '
        'Label31
        '
        Me.Label31.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(10, 7)
        Me.Label31.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(54, 17)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Interval"
        '
        'Label32
        '
        Me.Label32.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(18, 38)
        Me.Label32.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(46, 17)
        Me.Label32.TabIndex = 1
        Me.Label32.Text = "Offset"
        '
        'Label35
        '
        Me.Label35.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(24, 93)
        Me.Label35.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(40, 31)
        Me.Label35.TabIndex = 2
        Me.Label35.Text = "Font Size"
        '
        'tbInterval
        '
        Me.tbInterval.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbInterval.Location = New System.Drawing.Point(72, 4)
        Me.tbInterval.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tbInterval.Name = "tbInterval"
        Me.tbInterval.Size = New System.Drawing.Size(119, 22)
        Me.tbInterval.TabIndex = 3
        Me.tbInterval.Text = "100"
        Me.tbInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbOffset
        '
        Me.tbOffset.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbOffset.Location = New System.Drawing.Point(72, 35)
        Me.tbOffset.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tbOffset.Name = "tbOffset"
        Me.tbOffset.Size = New System.Drawing.Size(119, 22)
        Me.tbOffset.TabIndex = 4
        Me.tbOffset.Text = "100"
        Me.tbOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbFontSize
        '
        Me.tbFontSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbFontSize.Location = New System.Drawing.Point(72, 97)
        Me.tbFontSize.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tbFontSize.Name = "tbFontSize"
        Me.tbFontSize.Size = New System.Drawing.Size(119, 22)
        Me.tbFontSize.TabIndex = 5
        Me.tbFontSize.Text = "5"
        Me.tbFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label42
        '
        Me.Label42.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(11, 124)
        Me.Label42.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(53, 31)
        Me.Label42.TabIndex = 6
        Me.Label42.Text = "Shape Type"
        '
        'cbShapeType
        '
        Me.cbShapeType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbShapeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbShapeType.FormattingEnabled = True
        Me.cbShapeType.Items.AddRange(New Object() {"Ellipse", "Diamond", "Square"})
        Me.cbShapeType.Location = New System.Drawing.Point(72, 128)
        Me.cbShapeType.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbShapeType.Name = "cbShapeType"
        Me.cbShapeType.Size = New System.Drawing.Size(119, 24)
        Me.cbShapeType.TabIndex = 7
        '
        'Label43
        '
        Me.Label43.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(11, 155)
        Me.Label43.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(53, 31)
        Me.Label43.TabIndex = 8
        Me.Label43.Text = "Shape Width"
        '
        'Label44
        '
        Me.Label44.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(11, 186)
        Me.Label44.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(53, 31)
        Me.Label44.TabIndex = 9
        Me.Label44.Text = "Shape Height"
        '
        'tbShapeWidth
        '
        Me.tbShapeWidth.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbShapeWidth.Location = New System.Drawing.Point(72, 159)
        Me.tbShapeWidth.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tbShapeWidth.Name = "tbShapeWidth"
        Me.tbShapeWidth.Size = New System.Drawing.Size(119, 22)
        Me.tbShapeWidth.TabIndex = 10
        Me.tbShapeWidth.Text = "20"
        Me.tbShapeWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbShapeHeight
        '
        Me.tbShapeHeight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbShapeHeight.Location = New System.Drawing.Point(72, 190)
        Me.tbShapeHeight.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tbShapeHeight.Name = "tbShapeHeight"
        Me.tbShapeHeight.Size = New System.Drawing.Size(119, 22)
        Me.tbShapeHeight.TabIndex = 11
        Me.tbShapeHeight.Text = "20"
        Me.tbShapeHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label45
        '
        Me.Label45.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(19, 62)
        Me.Label45.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(45, 31)
        Me.Label45.TabIndex = 13
        Me.Label45.Text = "Font Name"
        '
        'cbFontName
        '
        Me.cbFontName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbFontName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFontName.FormattingEnabled = True
        Me.cbFontName.Location = New System.Drawing.Point(72, 66)
        Me.cbFontName.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbFontName.Name = "cbFontName"
        Me.cbFontName.Size = New System.Drawing.Size(119, 24)
        Me.cbFontName.TabIndex = 14
        '
        'Label46
        '
        Me.Label46.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(20, 217)
        Me.Label46.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(44, 31)
        Me.Label46.TabIndex = 15
        Me.Label46.Text = "Draw Side"
        '
        'Label47
        '
        Me.Label47.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(11, 248)
        Me.Label47.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(53, 31)
        Me.Label47.TabIndex = 16
        Me.Label47.Text = "Rotation"
        '
        'cbDrawSide
        '
        Me.cbDrawSide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbDrawSide.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDrawSide.FormattingEnabled = True
        Me.cbDrawSide.Items.AddRange(New Object() {"Right", "Left"})
        Me.cbDrawSide.Location = New System.Drawing.Point(72, 221)
        Me.cbDrawSide.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbDrawSide.Name = "cbDrawSide"
        Me.cbDrawSide.Size = New System.Drawing.Size(119, 24)
        Me.cbDrawSide.TabIndex = 17
        '
        'cbRotation
        '
        Me.cbRotation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbRotation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRotation.FormattingEnabled = True
        Me.cbRotation.Items.AddRange(New Object() {"0°", "90°", "180°", "270°"})
        Me.cbRotation.Location = New System.Drawing.Point(72, 252)
        Me.cbRotation.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbRotation.Name = "cbRotation"
        Me.cbRotation.Size = New System.Drawing.Size(119, 24)
        Me.cbRotation.TabIndex = 18
        '
        'Label48
        '
        Me.Label48.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(23, 310)
        Me.Label48.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(41, 31)
        Me.Label48.TabIndex = 22
        Me.Label48.Text = "KP Color"
        '
        'cbColor
        '
        Me.cbColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbColor.FormattingEnabled = True
        Me.cbColor.Items.AddRange(New Object() {"Black", "Blue", "Green", "Red", "Yellow", "Magenta", "Orange", "Cyan"})
        Me.cbColor.Location = New System.Drawing.Point(72, 314)
        Me.cbColor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbColor.Name = "cbColor"
        Me.cbColor.Size = New System.Drawing.Size(119, 24)
        Me.cbColor.TabIndex = 25
        '
        'PreviewBox
        '
        Me.PreviewBox.Controls.Add(Me.dwgPanel)
        Me.PreviewBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreviewBox.Location = New System.Drawing.Point(390, 4)
        Me.PreviewBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PreviewBox.Name = "PreviewBox"
        Me.PreviewBox.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PreviewBox.Size = New System.Drawing.Size(378, 413)
        Me.PreviewBox.TabIndex = 27
        Me.PreviewBox.TabStop = False
        Me.PreviewBox.Text = "Preview"
        '
        'dwgPanel
        '
        Me.dwgPanel.BackColor = System.Drawing.Color.White
        Me.dwgPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dwgPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dwgPanel.Location = New System.Drawing.Point(4, 19)
        Me.dwgPanel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dwgPanel.Name = "dwgPanel"
        Me.dwgPanel.Size = New System.Drawing.Size(370, 390)
        Me.dwgPanel.TabIndex = 0
        '
        'btUpdate
        '
        Me.btUpdate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btUpdate.Location = New System.Drawing.Point(4, 425)
        Me.btUpdate.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btUpdate.Name = "btUpdate"
        Me.btUpdate.Size = New System.Drawing.Size(378, 65)
        Me.btUpdate.TabIndex = 24
        Me.btUpdate.Text = "Apply"
        Me.btUpdate.UseVisualStyleBackColor = True
        '
        'TblMain
        '
        Me.TblMain.ColumnCount = 2
        Me.TblMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TblMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TblMain.Controls.Add(Me.PanelTable, 0, 0)
        Me.TblMain.Controls.Add(Me.PreviewBox, 1, 0)
        Me.TblMain.Controls.Add(Me.TblDialog, 1, 1)
        Me.TblMain.Controls.Add(Me.btUpdate, 0, 1)
        Me.TblMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblMain.Location = New System.Drawing.Point(0, 0)
        Me.TblMain.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TblMain.Name = "TblMain"
        Me.TblMain.RowCount = 2
        Me.TblMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 85.36585!))
        Me.TblMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.63415!))
        Me.TblMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TblMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TblMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TblMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TblMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TblMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TblMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TblMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TblMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TblMain.Size = New System.Drawing.Size(772, 494)
        Me.TblMain.TabIndex = 4
        '
        'PanelTable
        '
        Me.PanelTable.Controls.Add(Me.TblTP)
        Me.PanelTable.Controls.Add(Me.TblKP)
        Me.PanelTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTable.Location = New System.Drawing.Point(4, 4)
        Me.PanelTable.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PanelTable.Name = "PanelTable"
        Me.PanelTable.Size = New System.Drawing.Size(378, 413)
        Me.PanelTable.TabIndex = 5
        '
        'TblTP
        '
        Me.TblTP.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TblTP.ColumnCount = 2
        Me.TblTP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TblTP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 65.0!))
        Me.TblTP.Controls.Add(Me.cbRteColor, 1, 12)
        Me.TblTP.Controls.Add(Me.Label4, 0, 1)
        Me.TblTP.Controls.Add(Me.tbFontSize1, 1, 1)
        Me.TblTP.Controls.Add(Me.Label5, 0, 2)
        Me.TblTP.Controls.Add(Me.cbShapeType1, 1, 2)
        Me.TblTP.Controls.Add(Me.tbShapeSize, 1, 3)
        Me.TblTP.Controls.Add(Me.Label8, 0, 0)
        Me.TblTP.Controls.Add(Me.cbFontName1, 1, 0)
        Me.TblTP.Controls.Add(Me.Label9, 0, 4)
        Me.TblTP.Controls.Add(Me.cbShapeAlign, 1, 4)
        Me.TblTP.Controls.Add(Me.Label11, 0, 5)
        Me.TblTP.Controls.Add(Me.cbTPcolor, 1, 5)
        Me.TblTP.Controls.Add(Me.Label6, 0, 3)
        Me.TblTP.Controls.Add(Me.cbCenterEnable, 1, 6)
        Me.TblTP.Controls.Add(Me.cbInfoEnable, 1, 7)
        Me.TblTP.Controls.Add(Me.Label1, 0, 12)
        Me.TblTP.Controls.Add(Me.Label2, 0, 8)
        Me.TblTP.Controls.Add(Me.Label3, 0, 9)
        Me.TblTP.Controls.Add(Me.Label7, 0, 10)
        Me.TblTP.Controls.Add(Me.cbGridDec, 1, 8)
        Me.TblTP.Controls.Add(Me.cbDMSformat, 1, 9)
        Me.TblTP.Controls.Add(Me.Label10, 0, 11)
        Me.TblTP.Controls.Add(Me.cbDMSdec, 1, 11)
        Me.TblTP.Controls.Add(Me.cbDMSsign, 1, 10)
        Me.TblTP.Location = New System.Drawing.Point(203, 4)
        Me.TblTP.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TblTP.Name = "TblTP"
        Me.TblTP.RowCount = 14
        Me.TblTP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblTP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblTP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblTP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblTP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblTP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblTP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblTP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblTP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblTP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblTP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblTP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblTP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TblTP.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TblTP.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TblTP.Size = New System.Drawing.Size(171, 417)
        Me.TblTP.TabIndex = 4
        '
        'cbRteColor
        '
        Me.cbRteColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbRteColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRteColor.FormattingEnabled = True
        Me.cbRteColor.Items.AddRange(New Object() {"Black", "Blue", "Green", "Red", "Yellow", "Magenta", "Orange", "Cyan"})
        Me.cbRteColor.Location = New System.Drawing.Point(63, 376)
        Me.cbRteColor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbRteColor.Name = "cbRteColor"
        Me.cbRteColor.Size = New System.Drawing.Size(104, 24)
        Me.cbRteColor.TabIndex = 30
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 31)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 31)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Font Size"
        '
        'tbFontSize1
        '
        Me.tbFontSize1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbFontSize1.Location = New System.Drawing.Point(63, 35)
        Me.tbFontSize1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tbFontSize1.Name = "tbFontSize1"
        Me.tbFontSize1.Size = New System.Drawing.Size(104, 22)
        Me.tbFontSize1.TabIndex = 5
        Me.tbFontSize1.Text = "5"
        Me.tbFontSize1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 62)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 31)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Shape Type"
        '
        'cbShapeType1
        '
        Me.cbShapeType1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbShapeType1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbShapeType1.FormattingEnabled = True
        Me.cbShapeType1.Items.AddRange(New Object() {"Circle", "Triangle", "Square"})
        Me.cbShapeType1.Location = New System.Drawing.Point(63, 66)
        Me.cbShapeType1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbShapeType1.Name = "cbShapeType1"
        Me.cbShapeType1.Size = New System.Drawing.Size(104, 24)
        Me.cbShapeType1.TabIndex = 7
        '
        'tbShapeSize
        '
        Me.tbShapeSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbShapeSize.Location = New System.Drawing.Point(63, 97)
        Me.tbShapeSize.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tbShapeSize.Name = "tbShapeSize"
        Me.tbShapeSize.Size = New System.Drawing.Size(104, 22)
        Me.tbShapeSize.TabIndex = 10
        Me.tbShapeSize.Text = "20"
        Me.tbShapeSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 0)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 31)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Font Name"
        '
        'cbFontName1
        '
        Me.cbFontName1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbFontName1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFontName1.FormattingEnabled = True
        Me.cbFontName1.Location = New System.Drawing.Point(63, 4)
        Me.cbFontName1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbFontName1.Name = "cbFontName1"
        Me.cbFontName1.Size = New System.Drawing.Size(104, 24)
        Me.cbFontName1.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(5, 124)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(50, 31)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Alignment"
        '
        'cbShapeAlign
        '
        Me.cbShapeAlign.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbShapeAlign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbShapeAlign.FormattingEnabled = True
        Me.cbShapeAlign.Items.AddRange(New Object() {"North Up", "Aligned"})
        Me.cbShapeAlign.Location = New System.Drawing.Point(63, 128)
        Me.cbShapeAlign.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbShapeAlign.Name = "cbShapeAlign"
        Me.cbShapeAlign.Size = New System.Drawing.Size(104, 24)
        Me.cbShapeAlign.TabIndex = 17
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(14, 155)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 31)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "TP Color"
        '
        'cbTPcolor
        '
        Me.cbTPcolor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbTPcolor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTPcolor.FormattingEnabled = True
        Me.cbTPcolor.Items.AddRange(New Object() {"Black", "Blue", "Green", "Red", "Yellow", "Magenta", "Orange", "Cyan"})
        Me.cbTPcolor.Location = New System.Drawing.Point(63, 159)
        Me.cbTPcolor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbTPcolor.Name = "cbTPcolor"
        Me.cbTPcolor.Size = New System.Drawing.Size(104, 24)
        Me.cbTPcolor.TabIndex = 25
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 93)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 31)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Shape Size"
        '
        'cbCenterEnable
        '
        Me.cbCenterEnable.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbCenterEnable.AutoSize = True
        Me.cbCenterEnable.Location = New System.Drawing.Point(63, 191)
        Me.cbCenterEnable.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbCenterEnable.Name = "cbCenterEnable"
        Me.cbCenterEnable.Size = New System.Drawing.Size(104, 21)
        Me.cbCenterEnable.TabIndex = 27
        Me.cbCenterEnable.Text = "Draw CP and IP marks"
        Me.cbCenterEnable.UseVisualStyleBackColor = True
        '
        'cbInfoEnable
        '
        Me.cbInfoEnable.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbInfoEnable.AutoSize = True
        Me.cbInfoEnable.Location = New System.Drawing.Point(63, 222)
        Me.cbInfoEnable.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbInfoEnable.Name = "cbInfoEnable"
        Me.cbInfoEnable.Size = New System.Drawing.Size(104, 21)
        Me.cbInfoEnable.TabIndex = 28
        Me.cbInfoEnable.Text = "Write Extra Infos"
        Me.cbInfoEnable.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 372)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 31)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Route Color"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 248)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 31)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "Metric Dec."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 279)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 31)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Degree Format"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(4, 310)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 31)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "Degree Sign"
        '
        'cbGridDec
        '
        Me.cbGridDec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGridDec.FormattingEnabled = True
        Me.cbGridDec.Items.AddRange(New Object() {"0", "0.1", "0.12", "0.123"})
        Me.cbGridDec.Location = New System.Drawing.Point(63, 252)
        Me.cbGridDec.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbGridDec.Name = "cbGridDec"
        Me.cbGridDec.Size = New System.Drawing.Size(103, 24)
        Me.cbGridDec.TabIndex = 35
        '
        'cbDMSformat
        '
        Me.cbDMSformat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDMSformat.FormattingEnabled = True
        Me.cbDMSformat.Items.AddRange(New Object() {"dd:mm:ss", "dd:mm", "dd", "dd°mm'ss""", "dd°mm'", "dd°", "rad"})
        Me.cbDMSformat.Location = New System.Drawing.Point(63, 283)
        Me.cbDMSformat.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbDMSformat.Name = "cbDMSformat"
        Me.cbDMSformat.Size = New System.Drawing.Size(103, 24)
        Me.cbDMSformat.TabIndex = 36
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(4, 341)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(49, 31)
        Me.Label10.TabIndex = 38
        Me.Label10.Text = "Degree Dec."
        '
        'cbDMSdec
        '
        Me.cbDMSdec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDMSdec.FormattingEnabled = True
        Me.cbDMSdec.Items.AddRange(New Object() {"0", "0.1", "0.12", "0.123", "0.1234", "0.12345"})
        Me.cbDMSdec.Location = New System.Drawing.Point(63, 345)
        Me.cbDMSdec.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbDMSdec.Name = "cbDMSdec"
        Me.cbDMSdec.Size = New System.Drawing.Size(103, 24)
        Me.cbDMSdec.TabIndex = 37
        '
        'cbDMSsign
        '
        Me.cbDMSsign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDMSsign.FormattingEnabled = True
        Me.cbDMSsign.Items.AddRange(New Object() {"Plus / Minus", "Prefix", "Suffix"})
        Me.cbDMSsign.Location = New System.Drawing.Point(63, 314)
        Me.cbDMSsign.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbDMSsign.Name = "cbDMSsign"
        Me.cbDMSsign.Size = New System.Drawing.Size(103, 24)
        Me.cbDMSsign.TabIndex = 39
        '
        'frmProp
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(772, 494)
        Me.Controls.Add(Me.TblMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Properties"
        Me.TblDialog.ResumeLayout(False)
        Me.TblKP.ResumeLayout(False)
        Me.TblKP.PerformLayout()
        Me.PreviewBox.ResumeLayout(False)
        Me.TblMain.ResumeLayout(False)
        Me.PanelTable.ResumeLayout(False)
        Me.TblTP.ResumeLayout(False)
        Me.TblTP.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TblDialog As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TblKP As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cbDecimals As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents tbInterval As System.Windows.Forms.TextBox
    Friend WithEvents tbOffset As System.Windows.Forms.TextBox
    Friend WithEvents tbFontSize As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents cbShapeType As System.Windows.Forms.ComboBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents tbShapeWidth As System.Windows.Forms.TextBox
    Friend WithEvents tbShapeHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents cbFontName As System.Windows.Forms.ComboBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents cbDrawSide As System.Windows.Forms.ComboBox
    Friend WithEvents cbRotation As System.Windows.Forms.ComboBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents btUpdate As System.Windows.Forms.Button
    Friend WithEvents cbColor As System.Windows.Forms.ComboBox
    Friend WithEvents PreviewBox As System.Windows.Forms.GroupBox
    Friend WithEvents TblMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PanelTable As System.Windows.Forms.Panel
    Friend WithEvents TblTP As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbFontSize1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbShapeType1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbShapeSize As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbFontName1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbShapeAlign As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbTPcolor As System.Windows.Forms.ComboBox
    Friend WithEvents cbRteColor As System.Windows.Forms.ComboBox
    Friend WithEvents cbCenterEnable As System.Windows.Forms.CheckBox
    Friend WithEvents cbInfoEnable As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dwgPanel As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbGridDec As System.Windows.Forms.ComboBox
    Friend WithEvents cbDMSformat As System.Windows.Forms.ComboBox
    Friend WithEvents cbDMSdec As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbDMSsign As System.Windows.Forms.ComboBox

End Class
