' Part of the MicroStationDGN stand-in (see Application.vb): how values are written into the design
' file's text records and read back.

Friend Module Records
    Private ReadOnly Invariant As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture

    Public Function Number(ByVal Value As Double) As String
        Return Value.ToString("R", Invariant)
    End Function

    Public Function Coord(ByVal Point As Point3d) As String
        Return Number(Point.X) & "," & Number(Point.Y) & "," & Number(Point.Z)
    End Function

    Public Function Quote(ByVal Value As String) As String
        Return """" & Value.Replace("\", "\\").Replace("""", "\""").Replace(vbLf, "\n").Replace(vbCr, "\r") & """"
    End Function

    ''' <summary>
    ''' The quoted text written as Key=Quote(...) in a record, unescaped.
    ''' </summary>
    Public Function ReadText(ByVal Record As String, ByVal Key As String) As String
        Dim found As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(Record, "\b" & Key & "=""((?:[^""\\]|\\.)*)""")
        Return Text.RegularExpressions.Regex.Replace(found.Groups(1).Value, "\\(.)",
            Function(m As Text.RegularExpressions.Match)
                Select Case m.Groups(1).Value
                    Case "n" : Return vbLf
                    Case "r" : Return vbCr
                    Case Else : Return m.Groups(1).Value
                End Select
            End Function)
    End Function
End Module
