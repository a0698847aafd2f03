' Computes the overlap of two polygons given as PointF lists, either as an outline or as its area.
' cIntersectionLayers does all the work in its constructor. It orients both lists the same way,
' then two scans build one item list per polygon holding its vertices, its crossings with the
' other outline and marker midpoints, each item flagged as inside the other polygon or not.
' MergeListen then walks the inside items, hopping between the two lists at shared crossing points
' until it returns to its start. SetPolygonIntersection records whether any item was inside.
Imports System.Drawing


Public Class PolygonIntersection
    ''' <summary>
    ''' Returns 0 when nothing overlaps; otherwise the area that Geo.GetPolygonArea reports for the
    ''' walked outline.
    ''' </summary>
    Public Shared Function GetPolygonIntersectionArea(ByVal polygon1 As List(Of PointF), ByVal polygon2 As List(Of PointF)) As Double
        Dim lIntersection = New cIntersectionLayers(polygon1, polygon2)
        If lIntersection.IsPolygonIntersection Then
            Dim interSectlist = lIntersection.ListIntersection
            If interSectlist IsNot Nothing Then
                Dim poly = New cPolygon(interSectlist)
                ' The list is reversed whenever cPolygon reports positive area, so the outline
                ' handed on has the orientation opposite to the one cPolygon counts positive.
                If poly.isAreaPositiv Then interSectlist.Reverse()
                Return Geo.GetPolygonArea(interSectlist)
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Same steps as GetPolygonIntersectionArea, but returns the outline points, or Nothing when
    ''' nothing overlaps.
    ''' </summary>
    Public Shared Function GetIntersectionPolygon(ByVal polygon1 As List(Of PointF), ByVal polygon2 As List(Of PointF)) As List(Of PointF)
        Dim lIntersection = New cIntersectionLayers(polygon1, polygon2)
        If lIntersection.IsPolygonIntersection Then
            Dim interSectlist = lIntersection.ListIntersection
            If interSectlist IsNot Nothing Then
                Dim poly = New cPolygon(interSectlist)
                If poly.isAreaPositiv Then
                    interSectlist.Reverse()
                End If
                Return interSectlist
            End If
        End If
        Return Nothing
    End Function
End Class

Class cIntersectionLayers
    Implements IDisposable
    ''' <summary>
    ''' The order matters: both scans need the oriented outlines, MergeListen needs both finished
    ''' item lists, and IsPolygonIntersection is set only after the merge.
    ''' </summary>
    Public Sub New(ByVal locList_F As List(Of PointF), ByVal locList_B As List(Of PointF))
        ' When a list needs turning, the caller's own list is reversed in place, not a copy of it.
        locList_F = TestForCounterClockwiseRotationOfPolygon(locList_F)
        locList_B = TestForCounterClockwiseRotationOfPolygon(locList_B)

        m_LayerFacingSlab = locList_F
        m_LayerBaseSlab = locList_B

        FirstScanNew()
        SecondScanNew()

        MergeListen(FaceSlabListe, BaseSlabListe)
        SetPolygonIntersection(FaceSlabListe, BaseSlabListe)

    End Sub

    ''' <summary>
    ''' A negative cPolygon.Area reverses the list, so both outlines end up with the orientation
    ''' cPolygon counts non-negative.
    ''' </summary>
    Private Shared Function TestForCounterClockwiseRotationOfPolygon(ByVal PointList As List(Of PointF)) As List(Of PointF)
        Dim polygon = New cPolygon(PointList)
        If polygon.Area() < 0 Then
            PointList.Reverse()
        End If
        polygon.Dispose()
        Return PointList
    End Function


    Private m_LayerFacingSlab As List(Of PointF)
    Private m_LayerBaseSlab As List(Of PointF)
    Private m_ListIntersection As List(Of PointF)
    ''' <summary>
    ''' Scratch slot: TestIntersectLines writes the crossing point here and the scans read it right
    ''' after a True result, so no other call may come between.
    ''' </summary>
    Private m_IntersectPointF As New PointF
    ''' <summary>
    ''' Item lists built by the scans: outline vertices in order, with crossings and marker
    ''' midpoints inserted after the vertex that starts their edge.
    ''' </summary>
    Private m_FaceSlabListe As New List(Of cItem)
    Private m_BaseSlabListe As New List(Of cItem)
    Private m_FinalListe As New List(Of cItem)
