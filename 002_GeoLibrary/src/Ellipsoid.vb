'----------------------------------------------------------------------------
'*****************************ELLIPSOID****************************************
'----------------------------------------------------------------------------
Public Class Ellipsoid
    ''' <summary>
    ''' Fields are set only by the constructors and exposed read-only, so an instance never changes
    ''' after construction.
    ''' </summary>
    Private EName As String
    Private ESemiMayorAxis As Double
    Private EInvFlattening As Double
    Private EID As Integer
    Private EUnits As String
    ''' <summary>
    ''' The default is the WGS 84 ellipsoid, with flattening 1/298.257223563, about 0.0033528.
    ''' </summary>
    Public Sub New()
        EID = 7030
        EInvFlattening = 298.257223563
        EName = "WGS 84"
        ESemiMayorAxis = 6378137
        EUnits = "metre"

    End Sub
    ''' <summary>
    ''' The unit is always metre here, so SemiMayorAxis must be given in metres.
    ''' </summary>
    Public Sub New(ByVal ID As Integer, ByVal Name As String, ByVal SemiMayorAxis As Double, ByVal InverseFlattening As Double)
        EID = ID
        EInvFlattening = InverseFlattening
        EName = Name
        ESemiMayorAxis = SemiMayorAxis
        EUnits = "metre"
    End Sub
    Public ReadOnly Property Name() As String
        Get
            Return EName
        End Get
    End Property
    Public ReadOnly Property ID() As Integer
        Get
            Return EID
        End Get
    End Property
    Public ReadOnly Property SemiMayorAxis() As Double
        Get
            Return ESemiMayorAxis
        End Get
    End Property
    Public ReadOnly Property InvFlattening() As Double
        Get
            Return EInvFlattening
        End Get
    End Property
    Public ReadOnly Property Unit() As String
        Get
            Return EUnits
        End Get
    End Property
End Class
