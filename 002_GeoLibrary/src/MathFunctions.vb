''' <summary>
''' Angle conversions and the angle text formats that FormatFunctions parses and writes.
''' </summary>
Public Module MathFunctions
    ''' <summary>
    ''' Angle formats, in the order of the format lists: dd:mm:ss, dd:mm, dd, dd°mm'ss", dd°mm', dd°, rad.
    ''' </summary>
    Public Enum DMSformats
        DDDMMSS
        DDDMM
        DDD
        DDDMMSS_LONG
        DDDMM_LONG
        DDD_UNIT
        RAD
    End Enum

    Public Function DegRad(ByVal angledeg As Double) As Double
        Return angledeg * Math.PI / 180
    End Function

    Public Function RadDeg(ByVal anglerad As Double) As Double
        Return anglerad * 180 / Math.PI
    End Function
End Module
