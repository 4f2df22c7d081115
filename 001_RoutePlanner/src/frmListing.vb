' Shows a route in the grid dgv1, lets the user change how it is formatted, and exports the
' visible rows as CSV, tab-separated text or HTML. The constructor stores the route, the KP array
' and the datum flags, and Load builds the angle-format menu, sets default formatting and fills
' the grid from the route segments. Every formatting handler changes the shared tblFormat and then
' calls UpdateList again, using either the route segments or the KP array depending on
' IsListRoute. Each export reads the grid cells back by fixed column index, so the grid column
' layout and the export column order must stay in step.
Imports jaktools
Imports System.IO

Public Class frmListing

    ''' <summary>
    ''' The route whose Segments fill the grid in route mode.
    ''' </summary>
    Dim ActRte As Class_Route
    ''' <summary>
    ''' Route file name passed to the constructor; an empty value means export dialogs start in the
    ''' Documents folder with an ExportList file name.
    ''' </summary>
    Dim storeRTE As String
    ''' <summary>
    ''' True when the grid lists route segments and false when it lists the KP array; it decides
    ''' which data each refresh uses and whether the export includes the segment columns.
    ''' </summary>
    Dim IsListRoute As Boolean
    ''' <summary>
    ''' When true, grid columns 3, 4, 7, 8 and 14 are shown and exported; the exports use them as
    ''' longitude, latitude, the two ellipsoidal KPs and the ellipsoidal length.
    ''' </summary>
    Dim IsMastAvail As Boolean
    Dim IsRefAvail As Boolean
    ''' <summary>
    ''' Formatting settings shared by every UpdateList call; each menu handler changes one field and
    ''' then refreshes the grid.
    ''' </summary>
    Dim tblFormat As ExportFormats
    ''' <summary>
    ''' KP array shown in KP mode instead of the route segments.
    ''' </summary>
    Dim ListKPs() As RoutePointInfo


    ''' <summary>
    ''' Only stores its arguments; the grid is filled later in Load, so nothing here depends on the
    ''' designer controls beyond InitializeComponent.
    ''' </summary>
    Public Sub New(ByVal ActiveRoute As jaktools.Class_Route, ByVal GridForwardKPs() As jaktools.RoutePointInfo, ByVal IsMasterDatumDefined As Boolean, ByVal IsReferenceDatumDefined As Boolean, Optional ByVal RouteFileName As String = "")

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        IsListRoute = True
        storeRTE = RouteFileName
        IsMastAvail = IsMasterDatumDefined
        IsRefAvail = IsReferenceDatumDefined

        ActRte = ActiveRoute

        ListKPs = GridForwardKPs

    End Sub


    ''' <summary>
    ''' Builds the angle-format menu, sets column visibility and default formatting, then fills the
    ''' grid in route mode, which matches IsListRoute = True from the constructor.
    ''' </summary>
    Private Sub frmListing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Icon = My.Resources.MoonStar1
        Dim AllAzmForm(0) As String
        ' ListDmsFormats fills the array with the format captions; the one-element array is only a
        ' starting size. The same list is read again when a format is picked, and the position of
        ' a caption in it becomes the format value.
        ListDmsFormats(AllAzmForm)
        AngleFormatToolStripMenuItem.DropDownItems.Clear()
        For Each FmtCaption As String In AllAzmForm
            AngleFormatToolStripMenuItem.DropDownItems.Add(New ToolStripMenuItem(FmtCaption))
        Next

        ' Datum-dependent columns are shown or hidden once here; the export handlers check
        ' IsMastAvail again so the file matches what the grid shows.
        If IsMastAvail = True Then
            dgv1.Columns.Item(3).Visible = True
            dgv1.Columns.Item(4).Visible = True
            dgv1.Columns.Item(7).Visible = True
            dgv1.Columns.Item(8).Visible = True
            dgv1.Columns.Item(14).Visible = True
        Else
            dgv1.Columns.Item(3).Visible = False
            dgv1.Columns.Item(4).Visible = False
            dgv1.Columns.Item(7).Visible = False
            dgv1.Columns.Item(8).Visible = False
            dgv1.Columns.Item(14).Visible = False
        End If

        ' The text box and tblFormat.KPInterval both start at 100. A later parse that fails falls
        ' back to the stored interval.
        tsKPinterval.Text = "100"
        tsListRoute.Checked = True
        tsListKP.Checked = False
        tblFormat.MetricDecimals = 2
        tblFormat.AngleDecimals = 2
        tblFormat.AngleFormat = Formattings.DmsFormat.dd__mm__ss_ss
        tblFormat.AngleSign = Formattings.DmsSign.Suffix
        tblFormat.KPDecimals = 3
        tblFormat.KPInterval = 100

        ' The first fill always uses the route segments because the form opens in route mode.
        OtherFunctions.UpdateList(dgv1, ActRte.Segments, tblFormat)

    End Sub

    ''' <summary>
    ''' Writes the grid to a UTF-8 CSV file. The header is built with the same conditions and order
    ''' as each row, so the columns line up.
    ''' </summary>
    Private Sub SaveAsCSVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsCSVToolStripMenuItem.Click

        ' Default suggestion used when no route file name is known.
        SaveListFile.InitialDirectory = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
        SaveListFile.FileName = SaveListFile.InitialDirectory & "\ExportList.csv"
        SaveListFile.Filter = "Comma Separated Values File (*.csv)|*.csv"

        ' With a route file name, the export is suggested next to the route, named after it.
        If storeRTE <> "" Then
            ' Drops the last four characters (a dot and a three-letter extension), so "D:\r\a.rte"
            ' becomes "D:\r\a_List.csv".
            Dim NwExtListName As String = Microsoft.VisualBasic.Left(storeRTE, Len(storeRTE) - 4) & "_List.csv"
            SaveListFile.FileName = NwExtListName
            Dim LastSlash As Integer
            Dim ListDir As String
            ' InStrRev gives the 1-based position of the last separator, or 0 if there is none.
            LastSlash = InStrRev(storeRTE, IO.Path.DirectorySeparatorChar)
            ' The start folder is the route path up to its last path separator, e.g. "D:\r".
            ListDir = Microsoft.VisualBasic.Left(storeRTE, LastSlash - 1)
            SaveListFile.InitialDirectory = ListDir
        End If

        If SaveListFile.ShowDialog = DialogResult.OK Then
            Dim ListFile As String
            ListFile = SaveListFile.FileName

            Dim ListLine As String

            ' Append is False, so an existing file at that path is replaced, not extended.
            Using ListWriter As New StreamWriter(ListFile, False, System.Text.Encoding.UTF8)

                ' Header groups in order: ID and coordinates, geographic coordinates (master datum
                ' only), forward and reverse KP, ellipsoidal KPs (master datum only), segment data
                ' (route mode only), and ellipsoidal length (master datum only).
                ListLine = "ID,Easting,Northing"
                If IsMastAvail Then ListLine = ListLine & ",Longitude,Latitude"
                ListLine = ListLine & ",Forward K.P.,Reverse K.P."
                If IsMastAvail Then ListLine = ListLine & ",Ellipsoidical Forward K.P.,Ellipsoidical Reverse K.P."
                If IsListRoute Then ListLine = ListLine & ",Segment Type,Bending Radius,Bending Direction,Azimut,Length"
                If IsMastAvail Then ListLine = ListLine & ",Ellipsoidical Length"
                ListWriter.WriteLine(ListLine)

                ' Rows are read from the grid, so values are written with the formatting currently
                ' shown, not recomputed from the route.
                For a As Integer = 0 To dgv1.Rows.Count - 1 Step 1
                    ListLine = dgv1.Rows(a).Cells(0).Value.ToString  'ID
                    ListLine = ListLine & "," & dgv1.Rows(a).Cells(1).Value.ToString  'X
                    ListLine = ListLine & "," & dgv1.Rows(a).Cells(2).Value.ToString  'Y
                    ' The geographic columns are skipped without a master datum; they are hidden
                    ' in the grid and have no header.
                    If IsMastAvail Then
                        ListLine = ListLine & "," & dgv1.Rows(a).Cells(3).Value.ToString  'lon0
                        ListLine = ListLine & "," & dgv1.Rows(a).Cells(4).Value.ToString  'lat0
                    End If
                    ListLine = ListLine & "," & dgv1.Rows(a).Cells(5).Value.ToString  'KP
                    ListLine = ListLine & "," & dgv1.Rows(a).Cells(6).Value.ToString  'RKP
                    If IsMastAvail Then
                        ListLine = ListLine & "," & dgv1.Rows(a).Cells(7).Value.ToString  'EllFKP
                        ListLine = ListLine & "," & dgv1.Rows(a).Cells(8).Value.ToString  'EllRKP
                    End If
                    ' In KP mode all five segment columns, including azimuth and length at 12 and
                    ' 13, are left out even though only 9 to 11 are hidden in the grid.
                    If IsListRoute Then
                        ListLine = ListLine & "," & dgv1.Rows(a).Cells(9).Value.ToString  'segType
                        ListLine = ListLine & "," & dgv1.Rows(a).Cells(10).Value.ToString  'bendRad
                        ListLine = ListLine & "," & dgv1.Rows(a).Cells(11).Value.ToString  'bendDir
                        ListLine = ListLine & "," & dgv1.Rows(a).Cells(12).Value.ToString  'Column3  'Azimut
                        ListLine = ListLine & "," & dgv1.Rows(a).Cells(13).Value.ToString  'Column1  'Length
                    End If
                    If IsMastAvail Then
                        ListLine = ListLine & "," & dgv1.Rows(a).Cells(14).Value.ToString  'Column2  'EllLength
                    End If
                    ' One line per grid row, with values joined by commas and nothing quoted.
                    ListWriter.WriteLine(ListLine)
                Next a

            End Using

            ' Reached only after the Using block has closed the writer, so the file is complete
            ' when the message appears.
            MessageBox.Show("Export completed.")

        End If
    End Sub

    ''' <summary>
    ''' Same as the CSV export but joined with tab characters (Chr(9)) and suggested as a .txt file;
    ''' header and row conditions match the CSV export column for column.
    ''' </summary>
    Private Sub SaveAsTXTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsTXTToolStripMenuItem.Click

        SaveListFile.InitialDirectory = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
        SaveListFile.FileName = SaveListFile.InitialDirectory & "\ExportList.txt"
        SaveListFile.Filter = "Tab Separated Values File (*.txt)|*.txt"

        If storeRTE <> "" Then
            Dim NwExtListName As String = Microsoft.VisualBasic.Left(storeRTE, Len(storeRTE) - 4) & "_List.txt"
            SaveListFile.FileName = NwExtListName
            Dim LastSlash As Integer
            Dim ListDir As String
            LastSlash = InStrRev(storeRTE, IO.Path.DirectorySeparatorChar)
            ListDir = Microsoft.VisualBasic.Left(storeRTE, LastSlash - 1)
            SaveListFile.InitialDirectory = ListDir

        End If

        If SaveListFile.ShowDialog = DialogResult.OK Then
            Dim ListFile As String
            ListFile = SaveListFile.FileName

            Dim ListLine As String

            Using ListWriter As New StreamWriter(ListFile, False, System.Text.Encoding.UTF8)

                ' The header is built in the same order as the row loop below; the segment headers
                ' are split over two lines but are added under the same IsListRoute condition.
                ListLine = "ID" & Chr(9) & "Easting" & Chr(9) & "Northing"
                If IsMastAvail Then ListLine = ListLine & Chr(9) & "Longitude" & Chr(9) & "Latitude"
                ListLine = ListLine & Chr(9) & "Forward K.P." & Chr(9) & "Reverse K.P."
                If IsMastAvail Then ListLine = ListLine & Chr(9) & "Ellipsoidical Forward K.P." & Chr(9) & "Ellipsoidical Reverse K.P."
                If IsListRoute Then ListLine = ListLine & Chr(9) & "Segment Type" & Chr(9) & "Bending Radius" & Chr(9) & "Bending Direction"
                If IsListRoute Then ListLine = ListLine & Chr(9) & "Azimut" & Chr(9) & "Length"
                If IsMastAvail Then ListLine = ListLine & Chr(9) & "Ellipsoidical Length"
                ListWriter.WriteLine(ListLine)

                ' Each row uses the same cell indexes and conditions as the CSV export.
                For a As Integer = 0 To dgv1.Rows.Count - 1 Step 1
                    ListLine = dgv1.Rows(a).Cells(0).Value.ToString  'ID
                    ListLine = ListLine & Chr(9) & dgv1.Rows(a).Cells(1).Value.ToString  'X
                    ListLine = ListLine & Chr(9) & dgv1.Rows(a).Cells(2).Value.ToString  'Y
                    If IsMastAvail Then
                        ListLine = ListLine & Chr(9) & dgv1.Rows(a).Cells(3).Value.ToString  'lon0
                        ListLine = ListLine & Chr(9) & dgv1.Rows(a).Cells(4).Value.ToString  'lat0
                    End If
                    ListLine = ListLine & Chr(9) & dgv1.Rows(a).Cells(5).Value.ToString  'KP
                    ListLine = ListLine & Chr(9) & dgv1.Rows(a).Cells(6).Value.ToString  'RKP
                    If IsMastAvail Then
                        ListLine = ListLine & Chr(9) & dgv1.Rows(a).Cells(7).Value.ToString  'EllFKP
                        ListLine = ListLine & Chr(9) & dgv1.Rows(a).Cells(8).Value.ToString  'EllRKP
                    End If
                    If IsListRoute Then
                        ListLine = ListLine & Chr(9) & dgv1.Rows(a).Cells(9).Value.ToString  'segType
                        ListLine = ListLine & Chr(9) & dgv1.Rows(a).Cells(10).Value.ToString  'bendRad
                        ListLine = ListLine & Chr(9) & dgv1.Rows(a).Cells(11).Value.ToString  'bendDir
                        ListLine = ListLine & Chr(9) & dgv1.Rows(a).Cells(12).Value.ToString  'Column3  'Azimut
                        ListLine = ListLine & Chr(9) & dgv1.Rows(a).Cells(13).Value.ToString  'Column1  'Length
                    End If
                    If IsMastAvail Then
                        ListLine = ListLine & Chr(9) & dgv1.Rows(a).Cells(14).Value.ToString  'Column2  'EllLength
                    End If
                    ListWriter.WriteLine(ListLine)
                Next a

            End Using

            MessageBox.Show("Export completed.")

        End If
    End Sub

    ''' <summary>
    ''' Writes the grid as a bordered HTML table. The first table row holds the headers and each
    ''' later row holds one grid row, in the same column order as the other exports.
    ''' </summary>
    Private Sub SaveAsHTMLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsHTMLToolStripMenuItem.Click

        SaveListFile.InitialDirectory = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
        SaveListFile.FileName = SaveListFile.InitialDirectory & "\ExportList.htm"
        SaveListFile.Filter = "HTML File (*.htm)|*.htm"

        If storeRTE <> "" Then
            Dim NwExtListName As String = Microsoft.VisualBasic.Left(storeRTE, Len(storeRTE) - 4) & "_List.htm"
            SaveListFile.FileName = NwExtListName
            Dim LastSlash As Integer
            Dim ListDir As String
            LastSlash = InStrRev(storeRTE, IO.Path.DirectorySeparatorChar)
            ListDir = Microsoft.VisualBasic.Left(storeRTE, LastSlash - 1)
            SaveListFile.InitialDirectory = ListDir
        End If

        If SaveListFile.ShowDialog = DialogResult.OK Then
            Dim ListFile As String
            ListFile = SaveListFile.FileName

            Dim ListLine As String

            ' No encoding is given, so StreamWriter writes UTF-8 without a byte-order mark, which
            ' matches the charset declared in the meta tag below.
            Using ListWriter As New StreamWriter(ListFile)
                ' Fixed preamble: doctype, a head declaring UTF-8, then the opening body, table
                ' and tbody tags.
                ListLine = "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.01//EN"" ""http://www.w3.org/TR/html4/strict.dtd"">"
                ListWriter.WriteLine(ListLine)
                ListLine = "<html><head><meta http-equiv=""Content-Type"" content = ""text/html; charset=UTF-8""></head>"
                ListWriter.WriteLine(ListLine)
                ListLine = "<body><table border=""1""><tbody>"
                ListWriter.WriteLine(ListLine)
                'START OF TABLE DESIGN
                ListLine = "<tr><td>ID</td><td>Easting</td><td>Northing</td>"
                If IsMastAvail Then ListLine = ListLine & "<td>Longitude</td><td>Latitude</td>"
                ListLine = ListLine & "<td>Forward K.P.</td><td>Reverse K.P.</td>"
                If IsMastAvail Then ListLine = ListLine & "<td>Ellipsoidical Forward K.P.</td><td>Ellipsoidical Reverse K.P.</td>"
                If IsListRoute Then ListLine = ListLine & "<td>Segment Type</td><td>Bending Radius</td><td>Bending Direction</td>"
                If IsListRoute Then ListLine = ListLine & "<td>Azimut</td><td>Length</td>"
                If IsMastAvail Then ListLine = ListLine & "<td>Ellipsoidical Length</td>"
                ListLine = ListLine & "</tr>"
                ListWriter.WriteLine(ListLine)

                ' Cell values are inserted as they appear in the grid, one td per column.
                For a As Integer = 0 To dgv1.Rows.Count - 1 Step 1
                    ListLine = "<tr><td>" & dgv1.Rows(a).Cells(0).Value.ToString & "</td>"  'ID
                    ListLine = ListLine & "<td>" & dgv1.Rows(a).Cells(1).Value.ToString & "</td>"  'X
                    ListLine = ListLine & "<td>" & dgv1.Rows(a).Cells(2).Value.ToString & "</td>"  'Y
                    If IsMastAvail Then
                        ListLine = ListLine & "<td>" & dgv1.Rows(a).Cells(3).Value.ToString & "</td>"  'lon0
                        ListLine = ListLine & "<td>" & dgv1.Rows(a).Cells(4).Value.ToString & "</td>"  'lat0
                    End If
                    ListLine = ListLine & "<td>" & dgv1.Rows(a).Cells(5).Value.ToString & "</td>"  'KP
                    ListLine = ListLine & "<td>" & dgv1.Rows(a).Cells(6).Value.ToString & "</td>"  'RKP
                    If IsMastAvail Then
                        ListLine = ListLine & "<td>" & dgv1.Rows(a).Cells(7).Value.ToString & "</td>"  'EllFKP
                        ListLine = ListLine & "<td>" & dgv1.Rows(a).Cells(8).Value.ToString & "</td>"  'EllRKP
                    End If
                    If IsListRoute Then
                        ListLine = ListLine & "<td>" & dgv1.Rows(a).Cells(9).Value.ToString & "</td>"  'segType
                        ListLine = ListLine & "<td>" & dgv1.Rows(a).Cells(10).Value.ToString & "</td>"  'bendRad
                        ListLine = ListLine & "<td>" & dgv1.Rows(a).Cells(11).Value.ToString & "</td>"  'bendDir
                        ListLine = ListLine & "<td>" & dgv1.Rows(a).Cells(12).Value.ToString & "</td>"  'Column3  'Azimut
                        ListLine = ListLine & "<td>" & dgv1.Rows(a).Cells(13).Value.ToString & "</td>"  'Column1  'Length
                    End If
                    If IsMastAvail Then
                        ListLine = ListLine & "<td>" & dgv1.Rows(a).Cells(14).Value.ToString & "</td>"  'Column2  'EllLength
                    End If
                    ListLine = ListLine & "</tr>"
                    ListWriter.WriteLine(ListLine)
                Next a
                ' Closes the table and document after the last data row.
                ListLine = "</table></body></html>"
                ListWriter.WriteLine(ListLine)

            End Using

            MessageBox.Show("Export completed.")

        End If
    End Sub

    ''' <summary>
    ''' Maps the clicked caption back to its index in the format list and uses that index as the new
    ''' angle format.
    ''' </summary>
    Private Sub AngleFormatToolStripMenuItem_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles AngleFormatToolStripMenuItem.DropDownItemClicked

        Dim xString As String = e.ClickedItem.Text
        Dim SXfmt(0) As String
        ' The list is rebuilt rather than kept from Load, so it matches the menu as long as
        ' ListDmsFormats returns the same captions in the same order.
        ListDmsFormats(SXfmt)
        ' If no caption matches, format index 2 is used.
        Dim xFmt As Integer = 2
        For xa As Integer = 0 To SXfmt.Count - 1
            If SXfmt(xa) = xString Then
                xFmt = xa
                Exit For
            End If
        Next

        ' The integer index is assigned directly to the format field, so the list order must
        ' follow the DmsFormat numbering; for example, the caption at position 0 selects the value
        ' 0.
        tblFormat.AngleFormat = xFmt

        'UPDATE TABLE FIRST
        If IsListRoute Then
            'List the entire route
            UpdateList(dgv1, ActRte.Segments, tblFormat)
        Else
            'list only K.P.'s
            UpdateList(dgv1, ListKPs, tblFormat)
        End If

    End Sub

    ''' <summary>
    ''' One handler serves all three sign menu items; the choice is made from the clicked item's
    ''' caption, not from which control raised the event.
    ''' </summary>
    Private Sub TsAngleSignPm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsAngleSignPm.Click, TsAngleSignPrefix.Click, TsAngleSignSuffix.Click

        ' For a menu item, ToString returns its Text, so the Case labels must match the captions
        ' exactly.
        Dim SignCaption As String = sender.ToString

        ' All three items are cleared first so exactly one stays checked after the Select.
        TsAngleSignPm.Checked = False
        TsAngleSignPrefix.Checked = False
        TsAngleSignSuffix.Checked = False

        Select Case SignCaption
            Case "Plus / Minus"
                TsAngleSignPm.Checked = True
                tblFormat.AngleSign = Formattings.DmsSign.PlusMinus
            Case "Prefix"
                TsAngleSignPrefix.Checked = True
                tblFormat.AngleSign = Formattings.DmsSign.Prefix
            Case "Suffix"
                TsAngleSignSuffix.Checked = True
                tblFormat.AngleSign = Formattings.DmsSign.Suffix
            ' Any other caption falls back to plus/minus and checks that item.
            Case Else
                TsAngleSignPm.Checked = True 'default
                tblFormat.AngleSign = Formattings.DmsSign.PlusMinus
        End Select

        'UPDATE TABLE FIRST
        If IsListRoute Then
            'List the entire route
            UpdateList(dgv1, ActRte.Segments, tblFormat)
        Else
            'list only K.P.'s
            UpdateList(dgv1, ListKPs, tblFormat)
        End If

    End Sub

    ''' <summary>
    ''' Switches to route mode and refreshes. IsListRoute was just set, so the refresh always uses
    ''' the route segments.
    ''' </summary>
    Private Sub tsListRoute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsListRoute.Click

        tsListKP.Checked = False
        tsListRoute.Checked = True
        IsListRoute = True

        ' Shows the segment type, bending radius and bending direction columns that KP mode hides.
        dgv1.Columns(9).Visible = True
        dgv1.Columns(10).Visible = True
        dgv1.Columns(11).Visible = True
        'UPDATE TABLE FIRST
        If IsListRoute Then
            'List the entire route
            UpdateList(dgv1, ActRte.Segments, tblFormat)
        Else
            'list only K.P.'s
            UpdateList(dgv1, ListKPs, tblFormat)
        End If

    End Sub

    ''' <summary>
    ''' Switches to KP mode, re-reads the interval, then refreshes; IsListRoute is now false, so the
    ''' refresh always uses ListKPs.
    ''' </summary>
    Private Sub tsListKP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsListKP.Click

        tsListKP.Checked = True
        tsListRoute.Checked = False
        IsListRoute = False
        ' Hides the three segment columns that route mode shows.
        dgv1.Columns(9).Visible = False
        dgv1.Columns(10).Visible = False
        dgv1.Columns(11).Visible = False

        ' CInt rejects text that is not numeric; the catch puts the last valid interval back in
        ' the box, so the box and tblFormat agree, e.g. "abc" is replaced by "100".
        Try
            tblFormat.KPInterval = CInt(tsKPinterval.Text)
        Catch ex As Exception
            tsKPinterval.Text = CStr(tblFormat.KPInterval)
        End Try

        'UPDATE TABLE FIRST
        If IsListRoute Then
            'List the entire route
            UpdateList(dgv1, ActRte.Segments, tblFormat)
        Else
            'list only K.P.'s
            UpdateList(dgv1, ListKPs, tblFormat)
        End If


    End Sub

    ''' <summary>
    ''' Stores a new KP interval and refreshes only in KP mode; the comment below gives the reason
    ''' for route mode.
    ''' </summary>
    Private Sub tsKPintApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsKPintApply.Click

        ' A value that cannot be parsed is replaced in the text box by the current interval, and
        ' the interval stays unchanged.
        Try
            tblFormat.KPInterval = CInt(tsKPinterval.Text)
        Catch ex As Exception
            tsKPinterval.Text = CStr(tblFormat.KPInterval)
        End Try

        'ignore for route list K.P.'s are shown automatically at flexure points
        If IsListRoute Then
        Else
            'list only K.P.'s
            UpdateList(dgv1, ListKPs, tblFormat)
        End If

    End Sub

    ''' <summary>
    ''' Takes the decimal count from the caption length minus 2 (for "0" and the decimal point), so
    ''' "0.000" (length 5) gives 3. Captions shorter than 2 characters give 0, and a two-character
    ''' caption also gives 0.
    ''' </summary>
    Private Sub AngleDecToolStripMenuItem_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles AngleDecToolStripMenuItem.DropDownItemClicked
        Dim xString As String = e.ClickedItem.Text
        Dim xstrlen As Integer = Len(xString)
        If xstrlen < 2 Then
            tblFormat.AngleDecimals = 0
        Else
            tblFormat.AngleDecimals = xstrlen - 2
        End If

        ' update columns accordingly
        If IsListRoute Then
            'List the entire route
            UpdateList(dgv1, ActRte.Segments, tblFormat)
        Else
            'list only K.P.'s
            UpdateList(dgv1, ListKPs, tblFormat)
        End If
    End Sub

    ''' <summary>
    ''' Same length rule as the angle decimals, applied to KP values; for example "0.0" gives 1
    ''' decimal.
    ''' </summary>
    Private Sub KPDecimalsToolStripMenuItem_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles KPDecimalsToolStripMenuItem.DropDownItemClicked
        Dim xString As String = e.ClickedItem.Text
        Dim xstrlen As Integer = Len(xString)
        If xstrlen < 2 Then
            tblFormat.KPDecimals = 0
        Else
            tblFormat.KPDecimals = xstrlen - 2
        End If

        ' update columns accordingly
        If IsListRoute Then
            'List the entire route
            UpdateList(dgv1, ActRte.Segments, tblFormat)
        Else
            'list only K.P.'s
            UpdateList(dgv1, ListKPs, tblFormat)
        End If
    End Sub


    ''' <summary>
    ''' Same length rule again for the metric columns; for example "0.00" gives 2 decimals, the
    ''' value Load starts with.
    ''' </summary>
    Private Sub MetricDecimalsToolStripMenuItem_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MetricDecimalsToolStripMenuItem.DropDownItemClicked
        Dim xString As String = e.ClickedItem.Text
        Dim xstrlen As Integer = Len(xString)
        If xstrlen < 2 Then
            tblFormat.MetricDecimals = 0
        Else
            tblFormat.MetricDecimals = xstrlen - 2
        End If

        ' update columns accordingly
        If IsListRoute Then
            'List the entire route
            UpdateList(dgv1, ActRte.Segments, tblFormat)
        Else
            'list only K.P.'s
            UpdateList(dgv1, ListKPs, tblFormat)
        End If
    End Sub
End Class
