Imports System.Math
''' <summary>
''' Value type holding its PointD fields as independent copies.
''' </summary>
Public Structure Segment
    Public StartTP As PointD
    Public EndTP As PointD
    Public CenterPoint As PointD
    Public Ipoint As PointD
    Public isLine As Boolean
    Public Radious As Double
    Public Bend As Boolean
    Public Length As Double

End Structure