#Region " Properties "
    Public Property ListIntersection() As List(Of PointF)
        Get
            Return Me.m_ListIntersection
        End Get
        Set(ByVal value As List(Of PointF))
            Me.m_ListIntersection = value
        End Set
    End Property
    Private ReadOnly Property LayerBaseSlab() As List(Of PointF)
        Get
            Return Me.m_LayerBaseSlab
        End Get
    End Property

    Private ReadOnly Property LayerFacingSlab() As List(Of PointF)
        Get
            Return Me.m_LayerFacingSlab
        End Get
    End Property
#End Region

    Private _addpointF As Integer

    Private _addpointB As Integer

    ''' <summary>
    ''' Builds FaceSlabListe: for each facing vertex, an item flagged by whether it lies inside or
    ''' on the base outline, then the crossings of the edge to the next vertex with base edges,
    ''' nearest first.
    ''' </summary>
    Private Sub FirstScanNew()
        Dim lPunktF As New PointF
        Dim lPunktF1 As New PointF
        Dim lPunktB As New PointF
        Dim lPunktB1 As New PointF
        ' The inside test uses the base outline at full precision. The GraphicsPath catches
        ' points lying on the outline.
        Dim Poly As cPolygon = GetPolyObjFromSlabLayer(LayerBaseSlab)
        Dim pth As Drawing2D.GraphicsPath = locGraphicsPath(LayerBaseSlab)
        Dim cnt As Integer = 0
        Dim ncnt As Integer = 0
        Dim SortDictFirst As New SortedDictionary(Of Single, c_sortItem)
        Dim faceListe As List(Of cItem)

        'First Scan
        Do
            lPunktF = LayerFacingSlab(cnt)
            ' Mod wraps the last vertex back to the first so the closing edge is scanned; an empty
            ' list makes the first index throw.
            lPunktF1 = LayerFacingSlab((cnt + 1) Mod LayerFacingSlab.Count)

            Dim InPath = Poly.IsPointInsidePolygon(lPunktF.X, lPunktF.Y)

            If InPath = False Then
                InPath = IsPointOnOuterPath(lPunktF, pth)
            End If
            FaceSlabListe.Add(New cItem With {.IsInPoly = InPath, .Punkt = lPunktF})


            'Secans in allen TeilSegmenten
            SortDictFirst.Clear()
            ncnt = 0
            Do
                lPunktB = LayerBaseSlab(ncnt)
                lPunktB1 = LayerBaseSlab((ncnt + 1) Mod LayerBaseSlab.Count)
                If TestIntersectLines(lPunktF, lPunktF1, lPunktB, lPunktB1) Then
                    Dim SortItem As New c_sortItem With {.Dist = Distanz2PointsF(m_IntersectPointF, lPunktF), .Punkt = m_IntersectPointF}
                    ' Keyed by distance from the edge start, the SortedDictionary yields crossings
                    ' in order along the edge. Two crossings at the same Single distance, such as
                    ' where the edge passes a base vertex shared by two base edges, keep only the
                    ' first.
                    If Not SortDictFirst.ContainsKey(Distanz2PointsF(m_IntersectPointF, lPunktF)) Then
                        SortDictFirst.Add(SortItem.Dist, SortItem)
                    End If
                End If
                ncnt += 1
            Loop While ncnt < LayerBaseSlab.Count

            If SortDictFirst.Count > 0 Then
                'Schnittpunkte sortieren ist hier bereits der Fall durch die Eigenschaften der fertigen Dictionary(of)
                Dim ptx00 As New PointF
                Dim ptx01 As New PointF
                Dim nextInPath As Boolean
                For Each ele As KeyValuePair(Of Single, c_sortItem) In SortDictFirst
                    ptx00 = FaceSlabListe(FaceSlabListe.Count - 1).Punkt
                    ptx01 = ele.Value.Punkt
                    ' If the midpoint between the last item so far and this crossing lies outside
                    ' the base, that midpoint is inserted and flagged outside, marking the stretch
                    ' where the outline leaves the base so MergeListen changes lists there.
                    nextInPath = IsNextPointOnThisPathValide(ptx00, ptx01, Poly)
                    If Not nextInPath Then
                        FaceSlabListe.Add(New cItem With {.IsInPoly = nextInPath, .Punkt = New PointF(CType((ptx00.X + ptx01.X) / 2, Single), CSng(ptx00.Y + ptx01.Y) / 2)})
                        _addpointF += 1

                    End If
                    ' Crossings lie on both outlines, so they are flagged inside; they are the
                    ' points where MergeListen can change lists.
                    FaceSlabListe.Add(New cItem With {.IsInPoly = True, .Punkt = ele.Value.Punkt})
                Next
            End If
            cnt = cnt + 1
        Loop While cnt < LayerFacingSlab.Count
        'Delete allocated memory space
        Poly.Dispose()
        pth.Dispose()
        ' Exact duplicate points are dropped, and the list is refilled rather than replaced
        ' because FaceSlabListe is a read-only view of the field.
        faceListe = RemoveDoubleItems(FaceSlabListe)
        FaceSlabListe.Clear()
        For i = 0 To faceListe.Count - 1
            FaceSlabListe.Add(faceListe(i))
        Next

    End Sub
    ''' <summary>
    ''' Mirror of FirstScanNew with the roles swapped: builds BaseSlabListe from the base vertices,
    ''' tested against the facing outline.
    ''' </summary>
    Private Sub SecondScanNew()
        Dim lPunktb As New PointF
        Dim lPunktb1 As New PointF
        Dim lPunktF As New PointF
        Dim lPunktF1 As New PointF
        Dim Poly As cPolygon = GetPolyObjFromSlabLayer(LayerFacingSlab)
        Dim pth As Drawing2D.GraphicsPath = locGraphicsPath(LayerFacingSlab)
        Dim cnt As Integer = 0
        Dim ncnt As Integer = 0
        Dim SortDictFirst As New SortedDictionary(Of Single, c_sortItem)
        Dim faceListe As List(Of cItem)

        'Second Scan
        Do
            lPunktb = LayerBaseSlab(ncnt)
            lPunktb1 = LayerBaseSlab((ncnt + 1) Mod LayerBaseSlab.Count)

            Dim InPath = Poly.IsPointInsidePolygon(lPunktb.X, lPunktb.Y)

            If InPath = False Then
                InPath = IsPointOnOuterPath(lPunktb, pth)
            End If
            BaseSlabListe.Add(New cItem With {.IsInPoly = InPath, .Punkt = lPunktb})


            'Secans in allen TeilSegmenten
            SortDictFirst.Clear()
            cnt = 0
            Do
                lPunktF = LayerFacingSlab(cnt)
                lPunktF1 = LayerFacingSlab((cnt + 1) Mod LayerFacingSlab.Count)
                If TestIntersectLines(lPunktb, lPunktb1, lPunktF, lPunktF1) Then
                    Dim SortItem As New c_sortItem With {.Dist = Distanz2PointsF(m_IntersectPointF, lPunktb), .Punkt = m_IntersectPointF}
                    If Not SortDictFirst.ContainsKey(Distanz2PointsF(m_IntersectPointF, lPunktb)) Then
                        SortDictFirst.Add(SortItem.Dist, SortItem)
                    End If
                End If
                cnt += 1
            Loop While cnt < LayerFacingSlab.Count

            Dim lsortPunkt1 As New PointF
            Dim lsortPunkt2 As New PointF
            Dim nextInPath As Boolean = False

            If SortDictFirst.Count > 0 Then
                'Schnittpunkte sortieren ist hier bereits der Fall durch die Eigenschaften der fertigen Dictionary(of)

                For Each ele As KeyValuePair(Of Single, c_sortItem) In SortDictFirst

                    lsortPunkt1 = BaseSlabListe(BaseSlabListe.Count - 1).Punkt
                    lsortPunkt2 = ele.Value.Punkt
                    nextInPath = IsNextPointOnThisPathValide(lsortPunkt1, lsortPunkt2, Poly)
                    If Not nextInPath Then
                        BaseSlabListe.Add(New cItem With {.IsInPoly = nextInPath, .Punkt = New PointF(CType((lsortPunkt1.X + lsortPunkt2.X) / 2, Single), CSng(lsortPunkt1.Y + lsortPunkt2.Y) / 2)})
                        _addpointB += 1
                    End If
                    BaseSlabListe.Add(New cItem With {.IsInPoly = True, .Punkt = ele.Value.Punkt})
                Next
            End If
            ncnt = ncnt + 1
        Loop While ncnt < LayerBaseSlab.Count
        'Delete allocated memory space
        Poly.Dispose()
        pth.Dispose()
        faceListe = RemoveDoubleItems(BaseSlabListe)
        BaseSlabListe.Clear()
        For i = 0 To faceListe.Count - 1
            BaseSlabListe.Add(faceListe(i))
        Next

    End Sub

    ''' <summary>
    ''' Keeps the first item for each exact PointF value and preserves order; near-equal points stay
    ''' separate.
    ''' </summary>
    Private Shared Function RemoveDoubleItems(ByVal List As List(Of cItem)) As List(Of cItem)
        Dim dic As New Dictionary(Of PointF, cItem)
        Dim list1 As New List(Of cItem)
        For Each ele As cItem In List
            If Not dic.ContainsKey(ele.Punkt) Then
                dic.Add(ele.Punkt, ele)
                list1.Add(ele)
            End If
        Next
        Return list1
    End Function
    ''' <summary>
    ''' Walks the two item lists into ListIntersection: it starts at an inside item of liste1 and
    ''' follows inside items, and on meeting an outside item it continues in the other list after
    ''' the matching copy of the last added point.
    ''' </summary>
    Private Sub MergeListen(ByVal liste1 As List(Of cItem), ByVal liste2 As List(Of cItem))

        Dim lArrayList(1) As List(Of cItem)
        lArrayList(0) = liste1
        lArrayList(1) = liste2
        Dim lCounter1 As Integer = 0
        Dim lCounter2 As Integer = 0
        Dim lIts As New List(Of PointF)
        Dim isClosed As Boolean = False
        Dim allinpoly As Integer = 0
        For icnt As Integer = 0 To lArrayList(0).Count - 1
            If lArrayList(0)(icnt).IsInPoly = True Then
                allinpoly += 1
            End If
        Next

        ' When all of liste1 is inside, the face outline with its crossings is the result; when
        ' none is, the whole base list is taken and the IsPolygonIntersection flag decides whether
        ' callers use it.
        If allinpoly = 0 Or allinpoly = lArrayList(0).Count Then
            'List Completely in a Polygon 
            If allinpoly <> 0 Then
                lCounter1 = 0
            Else
                lCounter1 = 1
            End If
            For cnt As Integer = 0 To lArrayList(lCounter1).Count - 1
                lIts.Add(lArrayList(lCounter1)(cnt).Punkt)
            Next
            ListIntersection = lIts
            Exit Sub
        End If

        While Not lArrayList(lCounter1)(lCounter2).IsInPoly And lCounter2 < lArrayList(lCounter1).Count
            lCounter2 += 1
        End While
        If lCounter2 < lArrayList(lCounter1).Count Then
            'Das erste Startelement
            lIts.Add(lArrayList(lCounter1)(lCounter2).Punkt)
        Else
            lCounter1 = 1
            lCounter2 = 0
            While Not lArrayList(lCounter1)(lCounter2).IsInPoly Or lCounter2 < lArrayList(lCounter1).Count
                lCounter2 += 1
            End While
            If lCounter2 < lArrayList(lCounter1).Count Then
                lIts.Add(lArrayList(lCounter1)(lCounter2).Punkt)
                If lIts.Count > liste1.Count() + liste2.Count() Then
                    Throw New Exception(String.Format("Please check your Geometrie.{0}It was not possible to calculate a intersection area", Environment.NewLine))
                End If
            End If

        End If

        lCounter2 += 1
        lCounter2 = lCounter2 Mod lArrayList(lCounter1).Count
        isClosed = lArrayList(lCounter1)(lCounter2).Punkt.X = lIts(0).X And lArrayList(lCounter1)(lCounter2).Punkt.Y = lIts(0).Y

        Dim lCounterOverflow As Integer = 0

        ' Example with face square (0,0),(2,0),(2,2),(0,2) and base square (1,1),(3,1),(3,3),(1,3)
        ' in that order. Face items:
        ' (0,0)out,(2,0)out,(2,0.5)out,(2,1)in,(2,2)in,(1,2)in,(0,2)out. Base items:
        ' (1,1)in,(2,1)in,(3,1)out,(3,3)out,(1,3)out,(1,2.5)out,(1,2)in. The walk starts at (2,1)
        ' and adds (2,2) and (1,2). It hits (0,2), hops into the base list after (1,2), adds (1,1)
        ' and closes at (2,1).
        Do Until isClosed = True
            lCounterOverflow += 1
            While lArrayList(lCounter1)(lCounter2).IsInPoly = True And Not isClosed
                lIts.Add(lArrayList(lCounter1)(lCounter2).Punkt)
                lCounter2 += 1
                lCounter2 = lCounter2 Mod lArrayList(lCounter1).Count
                isClosed = IsPointF_1_NearlyEqualTo_PointF_2(lArrayList(lCounter1)(lCounter2).Punkt, lIts(0))
            End While
            If Not isClosed Then
                ' The last added point is looked up in the other list; if it is absent, points are
                ' dropped from the end until one is found, and the walk stops with what it has
                ' when only the start point is left.
                lCounter1 = (lCounter1 + 1) Mod 2
                lCounter2 = FindIndexInListe(lIts(lIts.Count - 1), lArrayList(lCounter1))
                While (lCounter2 < 0)
                    If lIts.Count = 1 Then Exit Do
                    lIts.RemoveAt(lIts.Count - 1)
                    lCounter2 = FindIndexInListe(lIts(lIts.Count - 1), lArrayList(lCounter1))
                End While
                lCounter2 += 1
                lCounter2 = lCounter2 Mod lArrayList(lCounter1).Count
            End If
            ' Closing uses a 0.01 tolerance, looser than the 0.001 used when matching points
            ' across lists.
            isClosed = IsPointF_1_NearlyEqualTo_PointF_2(lArrayList(lCounter1)(lCounter2).Punkt, lIts(0))
            ' Stops walking after more rounds than both lists have items together, keeping the
            ' outline gathered so far.
            If lCounterOverflow > liste1.Count() + liste2.Count() Then
                Exit Do
            End If
        Loop
        ListIntersection = lIts
    End Sub


    ''' <summary>
    ''' Returns the first index whose point equals Punkt exactly or within 0.001 on both axes, or -1
    ''' when none does.
    ''' </summary>
    Private Function FindIndexInListe(ByVal Punkt As PointF, ByVal s As List(Of cItem)) As Integer
        For i As Integer = 0 To s.Count - 1
            If s(i).Punkt.Equals(Punkt) Then
                Return i
            ElseIf IsEqual(s(i).Punkt.X, Punkt.X) AndAlso IsEqual(s(i).Punkt.Y, Punkt.Y) Then
                Return i
            End If
        Next
        Return -1
    End Function


    Private Shared Function IsEqual(ByVal value1 As Double, ByVal value2 As Double) As Boolean
        Return System.Math.Abs(value1 - value2) <= 0.001
    End Function

    Private Shared Function IsPointF_1_NearlyEqualTo_PointF_2(ByVal P0 As PointF, ByVal P1 As PointF) As Boolean
        Return If(System.Math.Abs(P0.X - P1.X) <= 0.01 AndAlso System.Math.Abs(P0.Y - P1.Y) <= 0.01, True, False)
    End Function

    Private Shared Function GetPolyObjFromSlabLayer(ByVal Slab As List(Of PointF)) As cPolygon
        Dim lPoly As New cPolygon(Slab)
        Return lPoly
    End Function

    Private Shared Function Distanz2PointsF(ByVal p0 As PointF, ByVal p1 As PointF) As Single
        Return CSng(System.Math.Sqrt(((CDbl(System.Math.Abs(p0.X - p1.X)) ^ 2) + (CDbl(System.Math.Abs(p0.Y - p1.Y)) ^ 2))))
    End Function

    ''' <summary>
    ''' Parametric segment test: lD1 is the position along P0-P1 and lD the position along P2-P3,
    ''' both within 0..1 inclusive for a hit. For (0,0)-(2,0) against (1,-1)-(1,1) the cross term is
    ''' -4, lD and lD1 are 0.5, and the stored point is (1,0).
    ''' </summary>
    Private Function TestIntersectLines(ByVal P0 As PointF, ByVal P1 As PointF, ByVal P2 As PointF, ByVal P3 As PointF) As Boolean
        ' Segments sharing an exact endpoint never count as crossing, so a vertex common to both
        ' polygons does not become a crossing item.
        If P0.Equals(P2) Or P0.Equals(P3) Then
            Return False
        ElseIf P1.Equals(P2) Or P1.Equals(P3) Then
            Return False
        End If

        Dim lX As Single = P1.X - P0.X
        Dim lY As Single = P1.Y - P0.Y
        Dim lX1 As Single = P3.X - P2.X
        Dim lY1 As Single = P3.Y - P2.Y
        Dim lD As Single

        ' A zero cross product means parallel or collinear segments; overlapping collinear
        ' stretches yield no crossing.
        If (lX1 * lY - lY1 * lX) = 0 Then
            Return False
        Else
            lD = ((lX * (P2.Y - P0.Y)) + (lY * (P0.X - P2.X))) / ((lX1 * lY) - (lY1 * lX))

            Dim lD1 As Single = ((lX1 * (P0.Y - P2.Y)) + (lY1 * (P2.X - P0.X))) / ((lY1 * lX) - (lX1 * lY))
            Dim lvalDist As Boolean = lD >= 0 And lD <= 1 And lD1 >= 0 And lD1 <= 1

            If lvalDist = True Then
                m_IntersectPointF.X = P0.X + lD1 * lX
                m_IntersectPointF.Y = P0.Y + lD1 * lY
                Return True
            Else
                Return False
            End If

        End If
    End Function

    Private ReadOnly Property FaceSlabListe() As List(Of cItem)
        Get
            Return Me.m_FaceSlabListe
        End Get
    End Property

    Private ReadOnly Property BaseSlabListe() As List(Of cItem)
        Get
            Return Me.m_BaseSlabListe
        End Get
    End Property

    Private ReadOnly Property FinalListe() As List(Of cItem)
        Get
            Return Me.m_FinalListe
        End Get
    End Property
    Private Shared Function IsPointOnOuterPath(ByVal Pu As PointF, ByVal path As Drawing2D.GraphicsPath) As Boolean
        ' IsOutlineVisible tests the point against the outline as drawn with this 1-wide pen;
        ' Using disposes the pen once the result is taken.
        Using lPen As New Pen(Color.Transparent, 1)
            Return path.IsOutlineVisible(Pu, lPen)
        End Using
    End Function

    ''' <summary>
    ''' Only the midpoint is tested, with cPolygon alone and no outline check, so a stretch counts
    ''' as inside when its middle point does.
    ''' </summary>
    Private Shared Function IsNextPointOnThisPathValide(ByVal P0 As PointF, ByVal P1 As PointF, ByVal Poly As cPolygon) As Boolean
        Dim i2PointF As New PointF((P0.X + P1.X) / 2, (P0.Y + P1.Y) / 2)
        Return Poly.IsPointInsidePolygon(i2PointF.X, i2PointF.Y)
    End Function

    ''' <summary>
    ''' AddPolygon closes the figure from the last point back to the first, so the list need not
    ''' repeat its start point.
    ''' </summary>
    Private Shared Function locGraphicsPath(ByVal Punkte As List(Of PointF)) As Drawing2D.GraphicsPath
        Dim Pts(Punkte.Count - 1) As PointF
        Dim pth As New Drawing2D.GraphicsPath
        For i As Integer = 0 To Punkte.Count - 1
            Pts(i) = Punkte(i)
        Next
        pth.StartFigure()
        pth.AddPolygon(Pts)
        pth.CloseFigure()
        Return pth
    End Function

#Region " Dispose "
    Private disposedValue As Boolean = False ' Wird zur Erkennung redundanter Aufrufe verwendet.

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only records that disposal happened; the scans dispose their own cPolygon and
        ' GraphicsPath objects, and no further cleanup is done here.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    Private _isPolygonIntersection As Boolean = False

    Public Property IsPolygonIntersection() As Boolean
        Get
            Return Me._isPolygonIntersection
        End Get
        Set(ByVal value As Boolean)
            _isPolygonIntersection = value
        End Set
    End Property


    ''' <summary>
    ''' Sets the flag when any item of either list is inside, including vertices on the other
    ''' outline, so outlines that only touch can also report an intersection.
    ''' </summary>
    Private Sub SetPolygonIntersection(ByVal liste1 As List(Of cItem), ByVal liste2 As List(Of cItem))
        For Each var As cItem In liste1
            If var.IsInPoly Then
                _isPolygonIntersection = True
                Exit Sub
            End If
        Next
        For Each var As cItem In liste2
            If var.IsInPoly Then
                _isPolygonIntersection = True
                Exit Sub
            End If

        Next
    End Sub

    ' Visual Basic fügt diesen Code ein, um das Dispose-Muster richtig zu implementieren.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Fügen Sie den Bereinigungscode oben in Dispose(disposing als Boolean) ein.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
