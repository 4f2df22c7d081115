' Part of the Microsoft.VisualBasic.PowerPacks stand-in (see ShapeContainer.vb).

''' <summary>
''' A straight line from (X1, Y1) to (X2, Y2) in its container's coordinates, drawn black, one pixel
''' wide. It takes no mouse input: the parent under it gets every mouse event, so the mouse events
''' below are never raised (a handler that serves both the parent's and the line's events runs once
''' for each mouse event, as it would if the line had taken it).
''' </summary>
Public Class LineShape
    Inherits Shape

    Private P1 As Point
    Private P2 As Point

    Public Event MouseDown As MouseEventHandler
    Public Event MouseUp As MouseEventHandler
    Public Event MouseWheel As MouseEventHandler

    Public Property X1() As Integer
        Get
            Return P1.X
        End Get
        Set(ByVal value As Integer)
            StartPoint = New Point(value, P1.Y)
        End Set
    End Property

    Public Property Y1() As Integer
        Get
            Return P1.Y
        End Get
        Set(ByVal value As Integer)
            StartPoint = New Point(P1.X, value)
        End Set
    End Property

    Public Property X2() As Integer
        Get
            Return P2.X
        End Get
        Set(ByVal value As Integer)
            EndPoint = New Point(value, P2.Y)
        End Set
    End Property

    Public Property Y2() As Integer
        Get
            Return P2.Y
        End Get
        Set(ByVal value As Integer)
            EndPoint = New Point(P2.X, value)
        End Set
    End Property

    Public Property StartPoint() As Point
        Get
            Return P1
        End Get
        Set(ByVal value As Point)
            If Visible Then Invalidate()
            P1 = value
            If Visible Then Invalidate()
        End Set
    End Property

    Public Property EndPoint() As Point
        Get
            Return P2
        End Get
        Set(ByVal value As Point)
            If Visible Then Invalidate()
            P2 = value
            If Visible Then Invalidate()
        End Set
    End Property

    Friend Overrides Sub Draw(ByVal g As Graphics, ByVal dx As Integer, ByVal dy As Integer)
        g.DrawLine(Pens.Black, P1.X + dx, P1.Y + dy, P2.X + dx, P2.Y + dy)
    End Sub

    Friend Overrides Function Bounds() As Rectangle
        Return Rectangle.FromLTRB(Math.Min(P1.X, P2.X), Math.Min(P1.Y, P2.Y), Math.Max(P1.X, P2.X) + 1, Math.Max(P1.Y, P2.Y) + 1)
    End Function
End Class
