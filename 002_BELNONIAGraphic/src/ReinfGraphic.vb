' Draws the cross-section outline of one stirrup or bar form as a polygon and places two anchor
' points for its label. SetValue derives the bar diameter and bend radii from the Stirrup data and
' stores the base point and size. It then dispatches on the stirrup form to one private method.
' Each of those methods starts the outline with NewPoint and continues with relative NewPointDelta
' steps and CreateCurve corners. The path runs along one edge of the bar and comes back along the
' other, so the band is _ds wide, and the method ends by setting both anchors. Callers read the
' anchors back through the two read-only properties once SetValue has run.
Imports SellaVia.ViewGraphic
Imports SellaVia.Common
Imports SellaVia.Measurement
Imports SellaVia.Measurement.EnumCollection
Imports SellaVia.Windows

<Serializable()> _
Public Class ReinfGraphic : Inherits vp_Polygon


#Region " Private member "
    ''' <summary>
    ''' The label anchors are created once in the constructor and overwritten by every shape method.
    ''' When SetValue draws nothing, they keep their earlier values.
    ''' </summary>
    Private _PosAnchorPoint As vp_Point
    Private _PosAnchorPoint1 As vp_Point

    ''' <summary>
    ''' This count is passed as the last argument of every CreateCurve call, and SetValue fixes it
    ''' at 5.
    ''' </summary>
    Private _nRad As Integer
    ''' <summary>
    ''' The bar diameter in mm, which is the width of every traced band and the step used to close
    ''' each outline.
    ''' </summary>
    Private _ds As Single

    Private _BasisPoint As vp_Point
    ''' <summary>
    ''' The outer and inner bend radii are 3·_ds and 2·_ds. They differ by exactly _ds, so the
    ''' paired arcs at a corner stay one bar width apart. For example, _ds = 10 gives 30 and 20.
    ''' Most anchors sit 4·_rbr_a (120 here) in from an end.
    ''' </summary>
    Private _rbr_a As Single
    Private _rbr_i As Single
    Private _Width As Single
    Private _Height As Single

#End Region

#Region " Constructor "
    Sub New()
        _PosAnchorPoint = New vp_Point
        _PosAnchorPoint1 = New vp_Point
    End Sub

#End Region

#Region " Properties "
    Public ReadOnly Property PosAnchorPoint() As vp_Point
        Get
            Return _PosAnchorPoint
        End Get
    End Property
    Public ReadOnly Property PosAnchorPoint1() As vp_Point
        Get
            Return _PosAnchorPoint1
        End Get
    End Property

#End Region

#Region " Public Method "
    ''' <summary>
    ''' stirrdat is read before the Nothing check, so it must always be set. When BasisPoint is
    ''' Nothing, no outline is traced and the anchors are left as they were. A form missing from the
    ''' Select also draws nothing.
    ''' </summary>
    Public Overridable Sub SetValue(ByVal BasisPoint As vp_Point, ByVal Width As Single, ByVal Height As Single, ByVal stirrdat As Project.Stirrup)
        _nRad = 5
        _ds = stirrdat.Diameter(Linear.mm)
        _rbr_i = 2 * _ds
        _rbr_a = 3 * _ds
        If Not BasisPoint Is Nothing Then
            _BasisPoint = BasisPoint
            _Height = Height
            _Width = Width
            ' The order of these Case lines does not follow the enum values.
            Select Case stirrdat.StirrupForm
                Case Interfaces.StirrupFormType.BarAboveDown
                    AboveDown()
                Case Interfaces.StirrupFormType.BarAbove
                    Above()
                Case Interfaces.StirrupFormType.BarDown
                    Down()
                Case Interfaces.StirrupFormType.BarLeft
                    Left()
                Case Interfaces.StirrupFormType.BarLeftAbove
                    LeftAbove()
                Case Interfaces.StirrupFormType.BarLeftDown
                    LeftDown()
                Case Interfaces.StirrupFormType.BarLeftRight
                    LeftRight()
                Case Interfaces.StirrupFormType.BarRight
                    Right()
                Case Interfaces.StirrupFormType.BarRightAbove
                    RightAbove()
                Case Interfaces.StirrupFormType.BarRightDown
                    RightDown()
                Case Interfaces.StirrupFormType.closed
                    drawClosed()
                Case Interfaces.StirrupFormType.openAbove
                    drawOpenAbove()
                Case Interfaces.StirrupFormType.openDown
                    drawOpenDown()
                Case Interfaces.StirrupFormType.openLeft
                    drawOpenLeft()
                Case Interfaces.StirrupFormType.openRight
                    drawOpenRight()
            End Select

        End If
    End Sub
