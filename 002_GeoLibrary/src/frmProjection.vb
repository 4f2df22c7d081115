''' <summary>
''' A dialog for editing one projection's parameters. It holds a ProjectionParam, shows its values
''' in up to six text boxes and a hemisphere button laid out for its method, and builds a new object
''' whenever a box loses focus, the method combo changes or the hemisphere button is clicked. Each
''' of these edit paths calls a ProjectionParam.Set* factory, stores the result in ActiveProjParam,
''' then calls UpdateParam, which rewrites every label, box and the combo index from that stored
''' object. Angles are stored in radians and shown in degrees. OK and Cancel only set DialogResult
''' and close, and SelectedProjection returns whatever ActiveProjParam holds.
''' </summary>
Public Class frmProjection
    ''' <summary>
    ''' Each edit replaces this reference with a factory result rather than assigning its fields, so
    ''' the object passed to New is never written by this form.
    ''' </summary>
    Public ActiveProjParam As ProjectionParam

    Public Sub New(ByVal ProjParam As ProjectionParam)
        InitializeComponent()
        ' Nothing is shown here; the boxes and combo are filled only when Load calls UpdateParam.
        ActiveProjParam = ProjParam
    End Sub

    Public ReadOnly Property SelectedProjection As ProjectionParam
        Get
            ' This returns the edited parameters after Cancel too, because Cancel does not restore
            ' the object passed to New.
            Return ActiveProjParam
        End Get
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' For a form shown with ShowDialog, setting DialogResult already hides it, and Close ends
        ' it either way.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Edits made before Cancel stay in ActiveProjParam.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmProjection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The combo index goes from -1 to a real value inside UpdateParam, which raises
        ' SelectedIndexChanged. So tbParam_LostFocus runs once on load and rebuilds
        ' ActiveProjParam from its own values.
        UpdateParam()
    End Sub

    ''' <summary>
    ''' Also handles the method combo. The six boxes are read by position; after a method change the
    ''' values are taken from ActiveProjParam by meaning instead, since the boxes still hold the
    ''' previous method's slots. UpdateParam then rewrites every box from the result.
    ''' </summary>
    Private Sub tbParam_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbParam1.LostFocus, tbParam2.LostFocus, tbParam3.LostFocus, tbParam4.LostFocus, tbParam5.LostFocus, tbParam6.LostFocus, cbProjMethod.SelectedIndexChanged
        ' Every box is read, including disabled and empty ones, whatever the current layout.
        Dim d1, d2, d3, d4, d5, d6 As Double

        ' CDbl parses with the current culture. Empty or non-numeric text throws, and the value
        ' becomes 0 instead, so a cleared box gives 0.
        Try
            d1 = CDbl(tbParam1.Text)
        Catch ex As Exception
            d1 = 0
        End Try

        Try
            d2 = CDbl(tbParam2.Text)
        Catch ex As Exception
            d2 = 0
        End Try

        Try
            d3 = CDbl(tbParam3.Text)
        Catch ex As Exception
            d3 = 0
        End Try

        Try
            d4 = CDbl(tbParam4.Text)
        Catch ex As Exception
            d4 = 0
        End Try

        Try
            d5 = CDbl(tbParam5.Text)
        Catch ex As Exception
            d5 = 0
        End Try

        Try
            d6 = CDbl(tbParam6.Text)
        Catch ex As Exception
            d6 = 0
        End Try

        ' Stored angles are turned into degrees here so the DegRad calls below return them
        ' unchanged. Indexes 1 and 3 share the Else layout: latitude, longitude, scale, false
        ' easting, false northing.
        If sender Is cbProjMethod Then
            With ActiveProjParam
                Select Case cbProjMethod.SelectedIndex
                    Case 0 : d1 = MathFunctions.RadDeg(.LongOrigin) : d2 = .OriginScale : d3 = .FalseEasting : d4 = .FalseNorthing
                    Case 2 : d1 = .UTMzone
                    Case 4 : d1 = MathFunctions.RadDeg(.LatOrigin) : d2 = MathFunctions.RadDeg(.LongOrigin) : d3 = MathFunctions.RadDeg(.FirstParallel) : d4 = MathFunctions.RadDeg(.SecondParallel) : d5 = .FalseEasting : d6 = .FalseNorthing
                    Case Else : d1 = MathFunctions.RadDeg(.LatOrigin) : d2 = MathFunctions.RadDeg(.LongOrigin) : d3 = .OriginScale : d4 = .FalseEasting : d5 = .FalseNorthing
                End Select
            End With
        End If

        ' The indexes map to 0 Mercator, 1 Transverse Mercator, 2 UTM, 3 LCC 1SP and 4 LCC 2SP. At
        ' index -1 no case matches, so ActiveProjParam stays as it was and UpdateParam still
        ' redraws it.
        Select Case cbProjMethod.SelectedIndex
            Case 0  'Mercator
                ' Mercator takes only a longitude, so d1 is the one angle converted.
                ActiveProjParam = ProjectionParam.SetMerc(MathFunctions.DegRad(d1), d2, d3, d4)
            Case 1  'Transverse Mercator
                ActiveProjParam = ProjectionParam.SetTMerc(MathFunctions.DegRad(d1), MathFunctions.DegRad(d2), d3, d4, d5)
            Case 2  'UTM
                ' A zone that rounds to 0, including unparsable text, becomes 1. CInt rounds halves
                ' to even, so 12.5 gives 12 and 13.5 gives 14.
                If CInt(d1) = 0 Then d1 = 1
                ' The hemisphere is kept only in the button caption, and any first letter but S
                ' means north, so an empty caption from another method gives north.
                If Strings.Left(btParam7.Text, 1) <> "S" Then
                    ActiveProjParam = ProjectionParam.SetUTM(CInt(d1), True)
                Else
                    ActiveProjParam = ProjectionParam.SetUTM(CInt(d1), False)
                End If
            Case 3  ' LCC 1SP
                ' The one-parallel form uses the same five slots as Transverse Mercator, in the
                ' same order.
                ActiveProjParam = ProjectionParam.SetLambertConical1parallel(MathFunctions.DegRad(d1), MathFunctions.DegRad(d2), d3, d4, d5)
            Case 4  ' LCC 2SP
                ' The first four boxes are all angles and go to radians. Only d5 and d6, the false
                ' easting and northing, are passed through unchanged.
                ActiveProjParam = ProjectionParam.SetLambertConical2parallels(MathFunctions.DegRad(d1), MathFunctions.DegRad(d2), MathFunctions.DegRad(d3), MathFunctions.DegRad(d4), d5, d6)

        End Select
        ' UpdateParam sets cbProjMethod.SelectedIndex. If that changes the index, this handler
        ' runs again. Setting the same index raises no event, so this stops once the combo and the
        ' method agree.
        UpdateParam()
    End Sub

    ''' <summary>
    ''' The Method string chooses the layout. Each branch sets labels, visibility, box text, the
    ''' enabled flags and then the combo index. The result is always True.
    ''' </summary>
    Public Function UpdateParam() As Boolean
        Select Case ActiveProjParam.Method
            Case "UTM"
                lblParam1.Text = "Zone:" : lblParam2.Text = "" : lblParam3.Text = "" : lblParam4.Text = ""
                lblParam5.Text = "" : lblParam6.Text = "" : lblParam7.Text = "Hemisphere:"
                lblParam1.Visible = True : lblParam2.Visible = False : lblParam3.Visible = False
                lblParam4.Visible = False : lblParam5.Visible = False : lblParam6.Visible = False
                lblParam7.Visible = True
                ' The "00" format pads the zone, so 5 shows as "05". CDbl reads that back as 5.
                tbParam1.Text = Format(ActiveProjParam.UTMzone, "00")
                tbParam2.Text = "" : tbParam3.Text = "" : tbParam4.Text = "" : tbParam5.Text = "" : tbParam6.Text = ""
                ' The caption is written before the combo index. A combo change then reaches the
                ' handler's UTM case, which reads the hemisphere from this caption.
                If ActiveProjParam.IsNorthHemisphere Then
                    btParam7.Text = "Northern Hemisphere"
                Else
                    btParam7.Text = "Southern Hemisphere"
                End If
                tbParam1.Enabled = True : tbParam2.Enabled = False : tbParam3.Enabled = False
                tbParam4.Enabled = False : tbParam5.Enabled = False : tbParam6.Enabled = False
                btParam7.Enabled = True
                ' The index is set last, so a handler run caused by it sees the boxes and caption
                ' already written.
                cbProjMethod.SelectedIndex = 2
            Case "TMerc"
                lblParam1.Text = "Latitude of Origin:" : lblParam2.Text = "Longitude of Origin:"
                lblParam3.Text = "Scale Factor at Origin:" : lblParam4.Text = "False Easting:"
                lblParam5.Text = "False Northing:" : lblParam6.Text = "" : lblParam7.Text = ""
                lblParam1.Visible = True : lblParam2.Visible = True : lblParam3.Visible = True
                lblParam4.Visible = True : lblParam5.Visible = True : lblParam6.Visible = False
                lblParam7.Visible = False

                ' Degrees are shown with six decimals. Because LostFocus parses the text back,
                ' moving focus off a box rounds the stored angle to the nearest 0.000001 degree.
                ' For example, 0.5 rad is 28.6478897... degrees, shows as "28.647890" and is
                ' stored again as that value in radians.
                tbParam1.Text = Format(MathFunctions.RadDeg(ActiveProjParam.LatOrigin), "00.000000")
                tbParam2.Text = Format(MathFunctions.RadDeg(ActiveProjParam.LongOrigin), "00.000000")
                ' The scale factor keeps nine decimals and the false offsets keep three, so edits
                ' round to those steps in the same way.
                tbParam3.Text = Format(ActiveProjParam.OriginScale, "0.000000000")
                tbParam4.Text = Format(ActiveProjParam.FalseEasting, "0.000")
                tbParam5.Text = Format(ActiveProjParam.FalseNorthing, "0.000")
                ' The caption is cleared here. A later switch to UTM then reads an empty caption.
                tbParam6.Text = "" : btParam7.Text = ""
                tbParam1.Enabled = True : tbParam2.Enabled = True : tbParam3.Enabled = True
                tbParam4.Enabled = True : tbParam5.Enabled = True : tbParam6.Enabled = False
                btParam7.Enabled = False
                cbProjMethod.SelectedIndex = 1
            Case "Merc"
                lblParam1.Text = "Longitude of Origin:" : lblParam2.Text = "Scale Factor at Origin:"
                lblParam3.Text = "False Easting:" : lblParam4.Text = "False Northing:"
                lblParam5.Text = "" : lblParam6.Text = "" : lblParam7.Text = ""
                lblParam1.Visible = True : lblParam2.Visible = True : lblParam3.Visible = True
                lblParam4.Visible = True : lblParam5.Visible = False : lblParam6.Visible = False
                lblParam7.Visible = False
                ' Mercator puts longitude in the first box, not latitude. That is why the
                ' handler's case 0 fills d1 from LongOrigin.
                tbParam1.Text = Format(MathFunctions.RadDeg(ActiveProjParam.LongOrigin), "00.000000")
                tbParam2.Text = Format(ActiveProjParam.OriginScale, "0.000000000")
                tbParam3.Text = Format(ActiveProjParam.FalseEasting, "0.000")
                tbParam4.Text = Format(ActiveProjParam.FalseNorthing, "0.000")
                tbParam5.Text = "" : tbParam6.Text = "" : btParam7.Text = ""
                tbParam1.Enabled = True : tbParam2.Enabled = True : tbParam3.Enabled = True
                tbParam4.Enabled = True : tbParam5.Enabled = False : tbParam6.Enabled = False
                btParam7.Enabled = False
                cbProjMethod.SelectedIndex = 0
            Case "LCC1"
                lblParam1.Text = "Latitude of Origin:" : lblParam2.Text = "Longitude of Origin:"
                lblParam3.Text = "Scale Factor at Origin:" : lblParam4.Text = "False Easting:"
                lblParam5.Text = "False Northing:" : lblParam6.Text = "" : lblParam7.Text = ""
                lblParam1.Visible = True : lblParam2.Visible = True : lblParam3.Visible = True
                lblParam4.Visible = True : lblParam5.Visible = True : lblParam6.Visible = False
                lblParam7.Visible = False
                tbParam1.Text = Format(MathFunctions.RadDeg(ActiveProjParam.LatOrigin), "00.000000")
                tbParam2.Text = Format(MathFunctions.RadDeg(ActiveProjParam.LongOrigin), "00.000000")
                tbParam3.Text = Format(ActiveProjParam.OriginScale, "0.000000000")
                tbParam4.Text = Format(ActiveProjParam.FalseEasting, "0.000")
                tbParam5.Text = Format(ActiveProjParam.FalseNorthing, "0.000")
                tbParam6.Text = "" : btParam7.Text = ""
                tbParam1.Enabled = True : tbParam2.Enabled = True : tbParam3.Enabled = True
                tbParam4.Enabled = True : tbParam5.Enabled = True : tbParam6.Enabled = False
                btParam7.Enabled = False
                cbProjMethod.SelectedIndex = 3
            Case "LCC2"
                lblParam1.Text = "Latitude of Origin:" : lblParam2.Text = "Longitude of Origin:"
                lblParam3.Text = "Latitude of 1st parallel:" : lblParam4.Text = "Latitude of 2nd parallel"
                lblParam5.Text = "False Easting:" : lblParam6.Text = "False Northing:" : lblParam7.Text = ""
                lblParam1.Visible = True : lblParam2.Visible = True : lblParam3.Visible = True
                lblParam4.Visible = True : lblParam5.Visible = True : lblParam6.Visible = True
                lblParam7.Visible = False
                ' This is the only layout that uses all six boxes. The two standard parallels sit
                ' in boxes 3 and 4, ahead of the false offsets.
                tbParam1.Text = Format(MathFunctions.RadDeg(ActiveProjParam.LatOrigin), "00.000000")
                tbParam2.Text = Format(MathFunctions.RadDeg(ActiveProjParam.LongOrigin), "00.000000")
                tbParam3.Text = Format(MathFunctions.RadDeg(ActiveProjParam.FirstParallel), "00.000000")
                tbParam4.Text = Format(MathFunctions.RadDeg(ActiveProjParam.SecondParallel), "00.000000")
                tbParam5.Text = Format(ActiveProjParam.FalseEasting, "0.000")
                tbParam6.Text = Format(ActiveProjParam.FalseNorthing, "0.000")
                btParam7.Text = ""
                tbParam1.Enabled = True : tbParam2.Enabled = True : tbParam3.Enabled = True
                tbParam4.Enabled = True : tbParam5.Enabled = True : tbParam6.Enabled = True
                btParam7.Enabled = False
                cbProjMethod.SelectedIndex = 4
            ' Any other method is shown as UTM zone 1 north. On load, setting the index afterwards
            ' makes the handler store UTM north in the zone that ActiveProjParam holds.
            Case Else
                lblParam1.Text = "Zone:" : lblParam2.Text = "" : lblParam3.Text = "" : lblParam4.Text = ""
                lblParam5.Text = "" : lblParam6.Text = "" : lblParam7.Text = ""
                lblParam1.Visible = True : lblParam2.Visible = False : lblParam3.Visible = False
                lblParam4.Visible = False : lblParam5.Visible = False : lblParam6.Visible = False
                lblParam7.Visible = True
                ' The zone box gets "1" directly, not through Format, so it shows without the
                ' padding used for a stored zone.
                tbParam1.Text = "1" : tbParam2.Text = "" : tbParam3.Text = "" : tbParam4.Text = "" : tbParam5.Text = "" : tbParam6.Text = ""
                btParam7.Text = "Northern Hemisphere"
                tbParam1.Enabled = True : tbParam2.Enabled = False : tbParam3.Enabled = False
                tbParam4.Enabled = False : tbParam5.Enabled = False : tbParam6.Enabled = False
                btParam7.Enabled = True
                cbProjMethod.SelectedIndex = 2
        End Select


        ' Nothing in the branches can report failure, so callers get no signal from this value.
        Return True
    End Function

    Private Sub btParam7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btParam7.Click
        Dim ut As Double

        ' Here unparsable or empty zone text falls back to 1, not to 0 as in the handler. A typed
        ' "0" still passes through unchanged.
        Try
            ut = CDbl(tbParam1.Text)
        Catch ex As Exception
            ut = 1
        End Try

        ' The button is enabled only in the UTM and fallback layouts, and its caption there starts
        ' with N or S. Any caption not starting with N, including an empty one, switches to north.
        If Strings.Left(btParam7.Text, 1) = "N" Then
            btParam7.Text = "Southern Hemisphere"
            ' The caption and the new object are set together, so a later LostFocus on the zone
            ' box reads the same hemisphere back.
            ActiveProjParam = ProjectionParam.SetUTM(CInt(ut), False)
        Else
            btParam7.Text = "Northern Hemisphere"
            ActiveProjParam = ProjectionParam.SetUTM(CInt(ut), True)
        End If

        ' UpdateParam sets the combo to index 2 again. If it is already 2, no SelectedIndexChanged
        ' follows.
        UpdateParam()
    End Sub

End Class
