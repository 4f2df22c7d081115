' Stand-in for Microsoft.VisualBasic.PowerPacks (not to be had here): the ShapeContainer and the
' LineShape that Route Planner's main form puts on its drawing panel. The container is a hidden
' control that draws its shapes on its parent's Paint event, after the parent's background, so the
' parent keeps its picture and gets all its own mouse events.

''' <summary>
''' Holds the shapes and draws them on the parent control. It is never shown itself.
''' </summary>
Public Class ShapeContainer
    Inherits Control

    Private MyShapes As New ShapeCollection(Me)
    Private Host As Control

    Public Sub New()
        Visible = False
    End Sub

    Public ReadOnly Property Shapes() As ShapeCollection
        Get
            Return MyShapes
        End Get
    End Property

    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        If Host IsNot Nothing Then RemoveHandler Host.Paint, AddressOf Host_Paint
        Host = Parent
        If Host IsNot Nothing Then AddHandler Host.Paint, AddressOf Host_Paint
        MyBase.OnParentChanged(e)
    End Sub

    Private Sub Host_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        For Each item As Shape In MyShapes
            If item.Visible Then item.Draw(e.Graphics, Left, Top)
        Next
    End Sub

    ''' <summary>
    ''' Repaints the part of the parent that a shape covers (given in container coordinates).
    ''' </summary>
    Friend Sub InvalidateArea(ByVal area As Rectangle)
        If Host Is Nothing Then Exit Sub
        area.Offset(Left, Top)
        area.Inflate(2, 2)
        Host.Invalidate(area)
    End Sub
End Class

Public Class ShapeCollection
    Inherits List(Of Shape)

    Private Owner As ShapeContainer

    Friend Sub New(ByVal container As ShapeContainer)
        Owner = container
    End Sub

    Public Overloads Sub AddRange(ByVal items As Shape())
        For Each item As Shape In items
            item.Container = Owner
            Add(item)
        Next
    End Sub
End Class

''' <summary>
''' A shape drawn by its container.
''' </summary>
Public MustInherit Class Shape
    Private MyVisible As Boolean = True
    Friend Container As ShapeContainer

    Public Property Name As String
    Public Property Enabled As Boolean = True

    Public Property Visible() As Boolean
        Get
            Return MyVisible
        End Get
        Set(ByVal value As Boolean)
            If value = MyVisible Then Exit Property
            MyVisible = value
            Invalidate()
        End Set
    End Property

    Friend MustOverride Sub Draw(ByVal g As Graphics, ByVal dx As Integer, ByVal dy As Integer)
    Friend MustOverride Function Bounds() As Rectangle

    Protected Sub Invalidate()
        If Container IsNot Nothing Then Container.InvalidateArea(Bounds())
    End Sub
End Class
