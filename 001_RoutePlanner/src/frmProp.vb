''' <summary>
''' A property dialog that edits one of two symbol settings objects and previews the result on a
''' drawing panel: when ItemSent is "TP" it works on Symbols1 and shows TblTP, otherwise it works on
''' Symbols0 and shows TblKP. On load, the chosen settings fill the controls, and then a fixed chain
''' runs: UpdateSymbRange, SetCenter, SetMPP, SetViewRange and finally DrawSymb. The Update button
''' passes the settings and the form to UpdateProp and then reruns the same chain. Click and Paint
''' only redraw with the stored ranges and mpp. One Graphics object, dwgArea, is created in Load,
''' shared by every drawing handler and disposed when the form closes, so the caller must set the
''' public fields before showing the dialog.
''' </summary>
Public Class frmProp
    Public Symbols0 As KPprop
    Public Symbols1 As RTEprop
    ''' <summary>
    ''' Only the exact text "TP" selects the Symbols1 path; any other value, including Nothing,
    ''' selects the Symbols0 path.
    ''' </summary>
    Public ItemSent As String
    Public IsProjAvail As Boolean
    Public mpp As Double
    Public ViewRange As DataRange
    Public SymbRange As DataRange
    Public ViewCenter As PointF
    Public DummyText0 As String = ""
    Public dwgArea As Graphics

    'Closes dialog and pass OK result
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub
    'Closes the dialog and pass Cancel result
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub
    Private Sub frmProp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim typeFace As FontFamily
        Me.Icon = My.Resources.MoonStar1
        TblTP.Dock = DockStyle.Fill
        TblKP.Dock = DockStyle.Fill
        ' Created once here and reused by the Paint and Click handlers rather than obtained per
        ' event.
        dwgArea = dwgPanel.CreateGraphics
        dwgArea.Clear(Color.White)

        '//////////////Fonts////////////
        For Each typeFace In System.Drawing.FontFamily.Families
            cbFontName.Items.Add(typeFace.Name)
            cbFontName1.Items.Add(typeFace.Name)
        Next

        '//////////////TP or KP Symbol Settings///////
        If ItemSent = "TP" Then
            TblKP.Visible = False
            TblTP.Visible = True
            ' IndexOf gives -1 when the font is not installed, and a SelectedIndex of -1 leaves
            ' the combo box with no selection.
            cbFontName1.SelectedIndex = cbFontName1.Items.IndexOf(Symbols1.FontName)
            tbFontSize1.Text = Symbols1.FontSize
            cbShapeType1.SelectedIndex = cbShapeType1.Items.IndexOf(Symbols1.ShapeType.ToString)
            tbShapeSize.Text = Symbols1.ShapeSize
            ' Index 1 is the default and index 0 stands for IsShapeAlign being True.
            cbShapeAlign.SelectedIndex = 1
            If Symbols1.IsShapeAlign Then
                cbShapeAlign.SelectedIndex = 0
            End If
            cbTPcolor.SelectedIndex = cbTPcolor.Items.IndexOf(Symbols1.TPColor.ToString)
            cbCenterEnable.Checked = Symbols1.IsCenterEnable
            cbInfoEnable.Checked = Symbols1.IsInfoEnable
            ' These settings are used directly as indexes, so each must lie within its combo box's
            ' item count.
            cbGridDec.SelectedIndex = Symbols1.InfoGdec
            cbDMSdec.SelectedIndex = Symbols1.InfoEdec
            ' The enum values are used as positions, so the enum order must match the item order.
            cbDMSformat.SelectedIndex = CInt(Symbols1.InfoEformat)
            cbDMSsign.SelectedIndex = CInt(Symbols1.InfoEsign)
            cbRteColor.SelectedIndex = cbRteColor.Items.IndexOf(Symbols1.RteColor.ToString)
        Else
            TblKP.Visible = True
            TblTP.Visible = False
            tbInterval.Text = Symbols0.Interval
            tbOffset.Text = Symbols0.Offset
            cbFontName.SelectedIndex = cbFontName.Items.IndexOf(Symbols0.FontName)
            tbFontSize.Text = Symbols0.FontSize
            cbShapeType.SelectedIndex = cbShapeType.Items.IndexOf(Symbols0.ShapeType.ToString)
            tbShapeWidth.Text = Symbols0.ShapeWidth
            tbShapeHeight.Text = Symbols0.ShapeHeight
            cbDrawSide.SelectedIndex = 1
            If Symbols0.Side = True Then
                cbDrawSide.SelectedIndex = 0
            End If
            ' Doubles are matched exactly, so a rotation such as 1.5 falls into no case and leaves
            ' cbRotation unchanged; PI/2*3 (about 4.712) selects index 3.
            Select Case Symbols0.Rotation
                Case 0
                    cbRotation.SelectedIndex = 0
                Case Math.PI / 2
                    cbRotation.SelectedIndex = 1
                Case Math.PI
                    cbRotation.SelectedIndex = 2
                Case Math.PI / 2 * 3
                    cbRotation.SelectedIndex = 3
            End Select
            cbDecimals.SelectedIndex = Symbols0.Decimals
            cbColor.SelectedIndex = cbColor.Items.IndexOf(Symbols0.Color.ToString)

        End If

        If ItemSent = "TP" Then
            UpdateSymbRange(SymbRange, Symbols1, IsProjAvail, DummyText0)
        Else
            UpdateSymbRange(SymbRange, Symbols0)
        End If
        ' The preview always starts centred on the origin when the dialog opens.
        ViewCenter.X = 0
        ViewCenter.Y = 0
        ' The order matters: SetCenter uses the preview size and the symbol range, SetMPP derives
        ' mpp from both ranges, and SetViewRange needs that new mpp.
        SetCenter(ViewRange, PreviewBox.Width, PreviewBox.Height, ViewCenter, SymbRange)
        mpp = SetMPP(ViewRange, SymbRange)
        SetViewRange(ViewRange, ViewCenter, mpp)

        If ItemSent = "TP" Then
            DrawSymb(dwgArea, SymbRange, ViewRange, mpp, Symbols1, DummyText0, IsProjAvail)
        Else
            DrawSymb(dwgArea, SymbRange, ViewRange, mpp, Symbols0)
        End If
    End Sub
    Private Sub btUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUpdate.Click
        If ItemSent = "TP" Then
            UpdateProp(Symbols1, Me)
        Else
            UpdateProp(Symbols0, Me)
        End If
        If ItemSent = "TP" Then
            UpdateSymbRange(SymbRange, Symbols1, IsProjAvail, DummyText0)
        Else
            UpdateSymbRange(SymbRange, Symbols0)
        End If
        ' ViewCenter is not reset to the origin here, unlike in Load.
        SetCenter(ViewRange, PreviewBox.Width, PreviewBox.Height, ViewCenter, SymbRange)
        mpp = SetMPP(ViewRange, SymbRange)
        SetViewRange(ViewRange, ViewCenter, mpp)
        If ItemSent = "TP" Then
            DrawSymb(dwgArea, SymbRange, ViewRange, mpp, Symbols1, DummyText0, IsProjAvail)
        Else
            DrawSymb(dwgArea, SymbRange, ViewRange, mpp, Symbols0)
        End If
    End Sub
    ''' <summary>
    ''' Redraws with the last computed ranges and mpp; the edited control values are not read.
    ''' </summary>
    Private Sub dwgPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dwgPanel.Click
        If ItemSent = "TP" Then
            DrawSymb(dwgArea, SymbRange, ViewRange, mpp, Symbols1, DummyText0, IsProjAvail)
        Else
            DrawSymb(dwgArea, SymbRange, ViewRange, mpp, Symbols0)
        End If
    End Sub
    Private Sub dwgPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles dwgPanel.Paint
        If ItemSent = "TP" Then
            DrawSymb(dwgArea, SymbRange, ViewRange, mpp, Symbols1, DummyText0, IsProjAvail)
        Else
            DrawSymb(dwgArea, SymbRange, ViewRange, mpp, Symbols0)
        End If
    End Sub
    'Releases the Graphics of the sample panel
    Private Sub frmProp_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the Graphics created in Load.
        dwgArea.Dispose()
    End Sub
End Class
