Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Friend Class PolygonHelper


    Public Sub New()

    End Sub
    ''' <summary>
    ''' Returns the vector from p1 to p2, not a scalar distance.
    ''' </summary>
    Public Shared Function DistanzOf2PointsF(ByVal p1 As PointF, ByVal p2 As PointF) As PointF
        Dim p3 As New PointF
        p3.X = p2.X - p1.X
        p3.Y = p2.Y - p1.Y
        Return p3
    End Function

    Public Shared Function DistanzOf2Points(ByVal p1 As Point, ByVal p2 As Point) As Point
        Return New Point(p2.X - p1.X, p2.Y - p1.Y)
    End Function

    Public Shared Function Kreuzung(ByVal p1 As PointF, ByVal p2 As PointF) As Double
        Return p1.X * p2.Y - p2.X * p1.Y
    End Function

    'Ermitteln, ob Punkt pk von der Strecke pi -> pj links (negativ) oder rechts (positiv) liegt 
    Public Shared Function Direction(ByVal pi As PointF, ByVal pj As PointF, ByVal pk As PointF) As Double
        ' Zero means pk lies on the line through pi and pj. Example: pi (0,0), pj (1,0), pk
        ' (0,1) gives -1.
        Return Kreuzung(DistanzOf2PointsF(pi, pk), DistanzOf2PointsF(pi, pj))
    End Function


    'Ermitteln, ob zwei Streckem(l1p1-l1p2) und (l2p1-l2p2) einander schneiden
    Public Shared Function Schneiden(ByVal l1p1 As PointF, ByVal l1p2 As PointF, ByVal l2p1 As PointF, ByVal l2p2 As PointF) As Boolean

        ' Strict comparisons: a segment ending on the other, or collinear overlap, returns
        ' False, unlike TestIntersectLines which counts endpoints.
        Dim d1 As Double = Direction(l2p1, l2p2, l1p1)
        Dim d2 As Double = Direction(l2p1, l2p2, l1p2)
        Dim d3 As Double = Direction(l1p1, l1p2, l2p1)
        Dim d4 As Double = Direction(l1p1, l1p2, l2p2)

        'Beide Punkte einer Linie auf verschiedenen Seiten der anderen Linie=Linien geschnitten
        If ((d1 > 0 And d2 < 0) Or (d1 < 0 And d2 > 0)) And
           ((d3 > 0 And d4 < 0) Or (d3 < 0 And d4 > 0)) Then
            Return True
        End If

        Return False
    End Function

End Class
