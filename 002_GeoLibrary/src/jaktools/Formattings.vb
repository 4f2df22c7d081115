Namespace Global.jaktools
    ''' <summary>
    ''' Angle text in the formats and sign styles the settings offer.
    ''' </summary>
    Public Module Formattings
        ''' <summary>
        ''' Angle formats, in the order of the format lists: dd:mm:ss, dd:mm, dd, dd°mm'ss", dd°mm', dd°, rad.
        ''' </summary>
        Public Enum DmsFormat
            dd__mm__ss_ss
            dd__mm_mm
            dd_dd
            dd_deg_mm_min_ss_ss_sec
            dd_deg_mm_mm_min
            dd_dd_deg
            rad
        End Enum

        ''' <summary>
        ''' Where the hemisphere shows: a leading minus, a leading letter (N/S, E/W) or a trailing letter.
        ''' </summary>
        Public Enum DmsSign
            PlusMinus
            Prefix
            Suffix
        End Enum

        ''' <summary>
        ''' Grid coordinates bare or with their unit suffix (mE, mN).
        ''' </summary>
        Public Enum MetricSign
            None
            Suffix
        End Enum

        ''' <summary>
        ''' Formats <paramref name="angleRad"/> in <paramref name="fmt"/> with <paramref name="decimals"/>
        ''' decimals and the hemisphere shown as <paramref name="sign"/> asks.
        ''' </summary>
        ''' <param name="isLat">True for a latitude (N/S), False for a longitude (E/W)</param>
        Public Function FormatDMS(ByVal angleRad As Double, ByVal fmt As DmsFormat, ByVal sign As DmsSign, ByVal decimals As Integer, Optional ByVal isLat As Boolean = False) As String
            Dim hem As String
            If isLat Then
                If angleRad < 0 Then hem = "S" Else hem = "N"
            Else
                If angleRad < 0 Then hem = "W" Else hem = "E"
            End If
            ' The magnitude is formatted without a letter; the sign style then adds the hemisphere.
            Dim text As String = GeoLibrary.FormatFunctions.FormatDMS(Math.Abs(angleRad), fmt, decimals, isLat, False)
            Select Case sign
                Case DmsSign.Prefix
                    Return hem & text
                Case DmsSign.Suffix
                    Return text & hem
                Case Else
                    If angleRad < 0 Then Return "-" & text
                    Return text
            End Select
        End Function

        ''' <summary>
        ''' Fills <paramref name="names"/> with the captions of the angle formats, in DmsFormat order.
        ''' </summary>
        Public Sub ListDmsFormats(ByRef names() As String)
            names = {"dd:mm:ss", "dd:mm", "dd", "dd°mm'ss""", "dd°mm'", "dd°", "Radians"}
        End Sub
    End Module
End Namespace
