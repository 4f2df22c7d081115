''' <summary>
''' A dialog that shows a ConversionParameters value in text boxes and rebuilds it from what the
''' user types. On load, the first letter of the method string picks the method combo, and
''' UpdateParamFields fills the boxes. The chosen method decides which boxes are enabled. When any
''' box loses focus, every box is parsed and the rotations are converted back according to the unit
''' combo. ActiveParam is then replaced by the SetConversion overload that matches the method, and
''' the boxes are redrawn from it. Callers read SelectedToWgs84 after the dialog closes and use
''' DialogResult to decide whether to keep it.
''' </summary>
Public Class frmConvParam
    ''' <summary>
    ''' Starts as the constructor argument and is reassigned on every accepted edit, so it is the
    ''' one value the boxes are always redrawn from.
    ''' </summary>
    Public ActiveParam As ConversionParameters

    Public Sub New(ByVal Param As ConversionParameters)
        InitializeComponent()
        ' The Load handler and every redraw read this field, so it must not be Nothing by the time
        ' the form is shown.
        ActiveParam = Param
    End Sub

    Public ReadOnly Property SelectedToWgs84 As ConversionParameters
        Get
            ' Returns whatever ActiveParam holds when it is read, edits included, even after
            ' Cancel; only DialogResult tells an accepted edit from a discarded one.
            Return ActiveParam
        End Get
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Exit form. 
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Exit form. 
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub frmConvParam_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Index 1 is the unit that the display multiplies by 3600 and the parser divides by 3600.
        ' If this changes the index, SelectedIndexChanged fills the boxes once before the method
        ' combo is set.
        cbRotUnit.SelectedIndex = 1
        ' Only the first character of Method matters: a method beginning with "M" selects index 3,
        ' and any letter other than G, P, C or M falls back to index 0. Setting SelectedIndex here
        ' raises cbMethod_Changed, which enables the boxes for that method.
        Select Case Strings.Left(ActiveParam.Method, 1)
            Case "G"
                cbConvMethod.SelectedIndex = 0
            Case "P"
                cbConvMethod.SelectedIndex = 1
            Case "C"
                cbConvMethod.SelectedIndex = 2
            Case "M"
                cbConvMethod.SelectedIndex = 3
            Case Else
                cbConvMethod.SelectedIndex = 0
        End Select
        ' Fills the boxes again now that both combos hold their final values.
        UpdateParamFields(ActiveParam)

    End Sub

    ''' <summary>
    ''' The branch is picked by the first Method letter of Param, but every value written comes from
    ''' ActiveParam; all callers in this form pass ActiveParam, so the two agree. The function
    ''' always returns True.
    ''' </summary>
    Public Function UpdateParamFields(ByVal Param As ConversionParameters) As Boolean
        ' The G, P, C and M branches write the same fields in the same formats. An unrecognised
        ' letter writes fixed zero strings and reads nothing from ActiveParam.
        Select Case Strings.Left(Param.Method, 1)
            Case "G"
                ' Format rounds to the decimals shown, so 12.345678 becomes "12.3457". Because the
                ' LostFocus handler re-parses these texts, the rounded value is what goes back
                ' into ActiveParam after the next edit.
                tbDX.Text = Format(ActiveParam.DeltaX, "0.0000")
                tbDY.Text = Format(ActiveParam.DeltaY, "0.0000")
                tbDZ.Text = Format(ActiveParam.DeltaZ, "0.0000")
                ' Unit index 0 shows RadDeg of the stored rotation, index 1 shows the same value
                ' times 3600, and any other index shows the stored value unconverted. These three
                ' cases mirror the parse branches in ConvParam_Changed.
                If cbRotUnit.SelectedIndex = 0 Then
                    tbRX.Text = Format(RadDeg(ActiveParam.RotationXrad), "0.000000000")
                    tbRY.Text = Format(RadDeg(ActiveParam.RotationYrad), "0.000000000")
                    tbRZ.Text = Format(RadDeg(ActiveParam.RotationZrad), "0.000000000")
                ElseIf cbRotUnit.SelectedIndex = 1 Then
                    tbRX.Text = Format(RadDeg(ActiveParam.RotationXrad) * 3600, "0.000000000")
                    tbRY.Text = Format(RadDeg(ActiveParam.RotationYrad) * 3600, "0.000000000")
                    tbRZ.Text = Format(RadDeg(ActiveParam.RotationZrad) * 3600, "0.000000000")
                Else
                    tbRX.Text = Format(ActiveParam.RotationXrad, "0.000000000000")
                    tbRY.Text = Format(ActiveParam.RotationYrad, "0.000000000000")
                    tbRZ.Text = Format(ActiveParam.RotationZrad, "0.000000000000")
                End If
                ' The scale keeps nine decimals and the rotation point three, so the rotation
                ' point loses anything finer than 0.001 once it is re-parsed.
                tbDS.Text = Format(ActiveParam.ScaleFactorPPM, "0.000000000")
                tbXP.Text = Format(ActiveParam.RotationPointX, "0.000")
                tbYP.Text = Format(ActiveParam.RotationPointY, "0.000")
                tbZP.Text = Format(ActiveParam.RotationPointZ, "0.000")
            Case "P"
                tbDX.Text = Format(ActiveParam.DeltaX, "0.0000")
                tbDY.Text = Format(ActiveParam.DeltaY, "0.0000")
                tbDZ.Text = Format(ActiveParam.DeltaZ, "0.0000")
                If cbRotUnit.SelectedIndex = 0 Then
                    tbRX.Text = Format(RadDeg(ActiveParam.RotationXrad), "0.000000000")
                    tbRY.Text = Format(RadDeg(ActiveParam.RotationYrad), "0.000000000")
                    tbRZ.Text = Format(RadDeg(ActiveParam.RotationZrad), "0.000000000")
                ElseIf cbRotUnit.SelectedIndex = 1 Then
                    tbRX.Text = Format(RadDeg(ActiveParam.RotationXrad) * 3600, "0.000000000")
                    tbRY.Text = Format(RadDeg(ActiveParam.RotationYrad) * 3600, "0.000000000")
                    tbRZ.Text = Format(RadDeg(ActiveParam.RotationZrad) * 3600, "0.000000000")
                Else
                    tbRX.Text = Format(ActiveParam.RotationXrad, "0.000000000000")
                    tbRY.Text = Format(ActiveParam.RotationYrad, "0.000000000000")
                    tbRZ.Text = Format(ActiveParam.RotationZrad, "0.000000000000")
                End If
                tbDS.Text = Format(ActiveParam.ScaleFactorPPM, "0.000000000")
                tbXP.Text = Format(ActiveParam.RotationPointX, "0.000")
                tbYP.Text = Format(ActiveParam.RotationPointY, "0.000")
                tbZP.Text = Format(ActiveParam.RotationPointZ, "0.000")
            Case "C"
                tbDX.Text = Format(ActiveParam.DeltaX, "0.0000")
                tbDY.Text = Format(ActiveParam.DeltaY, "0.0000")
                tbDZ.Text = Format(ActiveParam.DeltaZ, "0.0000")
                If cbRotUnit.SelectedIndex = 0 Then
                    tbRX.Text = Format(RadDeg(ActiveParam.RotationXrad), "0.000000000")
                    tbRY.Text = Format(RadDeg(ActiveParam.RotationYrad), "0.000000000")
                    tbRZ.Text = Format(RadDeg(ActiveParam.RotationZrad), "0.000000000")
                ElseIf cbRotUnit.SelectedIndex = 1 Then
                    tbRX.Text = Format(RadDeg(ActiveParam.RotationXrad) * 3600, "0.000000000")
                    tbRY.Text = Format(RadDeg(ActiveParam.RotationYrad) * 3600, "0.000000000")
                    tbRZ.Text = Format(RadDeg(ActiveParam.RotationZrad) * 3600, "0.000000000")
                Else
                    tbRX.Text = Format(ActiveParam.RotationXrad, "0.000000000000")
                    tbRY.Text = Format(ActiveParam.RotationYrad, "0.000000000000")
                    tbRZ.Text = Format(ActiveParam.RotationZrad, "0.000000000000")
                End If
                tbDS.Text = Format(ActiveParam.ScaleFactorPPM, "0.000000000")
                tbXP.Text = Format(ActiveParam.RotationPointX, "0.000")
                tbYP.Text = Format(ActiveParam.RotationPointY, "0.000")
                tbZP.Text = Format(ActiveParam.RotationPointZ, "0.000")
            Case "M"
                tbDX.Text = Format(ActiveParam.DeltaX, "0.0000")
                tbDY.Text = Format(ActiveParam.DeltaY, "0.0000")
                tbDZ.Text = Format(ActiveParam.DeltaZ, "0.0000")
                If cbRotUnit.SelectedIndex = 0 Then
                    tbRX.Text = Format(RadDeg(ActiveParam.RotationXrad), "0.000000000")
                    tbRY.Text = Format(RadDeg(ActiveParam.RotationYrad), "0.000000000")
                    tbRZ.Text = Format(RadDeg(ActiveParam.RotationZrad), "0.000000000")
                ElseIf cbRotUnit.SelectedIndex = 1 Then
                    tbRX.Text = Format(RadDeg(ActiveParam.RotationXrad) * 3600, "0.000000000")
                    tbRY.Text = Format(RadDeg(ActiveParam.RotationYrad) * 3600, "0.000000000")
                    tbRZ.Text = Format(RadDeg(ActiveParam.RotationZrad) * 3600, "0.000000000")
                Else
                    tbRX.Text = Format(ActiveParam.RotationXrad, "0.000000000000")
                    tbRY.Text = Format(ActiveParam.RotationYrad, "0.000000000000")
                    tbRZ.Text = Format(ActiveParam.RotationZrad, "0.000000000000")
                End If
                tbDS.Text = Format(ActiveParam.ScaleFactorPPM, "0.000000000")
                tbXP.Text = Format(ActiveParam.RotationPointX, "0.000")
                tbYP.Text = Format(ActiveParam.RotationPointY, "0.000")
                tbZP.Text = Format(ActiveParam.RotationPointZ, "0.000")
            Case Else
                ' Literal zero strings are used because an unknown method letter gives no branch
                ' from which to read ActiveParam.
                tbDX.Text = "0.0000"
                tbDY.Text = "0.0000"
                tbDZ.Text = "0.0000"
                If cbRotUnit.SelectedIndex = 0 Then
                    tbRX.Text = "0.000000000"
                    tbRY.Text = "0.000000000"
                    tbRZ.Text = "0.000000000"
                ElseIf cbRotUnit.SelectedIndex = 1 Then
                    tbRX.Text = "0.000000"
                    tbRY.Text = "0.000000"
                    tbRZ.Text = "0.000000"
                Else
                    tbRX.Text = "0.000000000"
                    tbRY.Text = "0.000000000"
                    tbRZ.Text = "0.000000000"
                End If
                tbDS.Text = "0.000000"
                tbXP.Text = "0.000"
                tbYP.Text = "0.000"
                tbZP.Text = "0.000"
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Runs whenever any parameter box loses focus. Every box is parsed, including disabled ones,
    ''' with CDbl in the current culture. If any box holds empty or non-numeric text, the boxes are
    ''' rewritten from ActiveParam, so the input is rejected and the previous values come back.
    ''' </summary>
    Private Sub ConvParam_Changed() Handles tbDX.LostFocus, tbDY.LostFocus, tbDZ.LostFocus, tbRX.LostFocus, tbRY.LostFocus, tbRZ.LostFocus, tbDS.LostFocus, tbXP.LostFocus, tbYP.LostFocus, tbZP.LostFocus
        ' IsNumeric is checked for every box before any CDbl call, so CDbl never sees bad text. A
        ' single bad box rejects the whole edit, not just that box.
        For Each tb As TextBox In {tbDX, tbDY, tbDZ, tbRX, tbRY, tbRZ, tbDS, tbXP, tbYP, tbZP}
            If Not IsNumeric(tb.Text) Then UpdateParamFields(ActiveParam) : Exit Sub
        Next
        Dim sc As Double
        Dim dx As Double = CDbl(tbDX.Text)
        Dim dy As Double = CDbl(tbDY.Text)
        Dim dz As Double = CDbl(tbDZ.Text)
        Dim rxr, ryr, rzr, xr, yr, zr As Double
        ' The unit combo decides how the typed rotations are turned back into stored values. With
        ' index 1, typing 1.5 gives DegRad(1.5 / 3600), which is DegRad(0.000416666…).
        If cbRotUnit.SelectedIndex = 0 Then
            rxr = DegRad(CDbl(tbRX.Text))
            ryr = DegRad(CDbl(tbRY.Text))
            rzr = DegRad(CDbl(tbRZ.Text))
        ElseIf cbRotUnit.SelectedIndex = 1 Then
            rxr = DegRad(CDbl(tbRX.Text) / 3600)
            ryr = DegRad(CDbl(tbRY.Text) / 3600)
            rzr = DegRad(CDbl(tbRZ.Text) / 3600)
        Else
            rxr = CDbl(tbRX.Text)
            ryr = CDbl(tbRY.Text)
            rzr = CDbl(tbRZ.Text)
        End If
        ' The scale and rotation point are always parsed, even for methods that do not pass them
        ' on.
        sc = CDbl(tbDS.Text)
        xr = CDbl(tbXP.Text)
        yr = CDbl(tbYP.Text)
        zr = CDbl(tbZP.Text)

        ' Method index 0 passes only the translations, so the parsed rotations and scale are
        ' dropped. Indexes 1 and 2 differ only in the Boolean: True goes with the entry labelled
        ' Position Vector and False with Coordinate Frame. Index 3 also passes the rotation point.
        ' An index outside 0 to 3 leaves ActiveParam unchanged.
        Select Case cbConvMethod.SelectedIndex
            Case 0
                ActiveParam = ConversionParameters.SetConversion(dx, dy, dz)
            Case 1
                ActiveParam = ConversionParameters.SetConversion(dx, dy, dz, rxr, ryr, rzr, sc, True)
            Case 2
                ActiveParam = ConversionParameters.SetConversion(dx, dy, dz, rxr, ryr, rzr, sc, False)
            Case 3
                ActiveParam = ConversionParameters.SetConversion(dx, dy, dz, rxr, ryr, rzr, sc, xr, yr, zr)
        End Select
        ' Redraws from the new ActiveParam, so the boxes show the stored values at their display
        ' rounding instead of the raw typed text.
        UpdateParamFields(ActiveParam)
    End Sub

    Private Sub cbRotUnit_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbRotUnit.SelectedIndexChanged
        ' Only the display is reformatted; the stored rotations in ActiveParam stay the same
        ' whichever unit is chosen.
        UpdateParamFields(ActiveParam)
    End Sub
    ''' <summary>
    ''' This handler only toggles Enabled. ActiveParam is not rebuilt under the new method until
    ''' some box next loses focus.
    ''' </summary>
    Private Sub cbMethod_Changed() Handles cbConvMethod.SelectedIndexChanged
        Select Case cbConvMethod.SelectedIndex
            Case 0
                '3 P translation
                tbDX.Enabled = True
                tbDY.Enabled = True
                tbDZ.Enabled = True
                ' The unit combo is disabled along with the rotation boxes, because the
                ' translation-only call ignores rotations.
                cbRotUnit.Enabled = False
                tbRX.Enabled = False
                tbRY.Enabled = False
                tbRZ.Enabled = False
                tbDS.Enabled = False
                tbXP.Enabled = False
                tbYP.Enabled = False
                tbZP.Enabled = False
            Case 1
                'Position Vector 7 parameters
                tbDX.Enabled = True
                tbDY.Enabled = True
                tbDZ.Enabled = True
                cbRotUnit.Enabled = True
                tbRX.Enabled = True
                tbRY.Enabled = True
                tbRZ.Enabled = True
                tbDS.Enabled = True
                tbXP.Enabled = False
                tbYP.Enabled = False
                tbZP.Enabled = False
            Case 2
                ' Coordinate Frame Rotation
                tbDX.Enabled = True
                tbDY.Enabled = True
                tbDZ.Enabled = True
                cbRotUnit.Enabled = True
                tbRX.Enabled = True
                tbRY.Enabled = True
                tbRZ.Enabled = True
                tbDS.Enabled = True
                tbXP.Enabled = False
                tbYP.Enabled = False
                tbZP.Enabled = False
            Case 3
                ' Molodensky - Badekas
                tbDX.Enabled = True
                tbDY.Enabled = True
                tbDZ.Enabled = True
                cbRotUnit.Enabled = True
                tbRX.Enabled = True
                tbRY.Enabled = True
                tbRZ.Enabled = True
                tbDS.Enabled = True
                ' The rotation point boxes are enabled only here, for index 3, the only method
                ' whose SetConversion call receives them.
                tbXP.Enabled = True
                tbYP.Enabled = True
                tbZP.Enabled = True
            ' Any other index is treated like index 0, matching the fallback in frmConvParam_Load.
            Case Else
                '3 P translation
                tbDX.Enabled = True
                tbDY.Enabled = True
                tbDZ.Enabled = True
                cbRotUnit.Enabled = False
                tbRX.Enabled = False
                tbRY.Enabled = False
                tbRZ.Enabled = False
                tbDS.Enabled = False
                tbXP.Enabled = False
                tbYP.Enabled = False
                tbZP.Enabled = False
        End Select
    End Sub


End Class
