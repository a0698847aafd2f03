' Stores a polygon as an ordered point list and derives its signed area, its centroid and whether
' a point lies inside it, plus a segment crossing test that records the meeting point. Sx and Sy
' divide by the area that Area caches, so Area must run first. Area and the centroid sum only
' consecutive pairs, so the list must end by repeating its first point, which the list constructor
' arranges.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.ComponentModel

Friend Class cPolygon
    Implements IDisposable

    ''' <summary>
    ''' Angle sums are near plus or minus two pi inside and near zero outside, so any total above
    ''' this counts as inside.
    ''' </summary>
    Private Const DBL_Constant As Double = 0.000000000001

    ''' <summary>
    ''' Public and directly editable; Area, Sx and Sy expect its last point to equal its first.
    ''' </summary>
    Public PointList As List(Of PointF) = New List(Of PointF)
    Private _Area As Double = 0
    Private _Intersect_X As Single = 0
    Private _Intersect_Y As Single = 0

    Private _IntersectPoint As PointF = PointF.Empty

    Private _Polygon_Komplex As Boolean
    Private _AreaNegativ As Boolean
    Private _AreaPositiv As Boolean
    Public ReadOnly Property IntersectPoint As PointF
        Get
            _IntersectPoint.X = _Intersect_X
            _IntersectPoint.Y = _Intersect_Y
            Return _IntersectPoint
        End Get
    End Property
    Public ReadOnly Property IsAreaNegativ As Boolean
        Get
            Return _AreaNegativ
        End Get
    End Property
    Public Property PolygonKomplex As Boolean
        Get
            Return _Polygon_Komplex
        End Get
        Set(value As Boolean)
            _Polygon_Komplex = value
        End Set
    End Property
    Public Property Intersect_Y As Single
        Get
            Return _Intersect_Y
        End Get
        Set(value As Single)
            _Intersect_Y = value
        End Set
    End Property
    Public Property Intersect_X As Single
        Get
            Return _Intersect_X
        End Get
        Set(value As Single)
            _Intersect_X = value
        End Set
    End Property
    ''' <summary>
    ''' Default property, so p(i) returns the i-th stored point.
    ''' </summary>
    Default Public ReadOnly Property Konturpunkt(ByVal index As Integer) As PointF
        Get
            Return PointList.Item(index)
        End Get
    End Property
    ''' <summary>
    ''' Only empties the list; the cached area and the sign flags keep their values until Area runs
    ''' again.
    ''' </summary>
    Public Sub Clear()
        PointList.Clear()
    End Sub

    Public ReadOnly Property isAreaPositiv As Boolean
        Get
            Return _AreaPositiv
        End Get
    End Property
    Sub AddItem(ByVal x As Double, ByVal y As Double)
        ' Converting to Point rounds both values to whole numbers (2.5 to 2, 3.7 to 4) before the
        ' value is widened to PointF.
        PointList.Add(New Point(x, y))
    End Sub
    Sub AddItem(ByVal p As PointF)
        PointList.Add(p)
    End Sub
    Sub AddItem(ByVal p As Point)
        PointList.Add(p)
    End Sub
    Function Area() As Double

        Dim C As Double
        Dim X_Y As Double = 0

        PointList.TrimExcess()
        C = 0
        ' Shoelace sum with no wrap back to the first point; the closed unit square
        ' (0,0),(1,0),(1,1),(0,1),(0,0) gives terms 0,1,1,0, so the area is 1.
        For A = 0 To PointList.Count - 2
            X_Y = ((PointList(A).X * PointList(A + 1).Y) - (PointList(A + 1).X * PointList(A).Y))
            C = C + X_Y
        Next
        _Area = C / 2
        ' When Area is called on its own, a zero area leaves both flags False.
        _AreaNegativ = (_Area < 0)
        _AreaPositiv = (_Area > 0)
        Area = _Area
    End Function

    Function Sy() As Double

        Dim C As Double
        Dim X_Y As Double = 0
        Sy = 0
        C = 0
        For A = 0 To PointList.Count - 2
            X_Y = ((PointList(A).X * PointList(A + 1).Y) - (PointList(A + 1).X * PointList(A).Y))
            C = C + X_Y * (PointList(A).Y + PointList(A + 1).Y)
        Next
        ' Sum of each cross term times its y-pair sum, divided by six times the area; the unit
        ' square gives 3/6/1 = 0.5.
        Sy = C / 6 / _Area
    End Function

    Function Sx() As Double
        Dim C As Double
        Dim X_Y As Double = 0
        Sx = 0
        C = 0
        For A = 0 To PointList.Count - 2
            X_Y = ((PointList(A).X * PointList(A + 1).Y) - (PointList(A + 1).X * PointList(A).Y))
            C = C + X_Y * (PointList(A).X + PointList(A + 1).X)
        Next
        Sx = C / 6 / _Area
    End Function
    Sub New()
        Clear()
    End Sub
    Sub New(ByVal PointList As List(Of PointF))
        Dim areaValue As Double
        Clear()
        ' The points are copied in reverse, so Area's sign is the opposite of what the input order
        ' would give.
        For i = PointList.Count - 1 To 0 Step -1
            AddItem(PointList(i))
        Next
        If PointList.Count > 0 Then
            ' The input's last point is the first one stored, so repeating it closes the outline;
            ' empty input adds nothing.
            AddItem(PointList(PointList.Count - 1))
        End If
        areaValue = Area()
        ' A zero area falls into Else and is marked negative, unlike a bare call to Area.
        If areaValue > 0 Then
            _AreaPositiv = True
            _AreaNegativ = False
        Else
            _AreaPositiv = False
            _AreaNegativ = True
        End If
    End Sub


    Public ReadOnly Property PunktInnerhalbPolygon(ByVal Testpunkt As PointF) As Boolean
        Get
            Return IsPointInsidePolygon(Testpunkt.X, Testpunkt.Y)
        End Get
    End Property

    Public ReadOnly Property IsPointInsidePolygon(ByVal X As Double, ByVal Y As Double) As Boolean
        Get
            ' An empty list throws here; the catch swallows it and the Get ends without Return,
            ' which yields False.
            Try
                Dim Txy As Double
                ' Handles the closing edge first; on a closed list its two ends coincide, which
                ' gives an angle of zero.
                Txy = GetAngle(PointList.Item(PointList.Count - 1).X, PointList.Item(PointList.Count - 1).Y, X, Y, PointList.Item(0).X, PointList.Item(0).Y)
                For i = 0 To PointList.Count - 2
                    Txy += GetAngle(PointList.Item(i).X, PointList.Item(i).Y, X, Y, PointList.Item(i + 1).X, PointList.Item(i + 1).Y)
                Next
                Return (System.Math.Abs(Txy) > DBL_Constant)
            Catch ex As Exception

            End Try
        End Get
    End Property

    '-----------------------------------------------
    Private Shared Function GetAngle(ByVal Ax As Double, ByVal Ay As Double, ByVal Bx As Double, ByVal By As Double, ByVal Cx As Double, ByVal Cy As Double) As Double
        Dim sp As Double
        Dim KL As Double

        ' Signed angle at B from BA to BC; A=(1,0), B=(0,0), C=(0,1) gives dot 0 and cross 1, so
        ' pi/2.
        sp = Skalarprodukt(Ax, Ay, Bx, By, Cx, Cy)
        KL = KreuzProduktLaenge(Ax, Ay, Bx, By, Cx, Cy)
        Return System.Math.Atan2(KL, sp)
    End Function

    Private Shared Function AngleBetween_2_Points(ByVal Start As Point, ByVal Ziel As Point) As Single
        ' Ziel is a ByVal structure, so the caller's point stays unchanged; (0,0) to (0,5) gives
        ' 90 degrees.
        Ziel.X -= Start.X
        Ziel.Y -= Start.Y
        Dim Winkel As Single = CSng(System.Math.Atan2(Ziel.Y, Ziel.X) / (System.Math.PI / 180.0))
        Return Winkel
    End Function

    Private Shared Function Skalarprodukt(ByVal Ax As Double, ByVal Ay As Double, ByVal Bx As Double, ByVal By As Double, ByVal Cx As Double, ByVal Cy As Double) As Double
        Skalarprodukt = 0
        Dim dx1 As Double = 0
        Dim dy1 As Double = 0
        Dim dx2 As Double = 0
        Dim dy2 As Double = 0

        dx1 = Ax - Bx
        dy1 = Ay - By
        dx2 = Cx - Bx
        dy2 = Cy - By
        Skalarprodukt = (dx1 * dx2 + dy1 * dy2)
    End Function
    Private Shared Function KreuzProduktLaenge(ByVal Ax As Double, ByVal Ay As Double, ByVal Bx As Double, ByVal By As Double, ByVal Cx As Double, ByVal Cy As Double) As Double
        Return (Ax - Bx) * (Cy - By) - (Ay - By) * (Cx - Bx)
    End Function

    Private Function atan2d(ByVal dx As Double, ByVal dy As Double) As Double
        Return System.Math.Atan2(dx, dy / System.Math.Atan(1))
    End Function


