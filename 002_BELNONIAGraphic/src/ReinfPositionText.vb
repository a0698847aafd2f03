' Builds reinforcement position markers as child drawing elements of a part picture: leader lines
' from bar points, with a circle, a rectangle, a horizontal shelf line or a dimension line
' carrying the position number and bar text. One of the three public SetValue overloads is the
' entry point; it chooses a layout from the one-shot PositionDrawingKind, or from a default when
' that is still Circle. drawLines and calcPoints compute the shared _MiddlePoint, _endPoint and
' _isHorizontal that the circle, rectangle and shelf routines then read. makePosText fills
' _PosText, _PosNr and _PosItem before the dimension and shelf routines use them. The dimension
' routines sort the caller's StartPoints list in place.
Imports SellaVia.ViewGraphic
Imports System.Drawing

Imports BELNONIA.Calculation
Imports BELNONIA.Project
Imports SellaVia
Imports System.Windows
Imports BELNONIA.Interfaces

''' <summary>
''' Each SetValue call adds new lines, texts, circles or rectangles through the inherited Add.
''' Calling it again on the same instance adds more elements and does not clear earlier ones.
''' </summary>
<Serializable>
Public Class ReinfPositionText
    Inherits vp_PartPicture

    ''' <summary>
    ''' Selects the marker layout. Circle also acts as the "not set" value: the public SetValue
    ''' overloads replace it with a default and reset the field to Circle when they finish.
    ''' </summary>
    Public Enum PosDrawingKind
        <Description("Positionskreise")>
        Circle
        <Description("Positionslinie")>
        PosLine
        <Description("PositionsMaßlinie waagerecht")>
        DimensionLineX
        <Description("umgekehrte PositionsMaßlinie waagerecht")>
        DimensionLineRevX
        <Description("PositionsMaßlinie senkrecht")>
        DimensionLineY
        <Description("umgekehrte PositionsMaßlinie senkrecht")>
        DimensionLineRevY
        <Description("umgekehrte TextMaßlinie senkrecht")>
        TextDimensionLineRevY
        <Description("TextMaßlinie waagerecht")>
        TextDimensionLineX
        <Description("umgekehrte TextMaßlinie waagerecht")>
        TextDimensionLineRevX
        <Description("TextMaßlinie senkrecht")>
        TextDimensionLineY
        <Description("Positionslinie")>
        PosRectangle
    End Enum
    Dim _textFont As Font
    Dim _PosText As String
    Dim _PosNr As String

    Dim _PosItem As String
    ''' <summary>
    ''' Length of the horizontal shelf drawn from _endPoint in SetValueL and SetValueLAddText. Each
    ''' public SetValue resets it to 400.
    ''' </summary>
    Dim _PosLineLength As Double

    ''' <summary>
    ''' One-shot layout choice. While it is Circle, SetValue uses GeneralPosDrawingKind (or
    ''' TextDimensionLineX for the text overload), and every SetValue run that gets at least one
    ''' point sets it back to Circle.
    ''' </summary>
    Dim _PosDrawingKind As PosDrawingKind = PosDrawingKind.Circle
    ''' <summary>
    ''' Default layout for the numeric SetValue overloads. If it is itself Circle, the circle layout
    ''' is drawn.
    ''' </summary>
    Dim _GeneralPosDrawingKind As PosDrawingKind = PosDrawingKind.PosLine
    ''' <summary>
    ''' True when every start point has the same Y as the first one. calcPoints sets it, and the
    ''' circle and rectangle routines use it to decide which side of _endPoint the symbol goes on.
    ''' </summary>
    Dim _isHorizontal As Boolean = True

    ''' <summary>
    ''' Average of the start points, with the first point's XDraw/YDraw direction copied in.
    ''' SetValueRect overwrites X and Y with the rectangle centre.
    ''' </summary>
    Dim _MiddlePoint As New vp_Point
    Dim _startPoint As vp_Point

    ''' <summary>
    ''' End of the leader lines: the middle point shifted 60 units along XDraw and against YDraw.
    ''' </summary>
    Dim _endPoint As vp_Point


    ''' <summary>
    ''' Multiplier shown as "factor x" in the texts when it is not 1. Each public SetValue sets it
    ''' to 1 before building texts.
    ''' </summary>
    Dim _nFactor As Integer
    ''' <summary>
    ''' Shared by all dimension routines. SortBy and SortAceding are set before each sort.
    ''' </summary>
    Dim _vp_pointComparer As New vp_pointComparer


    ''' <summary>
    ''' Layout used whenever PositionDrawingKind is left at Circle. It persists across calls, unlike
    ''' PositionDrawingKind.
    ''' </summary>
    Public Property GeneralPosDrawingKind As PosDrawingKind
        Get
            Return _GeneralPosDrawingKind
        End Get
        Set(value As PosDrawingKind)
            _GeneralPosDrawingKind = value
        End Set
    End Property


    ''' <summary>
    ''' Setting this affects only the next SetValue call, which restores it to Circle afterwards.
    ''' </summary>
    Public Property PositionDrawingKind As PosDrawingKind
        Get
            Return _PosDrawingKind
        End Get
        Set(value As PosDrawingKind)
            _PosDrawingKind = value
        End Set
    End Property


    ''' <summary>
    ''' Draws a numeric position marker for bars at StartPoints. The input is position Pos, count n
    ''' and diameter ds. Nothing happens for an empty list. A null list throws on Count.
    ''' </summary>
    Public Sub SetValue(ByVal vp As vp_Viewport, ByVal StartPoints As List(Of vp_Point), ByVal Pos As Integer, ByVal ds As Single, ByVal n As Integer)
        If StartPoints.Count >= 1 Then
            ' Circle means no one-shot choice was made, so the general default takes over.
            If _PosDrawingKind = PosDrawingKind.Circle Then _PosDrawingKind = _GeneralPosDrawingKind
            ' The shelf length and factor are reset here, so each marker starts from the same
            ' sizes.
            _PosLineLength = 400

            _nFactor = 1
            ' Order matters in each branch. makePosText must run before the dimension or shelf
            ' routines that read its fields, and drawLines must run before the circle, rectangle
            ' or shelf routines that read _endPoint and _MiddlePoint.
            Select Case _PosDrawingKind

                ' Reached when GeneralPosDrawingKind is also Circle.
                Case PosDrawingKind.Circle
                    drawLines(StartPoints)
                    SetValue(Pos, ds, n, 1)

                Case PosDrawingKind.PosRectangle
                    drawLines(StartPoints)
                    ' The diameter, truncated to an integer by CInt, is passed as the rectangle
                    ' size multiplier: ds = 2 gives a side of 180.
                    SetValueRect(Pos, ds, n, CInt(ds))

                ' Dimension layouts draw no leader lines. They work from the sorted points
                ' directly.
                Case PosDrawingKind.DimensionLineX
                    makePosText(Pos, ds, n)
                    SetValueDL_X(StartPoints, vp)

                Case PosDrawingKind.DimensionLineRevX
                    makePosText(Pos, ds, n)
                    SetValueDLRev_X(StartPoints, vp)

                Case PosDrawingKind.DimensionLineY
                    makePosText(Pos, ds, n)
                    SetValueDL_Y(StartPoints, vp)

                Case PosDrawingKind.DimensionLineRevY
                    makePosText(Pos, ds, n)
                    SetValueDLRev_Y(StartPoints, vp)

                ' Texts are built first, then the leaders, then the shelf with the full _PosText
                ' label.
                Case PosDrawingKind.PosLine
                    makePosText(Pos, ds, n)
                    drawLines(StartPoints)
                    SetValueL()

            End Select
            ' Resets the one-shot choice so the next call falls back to the default again.
            _PosDrawingKind = PosDrawingKind.Circle
        End If
    End Sub
    ''' <summary>
    ''' Same as the overload above, but the bar text is prefixed by AddStringV (for example
    ''' "A=4Ø12"). The shelf layout then labels with the position number plus that text. The
    ''' rectangle side here is fixed at 90.
    ''' </summary>
    Public Sub SetValue(ByVal vp As vp_Viewport, ByVal StartPoints As List(Of vp_Point), ByVal Pos As Integer, ByVal ds As Single, ByVal n As Integer, ByVal AddStringV As String)
        If StartPoints.Count >= 1 Then
            If _PosDrawingKind = PosDrawingKind.Circle Then _PosDrawingKind = _GeneralPosDrawingKind
            _PosLineLength = 400

            _nFactor = 1
            Select Case _PosDrawingKind

                Case PosDrawingKind.Circle
                    drawLines(StartPoints)
                    SetValue(Pos, ds, n, 1)

                Case PosDrawingKind.PosRectangle
                    drawLines(StartPoints)
                    SetValueRect(Pos, ds, n, 1)

                Case PosDrawingKind.DimensionLineX
                    makePosText(Pos, ds, n, AddStringV)
                    SetValueDL_X(StartPoints, vp)

                Case PosDrawingKind.DimensionLineRevX
                    makePosText(Pos, ds, n, AddStringV)
                    SetValueDLRev_X(StartPoints, vp)

                Case PosDrawingKind.DimensionLineY
                    makePosText(Pos, ds, n, AddStringV)
                    SetValueDL_Y(StartPoints, vp)

                Case PosDrawingKind.DimensionLineRevY
                    makePosText(Pos, ds, n, AddStringV)
                    SetValueDLRev_Y(StartPoints, vp)

                ' Builds the AddStringV texts, then the leaders, then a shelf labelled "_PosNr:
                ' _PosItem".
                Case PosDrawingKind.PosLine
                    makePosText(Pos, ds, n, AddStringV)
                    drawLines(StartPoints)
                    SetValueLAddText()

            End Select
            _PosDrawingKind = PosDrawingKind.Circle
        End If
    End Sub
    ''' <summary>
    ''' Draws a dimension line labelled with free texts: textO is passed to the dimension line, and
    ''' textU goes into a separate text element. When no layout was chosen, the default is
    ''' TextDimensionLineX rather than GeneralPosDrawingKind.
    ''' </summary>
    Public Sub SetValue(ByVal vp As vp_Viewport, ByVal StartPoints As List(Of vp_Point), ByVal textO As String, ByVal textU As String)
        If StartPoints.Count >= 1 Then
            If _PosDrawingKind = PosDrawingKind.Circle Then _PosDrawingKind = PosDrawingKind.TextDimensionLineX
            _PosLineLength = 400
            _nFactor = 1
            Select Case _PosDrawingKind
                Case PosDrawingKind.TextDimensionLineRevX
                    SetTextDLRev_X(StartPoints, vp, textO, textU)
                Case PosDrawingKind.TextDimensionLineRevY
                    SetTextDLRev_Y(StartPoints, vp, textO, textU)
                Case PosDrawingKind.TextDimensionLineX
                    SetTextDL_X(StartPoints, vp, textO, textU)
                Case PosDrawingKind.TextDimensionLineY
                    SetTextDL_Y(StartPoints, vp, textO, textU)

                ' Draws a rectangle with the fixed number 1 and side 90. textO and textU are not
                ' used in this case.
                Case PosDrawingKind.PosRectangle
                    drawLines(StartPoints)
                    SetValueRect(1, 0, 1, 1)

                ' These kinds add no elements in this overload. The kind is still reset to Circle
                ' below.
                Case PosDrawingKind.Circle
                Case PosDrawingKind.PosLine
                Case PosDrawingKind.DimensionLineX
                Case PosDrawingKind.DimensionLineRevX
                Case PosDrawingKind.DimensionLineY
                Case PosDrawingKind.DimensionLineRevY
            End Select
            _PosDrawingKind = PosDrawingKind.Circle
        End If

    End Sub

    ''' <summary>
    ''' Fills the three label fields. With _nFactor = 1, _PosItem for n = 4, ds = 12 is "4 Ø 12".
    ''' Otherwise the factor is prefixed, so factor 2 gives "2 x 4 Ø 12". _PosText and _PosNr come
    ''' from resource format strings with the same arguments.
    ''' </summary>
    Private Sub makePosText(Pos As Integer, ds As Single, n As Integer)
        If _nFactor = 1 Then
            _PosText = String.Format(My.Resources.BelnoniaGrafic2D.Pos01DurchM2, Pos, n, ds)
            _PosNr = String.Format(My.Resources.BelnoniaGrafic2D.Pos0, Pos)

            _PosItem = String.Format("{0} Ø {1}", n, ds)
        Else
            _PosText = String.Format(My.Resources.BelnoniaGrafic2D.Pos03X1DurchM2, Pos, n, ds, _nFactor)
            _PosNr = String.Format(My.Resources.BelnoniaGrafic2D.Pos0, Pos)

            _PosItem = String.Format("{2} x {0} Ø {1}", n, ds, _nFactor)
        End If

    End Sub

    ''' <summary>
    ''' Same as makePosText above, but _PosItem is compact and prefixed by AddStringV. With
    ''' AddStringV "A", n = 4, ds = 12 it is "A=4Ø12", and with factor 2 it is "A=2x4Ø12".
    ''' </summary>
    Private Sub makePosText(Pos As Integer, ds As Single, n As Integer, AddStringV As String)
        If _nFactor = 1 Then
            _PosText = String.Format(My.Resources.BelnoniaGrafic2D.Pos01DurchM2, Pos, n, ds)
            _PosNr = String.Format(My.Resources.BelnoniaGrafic2D.Pos0, Pos)
            _PosItem = String.Format("{2}={0}Ø{1}", n, ds, AddStringV)
        Else
            _PosText = String.Format(My.Resources.BelnoniaGrafic2D.Pos03X1DurchM2, Pos, n, ds, _nFactor)
            _PosNr = String.Format(My.Resources.BelnoniaGrafic2D.Pos0, Pos)
            _PosItem = String.Format("{3}={2}x{0}Ø{1}", n, ds, _nFactor, AddStringV)
        End If

    End Sub

    ''' <summary>
    ''' Computes the shared geometry for the leader-based layouts. An empty list leaves _MiddlePoint
    ''' and _endPoint unchanged.
    ''' </summary>
    Private Sub calcPoints(ByVal StartPoints As List(Of vp_Point))
        Dim ym As Double = 0
        If StartPoints.Count > 0 Then
            Dim xQ As Integer = 0, yQ As Integer = 0
            _isHorizontal = True
            ' Any point whose Y differs from the first point's Y clears _isHorizontal.
            For i As Integer = 0 To StartPoints.Count - 1
                If i = 0 Then
                    ym = StartPoints(i).Y
                Else
                    If ym <> StartPoints(i).Y Then _isHorizontal = False
                End If

                ' Each running sum is rounded to an integer by CInt, so fractional coordinates are
                ' rounded as they are added.
                xQ = CInt(xQ + StartPoints(i).X)
                yQ = CInt(yQ + StartPoints(i).Y)
            Next
            ' Example: points (100, 200) and (300, 200) give a middle of (200, 200).
            _MiddlePoint.X = xQ / StartPoints.Count
            _MiddlePoint.Y = yQ / StartPoints.Count
            ' The offset direction is taken from the first point only, so all points are assumed
            ' to share a drawing side.
            _MiddlePoint.XDraw = StartPoints(0).XDraw
            _MiddlePoint.YDraw = StartPoints(0).YDraw
            ' Continuing the example with XDraw = 1 and YDraw = 1, the end point is (260, 140).
            _endPoint = New vp_Point(_MiddlePoint.X + _MiddlePoint.XDraw * 60, _MiddlePoint.Y - _MiddlePoint.YDraw * 60)
        End If
    End Sub

    ''' <summary>
    ''' Draws one leader from each start point to the common _endPoint, after calcPoints has
    ''' refreshed that point.
    ''' </summary>
    Private Sub drawLines(ByVal StartPoints As List(Of vp_Point))
        calcPoints(StartPoints)
        For i = 0 To StartPoints.Count - 1
            Dim line As New vp_Line
            Add(line)
            line.SetValue(StartPoints(i).X, StartPoints(i).Y, _endPoint.X, _endPoint.Y)

        Next i
    End Sub

    ''' <summary>
    ''' Horizontal dimension line from the smallest to the largest X, shifted by YDraw*60 in Y. The
    ''' ascending sort reorders the caller's list.
    ''' </summary>
    Private Sub SetValueDL_X(ByVal StartPoints As List(Of vp_Point), ByVal vp As vp_Viewport)

        _vp_pointComparer.SortBy = vp_pointComparer.Criteria.X
        _vp_pointComparer.SortAceding = True
        StartPoints.Sort(_vp_pointComparer)

        ' Example: points at X 300 and 100, Y 200, YDraw 1 are sorted, giving a line from (100,
        ' 260) to (300, 260).
        Dim dlStartPoint As New vp_Point(StartPoints(0).X, StartPoints(0).Y + StartPoints(0).YDraw * 60)
        Dim dlEndPoint As New vp_Point(StartPoints(StartPoints.Count - 1).X, StartPoints(StartPoints.Count - 1).Y + StartPoints(StartPoints.Count - 1).YDraw * 60)

        Dim dl As New vp_Dimensional_Line(vp)
        Add(dl)

        ' The dimension line shows _PosNr, and the bar text is placed separately below.
        dl.TextPortrayal = vp_Dimensional_Line.eTextPortrayal.VerticalOnStartPoint
        dl.SetValue(dlStartPoint.X, dlStartPoint.Y, dlEndPoint.X, dlEndPoint.Y, _PosNr)
        dl.AllowAutoTextRotation = False


        Dim t1 As New vp_Text
        Add(t1)
        ' dl.Height is read after dl.SetValue, so the text offset of 1.8 heights uses the line's
        ' own size.
        t1.SetValue(dlStartPoint.X + 10, dlStartPoint.Y - 1.8 * dl.Height, _PosItem, Viewport.Font)
        t1.VerticalAlignment = StringAlignment.Far
        t1.HorizontalAlignment = StringAlignment.Near
    End Sub
    ''' <summary>
    ''' Vertical dimension line from the smallest to the largest Y, shifted by XDraw*60 in X. The
    ''' text element is rotated 90 degrees.
    ''' </summary>
    Private Sub SetValueDL_Y(ByVal StartPoints As List(Of vp_Point), ByVal vp As vp_Viewport)

        _vp_pointComparer.SortBy = vp_pointComparer.Criteria.Y
        _vp_pointComparer.SortAceding = True
        StartPoints.Sort(_vp_pointComparer)

        Dim dlStartPoint As New vp_Point(StartPoints(0).X + StartPoints(0).XDraw * 60, StartPoints(0).Y)
        Dim dlEndPoint As New vp_Point(StartPoints(StartPoints.Count - 1).X + StartPoints(StartPoints.Count - 1).XDraw * 60, StartPoints(StartPoints.Count - 1).Y)

        Dim dl As New vp_Dimensional_Line(vp)
        Add(dl)

        dl.TextPortrayal = vp_Dimensional_Line.eTextPortrayal.VerticalOnStartPoint
        dl.AllowAutoTextRotation = False

        ' The points are passed from the larger Y to the smaller one, opposite to the horizontal
        ' variant.
        dl.SetValue(dlEndPoint.X, dlEndPoint.Y, dlStartPoint.X, dlStartPoint.Y, _PosNr)
        dl.AllowAutoTextRotation = False

        Dim t1 As New vp_Text
        Add(t1)
        ' The rotated bar text sits 0.8 line heights to the negative-X side of the start point and
        ' 20 units above it in Y.
        t1.SetValue(dlStartPoint.X - 0.8 * dl.Height, dlStartPoint.Y + 20, _PosItem, Viewport.Font)
        t1.VerticalAlignment = StringAlignment.Far
        t1.HorizontalAlignment = StringAlignment.Near
        t1.Angle_DEG = 90
    End Sub

    ''' <summary>
    ''' Like SetValueDL_X, but sorted by descending X and shifted against YDraw. The bar text is
    ''' anchored at the end point, which is the smallest X.
    ''' </summary>
    Private Sub SetValueDLRev_X(ByVal StartPoints As List(Of vp_Point), ByVal vp As vp_Viewport)

        _vp_pointComparer.SortBy = vp_pointComparer.Criteria.X
        _vp_pointComparer.SortAceding = False
        StartPoints.Sort(_vp_pointComparer)

        ' Example: X 100 and 300, Y 200, YDraw 1 give a line from (300, 140) to (100, 140).
        Dim dlStartPoint As New vp_Point(StartPoints(0).X, StartPoints(0).Y - StartPoints(0).YDraw * 60)
        Dim dlEndPoint As New vp_Point(StartPoints(StartPoints.Count - 1).X, StartPoints(StartPoints.Count - 1).Y - StartPoints(StartPoints.Count - 1).YDraw * 60)

        Dim dl As New vp_Dimensional_Line(vp)
        Add(dl)

        dl.TextPortrayal = vp_Dimensional_Line.eTextPortrayal.VerticalOnStartPoint
        dl.SetValue(dlStartPoint.X, dlStartPoint.Y, dlEndPoint.X, dlEndPoint.Y, _PosNr)
        dl.AllowAutoTextRotation = False

        Dim t1 As New vp_Text
        Add(t1)
        ' The text goes 30 units right of the end point and 0.8 line heights higher in Y.
        t1.SetValue(dlEndPoint.X + 30, dlEndPoint.Y + 0.8 * dl.Height, _PosItem, Viewport.Font)
        t1.VerticalAlignment = StringAlignment.Far
        t1.HorizontalAlignment = StringAlignment.Near

    End Sub

    ''' <summary>
    ''' Like SetValueDL_Y, but sorted by descending Y. The rotated bar text is anchored 1.9 line
    ''' heights right of the end point.
    ''' </summary>
    Private Sub SetValueDLRev_Y(ByVal StartPoints As List(Of vp_Point), ByVal vp As vp_Viewport)

        _vp_pointComparer.SortBy = vp_pointComparer.Criteria.Y
        _vp_pointComparer.SortAceding = False
        StartPoints.Sort(_vp_pointComparer)

        Dim dlStartPoint As New vp_Point(StartPoints(0).X + StartPoints(0).XDraw * 60, StartPoints(0).Y)
        Dim dlEndPoint As New vp_Point(StartPoints(StartPoints.Count - 1).X + StartPoints(StartPoints.Count - 1).XDraw * 60, StartPoints(StartPoints.Count - 1).Y)

        Dim dl As New vp_Dimensional_Line(vp)
        Add(dl)

        dl.TextPortrayal = vp_Dimensional_Line.eTextPortrayal.VerticalOnStartPoint

        ' Passed from end to start, as in SetValueDL_Y.
        dl.SetValue(dlEndPoint.X, dlEndPoint.Y, dlStartPoint.X, dlStartPoint.Y, _PosNr)
        dl.AllowAutoTextRotation = False

        Dim t1 As New vp_Text
        Add(t1)
        ' A 90 degree rotation keeps the text parallel to the vertical line.
        t1.SetValue(dlEndPoint.X + 1.9 * dl.Height, dlEndPoint.Y + 20, _PosItem, Viewport.Font)
        t1.VerticalAlignment = StringAlignment.Far
        t1.HorizontalAlignment = StringAlignment.Near
        t1.Angle_DEG = 90
    End Sub


    ''' <summary>
    ''' Same geometry as SetValueDL_X, with textO on the dimension line and textU in place of
    ''' _PosItem.
    ''' </summary>
    Private Sub SetTextDL_X(ByVal StartPoints As List(Of vp_Point), ByVal vp As vp_Viewport, ByVal textO As String, ByVal textU As String)

        _vp_pointComparer.SortBy = vp_pointComparer.Criteria.X
        _vp_pointComparer.SortAceding = True
        StartPoints.Sort(_vp_pointComparer)

        Dim dlStartPoint As New vp_Point(StartPoints(0).X, StartPoints(0).Y + StartPoints(0).YDraw * 60)
        Dim dlEndPoint As New vp_Point(StartPoints(StartPoints.Count - 1).X, StartPoints(StartPoints.Count - 1).Y + StartPoints(StartPoints.Count - 1).YDraw * 60)

        Dim dl As New vp_Dimensional_Line(vp)
        Add(dl)

        dl.TextPortrayal = vp_Dimensional_Line.eTextPortrayal.VerticalOnStartPoint
        dl.SetValue(dlStartPoint.X, dlStartPoint.Y, dlEndPoint.X, dlEndPoint.Y, textO)
        dl.AllowAutoTextRotation = False

        Dim t1 As New vp_Text
        Add(t1)
        t1.SetValue(dlStartPoint.X + 10, dlStartPoint.Y - 1.8 * dl.Height, textU, Viewport.Font)
        t1.VerticalAlignment = StringAlignment.Far
        t1.HorizontalAlignment = StringAlignment.Near
    End Sub
    ''' <summary>
    ''' Same geometry as SetValueDL_Y, with textO on the dimension line and textU in the rotated
    ''' text.
    ''' </summary>
    Private Sub SetTextDL_Y(ByVal StartPoints As List(Of vp_Point), ByVal vp As vp_Viewport, ByVal textO As String, ByVal textU As String)

        _vp_pointComparer.SortBy = vp_pointComparer.Criteria.Y
        _vp_pointComparer.SortAceding = True
        StartPoints.Sort(_vp_pointComparer)

        Dim dlStartPoint As New vp_Point(StartPoints(0).X + StartPoints(0).XDraw * 60, StartPoints(0).Y)
        Dim dlEndPoint As New vp_Point(StartPoints(StartPoints.Count - 1).X + StartPoints(StartPoints.Count - 1).XDraw * 60, StartPoints(StartPoints.Count - 1).Y)

        Dim dl As New vp_Dimensional_Line(vp)
        Add(dl)

        dl.TextPortrayal = vp_Dimensional_Line.eTextPortrayal.VerticalOnStartPoint

        dl.AllowAutoTextRotation = False
        dl.SetValue(dlEndPoint.X, dlEndPoint.Y, dlStartPoint.X, dlStartPoint.Y, textO)
        dl.AllowAutoTextRotation = False

        Dim t1 As New vp_Text
        Add(t1)
        t1.SetValue(dlStartPoint.X - 0.8 * dl.Height, dlStartPoint.Y + 20, textU, Viewport.Font)
        t1.VerticalAlignment = StringAlignment.Far
        t1.HorizontalAlignment = StringAlignment.Near
        t1.Angle_DEG = 90
    End Sub

    ''' <summary>
    ''' Same geometry as SetValueDLRev_X, with textO and textU in place of the position texts.
    ''' </summary>
    Private Sub SetTextDLRev_X(ByVal StartPoints As List(Of vp_Point), ByVal vp As vp_Viewport, ByVal textO As String, ByVal textU As String)

        _vp_pointComparer.SortBy = vp_pointComparer.Criteria.X
        _vp_pointComparer.SortAceding = False
        StartPoints.Sort(_vp_pointComparer)

        Dim dlStartPoint As New vp_Point(StartPoints(0).X, StartPoints(0).Y - StartPoints(0).YDraw * 60)
        Dim dlEndPoint As New vp_Point(StartPoints(StartPoints.Count - 1).X, StartPoints(StartPoints.Count - 1).Y - StartPoints(StartPoints.Count - 1).YDraw * 60)

        Dim dl As New vp_Dimensional_Line(vp)
        Add(dl)

        dl.TextPortrayal = vp_Dimensional_Line.eTextPortrayal.VerticalOnStartPoint
        dl.SetValue(dlStartPoint.X, dlStartPoint.Y, dlEndPoint.X, dlEndPoint.Y, textO)
        dl.AllowAutoTextRotation = False

        Dim t1 As New vp_Text
        Add(t1)
        t1.SetValue(dlEndPoint.X + 30, dlEndPoint.Y + 0.8 * dl.Height, textU, Viewport.Font)
        t1.VerticalAlignment = StringAlignment.Far
        t1.HorizontalAlignment = StringAlignment.Near

    End Sub

    ''' <summary>
    ''' Same geometry as SetValueDLRev_Y, with textO and textU in place of the position texts.
    ''' </summary>
    Private Sub SetTextDLRev_Y(ByVal StartPoints As List(Of vp_Point), ByVal vp As vp_Viewport, ByVal textO As String, ByVal textU As String)

        _vp_pointComparer.SortBy = vp_pointComparer.Criteria.Y
        _vp_pointComparer.SortAceding = False
        StartPoints.Sort(_vp_pointComparer)

        Dim dlStartPoint As New vp_Point(StartPoints(0).X + StartPoints(0).XDraw * 60, StartPoints(0).Y)
        Dim dlEndPoint As New vp_Point(StartPoints(StartPoints.Count - 1).X + StartPoints(StartPoints.Count - 1).XDraw * 60, StartPoints(StartPoints.Count - 1).Y)

        Dim dl As New vp_Dimensional_Line(vp)
        Add(dl)

        dl.TextPortrayal = vp_Dimensional_Line.eTextPortrayal.VerticalOnStartPoint

        dl.SetValue(dlEndPoint.X, dlEndPoint.Y, dlStartPoint.X, dlStartPoint.Y, textO)
        dl.AllowAutoTextRotation = False

        Dim t1 As New vp_Text
        Add(t1)

        t1.SetValue(dlEndPoint.X + 1.9 * dl.Height, dlEndPoint.Y + 20, textU, Viewport.Font)
        t1.VerticalAlignment = StringAlignment.Far
        t1.HorizontalAlignment = StringAlignment.Near
        t1.Angle_DEG = 90
    End Sub

    ''' <summary>
    ''' Draws a horizontal shelf of _PosLineLength from _endPoint toward positive X, with _PosText
    ''' at the shelf start. It relies on drawLines and makePosText having run first.
    ''' </summary>
    Private Sub SetValueL()

        Dim line As New vp_Line
        Add(line)
        ' Each branch produces the same shelf, so the direction flags do not change this layout.
        If _MiddlePoint.YDraw > 0 Then
            If _isHorizontal Then
                line.SetValue(_endPoint.X, _endPoint.Y, _endPoint.X + _PosLineLength, _endPoint.Y)
            Else
                If _MiddlePoint.XDraw > 0 Then
                    line.SetValue(_endPoint.X, _endPoint.Y, _endPoint.X + _PosLineLength, _endPoint.Y)
                Else
                    line.SetValue(_endPoint.X, _endPoint.Y, _endPoint.X + _PosLineLength, _endPoint.Y)
                End If
            End If
        Else
            If _isHorizontal Then
                line.SetValue(_endPoint.X, _endPoint.Y, _endPoint.X + _PosLineLength, _endPoint.Y)
            Else
                If _MiddlePoint.XDraw > 0 Then
                    line.SetValue(_endPoint.X, _endPoint.Y, _endPoint.X + _PosLineLength, _endPoint.Y)
                Else
                    line.SetValue(_endPoint.X, _endPoint.Y, _endPoint.X + _PosLineLength, _endPoint.Y)
                End If
            End If
        End If
        Dim t1 As New vp_Text
        Add(t1)
        ' The text anchor is the leader end point, which is also the shelf start.
        t1.SetValue(_endPoint.X, _endPoint.Y, _PosText, Viewport.Font)
        t1.VerticalAlignment = StringAlignment.Far
        t1.HorizontalAlignment = StringAlignment.Near
    End Sub
    ''' <summary>
    ''' Same shelf as SetValueL, but labelled with the number and bar text: Pos 3 with item "A=4Ø12"
    ''' becomes "&lt;_PosNr&gt;: A=4Ø12".
    ''' </summary>
    Private Sub SetValueLAddText()

        Dim line As New vp_Line
        Add(line)
        If _MiddlePoint.YDraw > 0 Then
            If _isHorizontal Then
                line.SetValue(_endPoint.X, _endPoint.Y, _endPoint.X + _PosLineLength, _endPoint.Y)
            Else
                If _MiddlePoint.XDraw > 0 Then
                    line.SetValue(_endPoint.X, _endPoint.Y, _endPoint.X + _PosLineLength, _endPoint.Y)
                Else
                    line.SetValue(_endPoint.X, _endPoint.Y, _endPoint.X + _PosLineLength, _endPoint.Y)
                End If
            End If
        Else
            If _isHorizontal Then
                line.SetValue(_endPoint.X, _endPoint.Y, _endPoint.X + _PosLineLength, _endPoint.Y)
            Else
                If _MiddlePoint.XDraw > 0 Then
                    line.SetValue(_endPoint.X, _endPoint.Y, _endPoint.X + _PosLineLength, _endPoint.Y)
                Else
                    line.SetValue(_endPoint.X, _endPoint.Y, _endPoint.X + _PosLineLength, _endPoint.Y)
                End If
            End If
        End If
        Dim vpText As New vp_Text
        Add(vpText)
        ' Combines the two fields that makePosText filled with AddStringV.
        vpText.SetValue(_endPoint.X, _endPoint.Y, String.Format("{0}: {1}", _PosNr, _PosItem), Viewport.Font)
        vpText.VerticalAlignment = StringAlignment.Far
        vpText.HorizontalAlignment = StringAlignment.Near
    End Sub

    ''' <summary>
    ''' Draws a square of side 90 * nFactor at the leader end, with the position number centred in
    ''' it. Pos is right-aligned to width 2 by PadLeft, so 5 becomes " 5".
    ''' </summary>
    Private Sub SetValueRect(ByVal Pos As Integer, ByVal ds As Single, ByVal n As Integer, nFactor As Integer)
        ' Example: nFactor 1 gives 90, and nFactor 2 gives 180.
        Dim d As Single = 90 * nFactor
        Dim rect As New vp_Rectangle
        Add(rect)
        ' For horizontal point rows, the square extends against Y when YDraw > 0 and along Y
        ' otherwise, from (endX, endY) to (endX + d, endY ± d).
        If _MiddlePoint.YDraw > 0 Then
            If _isHorizontal Then
                rect.SetValue(_endPoint.X, _endPoint.Y, _endPoint.X + d, _endPoint.Y - d)
            Else
                If _MiddlePoint.XDraw > 0 Then
                    ' For non-horizontal rows, d is passed as the last two arguments instead of a
                    ' far corner.
                    rect.SetValue(_endPoint.X, _endPoint.Y, d, d)
                Else
                    rect.SetValue(_endPoint.X, _endPoint.Y, d, d)
                End If
            End If
        Else
            If _isHorizontal Then
                rect.SetValue(_endPoint.X, _endPoint.Y, _endPoint.X + d, _endPoint.Y + d)
            Else
                If _MiddlePoint.XDraw > 0 Then
                    rect.SetValue(_endPoint.X, _endPoint.Y, d, d)
                Else
                    rect.SetValue(_endPoint.X, _endPoint.Y, d, d)
                End If
            End If
        End If
        ' _MiddlePoint is reused to hold the square centre, so its earlier average value is lost
        ' after this call.
        _MiddlePoint.X = rect.Point(0).X + d / 2
        _MiddlePoint.Y = rect.Point(0).Y + d / 2
        Dim t1 As New vp_Text
        Add(t1)
        t1.SetValue(_MiddlePoint.X, _MiddlePoint.Y, Pos.ToString.PadLeft(2), Viewport.Font)
        t1.VerticalAlignment = StringAlignment.Center
        t1.HorizontalAlignment = StringAlignment.Center

    End Sub

    ''' <summary>
    ''' Draws a circle of radius 75 touching the leader end, with the position number in the centre.
    ''' The label to its right reads "n Ø ds", with ds rounded by the "0" format, so 12.4 shows 12.
    ''' </summary>
    Private Sub SetValue(ByVal Pos As Integer, ByVal ds As Single, ByVal n As Integer, nFactor As Integer)
        Dim r As Single = 75

        Dim c1 As New vp_Circle
        Add(c1)
        ' Horizontal rows put the centre 75 units against Y when YDraw > 0 and along Y otherwise.
        ' Example: end (260, 140) with YDraw 1 gives centre (260, 65).
        If _MiddlePoint.YDraw > 0 Then
            If _isHorizontal Then
                c1.SetValue(_endPoint.X, _endPoint.Y - r, r)
            Else
                If _MiddlePoint.XDraw > 0 Then
                    c1.SetValue(_endPoint.X + r, _endPoint.Y, r)
                Else
                    ' For non-horizontal rows, the centre moves 75 units along X, toward the side
                    ' given by the sign of XDraw.
                    c1.SetValue(_endPoint.X - r, _endPoint.Y, r)
                End If
            End If
        Else
            If _isHorizontal Then
                c1.SetValue(_endPoint.X, _endPoint.Y + r, r)
            Else
                If _MiddlePoint.XDraw > 0 Then
                    c1.SetValue(_endPoint.X + r, _endPoint.Y, r)
                Else
                    c1.SetValue(_endPoint.X - r, _endPoint.Y, r)
                End If
            End If
        End If

        Dim t1 As New vp_Text
        Add(t1)
        ' The number is centred on the circle's MPoint.
        t1.SetValue(c1.MPoint.X, c1.MPoint.Y, Pos.ToString.PadLeft(2), Viewport.Font)
        t1.VerticalAlignment = StringAlignment.Center
        t1.HorizontalAlignment = StringAlignment.Center

        Dim t2 As New vp_Text
        Add(t2)
        ' The branch is chosen by the field _nFactor, while the printed factor comes from the
        ' nFactor parameter. The label starts 20 units beyond the circle's right edge.
        If _nFactor = 1 Then
            t2.SetValue(c1.MPoint.X + r + 20, c1.MPoint.Y, n.ToString + " Ø " + ds.ToString("0"))
        Else
            t2.SetValue(c1.MPoint.X + r + 20, c1.MPoint.Y, nFactor.ToString + " x " + n.ToString + " Ø " + ds.ToString("0"))
        End If
        t2.VerticalAlignment = StringAlignment.Far
    End Sub

End Class
