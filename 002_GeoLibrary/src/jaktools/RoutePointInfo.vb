Namespace Global.jaktools
''' <summary>
''' Struktura zawierajaca dane fizyczne punktu trasy
''' </summary>
Public Structure RoutePointInfo
    ''' <summary>
    ''' Dim in a Structure means Public, and assigning a RoutePointInfo copies all nine fields, so
    ''' changing a copy leaves the original unchanged.
    ''' </summary>
    Dim X As Double 'współrzędna pozioma
    Dim Y As Double 'współrzędna pionowa
    Dim FKP As Double ' numer kilometr przod
    Dim RKP As Double ' numer kilometr wstecz
    Dim Hdg As Double ' kierunek stycznej
    Dim Lat As Double ' szerokosc geograficzna
    Dim Lon As Double ' dlugosc geograficzna
    Dim EllFKP As Double ' numer kilometra elipsoidalny przod
    Dim EllRKP As Double ' numer kilometra elipsoidalny wstecz
End Structure
End Namespace
