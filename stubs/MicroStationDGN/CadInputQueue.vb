' Stand-in for MicroStationDGN's input queue (see Application.vb). It interprets the key-ins that
' Route Planner sends and writes each element they place into the open design file, one line each:
'   LINE      level="L" color=C weight=W style="S" start=x,y,z end=x,y,z
'   SMARTLINE level=... start=x,y,z followed, for each segment in order, by line=x,y,z or by
'             arc=x,y,z center=x,y,z cw=0|1 big=0|1 (end point first)
'   SHAPE     as SMARTLINE, for a smartline closed on its start point
'   ELLIPSE   level=... center=x,y,z axis1=x,y,z axis2=x,y,z
'   TEXT      level="L" color=C font="F" height=H width=W just=J angle=A origin=x,y,z text="T"
' Text values are quoted with \\, \", \n and \r escaped; numbers are invariant, full precision.

''' <summary>
''' PLACE LINE: each data point after the first ends a line from the one before; Reset starts
''' afresh. PLACE SMARTLINE: data points add vertices (SMARTLINE SEGMENT ARCS takes a centre then an
''' end point per arc, SMARTLINE SEGMENT LINES one end point per line); a vertex on the start point
''' closes it as a shape, and Reset ends it open. PLACE ELLIPSE CENTER: centre, then a point on each
''' axis. PLACE TEXT: a key-in gives the text and each data point places it. Any other command
''' leaves data points unused.
''' </summary>
Public Class CadInputQueue
    Private Enum PlaceCommand
        None
        Line
        SmartLine
        Ellipse
        Text
    End Enum

    Private MsApp As Application
    Private Command As PlaceCommand = PlaceCommand.None
    Private ArcSegments As Boolean
    Private Points As New List(Of Point3d)
    Private Segments As New List(Of String)
    Private PendingText As String

    Friend Sub New(ByVal app As Application)
        MsApp = app
    End Sub

    Public Sub SendCommand(ByVal CommandString As String)
        Select Case CommandString.Trim().ToUpperInvariant()
            Case "SMARTLINE SEGMENT LINES"
                ArcSegments = False
                Exit Sub
            Case "SMARTLINE SEGMENT ARCS"
                ArcSegments = True
                Exit Sub
            Case "PLACE LINE"
                Command = PlaceCommand.Line
            Case "PLACE SMARTLINE"
                Command = PlaceCommand.SmartLine
            Case "PLACE ELLIPSE CENTER"
                Command = PlaceCommand.Ellipse
            Case "PLACE TEXT"
                Command = PlaceCommand.Text
            Case Else
                Command = PlaceCommand.None
        End Select
        ArcSegments = False
        PendingText = Nothing
        Points.Clear()
        Segments.Clear()
    End Sub

    ''' <summary>
    ''' While PLACE TEXT is active a key-in is the text to place; otherwise it is a command.
    ''' </summary>
    Public Sub SendKeyin(ByVal Keyin As String)
        If Command = PlaceCommand.Text Then
            PendingText = Keyin
        Else
            SendCommand(Keyin)
        End If
    End Sub

    Public Sub SendDataPoint(ByVal Point As Point3d, ByVal View As Integer)
        Select Case Command
            Case PlaceCommand.Line
                If Points.Count > 0 Then
                    Write("LINE", "start=" & Records.Coord(Points(0)) & " end=" & Records.Coord(Point))
                    Points.Clear()
                End If
                Points.Add(Point)

            Case PlaceCommand.SmartLine
                If Points.Count = 0 Then
                    Points.Add(Point)
                ElseIf ArcSegments Then
                    Points.Add(Point)
                    If Points.Count = 3 Then
                        ' Points holds the start, the arc's centre and its end.
                        Segments.Add("arc=" & Records.Coord(Points(2)) & " center=" & Records.Coord(Points(1)) &
                                     " cw=" & MsApp.GetCExpressionValue("smrtlineInfo.cwArcs") &
                                     " big=" & MsApp.GetCExpressionValue("smrtlineInfo.bigArc"))
                        EndSegment(Points(2))
                    End If
                Else
                    Segments.Add("line=" & Records.Coord(Point))
                    EndSegment(Point)
                End If

            Case PlaceCommand.Ellipse
                Points.Add(Point)
                If Points.Count = 3 Then
                    Write("ELLIPSE", "center=" & Records.Coord(Points(0)) & " axis1=" & Records.Coord(Points(1)) &
                          " axis2=" & Records.Coord(Points(2)))
                    Points.Clear()
                End If

            Case PlaceCommand.Text
                If PendingText IsNot Nothing Then
                    Dim style As TextStyle = MsApp.ActiveSettings.TextStyle
                    Dim fontName As String = ""
                    If style.Font IsNot Nothing Then fontName = style.Font.Name
                    MsApp.ActiveDesignFile.WriteRecord("TEXT level=" & Records.Quote(LevelName()) &
                        " color=" & style.Color & " font=" & Records.Quote(fontName) &
                        " height=" & Records.Number(style.Height) & " width=" & Records.Number(style.Width) &
                        " just=" & style.Justification.ToString() & " angle=" & Records.Number(MsApp.ActiveSettings.Angle) &
                        " origin=" & Records.Coord(Point) & " text=" & Records.Quote(PendingText))
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Ends the element being placed: an open smartline is written as it stands.
    ''' </summary>
    Public Sub SendReset()
        If Command = PlaceCommand.SmartLine AndAlso Segments.Count > 0 Then
            Write("SMARTLINE", "start=" & Records.Coord(Points(0)) & " " & String.Join(" ", Segments))
        End If
        PendingText = Nothing
        Points.Clear()
        Segments.Clear()
    End Sub

    ' A smartline keeps its start point only; a segment ending on it closes the shape.
    Private Sub EndSegment(ByVal EndPoint As Point3d)
        Dim start As Point3d = Points(0)
        Points.Clear()
        If Segments.Count > 1 AndAlso EndPoint.Equals(start) Then
            Write("SHAPE", "start=" & Records.Coord(start) & " " & String.Join(" ", Segments))
            Segments.Clear()
        Else
            Points.Add(start)
        End If
    End Sub

    Private Function LevelName() As String
        If MsApp.ActiveSettings.Level Is Nothing Then Return ""
        Return MsApp.ActiveSettings.Level.Name
    End Function

    Private Sub Write(ByVal Kind As String, ByVal Geometry As String)
        Dim style As String = ""
        If MsApp.ActiveSettings.LineStyle IsNot Nothing Then style = MsApp.ActiveSettings.LineStyle.Name
        MsApp.ActiveDesignFile.WriteRecord(Kind & " level=" & Records.Quote(LevelName()) &
            " color=" & MsApp.ActiveSettings.Color & " weight=" & MsApp.ActiveSettings.LineWeight &
            " style=" & Records.Quote(style) & " " & Geometry)
    End Sub
End Class
