Namespace Zoom

    ''' <summary>
    ''' A 4×4 homogeneous transformation. Every operation is prepended, as with GDI+ matrices:
    ''' the operation called last acts on the point first. Angles are in degrees.
    ''' </summary>
    Public Class Transformation

        ''' <summary>
        ''' The matrix starts as the identity, so a new instance leaves points unchanged until an
        ''' operation is added.
        ''' </summary>
        Private _M As Double(,) = Identity()

        ''' <summary>
        ''' Each call builds a fresh array, so Move can write into its copy without touching _M.
        ''' </summary>
        Private Shared Function Identity() As Double(,)
            Return New Double(,) {{1, 0, 0, 0}, {0, 1, 0, 0}, {0, 0, 1, 0}, {0, 0, 0, 1}}
        End Function

        ''' <summary>
        ''' The new matrix is _M × op, so op acts on the point before everything already in _M. For
        ''' example, Move(10, 0) followed by RotZ(90) first turns (1, 0) into (0, 1) and then moves
        ''' it to (10, 1).
        ''' </summary>
        Private Sub Prepend(op As Double(,))
            Dim r(3, 3) As Double
            For i As Integer = 0 To 3
                For j As Integer = 0 To 3
                    For k As Integer = 0 To 3
                        ' A new VB array starts at zero, so += builds each row-times-column sum.
                        r(i, j) += _M(i, k) * op(k, j)
                    Next
                Next
            Next
            ' _M is replaced only after the loops, because every entry of r still reads the old
            ' _M.
            _M = r
        End Sub

        Public Sub Move(dx As Double, dy As Double)
            Move(dx, dy, 0)
        End Sub

        ''' <summary>
        ''' The offsets sit in the last column, so they are added once per point with w taken as 1.
        ''' </summary>
        Public Sub Move(dx As Double, dy As Double, dz As Double)
            Dim op As Double(,) = Identity()
            op(0, 3) = dx
            op(1, 3) = dy
            op(2, 3) = dz
            Prepend(op)
        End Sub

        Public Sub RotX(angle As Double)
            Dim c As Double = System.Math.Cos(angle * System.Math.PI / 180)
            Dim s As Double = System.Math.Sin(angle * System.Math.PI / 180)
            ' At 90 degrees, Cos gives about 6E-17 rather than exactly 0, so results carry tiny
            ' rounding residues.
            Prepend(New Double(,) {{1, 0, 0, 0}, {0, c, -s, 0}, {0, s, c, 0}, {0, 0, 0, 1}})
        End Sub

        Public Sub RotY(angle As Double)
            Dim c As Double = System.Math.Cos(angle * System.Math.PI / 180)
            Dim s As Double = System.Math.Sin(angle * System.Math.PI / 180)
            Prepend(New Double(,) {{c, 0, s, 0}, {0, 1, 0, 0}, {-s, 0, c, 0}, {0, 0, 0, 1}})
        End Sub

        Public Sub RotZ(angle As Double)
            Dim c As Double = System.Math.Cos(angle * System.Math.PI / 180)
            Dim s As Double = System.Math.Sin(angle * System.Math.PI / 180)
            ' A positive angle turns X toward Y: (1, 0, 0) at 90 degrees becomes about (0, 1, 0).
            Prepend(New Double(,) {{c, -s, 0, 0}, {s, c, 0, 0}, {0, 0, 1, 0}, {0, 0, 0, 1}})
        End Sub

        ''' <summary>Scales each axis, e.g. (1, -1, 1) mirrors at the X axis.</summary>
        Public Sub Mirror(sx As Double, sy As Double, sz As Double)
            ' A negative factor mirrors that axis, and a zero factor collapses it.
            Prepend(New Double(,) {{sx, 0, 0, 0}, {0, sy, 0, 0}, {0, 0, sz, 0}, {0, 0, 0, 1}})
        End Sub

        Public Sub SetPoint(ByRef x As Double, ByRef y As Double, ByRef z As Double)
            ' The inputs are copied first because x is overwritten before y and z are computed
            ' from the original values. The fourth row is never used, so there is no perspective
            ' division.
            Dim px As Double = x, py As Double = y, pz As Double = z
            x = _M(0, 0) * px + _M(0, 1) * py + _M(0, 2) * pz + _M(0, 3)
            y = _M(1, 0) * px + _M(1, 1) * py + _M(1, 2) * pz + _M(1, 3)
            z = _M(2, 0) * px + _M(2, 1) * py + _M(2, 2) * pz + _M(2, 3)
        End Sub

        ''' <summary>
        ''' The point is taken with z = 0, the transformed z is dropped, and the coordinates are
        ''' narrowed to Single.
        ''' </summary>
        Public Sub SetPoint(p As PointF, ByRef result As PointF)
            Dim x As Double = p.X, y As Double = p.Y, z As Double = 0
            SetPoint(x, y, z)
            result = New PointF(CSng(x), CSng(y))
        End Sub

    End Class

End Namespace