#Region "IDisposable Support"
    Private disposedValue As Boolean = False ' So ermitteln Sie überflüssige Aufrufe

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' After the first call the list is empty and the area is zero; later calls change nothing.
        If Not Me.disposedValue Then
            If disposing Then

            End If
            PointList.Clear()
            PointList.TrimExcess()
            _Area = 0
        End If
        Me.disposedValue = True
    End Sub

#End Region

    Public Function TestIntersectLines(P0 As Point, P1 As Point, P2 As Point, P3 As Point) As Boolean
        Dim s1_x As Single
        Dim s1_y As Single
        Dim s2_x As Single
        Dim s2_y As Single

        s1_x = P1.X - P0.X
        s1_y = P1.Y - P0.Y
        s2_x = P3.X - P2.X
        s2_y = P3.Y - P2.Y

        ' A zero determinant means the segments are parallel or collinear, which is reported as no
        ' crossing.
        If s2_x * s1_y - s2_y * s1_x = 0 Then
            Return False ' No collision
        End If

        Dim s As Single
        Dim t As Single
        ' s runs along P2-P3 and t along P0-P1; (0,0)-(2,2) against (0,2)-(2,0) gives determinant
        ' 8 and s = t = 0.5.
        s = (s1_x * (P2.Y - P0.Y) + s1_y * (P0.X - P2.X)) / (s2_x * s1_y - s2_y * s1_x)
        t = (s2_x * (P0.Y - P2.Y) + s2_y * (P2.X - P0.X)) / (s2_y * s1_x - s2_x * s1_y)

        ' Endpoints count as touching; the stored point is P0 + t*s1, which is (1,1) in that
        ' example.
        If (s >= 0 And s <= 1 And t >= 0 And t <= 1) Then
            ' Collision detected
            _Intersect_X = P0.X + (t * s1_x)
            _Intersect_Y = P0.Y + (t * s1_y)
            PolygonKomplex = True
            Return True
        End If

        Return False ' No collision
    End Function
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Fügen Sie Bereinigungscode in "Dispose(disposing As Boolean)" ein.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
