''' <summary>
''' Plain value types with no logic: a settings record of two strings and seven doubles, which start
''' as Nothing and 0.
''' </summary>
Public Structure prjParam
    Dim proj As String
    Dim ellps As String
    Dim lat0 As Double
    Dim lat1 As Double
    Dim lat2 As Double
    Dim lon0 As Double
    Dim k0 As Double
    Dim x0 As Double
    Dim y0 As Double
End Structure
''' <summary>
''' Pairs an ID string with a name; both are Nothing until assigned.
''' </summary>
Public Structure projElem
    Dim ID As String
    Dim Name As String
End Structure