#End Region

    ''' <summary>
    ''' Top bar only: a closed rectangle Width long and _ds high, hanging down from the top edge at
    ''' Y + Height. The first anchor lies on the lower edge Y, 4·_rbr_a in from the right. The
    ''' second anchor is at the top-left corner.
    ''' </summary>
    Private Sub Above()
        MyBase.NewPoint(_BasisPoint.X(), _BasisPoint.Y() + _Height)
        MyBase.NewPointDelta(_Width, 0)
        MyBase.NewPointDelta(0, -_ds)
        MyBase.NewPointDelta(-_Width, 0)


        _PosAnchorPoint.X = _BasisPoint.X + _Width - 4 * _rbr_a
        _PosAnchorPoint.Y = _BasisPoint.Y()
        _PosAnchorPoint.XDraw = 2
        _PosAnchorPoint.YDraw = 5

        _PosAnchorPoint1.X = _BasisPoint.X
        _PosAnchorPoint1.Y = _BasisPoint.Y + _Height
        _PosAnchorPoint1.XDraw = 2
        _PosAnchorPoint1.YDraw = -5


    End Sub
    ''' <summary>
    ''' Top and bottom bars joined by a single line down the left edge. After the top rectangle, the
    ''' path returns to its start and drops Height − _ds to Y + _ds. It then traces the bottom
    ''' rectangle and ends at (X + _ds, Y). Both anchors are at the top-left corner and differ only
    ''' in YDraw.
    ''' </summary>
    Private Sub AboveDown()
        MyBase.NewPoint(_BasisPoint.X(), _BasisPoint.Y() + _Height)
        MyBase.NewPointDelta(_Width, 0)
        MyBase.NewPointDelta(0, -_ds)
        MyBase.NewPointDelta(-_Width, 0)
        MyBase.NewPointDelta(0, _ds)
        MyBase.NewPointDelta(0, -_Height + _ds)
        MyBase.NewPointDelta(_Width, 0)
        MyBase.NewPointDelta(0, -_ds)
        MyBase.NewPointDelta(-_Width, 0)
        MyBase.NewPointDelta(_ds, 0)


        _PosAnchorPoint.X = _BasisPoint.X
        _PosAnchorPoint.Y = _BasisPoint.Y() + _Height
        _PosAnchorPoint.XDraw = 2
        _PosAnchorPoint.YDraw = -5

        _PosAnchorPoint1.X = _BasisPoint.X
        _PosAnchorPoint1.Y = _BasisPoint.Y() + _Height
        _PosAnchorPoint1.XDraw = 2
        _PosAnchorPoint1.YDraw = 5

    End Sub
    ''' <summary>
    ''' Bottom bar between Y and Y + _ds; the last step leaves the path one _ds right of its start.
    ''' </summary>
    Private Sub Down()
        MyBase.NewPoint(_BasisPoint.X(), _BasisPoint.Y + _ds)
        MyBase.NewPointDelta(_Width, 0)
        MyBase.NewPointDelta(0, -_ds)
        MyBase.NewPointDelta(-_Width, 0)
        MyBase.NewPointDelta(_ds, 0)


        _PosAnchorPoint.X = _BasisPoint.X + _Width - 4 * _rbr_a
        _PosAnchorPoint.Y = _BasisPoint.Y()
        _PosAnchorPoint.XDraw = 2
        _PosAnchorPoint.YDraw = 5

        _PosAnchorPoint1.X = _BasisPoint.X + 4 * _rbr_a
        _PosAnchorPoint1.Y = _BasisPoint.Y() + _Height
        _PosAnchorPoint1.XDraw = 2
        _PosAnchorPoint1.YDraw = 5

    End Sub
    ''' <summary>
    ''' L shape along the bottom and right edges, traced as the outer edge out and the inner edge
    ''' back. Each straight leg meeting a corner is shortened by _rbr_a. The sign of a CreateCurve
    ''' angle follows the turn: +90 for a counterclockwise turn in these coordinates (here +x then
    ''' +y) and −90 for the clockwise turn on the way back.
    ''' </summary>
    Private Sub RightDown()
        MyBase.NewPoint(_BasisPoint.X(), _BasisPoint.Y())
        MyBase.NewPointDelta(_Width - _rbr_a, 0)
        MyBase.CreateCurve(0, _rbr_a, 90, _nRad)
        MyBase.NewPointDelta(0, _Height - _rbr_a)
        MyBase.NewPointDelta(-_ds, 0)
        MyBase.NewPointDelta(0, -_Height + _rbr_a)
        MyBase.CreateCurve(-_rbr_i, 0, -90, _nRad)
        MyBase.NewPointDelta(-_Width + _rbr_a, 0)

        _PosAnchorPoint.X = _BasisPoint.X + _Width - 4 * _rbr_a
        _PosAnchorPoint.Y = _BasisPoint.Y()
        _PosAnchorPoint.XDraw = 2
        _PosAnchorPoint.YDraw = 5

        _PosAnchorPoint1.X = _BasisPoint.X + 4 * _rbr_a
        _PosAnchorPoint1.Y = _BasisPoint.Y()
        _PosAnchorPoint1.XDraw = 2
        _PosAnchorPoint1.YDraw = 5

    End Sub
    ''' <summary>
    ''' L shape along the left and top edges, starting at the lower-left corner. The inner corner
    ''' uses _rbr_i and the same sign rule as RightDown.
    ''' </summary>
    Private Sub RightAbove()
        MyBase.NewPoint(_BasisPoint.X(), _BasisPoint.Y())
        MyBase.NewPointDelta(0, _Height - _rbr_a)
        MyBase.CreateCurve(_rbr_a, 0, -90, _nRad)
        MyBase.NewPointDelta(_Width - _rbr_a, 0)
        MyBase.NewPointDelta(0, -_ds)
        MyBase.NewPointDelta(-_Width + _rbr_a, 0)
        MyBase.CreateCurve(0, -_rbr_i, 90, _nRad)
        MyBase.NewPointDelta(0, -_Height + _rbr_a)


        _PosAnchorPoint1.X = _BasisPoint.X + 4 * _rbr_a
        _PosAnchorPoint1.Y = _BasisPoint.Y() + _Height
        _PosAnchorPoint1.XDraw = 2
        _PosAnchorPoint1.YDraw = -5

        _PosAnchorPoint.X = _BasisPoint.X + _Width - 4 * _rbr_a
        _PosAnchorPoint.Y = _BasisPoint.Y()
        _PosAnchorPoint.XDraw = 2
        _PosAnchorPoint.YDraw = -5

    End Sub
    ''' <summary>
    ''' Right-edge bar: a closed rectangle from X + Width − _ds to X + Width over the full height,
    ''' with anchors at its top and bottom corners.
    ''' </summary>
    Private Sub Right()
        MyBase.NewPoint(_BasisPoint.X() + _Width, _BasisPoint.Y)
        MyBase.NewPointDelta(0, _Height)
        MyBase.NewPointDelta(-_ds, 0)
        MyBase.NewPointDelta(0, -_Height)
        MyBase.NewPointDelta(_ds, 0)

        _PosAnchorPoint.X = _BasisPoint.X() + _Width
        _PosAnchorPoint.Y = _BasisPoint.Y() + _Height
        _PosAnchorPoint.XDraw = 2
        _PosAnchorPoint.YDraw = -5

        _PosAnchorPoint1.X = _BasisPoint.X() + _Width
        _PosAnchorPoint1.Y = _BasisPoint.Y()
        _PosAnchorPoint1.XDraw = 2
        _PosAnchorPoint1.YDraw = 5

    End Sub
    ''' <summary>
    ''' Left-edge bar, the mirror of Right, traced from the top-left corner down and back.
    ''' </summary>
    Private Sub Left()
        MyBase.NewPoint(_BasisPoint.X(), _BasisPoint.Y() + _Height)
        MyBase.NewPointDelta(0, -_Height)
        MyBase.NewPointDelta(_ds, 0)
        MyBase.NewPointDelta(0, _Height)
        MyBase.NewPointDelta(-_ds, 0)

        _PosAnchorPoint.X = _BasisPoint.X
        _PosAnchorPoint.Y = _BasisPoint.Y() + _Height
        _PosAnchorPoint.XDraw = 2
        _PosAnchorPoint.YDraw = -5

        _PosAnchorPoint1.X = _BasisPoint.X
        _PosAnchorPoint1.Y = _BasisPoint.Y()
        _PosAnchorPoint1.XDraw = 2
        _PosAnchorPoint1.YDraw = 5

    End Sub
    ''' <summary>
    ''' Two vertical bars. The path traces the left bar, returns to the top-left corner, moves Width
    ''' − _ds along the top and traces the right bar. The right bar therefore spans X + Width − _ds
    ''' to X + Width.
    ''' </summary>
    Private Sub LeftRight()
        MyBase.NewPoint(_BasisPoint.X(), _BasisPoint.Y() + _Height)
        MyBase.NewPointDelta(0, -_Height)
        MyBase.NewPointDelta(_ds, 0)
        MyBase.NewPointDelta(0, _Height)
        MyBase.NewPointDelta(-_ds, 0)
        MyBase.NewPointDelta(_Width - _ds, 0)
        MyBase.NewPointDelta(0, -_Height)
        MyBase.NewPointDelta(_ds, 0)
        MyBase.NewPointDelta(0, _Height)
        MyBase.NewPointDelta(-_ds, 0)

        _PosAnchorPoint.X = _BasisPoint.X
        _PosAnchorPoint.Y = _BasisPoint.Y() + _Height
        _PosAnchorPoint.XDraw = 2
        _PosAnchorPoint.YDraw = -5

        _PosAnchorPoint1.X = _BasisPoint.X + _Width
        _PosAnchorPoint1.Y = _BasisPoint.Y() + _Height
        _PosAnchorPoint1.XDraw = 2
        _PosAnchorPoint1.YDraw = -5

    End Sub
    ''' <summary>
    ''' L shape along the left and bottom edges, starting at the top-left corner. Here the return
    ''' leg steps up by _ds, so the band lies above the first horizontal leg.
    ''' </summary>
    Private Sub LeftDown()
        MyBase.NewPoint(_BasisPoint.X(), _BasisPoint.Y() + _Height)
        MyBase.NewPointDelta(0, -_Height + _rbr_a)
        MyBase.CreateCurve(_rbr_a, 0, 90, _nRad)
        MyBase.NewPointDelta(_Width - _rbr_a, 0)
        MyBase.NewPointDelta(0, _ds)
        MyBase.NewPointDelta(-_Width + _rbr_a, 0)
        MyBase.CreateCurve(0, _rbr_i, -90, _nRad)
        MyBase.NewPointDelta(0, _Height - _rbr_a)


        _PosAnchorPoint.X = _BasisPoint.X + _Width - 4 * _rbr_a
        _PosAnchorPoint.Y = _BasisPoint.Y()
        _PosAnchorPoint.XDraw = 2
        _PosAnchorPoint.YDraw = 5

        _PosAnchorPoint1.X = _BasisPoint.X + 4 * _rbr_a
        _PosAnchorPoint1.Y = _BasisPoint.Y()
        _PosAnchorPoint1.XDraw = 2
        _PosAnchorPoint1.YDraw = 5

    End Sub
    ''' <summary>
    ''' L shape along the top and right edges, starting at the top-left corner. The return step goes
    ''' left by _ds, inside the right edge.
    ''' </summary>
    Private Sub LeftAbove()
        MyBase.NewPoint(_BasisPoint.X(), _BasisPoint.Y() + _Height)
        MyBase.NewPointDelta(_Width - _rbr_a, 0)
        MyBase.CreateCurve(0, -_rbr_a, -90, _nRad)
        MyBase.NewPointDelta(0, -_Height + _rbr_a)
        MyBase.NewPointDelta(-_ds, 0)
        MyBase.NewPointDelta(0, _Height - _rbr_a)
        MyBase.CreateCurve(-_rbr_i, 0, 90, _nRad)
        MyBase.NewPointDelta(-_Width + _rbr_a, 0)

        _PosAnchorPoint.X = _BasisPoint.X + _Width - 4 * _rbr_a
        _PosAnchorPoint.Y = _BasisPoint.Y() + _Height
        _PosAnchorPoint.XDraw = 2
        _PosAnchorPoint.YDraw = -5

        _PosAnchorPoint1.X = _BasisPoint.X + 4 * _rbr_a
        _PosAnchorPoint1.Y = _BasisPoint.Y() + _Height
        _PosAnchorPoint1.XDraw = 2
        _PosAnchorPoint1.YDraw = -5

    End Sub
    ''' <summary>
    ''' Closed stirrup, traced first along the inner edge counterclockwise with _rbr_i corners, then
    ''' along the outer edge the other way. The start lies 5·_ds above the lower-left bend, and the
    ''' last inner leg is 5·_ds longer than its opposite side, so the left side carries a 5·_ds
    ''' overlap. Each straight leg between two corners loses 2·_rbr_a. For example, Width 300 with
    ''' _ds 10 leaves 300 − 60 = 240.
    ''' </summary>
    Private Sub drawClosed()
        MyBase.NewPoint(_BasisPoint.X, _BasisPoint.Y + _rbr_a + 5 * _ds)
        MyBase.NewPointDelta(_ds, 0)
        MyBase.NewPointDelta(0, -5 * _ds)
        MyBase.CreateCurve(_rbr_i, 0, 90, _nRad)
        MyBase.NewPointDelta(_Width - 2 * _rbr_a, 0)
        MyBase.CreateCurve(0, _rbr_i, 90, _nRad)
        MyBase.NewPointDelta(0, _Height - 2 * _rbr_a)
        MyBase.CreateCurve(-_rbr_i, 0, 90, _nRad)
        MyBase.NewPointDelta(-_Width + 2 * _rbr_a, 0)
        MyBase.CreateCurve(0, -_rbr_i, 90, _nRad)
        MyBase.NewPointDelta(0, -_Height + 2 * _rbr_a + 5 * _ds)

        ' Steps out by _ds to the outer edge at X and runs the outer outline clockwise, with −90
        ' corners of radius _rbr_a.
        MyBase.NewPointDelta(-_ds, 0)
        MyBase.NewPointDelta(0, _Height - 2 * _rbr_a - 5 * _ds)
        MyBase.CreateCurve(_rbr_a, 0, -90, _nRad)
        MyBase.NewPointDelta(_Width - 2 * _rbr_a, 0)
        MyBase.CreateCurve(0, -_rbr_a, -90, _nRad)
        MyBase.NewPointDelta(0, -_Height + 2 * _rbr_a)
        MyBase.CreateCurve(-_rbr_a, 0, -90, _nRad)
        MyBase.NewPointDelta(-_Width + 2 * _rbr_a, 0)
        MyBase.CreateCurve(0, _rbr_a, -90, _nRad)

        _PosAnchorPoint.X = _BasisPoint.X + _Width - 4 * _rbr_a
        _PosAnchorPoint.Y = _BasisPoint.Y() + _Height
        _PosAnchorPoint.XDraw = 2
        _PosAnchorPoint.YDraw = -5

        _PosAnchorPoint1.X = _BasisPoint.X + 4 * _rbr_a
        _PosAnchorPoint1.Y = _BasisPoint.Y() + _Height
        _PosAnchorPoint1.XDraw = 2
        _PosAnchorPoint1.YDraw = -5

    End Sub
    ''' <summary>
    ''' Stirrup open on the left, drawn as inner edge, a _ds step at the open end, then outer edge.
    ''' The vertical leg loses 2·_rbr_a for its two corners, while each horizontal arm loses only
    ''' one _rbr_a because it has one corner.
    ''' </summary>
    Private Sub drawOpenLeft()
        MyBase.NewPoint(_BasisPoint.X, _BasisPoint.Y + _ds)
        MyBase.NewPointDelta(_Width - _rbr_a, 0)
        MyBase.CreateCurve(0, _rbr_i, 90, _nRad)
        MyBase.NewPointDelta(0, _Height - 2 * _rbr_a)
        MyBase.CreateCurve(-_rbr_i, 0, 90, _nRad)
        MyBase.NewPointDelta(-_Width + _rbr_a, 0)
        MyBase.NewPointDelta(0, _ds)
        MyBase.NewPointDelta(_Width - _rbr_a, 0)
        MyBase.CreateCurve(0, -_rbr_a, -90, _nRad)
        MyBase.NewPointDelta(0, -_Height + 2 * _rbr_a)
        MyBase.CreateCurve(-_rbr_a, 0, -90, _nRad)
        MyBase.NewPointDelta(-_Width + _rbr_a, 0)

        _PosAnchorPoint.X = _BasisPoint.X + _Width - 4 * _rbr_a
        _PosAnchorPoint.Y = _BasisPoint.Y() + _Height
        _PosAnchorPoint.XDraw = 2
        _PosAnchorPoint.YDraw = -5

        _PosAnchorPoint1.X = _BasisPoint.X + 4 * _rbr_a
        _PosAnchorPoint1.Y = _BasisPoint.Y() + _Height
        _PosAnchorPoint1.XDraw = 2
        _PosAnchorPoint1.YDraw = -5

    End Sub
    ''' <summary>
    ''' Mirror of drawOpenLeft, open on the right. The outer edge is traced first from the top-right
    ''' corner, and the inner edge comes back. The trace ends with a further _ds step up at the open
    ''' end.
    ''' </summary>
    Private Sub drawOpenRight()
        MyBase.NewPoint(_BasisPoint.X() + _Width, _BasisPoint.Y() + _Height)
        MyBase.NewPointDelta(-_Width + _rbr_a, 0)
        MyBase.CreateCurve(0, -_rbr_a, 90, _nRad)
        MyBase.NewPointDelta(0, -_Height + 2 * _rbr_a)
        MyBase.CreateCurve(_rbr_a, 0, 90, _nRad)
        MyBase.NewPointDelta(_Width - _rbr_a, 0)
        MyBase.NewPointDelta(0, _ds)
        MyBase.NewPointDelta(-_Width + _rbr_a, 0)
        MyBase.CreateCurve(0, _rbr_i, -90, _nRad)
        MyBase.NewPointDelta(0, _Height - 2 * _rbr_a)
        MyBase.CreateCurve(_rbr_i, 0, -90, _nRad)
        MyBase.NewPointDelta(_Width - _rbr_a, 0)
        MyBase.NewPointDelta(0, _ds)


        _PosAnchorPoint.X = _BasisPoint.X + _Width - 4 * _rbr_a
        _PosAnchorPoint.Y = _BasisPoint.Y() + _Height
        _PosAnchorPoint.XDraw = 2
        _PosAnchorPoint.YDraw = -5

        _PosAnchorPoint1.X = _BasisPoint.X + 4 * _rbr_a
        _PosAnchorPoint1.Y = _BasisPoint.Y() + _Height
        _PosAnchorPoint1.XDraw = 2
        _PosAnchorPoint1.YDraw = -5

    End Sub
    ''' <summary>
    ''' U shape open at the top: down the left side, across the bottom and up the right side, then
    ''' back along the inner edge. Both anchors lie on the lower edge Y.
    ''' </summary>
    Private Sub drawOpenAbove()
        MyBase.NewPoint(_BasisPoint.X, _BasisPoint.Y + _Height)
        MyBase.NewPointDelta(0, -_Height + _rbr_a)
        MyBase.CreateCurve(_rbr_a, 0, 90, _nRad)
        MyBase.NewPointDelta(_Width - 2 * _rbr_a, 0)
        MyBase.CreateCurve(0, _rbr_a, 90, _nRad)
        MyBase.NewPointDelta(0, _Height - _rbr_a)
        MyBase.NewPointDelta(-_ds, 0)
        MyBase.NewPointDelta(0, -_Height + _rbr_a)
        MyBase.CreateCurve(-_rbr_i, 0, -90, _nRad)
        MyBase.NewPointDelta(-_Width + 2 * _rbr_a, 0)
        MyBase.CreateCurve(0, _rbr_i, -90, _nRad)
        MyBase.NewPointDelta(0, _Height - _rbr_a)


        _PosAnchorPoint.X = _BasisPoint.X + _Width - 4 * _rbr_a
        _PosAnchorPoint.Y = _BasisPoint.Y()
        _PosAnchorPoint.XDraw = 2
        _PosAnchorPoint.YDraw = 5

        _PosAnchorPoint1.X = _BasisPoint.X + 4 * _rbr_a
        _PosAnchorPoint1.Y = _BasisPoint.Y()
        _PosAnchorPoint1.XDraw = 2
        ' PosAnchorPoint1 uses YDraw 3 here, while PosAnchorPoint uses 5.
        _PosAnchorPoint1.YDraw = 3

    End Sub
    ''' <summary>
    ''' Inverted U open at the bottom, the vertical mirror of drawOpenAbove. The signs of the curve
    ''' angles are swapped because the turns run the other way. Both anchors lie on the top edge.
    ''' </summary>
    Private Sub drawOpenDown()
        MyBase.NewPoint(_BasisPoint.X, _BasisPoint.Y)
        MyBase.NewPointDelta(0, _Height - _rbr_a)
        MyBase.CreateCurve(_rbr_a, 0, -90, _nRad)
        MyBase.NewPointDelta(_Width - 2 * _rbr_a, 0)
        MyBase.CreateCurve(0, -_rbr_a, -90, _nRad)
        MyBase.NewPointDelta(0, -_Height + _rbr_a)
        MyBase.NewPointDelta(-_ds, 0)
        MyBase.NewPointDelta(0, _Height - _rbr_a)
        MyBase.CreateCurve(-_rbr_i, 0, 90, _nRad)
        MyBase.NewPointDelta(-_Width + 2 * _rbr_a, 0)
        MyBase.CreateCurve(0, -_rbr_i, 90, _nRad)
        MyBase.NewPointDelta(0, -_Height + _rbr_a)


        _PosAnchorPoint.X = _BasisPoint.X + _Width - 4 * _rbr_a
        _PosAnchorPoint.Y = _BasisPoint.Y + _Height
        _PosAnchorPoint.XDraw = 2
        _PosAnchorPoint.YDraw = -5

        _PosAnchorPoint1.X = _BasisPoint.X + 4 * _rbr_a
        _PosAnchorPoint1.Y = _BasisPoint.Y + _Height
        _PosAnchorPoint1.XDraw = 2
        _PosAnchorPoint1.YDraw = -5

    End Sub

End Class
