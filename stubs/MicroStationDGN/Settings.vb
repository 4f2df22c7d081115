' Stand-in for MicroStationDGN's active settings, text style and point (see Application.vb).

Public Structure Point3d
    Public X As Double
    Public Y As Double
    Public Z As Double
End Structure

Public Enum MsdAngleMode
    msdAngleModeConventional
End Enum

Public Enum MsdAngleFormat
    msdFormatRadians
End Enum

Public Enum MsdTextJustification
    msdTextJustificationLeftCenter
    msdTextJustificationCenterCenter
End Enum

''' <summary>
''' The active settings that the placed elements take. Angle is the text angle, in the unit that
''' AngleFormat names.
''' </summary>
Public Class Settings
    Public Property Level As Level
    Public Property Color As Integer
    Public Property LineWeight As Integer
    Public Property LineStyle As LineStyle
    Public Property AngleMode As MsdAngleMode
    Public Property AngleFormat As MsdAngleFormat
    Public Property Angle As Double
    Public ReadOnly Property TextStyle As New TextStyle
End Class

Public Class TextStyle
    Public Property Color As Integer
    Public Property Font As Font
    Public Property Height As Double
    Public Property Width As Double
    Public Property Justification As MsdTextJustification
    Public Property NodeJustification As MsdTextJustification
End Class
