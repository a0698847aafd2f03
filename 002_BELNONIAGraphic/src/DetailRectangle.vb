' Builds a rectangular frame as a vp_PartPicture. SetValues may first add a filled vp_Rectangle in
' the given colour, then uses an integer Kind to add four separate vp_Line edges with doubled
' width, some of them dashed. Every shape is attached through MyBase.Add, so the base picture
' holds the drawing; _DetailArea and _Border only keep the most recently created rectangle and
' line. InsertPoint is a stored point that SetValues neither reads nor changes. Nothing checks
' that pLeftAbove really lies to the left of or above pRightDown; the corners are used as given.
Imports SellaVia.ViewGraphic

Public Class DetailRectangle
    Inherits vp_PartPicture
    ''' <summary>
    ''' A new vp_Rectangle is created on every SetValues call, but it is attached to the picture
    ''' only when the fill colour is not white.
    ''' </summary>
    Private _DetailArea As vp_Rectangle
    ''' <summary>
    ''' This one reference is reused for every edge. After a SetValues call whose Kind draws edges,
    ''' it points at the last edge added, the one along pLeftAbove.X.
    ''' </summary>
    Private _Border As vp_Line
    ''' <summary>
    ''' It starts as a fresh vp_Point, so InsertPoint returns an object even before anyone assigns
    ''' it.
    ''' </summary>
    Private _InsertPoint As New vp_Point
    Public Property InsertPoint As vp_Point
        Get
            Return _InsertPoint
        End Get
        Set(value As vp_Point)
            _InsertPoint = value
        End Set
    End Property
    ''' <summary>
    ''' Kind chooses which of the four edges are dashed: 0 dashes none, 17 dashes all four, and the
    ''' values between give mixed patterns. col fills the area unless it is Color.White. Nothing
    ''' here removes shapes added by earlier calls, so calling this again adds another set of shapes
    ''' beside the old ones.
    ''' </summary>
    Public Sub SetValues(Kind As Integer, pLeftAbove As vp_Point, pRightDown As vp_Point, col As System.Drawing.Color)
        ' The rectangle is created before the colour test, so _DetailArea is never Nothing after
        ' this call. A white one is simply never handed to the picture.
        _DetailArea = New vp_Rectangle
        ' System.Drawing.Color equality also compares the known-colour identity. Only Color.White
        ' itself skips the fill; a white built with Color.FromArgb compares unequal and is drawn.
        If col <> Color.White Then
            ' The fill is added ahead of every edge line, so it comes before the edges in the base
            ' picture.
            MyBase.Add(_DetailArea)
            ' This passes the left X with pRightDown.Y and the right X with pLeftAbove.Y. With
            ' pLeftAbove (10,20) and pRightDown (40,50), the call is SetValue(10, 50, 40, 20),
            ' starting from the same corner the first edge starts from.
            _DetailArea.SetValue(pLeftAbove.X, pRightDown.Y, pRightDown.X, pLeftAbove.Y)
            _DetailArea.FillColor = col
            ' The outline colour matches the fill, so the area shows no border of its own. The
            ' visible frame comes only from the edge lines below.
            _DetailArea.LineColor = col
            _DetailArea.LineStyle = Drawing2D.DashStyle.Solid
        End If

        ' Every drawing case adds the edges in the same order: edge 1 along pRightDown.Y, edge 2
        ' along pRightDown.X, edge 3 along pLeftAbove.Y and edge 4 along pLeftAbove.X. Each edge
        ' ends where the next one starts, so the four form a closed loop. The cases differ only in
        ' which edges get DashStyle.Dash.
        Select Case Kind

            ' Kind 0 leaves all four edges solid. Each LineWidth *= 2 doubles whatever width a new
            ' vp_Line starts with.
            Case 0
                '　Sheet名を四角で囲む
                _Border = New vp_Line
                MyBase.Add(_Border)
                ' With pLeftAbove (10,20) and pRightDown (40,50), the edges run (10,50)-(40,50),
                ' (40,50)-(40,20), (40,20)-(10,20) and (10,20)-(10,50), ending where the first one
                ' began.
                _Border.SetValue(pLeftAbove.X, pRightDown.Y, pRightDown.X, pRightDown.Y)
                _Border.LineWidth *= 2
                ' Reassigning _Border here moves any later styling onto the new line. The previous
                ' edge keeps the settings it already received.
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pRightDown.Y, pRightDown.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pLeftAbove.Y, pLeftAbove.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pLeftAbove.Y, pLeftAbove.X, pRightDown.Y)
                _Border.LineWidth *= 2
            ' Kind 1 dashes edge 4 only. The style is set after the last reassignment, so it lands
            ' on that final line.
            Case 1
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pRightDown.Y, pRightDown.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pRightDown.Y, pRightDown.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pLeftAbove.Y, pLeftAbove.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pLeftAbove.Y, pLeftAbove.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash

            ' Kind 2 dashes edge 3 only. Its style is set before _Border is replaced for edge 4,
            ' which stays solid.
            Case 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pRightDown.Y, pRightDown.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pRightDown.Y, pRightDown.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pLeftAbove.Y, pLeftAbove.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pLeftAbove.Y, pLeftAbove.X, pRightDown.Y)
                _Border.LineWidth *= 2
            ' Kind 3 dashes edge 2 only.
            Case 3
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pRightDown.Y, pRightDown.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pRightDown.Y, pRightDown.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pLeftAbove.Y, pLeftAbove.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pLeftAbove.Y, pLeftAbove.X, pRightDown.Y)
                _Border.LineWidth *= 2
            ' Kind 4 dashes edge 1 only.
            Case 4
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pRightDown.Y, pRightDown.X, pRightDown.Y)
                _Border.LineWidth *= 2
                ' Each dash is applied right after that edge's width and before _Border moves on.
                ' Moving this line below the next reassignment would dash a different edge.
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pRightDown.Y, pRightDown.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pLeftAbove.Y, pLeftAbove.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pLeftAbove.Y, pLeftAbove.X, pRightDown.Y)
                _Border.LineWidth *= 2
            ' Kind 5 dashes edges 3 and 4.
            Case 5
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pRightDown.Y, pRightDown.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pRightDown.Y, pRightDown.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pLeftAbove.Y, pLeftAbove.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pLeftAbove.Y, pLeftAbove.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
            ' Kind 6 dashes edges 2 and 4.
            Case 6
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pRightDown.Y, pRightDown.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pRightDown.Y, pRightDown.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pLeftAbove.Y, pLeftAbove.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pLeftAbove.Y, pLeftAbove.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
            ' Kind 7 dashes edges 1 and 4.
            Case 7
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pRightDown.Y, pRightDown.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pRightDown.Y, pRightDown.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pLeftAbove.Y, pLeftAbove.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pLeftAbove.Y, pLeftAbove.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
            ' Kind 8 dashes edges 2 and 3.
            Case 8
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pRightDown.Y, pRightDown.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pRightDown.Y, pRightDown.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pLeftAbove.Y, pLeftAbove.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pLeftAbove.Y, pLeftAbove.X, pRightDown.Y)
                _Border.LineWidth *= 2
            ' Kind 9 dashes edges 1 and 3, the two edges along Y.
            Case 9
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pRightDown.Y, pRightDown.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pRightDown.Y, pRightDown.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pLeftAbove.Y, pLeftAbove.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pLeftAbove.Y, pLeftAbove.X, pRightDown.Y)
                _Border.LineWidth *= 2
            ' Kind 10 dashes edges 1 and 2, the edges along the pRightDown coordinates.
            Case 10
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pRightDown.Y, pRightDown.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pRightDown.Y, pRightDown.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pLeftAbove.Y, pLeftAbove.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pLeftAbove.Y, pLeftAbove.X, pRightDown.Y)
                _Border.LineWidth *= 2
            ' Kind 11 dashes edges 1 and 4, leaving edges 2 and 3 solid.
            Case 11
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pRightDown.Y, pRightDown.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pRightDown.Y, pRightDown.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pLeftAbove.Y, pLeftAbove.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pLeftAbove.Y, pLeftAbove.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
            ' Kind 12 dashes edges 1, 2 and 4, leaving edge 3 solid.
            Case 12
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pRightDown.Y, pRightDown.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pRightDown.Y, pRightDown.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pLeftAbove.Y, pLeftAbove.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pLeftAbove.Y, pLeftAbove.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
            ' Kind 13 dashes edges 1, 3 and 4, leaving edge 2 solid.
            Case 13
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pRightDown.Y, pRightDown.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pRightDown.Y, pRightDown.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pLeftAbove.Y, pLeftAbove.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pLeftAbove.Y, pLeftAbove.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
            ' Kind 14 dashes edges 2, 3 and 4, leaving edge 1 solid.
            Case 14
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pRightDown.Y, pRightDown.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pRightDown.Y, pRightDown.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pLeftAbove.Y, pLeftAbove.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pLeftAbove.Y, pLeftAbove.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
            ' Kind 15 dashes edges 1, 2 and 3, leaving edge 4 solid.
            Case 15
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pRightDown.Y, pRightDown.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pRightDown.Y, pRightDown.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pLeftAbove.Y, pLeftAbove.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pLeftAbove.Y, pLeftAbove.X, pRightDown.Y)
                _Border.LineWidth *= 2
            ' Kind 16 adds no edge lines, so only the optional fill appears and _Border is not
            ' touched.
            Case 16
            ' Kind 17 dashes all four edges.
            Case 17
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pRightDown.Y, pRightDown.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pRightDown.Y, pRightDown.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pRightDown.X, pLeftAbove.Y, pLeftAbove.X, pLeftAbove.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
                _Border = New vp_Line
                MyBase.Add(_Border)
                _Border.SetValue(pLeftAbove.X, pLeftAbove.Y, pLeftAbove.X, pRightDown.Y)
                _Border.LineWidth *= 2
                _Border.LineStyle = Drawing2D.DashStyle.Dash
            ' Any other Kind, including negative values, adds no edge lines and leaves _Border
            ' pointing at whatever it held before the call.
            Case Else
        End Select
    End Sub

End Class
