''' <summary>
''' A modal dialog that lets the user pick a reference ellipsoid from the list filled by
''' jaktools.EPSGellipsoids or type a semi-major axis and inverse flattening. The constructor fills
''' EllipsList and sets IsCustom, the Load handler mirrors that into the combo and radio buttons,
''' and the radio handler keeps IsCustom in step as the user switches. On OK, ActiveEllips is
''' replaced according to IsCustom; on Cancel it stays as passed in, and SelectedEllipsoid returns
''' it either way.
''' </summary>
Public Class frmEllipsoid
    Public EllipsList() As Ellipsoid
    Public ActiveEllips As Ellipsoid
    Public IsCustom As Boolean

    ''' <summary>
    ''' Loads the EPSG list; an ellipsoid whose name is not in it opens as custom.
    ''' </summary>
    Public Sub New(ByVal Ellips As Ellipsoid)
        InitializeComponent()
        jaktools.EPSGellipsoids.PopulateArray(EllipsList)
        ActiveEllips = Ellips
        ' Matching is by Name alone, so an ellipsoid with a listed name but other parameters opens
        ' as standard and, on OK, becomes the list entry.
        IsCustom = Not EllipsList.Any(Function(x) x.Name = Ellips.Name)
    End Sub

    Public ReadOnly Property SelectedEllipsoid As Ellipsoid
        Get
            Return ActiveEllips
        End Get
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If IsCustom Then
            ' CDbl parses with the current culture. If either box is not a number, the dialog says
            ' so and stays open.
            If Not IsNumeric(tbSMaxis.Text) Or Not IsNumeric(tbInvFlat.Text) Then MessageBox.Show("Semi major axis and inverse flattening must be numbers.", "Warning!", MessageBoxButtons.OK) : Exit Sub
            ' Code 9999 and this fixed name mark any typed ellipsoid.
            ActiveEllips = New Ellipsoid(9999, "Custom Ellipsoid", CDbl(tbSMaxis.Text), CDbl(tbInvFlat.Text))
        ElseIf cbEllipsList.SelectedIndex >= 0 Then
            ' Combo items were added in EllipsList order, so the selected index maps straight into
            ' the array. With no item selected the previous ellipsoid is kept.
            ActiveEllips = EllipsList(cbEllipsList.SelectedIndex)
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmEllipsoid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ThisEllips As Ellipsoid

        For Each ThisEllips In EllipsList
            cbEllipsList.Items.Add(ThisEllips.Name)
        Next

        tbInvFlat.Enabled = False
        tbSMaxis.Enabled = False
        rbStandard.Checked = True
        rbCustom.Checked = False

        ' Setting rbCustom.Checked to True fires rbCustom_CheckedChanged, which also disables the
        ' combo and fills both boxes from ActiveEllips.
        If IsCustom Then
            tbInvFlat.Enabled = True
            tbSMaxis.Enabled = True
            rbStandard.Checked = False
            rbCustom.Checked = True
        Else
            tbInvFlat.Enabled = False
            tbSMaxis.Enabled = False
            rbStandard.Checked = True
            rbCustom.Checked = False
            Dim EIndex As Integer
            ' The loop never exits early, so with duplicate names the last match is the one
            ' selected.
            For EIndex = 0 To EllipsList.GetUpperBound(0)
                If EllipsList(EIndex).Name = ActiveEllips.Name Then
                    cbEllipsList.SelectedIndex = EIndex
                End If
            Next
        End If

    End Sub

    Private Sub rbCustom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCustom.CheckedChanged
        If rbCustom.Checked Then
            tbInvFlat.Enabled = True
            tbSMaxis.Enabled = True
            cbEllipsList.Enabled = False
            IsCustom = True
            ' The boxes show rounded values, so switching to custom and pressing OK at once stores
            ' the axis rounded to 6 decimals and the inverse flattening to 9.
            tbInvFlat.Text = Format(ActiveEllips.InvFlattening, "0.000000000")
            tbSMaxis.Text = Format(ActiveEllips.SemiMayorAxis, "0.000000")
        Else
            ' Typed text is left in the boxes, but OK ignores it while IsCustom is False.
            tbInvFlat.Enabled = False
            tbSMaxis.Enabled = False
            cbEllipsList.Enabled = True
            IsCustom = False
        End If

    End Sub

End Class
