''' <summary>
''' Stand-in for the Visual Basic PowerPacks shapes, which are not on this machine: a container
''' that draws its lines and rectangles, with only the members the designer sets.
''' </summary>
Public Class ShapeContainer
    Inherits Control

    Public ReadOnly Property Shapes As New ShapeCollection

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        For Each Figura As Shape In Shapes
            Figura.Dibuja(e.Graphics)
        Next
    End Sub

End Class

Public Class ShapeCollection
    Inherits List(Of Shape)
End Class

Public MustInherit Class Shape

    Public Property BorderColor As Color = Color.Black
    Public Property BorderWidth As Integer = 1
    Public Property Cursor As Cursor
    Public Property Name As String

    Friend MustOverride Sub Dibuja(ByVal Grafico As Graphics)

End Class

Public Class LineShape
    Inherits Shape

    Public Property X1 As Integer
    Public Property X2 As Integer
    Public Property Y1 As Integer
    Public Property Y2 As Integer

    Friend Overrides Sub Dibuja(ByVal Grafico As Graphics)
        Using Pluma As New Pen(BorderColor, BorderWidth)
            Grafico.DrawLine(Pluma, X1, Y1, X2, Y2)
        End Using
    End Sub

End Class

Public Class RectangleShape
    Inherits Shape

    Public Property Location As Point
    Public Property Size As Size

    Friend Overrides Sub Dibuja(ByVal Grafico As Graphics)
        Using Pluma As New Pen(BorderColor, BorderWidth)
            Grafico.DrawRectangle(Pluma, New Rectangle(Location, Size))
        End Using
    End Sub

End Class
