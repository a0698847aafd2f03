' Circle given by center and radius, with a signed distance to the rim, tests for lying in the
' disc or on the rim, and moving it by a vector.
Imports Microsoft.VisualBasic

Friend Class Circle
    Public Center As Vector2D
    Public Radius As Double
    Public Sub New(center As Vector2D, radius As Double)
        Me.Center = center
        Me.Radius = radius
    End Sub
    Public Function Distance(ByVal point As Vector2D) As Double
        ' The result is negative inside, zero on the rim and positive outside; with radius 2, a
        ' point 1 away from the center gives -1.
        Return (point - Center).Abs - Radius
    End Function
    Public Function IsPointOnObject(point As Vector2D) As Boolean
        Return (point - Center).Abs <= Radius
    End Function
    Public Sub Translate(delta As Vector2D)
        Center = Center + delta
    End Sub
    Public Function IsPointOnLine(point As Vector2D) As Boolean
        Return System.Math.Abs((point - Center).Abs - Radius) < 0.000000001
    End Function
End Class
