' Shared enums and data-only structures used by the planner. They cover colour, flag and mark
' shape choices, and decimal and sign options for exporting distances, angles and KPs. They also
' hold drawing geometry for KP flags and point marks, display settings for KPs and routes, and an
' X/Y extent. No code here fills or checks them, so it is up to the code that sets a DataRange to
' keep RangeX and RangeY in line with the min and max values.
Option Explicit On 
Option Strict On
Imports System
Imports jaktools
Public Enum ColorNames
    Black
    Blue
    Green
    Red
    Yellow
    Magenta
    Orange
    Cyan
End Enum
Public Enum FlagType
    Diamond
    Ellipse
    Square
End Enum
Public Structure ExportFormats
    Dim MetricDecimals As Int32
    Dim AngleDecimals As Int32
    Dim KPDecimals As Int32
    Dim KPInterval As Int32
    Dim MetricFormat As Formattings.MetricSign
    Dim AngleFormat As Formattings.DmsFormat
    Dim AngleSign As Formattings.DmsSign
End Structure
Public Structure KPFlag
    ''' <summary>
    ''' Seven precomputed points for one KP flag: where its label goes, two base points and four
    ''' outline corners, plus headings for the label and the flag.
    ''' </summary>
    Dim LabelPoint, BasePoint1, BasePoint2, ShapePoint1, ShapePoint2, ShapePoint3 _
    , ShapePoint4 As Point3D
    Dim LabelHeading, FlagHeading As Double
    Dim LabelString As String
End Structure
Public Enum MarkType
    Circle
    Square
    Triangle
End Enum
Public Structure PointMark
    ''' <summary>
    ''' Nine outline points and a label point for one mark, tied to the route point it marks through
    ''' BasePoint.
    ''' </summary>
    Dim LabelPoint, P1, P2, P3, P4, P5, P6, P7, P8, P9 As Point3D
    Dim BasePoint As RoutePointInfo
    Dim MarkHeading As Double
    Dim LabelString As String
End Structure
Public Structure KPprop
    Dim Interval As Int32
    Dim Offset, FontSize, ShapeWidth, ShapeHeight, Rotation As Double
    Dim FontName As String
    Dim ShapeType As FlagType
    Dim Color As ColorNames
    Dim Side As Boolean
    Dim Decimals As Int32
End Structure
Public Structure RTEprop
    Dim FontName As String
    Dim FontSize, ShapeSize As Double
    Dim IsShapeAlign, IsInfoEnable, IsRouteEnable, IsCenterEnable As Boolean
    Dim InfoGdec, InfoEdec As Int32
    Dim InfoEformat As Formattings.DmsFormat
    Dim InfoEsign As Formattings.DmsSign
    Dim ShapeType As MarkType
    Dim RteColor, TPColor As ColorNames
End Structure
Public Structure DataRange
    Dim Xmax, Xmin As Double
    Dim Ymax, Ymin As Double
    Dim RangeX, RangeY As Double
End Structure
