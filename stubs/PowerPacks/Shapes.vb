' Stand-in for Microsoft.VisualBasic.PowerPacks (the real library can't be had): a ShapeContainer is a control
' that paints the shapes put into it; a LineShape is a line from (X1, Y1) to (X2, Y2), BorderWidth pixels wide,
' in the container's coordinates.
Namespace Global.Microsoft.VisualBasic.PowerPacks

    Public MustInherit Class Shape
        Public Property Name As String = ""
        Public Property BorderWidth As Integer = 1

        Friend MustOverride Sub Dibujar(ByVal g As Graphics)
    End Class

    Public Class LineShape
        Inherits Shape

        Public Property X1 As Integer
        Public Property Y1 As Integer
        Public Property X2 As Integer
        Public Property Y2 As Integer

        Friend Overrides Sub Dibujar(ByVal g As Graphics)
            Using lapiz As New Pen(Color.Black, BorderWidth)
                g.DrawLine(lapiz, X1, Y1, X2, Y2)
            End Using
        End Sub
    End Class

    Public Class ShapeContainer
        Inherits Control

        Public ReadOnly Property Shapes As New List(Of Shape)

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each s As Shape In Shapes
                s.Dibujar(e.Graphics)
            Next
        End Sub
    End Class

End Namespace
