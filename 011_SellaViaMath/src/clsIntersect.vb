' Describes a line as an anchor plus lambda times a direction, and a vector rescaled to length
' one. For a line built from two points, lambda 0 and 1 give back those points, and
' LambdaFromPoint reverses VPoint.
Imports Microsoft.VisualBasic

Friend Class StraightLine
    Public Anchor As Vector2D
    Public Direction As Vector2D
    Public Sub New(anchor As Vector2D, direction As Vector2D)
        Me.Anchor = anchor
        Me.Direction = direction
    End Sub

    Public Shared Function CreateFromPoints(
     ByVal point1 As Vector2D, ByVal point2 As Vector2D) As StraightLine
        Return New StraightLine(point1, point2 - point1)
    End Function
    Public Function VPoint(ByVal lambda As Double) As Vector2D
        Return (Anchor + (lambda * Direction))
    End Function
    Public Function LambdaFromPoint(ByVal point As Vector2D) As Double
        ' Solves with X unless the direction is vertical; anchor (0,0), direction (2,4) and point
        ' (1,2) give 0.5.
        If Direction.X <> 0 Then
            Return ((point.X - Anchor.X) / Direction.X)
        Else
            Return ((point.Y - Anchor.Y) / Direction.Y)
        End If
    End Function
    Public Function Distance(ByVal point As Vector2D) As Double
        Return System.Math.Abs(CType(Direction.Normal, Vector2D) * (point - Anchor))
    End Function
    Public Sub Translate(delta As Vector2D)
        Anchor = Anchor + delta
    End Sub

End Class
<Serializable()> _
Public Class UnitVector2D
    Inherits Vector2D
    Public Sub New(v As Vector2D)
        MyBase.New
        ' Dividing by the length gives the result length one, so (3,4) becomes (0.6,0.8).
        Dim scale As Double = v.Abs
        X = v.X / scale
        Y = v.Y / scale
    End Sub
    Public Sub New(x As Double, y As Double)
        Dim scale As Double = System.Math.Sqrt(x * x + y * y)
        Me.X = x / scale
        Me.Y = y / scale
    End Sub
End Class
