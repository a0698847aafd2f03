' Builds a 2D cross-section sketch of two components meeting at a joint, with their reinforcement,
' into one shared picture. A single instance comes from GetInstance. The base class calls
' SetComponentCoordinates, which calls PaintPicture only when calculation results exist.
' PaintPicture clears the picture and sets the vertical extents of both components. It then adds
' the joint rectangle and each component's rectangle, shrinks each rectangle by its cover into a
' reinforcement box, and dispatches on the reinforcement case to the paint helpers. The helpers
' share inherited fields such as _locPicture, _stirrDat1 and _defaultBarList1, so their call order
' matters.
Imports BELNONIA.Interfaces
Imports SellaVia.ViewGraphic
Imports SellaVia.Measurement
Imports SellaVia.Measurement.Linear

Public Class DetailScetchCut
    Inherits DetailReinfBase
    ''' <summary>
    ''' Holds the two bars that paintStirrups1 generates. paintBars1default, paintBars1defaultWall
    ''' and paintStealFabricMats1 read it later, so those draw nothing new unless paintStirrups1
    ''' refilled it first in the same pass.
    ''' </summary>
    Dim _defaultBarList1 As New BELNONIA.Project.BarList
#Region " Definition of a Singleton "

    ''' <summary>
    ''' The one instance handed out by GetInstance; it is created lazily on first request.
    ''' </summary>
    Private Shared locGraphic As DetailScetchCut
    ''' <summary>
    ''' Serialises the null check and creation in GetInstance, so concurrent first calls build only
    ''' one instance.
    ''' </summary>
    Shared locMutex As New System.Threading.Mutex()
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' creates an Instance
    ''' </summary>
    ''' <param name="ThornselectionCase"></param>
    ''' <remarks></remarks>
    Public Sub New(ThornselectionCase As ThornselectionCases)
        MyBase.New(ThornselectionCase)
    End Sub
    ''' <summary>
    ''' The base class calls this override; the sketch is drawn only when calculation results are
    ''' present.
    ''' </summary>
    Protected Overrides Sub SetComponentCoordinates()

        If Not _Calculation.ResultList Is Nothing Then
            ' The base coordinates must be set before PaintPicture, because PaintPicture reads the
            ' component corner points and cover values.
            MyBase.SetComponentCoordinates()

            If Not _actCalcList Is Nothing Then
                ' An empty calculation list leaves the picture exactly as the base class left it.
                If _actCalcList.CalcList.Count > 0 Then
                    PaintPicture()
                End If
            End If
        End If
    End Sub

    Public Shared Function GetInstance() As DetailScetchCut
        ' The wait and the release are paired in Try/Finally, so an exception during construction
        ' cannot leave the mutex held.
        locMutex.WaitOne()
        Try
            If locGraphic Is Nothing Then
                locGraphic = New DetailScetchCut
            End If
        Finally
            locMutex.ReleaseMutex()
        End Try
        Return locGraphic
    End Function

#End Region
    ''' <summary>
    ''' Exposes the picture that PaintPicture fills; its content is whatever the last paint pass
    ''' left.
    ''' </summary>
    Public ReadOnly Property Picture As vp_Picture
        Get
            Return _locPicture
        End Get
    End Property
    ''' <summary>
    ''' Returns without touching the picture when the Asy stirrup list is missing or empty.
    ''' Otherwise it clears the picture and, when a joint element exists, adds shapes in this order:
    ''' joint rectangle, component 1 outline and reinforcement, component 2 outline and
    ''' reinforcement, joint element. It ends with Reset.
    ''' </summary>
    Private Sub PaintPicture()
        If _ReinfAgExpansion Is Nothing Then
            Return
        Else
            If _ReinfAgExpansion.Count < 1 Then
                Return
            End If
        End If
        ' The first Asy stirrup's diameter is read here; it later insets the Asx stirrup band in
        ' the combined stirrup cases.
        Dim as_dia As Double = _ReinfAgExpansion.Item(0).Diameter(mm)
        ' Clearing happens before the joint-element check, so a missing joint element leaves an
        ' empty picture.
        _locPicture.Clear()
        If Not _actThorn Is Nothing Then

            ' The top Y of each component is positive and the bottom Y is negative, and each
            ' extent is capped at 500. For example, iw_l = 800 and iw_r = 300 give a top of 500
            ' and a bottom of -300. For a side joint, component 2's top is measured from
            ' th_pl_X_dir shifted by _UJ_DX.
            Select Case _ThornCaseXBT1
                Case ThornBeingCases.InTheMiddle
                    _Comp1pLeftAbove.Y = Math.Min(_actThorn.CompValues1.iw_l, 500)
                    _Comp1pRightDown.Y = -Math.Min(_actThorn.CompValues1.iw_r, 500)
                    _Comp2pLeftAbove.Y = Math.Min(_actThorn.CompValues2.iw_l, 500)
                    _Comp2pRightDown.Y = -Math.Min(_actThorn.CompValues2.iw_r, 500)
                Case ThornBeingCases.leftHandSide
                    _Comp1pLeftAbove.Y = Math.Min(_actThorn.th_pl_X_dir, 500)
                    _Comp1pRightDown.Y = -Math.Min(_actThorn.CompValues1.iw_r, 500)
                    _Comp2pLeftAbove.Y = Math.Min(_actThorn.th_pl_X_dir - _UJ_DX, 500)
                    _Comp2pRightDown.Y = -Math.Min(_actThorn.CompValues2.iw_r, 500)
                Case ThornBeingCases.OnlyOne
                    _Comp1pLeftAbove.Y = Math.Min(_actThorn.th_pl_X_dir, 500)
                    ' Component length minus the joint position gives the remaining length below
                    ' the joint. For example, len 1200 and th_pl_X_dir 400 give 800, capped to a
                    ' bottom Y of -500.
                    _Comp1pRightDown.Y = -Math.Min(_DatComp1.len(mm) - _actThorn.th_pl_X_dir, 500)
                    _Comp2pLeftAbove.Y = Math.Min(_actThorn.th_pl_X_dir - _UJ_DX, 500)
                    _Comp2pRightDown.Y = -Math.Min(_DatComp2.len(mm) + _UJ_DX - _actThorn.th_pl_X_dir, 500)
                Case ThornBeingCases.rightHandSide
                    _Comp1pLeftAbove.Y = Math.Min(_actThorn.CompValues1.iw_l, 500)
                    _Comp1pRightDown.Y = -Math.Min(_DatComp1.len(mm) - _actThorn.th_pl_X_dir, 500)
                    _Comp2pLeftAbove.Y = Math.Min(_actThorn.CompValues2.iw_l, 500)
                    _Comp2pRightDown.Y = -Math.Min(_DatComp2.len(mm) + _UJ_DX - _actThorn.th_pl_X_dir, 500)
            End Select

            ' The joint rectangle takes the lower of the two tops and the higher of the two
            ' bottoms, which is the vertical overlap of both components. For example, tops 500 and
            ' 350 with bottoms -300 and -450 give 350 and -300.
            _UJpLeftAbove.Y = Math.Min(_Comp1pLeftAbove.Y, _Comp2pLeftAbove.Y)
            _UJpRightDown.Y = Math.Max(_Comp1pRightDown.Y, _Comp2pRightDown.Y)


            ' This is called only after all six Y extents are final, so it works with the extents
            ' just computed.
            detpaintRangeDepth()


            Dim locCompRectangle As New DetailRectangle
            _locPicture.Add(locCompRectangle)
            ' This rectangle is added to the picture before the component rectangles, so they are
            ' added on top of it.
            locCompRectangle.SetValues(16, _UJpLeftAbove, _UJpRightDown, Color.SandyBrown)

            ' This rectangle shows component 1. Its first SetValues argument is chosen from the
            ' width and height case together.
            Dim locReinfRectangle As New DetailRectangle
            _locPicture.Add(locReinfRectangle)

            ' When component 1 fits or only slightly exceeds the width, the cover is taken off
            ' both X sides. Otherwise the left X stays at the component edge and only the right
            ' side is inset. For example, X from 0 to 300 with cover 40 gives a box from 40 to 260
            ' in the first branch and from 0 to 260 in the second.
            If _is1Small = CompWidthCases.isFit Or _is1Small = CompWidthCases.risesOutLit Then
                Select Case _length1Case
                    ' Cover is taken off both top and bottom.
                    Case CompHightCases.isFit, CompHightCases.risesUpDownOutLit, CompHightCases.risesUpAboveOutlit, CompHightCases.risesUpAboveLitAndDownLitOut
                        locReinfRectangle.SetValues(0, _Comp1pLeftAbove, _Comp1pRightDown, Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp1pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp1pRightDown.Y + _Comp_CCfront1
                    ' Neither top nor bottom is inset, so the reinforcement box spans the full
                    ' component height.
                    Case CompHightCases.risesUpAboveAndDownOut
                        '0,25*Comp_width
                        locReinfRectangle.SetValues(9, _Comp1pLeftAbove, _Comp1pRightDown, Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y
                        _ReinfRightDown.X = _Comp1pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp1pRightDown.Y
                    ' Only the bottom is inset by the cover; the top stays at the component edge.
                    Case CompHightCases.risesUpAboveOut, CompHightCases.risesUpAboveAndDownlitOut
                        locReinfRectangle.SetValues(2, _Comp1pLeftAbove, _Comp1pRightDown, Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y
                        _ReinfRightDown.X = _Comp1pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp1pRightDown.Y + _Comp_CCfront1
                    ' Only the top is inset by the cover; the bottom stays at the component edge.
                    Case CompHightCases.risesUpDownOut, CompHightCases.risesUpAbovelitAndDownOut
                        locReinfRectangle.SetValues(4, _Comp1pLeftAbove, _Comp1pRightDown, Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp1pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp1pRightDown.Y
                End Select
            Else
                Select Case _length1Case
                    Case CompHightCases.isFit, CompHightCases.risesUpDownOutLit, CompHightCases.risesUpAboveOutlit, CompHightCases.risesUpAboveLitAndDownLitOut
                        locReinfRectangle.SetValues(1, _Comp1pLeftAbove, _Comp1pRightDown, Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp1pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp1pRightDown.Y + _Comp_CCfront1
                    Case CompHightCases.risesUpAboveAndDownOut
                        locReinfRectangle.SetValues(13, _Comp1pLeftAbove, _Comp1pRightDown, Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y
                        _ReinfRightDown.X = _Comp1pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp1pRightDown.Y
                    Case CompHightCases.risesUpAboveOut, CompHightCases.risesUpAboveAndDownlitOut
                        locReinfRectangle.SetValues(5, _Comp1pLeftAbove, _Comp1pRightDown, Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y
                        _ReinfRightDown.X = _Comp1pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp1pRightDown.Y + _Comp_CCfront1
                    Case CompHightCases.risesUpDownOut, CompHightCases.risesUpAbovelitAndDownOut
                        locReinfRectangle.SetValues(7, _Comp1pLeftAbove, _Comp1pRightDown, Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp1pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp1pRightDown.Y
                End Select
            End If

            ' Every case below receives the reinforcement box just computed for component 1.
            ' Normal, withoutAsx2 and AsXstirrupOpenAsyBar draw the same bars and Asx stirrups.
            Select Case _ReinfCase_Bt1
                Case ReinfCases.normal
                    paintBars1(_BarList1, _ReinfLeftAbove, _ReinfRightDown)
                    paintStirrups(_StirrupList1, _ReinfLeftAbove, _ReinfRightDown, True)
                Case ReinfCases.withoutAsx2
                    paintBars1(_BarList1, _ReinfLeftAbove, _ReinfRightDown)
                    paintStirrups(_StirrupList1, _ReinfLeftAbove, _ReinfRightDown, True)
                Case ReinfCases.withoutAsx2StirrupAsy
                    paintStirrupsAsyStirrup(_ReinfLeftAbove, _ReinfRightDown, True)
                    paintStirrupASYDIN(_ReinfLeftAbove, _ReinfRightDown, True)
                ' paintStirrups1 is not called in this case, so _defaultBarList1 still holds the
                ' bars from an earlier pass. It is empty if no earlier pass filled it, and then
                ' paintStealFabricMats1 returns without drawing.
                Case ReinfCases.OnlyDefault
                    paintStealFabricMats1(_defaultBarList1, _ReinfLeftAbove, _ReinfRightDown)
                    paintdefaultReinfHori(_StirrupList1, _ReinfLeftAbove, _ReinfRightDown)
                Case ReinfCases.AsXstirrupOpenAsyBar
                    paintBars1(_BarList1, _ReinfLeftAbove, _ReinfRightDown)
                    paintStirrups(_StirrupList1, _ReinfLeftAbove, _ReinfRightDown, True)
                Case ReinfCases.AsyStirrup
                    ' The stirrup form must be set before paintStirrups1, because that call hands
                    ' _stirrDat1 to the stirrup graphic.
                    _stirrDat1.StirrupForm = StirrupFormType.closed
                    paintStirrups1(_ReinfAgExpansion, _ReinfLeftAbove, _ReinfRightDown)
                    ' This must follow paintStirrups1, which rebuilt _defaultBarList1 from the
                    ' current box width.
                    paintBars1default(_defaultBarList1, _ReinfLeftAbove, _ReinfRightDown)
                Case ReinfCases.AsXstirrupOpenAsyStirrup
                    ' The Asx stirrup band is narrowed by one Asy diameter on each side, so it
                    ' sits inside the closed Asy stirrup. For example, a box from 40 to 260 with a
                    ' diameter of 10 gives 50 to 250.
                    Dim dummLeftAbove As New vp_Point(_ReinfLeftAbove.X + as_dia, _ReinfLeftAbove.Y)
                    Dim dummRightdown As New vp_Point(_ReinfRightDown.X - as_dia, _ReinfRightDown.Y)
                    _stirrDat1.StirrupForm = StirrupFormType.closed
                    paintStirrups1(_ReinfAgExpansion, _ReinfLeftAbove, _ReinfRightDown)
                    paintStirrups(_StirrupList1, dummLeftAbove, dummRightdown, True)
                Case ReinfCases.AsyStirrupOpen
                    _stirrDat1.StirrupForm = StirrupFormType.openLeft
                    paintStirrups1(_ReinfAgExpansion, _ReinfLeftAbove, _ReinfRightDown)
                    paintBars1defaultWall(_defaultBarList1, _ReinfLeftAbove, _ReinfRightDown)
                Case ReinfCases.AsXstirrupOpenAsyStirrupopen
                    ' With the stirrup open on the left, only the right end of the Asx band is
                    ' pulled in by one diameter.
                    Dim dummLeftAbove As New vp_Point(_ReinfLeftAbove.X, _ReinfLeftAbove.Y)
                    Dim dummRightdown As New vp_Point(_ReinfRightDown.X - as_dia, _ReinfRightDown.Y)
                    _stirrDat1.StirrupForm = StirrupFormType.openLeft
                    paintStirrups1(_ReinfAgExpansion, _ReinfLeftAbove, _ReinfRightDown)
                    paintStirrups(_StirrupList1, dummLeftAbove, dummRightdown, True)
            End Select

            ' The shape reference is reused for component 2's outline. The reinforcement box
            ' fields are overwritten here, so component 1's box is no longer available after this
            ' point.
            locCompRectangle = New DetailRectangle
            _locPicture.Add(locCompRectangle)
            ' This mirrors component 1: in the non-fitting width branch the right X stays at the
            ' component edge and the left side is inset by _Comp_CCfront2.
            If _is2Small = CompWidthCases.isFit Or _is2Small = CompWidthCases.risesOutLit Then

                Select Case _length2Case
                    Case CompHightCases.isFit, CompHightCases.risesUpDownOutLit, CompHightCases.risesUpAboveOutlit, CompHightCases.risesUpAboveLitAndDownLitOut
                        locCompRectangle.SetValues(0, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X + _Comp_CCfront2
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y - _Comp_CCfront2
                        _ReinfRightDown.X = _Comp2pRightDown.X - _Comp_CCfront2
                        _ReinfRightDown.Y = _Comp2pRightDown.Y + _Comp_CCfront2
                    Case CompHightCases.risesUpAboveAndDownOut
                        locCompRectangle.SetValues(9, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X + _Comp_CCfront2
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y
                        _ReinfRightDown.X = _Comp2pRightDown.X - _Comp_CCfront2
                        _ReinfRightDown.Y = _Comp2pRightDown.Y
                    Case CompHightCases.risesUpAboveOut, CompHightCases.risesUpAboveAndDownlitOut
                        locCompRectangle.SetValues(2, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X + _Comp_CCfront2
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y
                        _ReinfRightDown.X = _Comp2pRightDown.X - _Comp_CCfront2
                        _ReinfRightDown.Y = _Comp2pRightDown.Y + _Comp_CCfront2
                    Case CompHightCases.risesUpDownOut, CompHightCases.risesUpAbovelitAndDownOut
                        locCompRectangle.SetValues(4, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X + _Comp_CCfront2
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y - _Comp_CCfront2
                        _ReinfRightDown.X = _Comp2pRightDown.X - _Comp_CCfront2
                        _ReinfRightDown.Y = _Comp2pRightDown.Y
                End Select
            Else

                Select Case _length2Case
                    Case CompHightCases.isFit, CompHightCases.risesUpDownOutLit, CompHightCases.risesUpAboveOutlit, CompHightCases.risesUpAboveLitAndDownLitOut
                        locCompRectangle.SetValues(3, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X + _Comp_CCfront2
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y - _Comp_CCfront2
                        _ReinfRightDown.X = _Comp2pRightDown.X
                        _ReinfRightDown.Y = _Comp2pRightDown.Y + _Comp_CCfront2
                    Case CompHightCases.risesUpAboveAndDownOut
                        locCompRectangle.SetValues(15, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X + _Comp_CCfront2
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y
                        _ReinfRightDown.X = _Comp2pRightDown.X
                        _ReinfRightDown.Y = _Comp2pRightDown.Y
                    Case CompHightCases.risesUpAboveOut, CompHightCases.risesUpAboveAndDownlitOut
                        locCompRectangle.SetValues(8, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X + _Comp_CCfront2
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y
                        _ReinfRightDown.X = _Comp2pRightDown.X
                        _ReinfRightDown.Y = _Comp2pRightDown.Y + _Comp_CCfront2
                    Case CompHightCases.risesUpDownOut, CompHightCases.risesUpAbovelitAndDownOut
                        locCompRectangle.SetValues(10, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X + _Comp_CCfront2
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y - _Comp_CCfront2
                        _ReinfRightDown.X = _Comp2pRightDown.X
                        _ReinfRightDown.Y = _Comp2pRightDown.Y
                End Select

            End If

            ' Only three reinforcement cases are handled for component 2; any other value adds no
            ' reinforcement shapes for it.
            Select Case _ReinfCase_Bt2
                Case ReinfCases.normal
                    paintBars2(_BarList2, _ReinfLeftAbove, _ReinfRightDown)
                    paintStirrups(_StirrupList2, _ReinfLeftAbove, _ReinfRightDown, False)
                Case ReinfCases.withoutAsx2
                    paintBars2(_BarList2, _ReinfLeftAbove, _ReinfRightDown)
                    paintStirrups(_StirrupList2, _ReinfLeftAbove, _ReinfRightDown, False)
                Case ReinfCases.withoutAsx2StirrupAsy
                    paintStirrups(_StirrupList2, _ReinfLeftAbove, _ReinfRightDown, False)
                    paintStirrupsAsy(_BarList2, _ReinfLeftAbove, _ReinfRightDown)
            End Select

            If Not _actCalcList Is Nothing Then
                ' The joint element is drawn only when the selected index lies inside the list.
                ' For example, Count 3 with selectedThorn 2 passes, and selectedThorn 3 does not.
                If _actCalcList.CalcList.Count - 1 >= _Calculation.selectedThorn Then
                    Dim locUJ As New BELNONIA.Graphic.ThornGraphicScetchCut
                    _locPicture.Add(locUJ)
                    locUJ.SetValues(_UJ_width, 0, _dowelData)
                End If
            End If
            ' Reset runs once, after every shape has been added to the picture.
            _locPicture.Reset()
        End If

    End Sub
    ''' <summary>
    ''' Draws each bar twice as a circle: a bottom row one stirrup diameter plus one bar radius
    ''' above the box bottom, and a top row the same distance below the box top. Only the bottom-row
    ''' points are collected for the position label.
    ''' </summary>
    Private Sub paintBars1default(BarList As BELNONIA.Project.BarList, LeftAbove As vp_Point, rightDown As vp_Point)
        'pos Darstellung
        Dim posReihe1 As New vp_Point
        Dim posReihe2 As New vp_Point
        ' The row heights use the first entries of _StirrupList1 and _BarList1, not the BarList
        ' parameter.
        posReihe1.Y = rightDown.Y + _StirrupList1(0).Diameter(mm) + _BarList1(0).Diameter(mm) / 2
        posReihe2.Y = LeftAbove.Y - _StirrupList1(0).Diameter(mm) - _BarList1(0).Diameter(mm) / 2
        ' These draw offsets are set once and carried into every clone added to positionList.
        posReihe1.XDraw = -5
        posReihe1.YDraw = -5
        Dim as_radius As Single = BarList(0).Diameter(mm) / 2
        Dim locCircle As vp_Circle
        Dim positionText As ReinfPositionText
        Dim positionList As New List(Of vp_Point)
        ' The guard checks _BarList1, while the loop runs over the BarList parameter.
        If _BarList1.Count > 0 Then
            For i = 0 To BarList.Count - 1
                ' The X of a bar equals the left edge plus the stirrup diameter plus the corner
                ' distance, minus the bar radius. For example, 40 + 10 + 18 - 6 = 62.
                posReihe1.X = LeftAbove.X + _StirrupList1(0).Diameter(mm) + BarList.Item(i).StirrupCornerDistance(mm) - BarList(i).Diameter(mm) / 2
                posReihe2.X = LeftAbove.X + _StirrupList1(0).Diameter(mm) + BarList.Item(i).StirrupCornerDistance(mm) - BarList(i).Diameter(mm) / 2

                locCircle = New vp_Circle
                _locPicture.Add(locCircle)
                locCircle.SetValue(posReihe1.X, posReihe1.Y, as_radius)
                locCircle = New vp_Circle
                _locPicture.Add(locCircle)
                locCircle.SetValue(posReihe2.X, posReihe2.Y, as_radius)
                locCircle.LineColor = Color.Black
                locCircle.FillColor = Color.WhiteSmoke
                ' A clone is stored because posReihe1 is changed again on the next iteration.
                positionList.Add(posReihe1.Clone)
            Next
            positionText = New ReinfPositionText
            _locPicture.Add(positionText)
            positionText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.TextDimensionLineX
            ' The label texts come from the resource file.
            positionText.SetValue(_locPicture.viewPort, positionList, My.Resources.BelnoniaGrafic2D.InPlace, My.Resources.BelnoniaGrafic2D.Reinforcement)

            'pos Darstellung

        End If
    End Sub
    ''' <summary>
    ''' This repeats paintBars1default exactly, except that the label texts are given as literals
    ''' instead of resources.
    ''' </summary>
    Private Sub paintBars1defaultWall(BarList As BELNONIA.Project.BarList, LeftAbove As vp_Point, rightDown As vp_Point)
        'pos Darstellung
        Dim posReihe1 As New vp_Point
        Dim posReihe2 As New vp_Point
        posReihe1.Y = rightDown.Y + _StirrupList1(0).Diameter(mm) + _BarList1(0).Diameter(mm) / 2
        posReihe2.Y = LeftAbove.Y - _StirrupList1(0).Diameter(mm) - _BarList1(0).Diameter(mm) / 2
        posReihe1.XDraw = -5
        posReihe1.YDraw = -5
        Dim as_radius As Single = BarList(0).Diameter(mm) / 2
        Dim locCircle As vp_Circle
        Dim positionText As ReinfPositionText
        Dim positionList As New List(Of vp_Point)
        If _BarList1.Count > 0 Then
            For i = 0 To BarList.Count - 1
                posReihe1.X = LeftAbove.X + _StirrupList1(0).Diameter(mm) + BarList.Item(i).StirrupCornerDistance(mm) - BarList(i).Diameter(mm) / 2
                posReihe2.X = LeftAbove.X + _StirrupList1(0).Diameter(mm) + BarList.Item(i).StirrupCornerDistance(mm) - BarList(i).Diameter(mm) / 2

                locCircle = New vp_Circle
                _locPicture.Add(locCircle)
                locCircle.SetValue(posReihe1.X, posReihe1.Y, as_radius)
                locCircle = New vp_Circle
                _locPicture.Add(locCircle)
                locCircle.SetValue(posReihe2.X, posReihe2.Y, as_radius)
                locCircle.LineColor = Color.Black
                locCircle.FillColor = Color.WhiteSmoke
                positionList.Add(posReihe1.Clone)
            Next
            positionText = New ReinfPositionText
            _locPicture.Add(positionText)
            positionText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.TextDimensionLineX
            ' The texts are literal strings here rather than resources.
            positionText.SetValue(_locPicture.viewPort, positionList, "vorh.", "Bewehrung")

            'pos Darstellung

        End If
    End Sub
    ''' <summary>
    ''' paints the steal mat steal fabric mat
    ''' </summary>
    ''' <param name="BarList"></param>
    ''' <param name="LeftAbove"></param>
    ''' <param name="rightDown"></param>
    ''' <remarks></remarks>
    Private Sub paintStealFabricMats1(BarList As BELNONIA.Project.BarList, LeftAbove As vp_Point, rightDown As vp_Point)
        ' An empty list draws nothing. This is the usual result when paintStirrups1 has not filled
        ' the default bar list yet.
        If BarList.Count < 1 Then Return
        'pos Darstellung
        Dim posReihe1 As New vp_Point
        Dim posReihe2 As New vp_Point
        ' Circles sit on the right and left edges of the box, in pairs stepping down from the top.
        posReihe1.X = rightDown.X
        posReihe2.X = LeftAbove.X
        posReihe1.XDraw = -5
        posReihe1.YDraw = -5
        Dim as_radius As Single = BarList(0).Diameter(mm) / 2
        Dim locCircle As vp_Circle
        Dim positionText As ReinfPositionText
        Dim positionList As New List(Of vp_Point)
        Dim y As Double
        y = 0
        posReihe1.Y = LeftAbove.Y + y
        posReihe2.Y = LeftAbove.Y + y
        If _BarList1.Count > 0 Then
            ' Pairs are added every 150 units while the row is still above the bottom. For
            ' example, a top of 460 and a bottom of -300 give rows at 460, 310, 160, 10, -140 and
            ' -290; the next row, -440, ends the loop.
            Do While posReihe1.Y > rightDown.Y

                locCircle = New vp_Circle
                _locPicture.Add(locCircle)
                locCircle.SetValue(posReihe1.X, posReihe1.Y, as_radius)
                locCircle = New vp_Circle
                _locPicture.Add(locCircle)
                locCircle.SetValue(posReihe2.X, posReihe2.Y, as_radius)
                locCircle.LineColor = Color.Black
                locCircle.FillColor = Color.WhiteSmoke
                ' The label collects the left-column positions and draws a Y dimension line
                ' through them.
                positionList.Add(posReihe2.Clone)
                y = y - 150
                posReihe1.Y = LeftAbove.Y + y
                posReihe2.Y = LeftAbove.Y + y

            Loop
            positionText = New ReinfPositionText
            _locPicture.Add(positionText)
            positionText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.TextDimensionLineY
            positionText.SetValue(_locPicture.viewPort, positionList, "vorh.", "Bewehrung")
            'pos Darstellung
        End If
    End Sub
    ''' <summary>
    ''' paints the stirrup in the stirrup list
    ''' </summary>
    ''' <param name="StirrupList"></param>
    ''' <param name="LeftAbove"></param>
    ''' <param name="rightDown"></param>
    ''' <remarks></remarks>

    Private Sub paintStirrups1(StirrupList As BELNONIA.Project.StirrupList, LeftAbove As vp_Point, rightDown As vp_Point)
        ' Draws one stirrup rectangle around the whole box and rebuilds _defaultBarList1 with two
        ' bars for the default bar painters. The shape and its label are kept in the shared fields
        ' _stirrupGraph, _PosText and _AnchorPointList.
        Dim leftDown As New vp_Point
        leftDown.X = LeftAbove.X
        leftDown.Y = rightDown.Y
        ' The sizes are taken from the box corners; X grows to the right and Y grows upward.
        Dim lenght As Single = rightDown.X - LeftAbove.X
        Dim hight As Single = LeftAbove.Y - rightDown.Y
        ' The list is cleared so that repeated paints do not add up bars.
        _defaultBarList1.Clear()
        Dim barDefault As New BELNONIA.Project.Bar
        ' The two corner distances are set so the bars land near each box end. For example, a
        ' width of 220 and a diameter of 12 give 220 - 30 = 190 and 18.
        barDefault.StirrupCornerDistance(mm) = lenght - _BarList1(0).Diameter(mm) * 2.5
        barDefault.Diameter(mm) = _BarList1(0).Diameter(mm)
        _defaultBarList1.Add(barDefault)
        barDefault = New BELNONIA.Project.Bar
        barDefault.StirrupCornerDistance(mm) = _BarList1(0).Diameter(mm) * 1.5
        barDefault.Diameter(mm) = _BarList1(0).Diameter(mm)
        _defaultBarList1.Add(barDefault)
        _stirrupGraph = New ReinfGraphic
        _locPicture.Add(_stirrupGraph)
        ' The stirrup diameter is taken from the first entry of _BarList1, not from the stirrup
        ' list passed in.
        _stirrDat1.Diameter(mm) = _BarList1(0).Diameter(mm)
        _stirrupGraph.SetValue(leftDown, lenght, hight, _stirrDat1)
        _stirrupGraph.FillColor = Color.WhiteSmoke
        '        'pos Darstellung
        _PosText = New ReinfPositionText
        _locPicture.Add(_PosText)
        _AnchorPointList = New List(Of vp_Point)

        ' These offsets move the label anchor away from the stirrup's own anchor point. The clone
        ' keeps the stored anchor independent of later changes.
        _stirrupGraph.PosAnchorPoint.XDraw = -7
        _stirrupGraph.PosAnchorPoint.YDraw = -5
        _AnchorPointList.Add(_stirrupGraph.PosAnchorPoint.Clone)

        ' The count shown is the number of entries in the passed list. The string round-trip
        ' returns the same integer.
        _PosText.SetValue(_locPicture.viewPort, _AnchorPointList, 1, _stirrDat1.Diameter(mm), CInt(StirrupList.Count.ToString), "Asy,2")

        'pos Darstellung
    End Sub
    ''' <summary>
    ''' paints the stirrup in the stirrup list
    ''' </summary>
    ''' <param name="StirrupList"></param>
    ''' <param name="LeftAbove"></param>
    ''' <param name="rightDown"></param>
    ''' <remarks></remarks>
    Private Sub paintStirrups(StirrupList As BELNONIA.Project.StirrupList, LeftAbove As vp_Point, rightDown As vp_Point, is1 As Boolean)
        ' Draws each stirrup as a horizontal band that spans the full box width at its axle depth.
        ' Component 1 is labelled at the left end and component 2 at the right end.
        Dim positionLow As New vp_Point
        Dim positionHigh As New vp_Point
        ' The radius comes from the first stirrup and feeds only the label diameter, so the label
        ' assumes one common diameter.
        Dim as_radius As Single = StirrupList(0).Diameter(mm) / 2
        positionLow.X = LeftAbove.X
        positionHigh.X = rightDown.X
        ' Only the point type used for the label gets a draw offset: left points move toward -1,-1
        ' and right points toward +1,+1.
        If is1 Then
            positionLow.XDraw = -1
            positionLow.YDraw = -1
        Else
            positionHigh.XDraw = 1
            positionHigh.YDraw = 1
        End If


        Dim PosText As ReinfPositionText
        'draw for every stirrup a stirrup in the list the X DistancePoint 1

        Dim positionList As New List(Of vp_Point)
        For i = 0 To StirrupList.Count - 1
            ' The axle base is measured downward from Y = 0, so it is negated, and the band is one
            ' diameter thick. For example, an axle base of 100 and a diameter of 10 give Y -95 to
            ' -105.
            positionLow.Y = -(StirrupList.Item(i).AxleBase(mm) - StirrupList.Item(i).Diameter(mm) / 2)
            positionHigh.Y = -(StirrupList.Item(i).AxleBase(mm) + StirrupList.Item(i).Diameter(mm) / 2)
            ' A band whose upper edge is not below the box top is moved to sit one diameter below
            ' the top.
            If positionLow.Y < LeftAbove.Y Then
            Else
                positionLow.Y = LeftAbove.Y - StirrupList.Item(i).Diameter(mm)
                positionHigh.Y = LeftAbove.Y - 2 * StirrupList.Item(i).Diameter(mm)
            End If
            ' A band whose lower edge is not above the box bottom is moved up against it. For
            ' example, a bottom of -300, an axle base of 320 and a diameter of 10 give -280 to
            ' -290.
            If positionHigh.Y > rightDown.Y Then
            Else
                positionLow.Y = rightDown.Y + 2 * StirrupList.Item(i).Diameter(mm)
                positionHigh.Y = rightDown.Y + StirrupList.Item(i).Diameter(mm)
            End If


            _ReinfBar = New vp_Rectangle
            _locPicture.Add(_ReinfBar)
            _ReinfBar.SetValue(positionLow.X, positionLow.Y, positionHigh.X, positionHigh.Y)
            _ReinfBar.LineColor = Color.Black
            _ReinfBar.FillColor = Color.WhiteSmoke
            If is1 Then
                ' Clones are stored because the two position points are reused on every iteration.
                positionList.Add(positionLow.Clone)
            Else
                positionList.Add(positionHigh.Clone)
            End If


        Next
        PosText = New ReinfPositionText
        _locPicture.Add(PosText)
        ' The position number, dimension direction and labelled end differ per component: 1 on a Y
        ' dimension line for component 1, and 4 on a reversed Y line for component 2.
        If is1 Then
            PosText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.DimensionLineY
            PosText.SetValue(_locPicture.viewPort, positionList, 1, 2 * as_radius, CInt(StirrupList.Count.ToString), "Asx")
        Else
            PosText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.DimensionLineRevY
            PosText.SetValue(_locPicture.viewPort, positionList, 4, 2 * as_radius, CInt(StirrupList.Count.ToString), "Asx")
        End If

    End Sub
    ''' <summary>
    ''' Draws component 1's vertical bars as full-height rectangles, with each position measured
    ''' leftward from the box's right edge. Bars that would cross the left edge are skipped.
    ''' </summary>
    Private Sub paintBars1(BarList As BELNONIA.Project.BarList, LeftAbove As vp_Point, rightDown As vp_Point)

        Dim positionLow As New vp_Point
        Dim positionHigh As New vp_Point
        Dim as_radius As Single = BarList(0).Diameter(mm) / 2
        positionLow.Y = rightDown.Y
        positionHigh.Y = LeftAbove.Y
        ' Only the top points are labelled, so only they get the draw offset.
        positionHigh.XDraw = -1
        positionHigh.YDraw = -1
        'draw for every stirrup a stirrup in the list the X DistancePoint 1
        Dim PosText As ReinfPositionText

        Dim positionList As New List(Of vp_Point)
        If _BarList1.Count > 0 Then
            For i = 0 To BarList.Count - 1


                ' The bar is centred at right edge minus stirrup diameter minus corner distance.
                ' For example, 260 - 10 - 30 = 220, so the bar spans 214 to 226 for a diameter of
                ' 12.
                positionLow.X = rightDown.X - _StirrupList1(0).Diameter(mm) - BarList.Item(i).StirrupCornerDistance(mm) - BarList(i).Diameter(mm) / 2
                positionHigh.X = rightDown.X - _StirrupList1(0).Diameter(mm) - BarList.Item(i).StirrupCornerDistance(mm) + BarList(i).Diameter(mm) / 2


                ' A bar is drawn only when its left edge lies strictly right of the box's left
                ' edge.
                If LeftAbove.X < positionLow.X Then
                    _ReinfBar = New vp_Rectangle
                    _locPicture.Add(_ReinfBar)
                    _ReinfBar.SetValue(positionLow.X, positionLow.Y, positionHigh.X, positionHigh.Y)
                    _ReinfBar.LineColor = Color.Black
                    _ReinfBar.FillColor = Color.WhiteSmoke
                    positionList.Add(positionHigh.Clone)
                Else
                    'pos Darstellung

                End If

            Next
            ' The label is optional. Its count is the full list length, skipped bars included.
            If _isAsyText Then
                PosText = New ReinfPositionText
                _locPicture.Add(PosText)
                PosText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.DimensionLineRevX
                PosText.SetValue(_locPicture.viewPort, positionList, 2, 2 * as_radius, CInt(BarList.Count.ToString), "Asy")
            End If
        End If

    End Sub
    ''' <summary>
    ''' This mirrors paintBars1 for component 2: positions are measured rightward from the box's
    ''' left edge using _StirrupList2, and a bar is drawn only if its right edge stays left of the
    ''' box's right edge.
    ''' </summary>
    Private Sub paintBars2(BarList As BELNONIA.Project.BarList, LeftAbove As vp_Point, rightDown As vp_Point)

        Dim positionLow As New vp_Point
        Dim positionHigh As New vp_Point
        Dim as_radius As Single = BarList(0).Diameter(mm) / 2
        positionLow.Y = rightDown.Y
        positionHigh.Y = LeftAbove.Y
        positionHigh.XDraw = 1
        positionHigh.YDraw = -1
        'draw for every stirrup a stirrup in the list the X DistancePoint 1
        Dim PosText As ReinfPositionText

        Dim positionList As New List(Of vp_Point)
        If _BarList2.Count > 0 Then
            For i = 0 To BarList.Count - 1


                ' For example, a left edge of 40, a stirrup of 10, a corner distance of 30 and a
                ' diameter of 12 give a bar from 74 to 86.
                positionLow.X = LeftAbove.X + _StirrupList2(0).Diameter(mm) + BarList.Item(i).StirrupCornerDistance(mm) - BarList(i).Diameter(mm) / 2
                positionHigh.X = LeftAbove.X + _StirrupList2(0).Diameter(mm) + BarList.Item(i).StirrupCornerDistance(mm) + BarList(i).Diameter(mm) / 2


                If rightDown.X > positionHigh.X Then
                    _ReinfBar = New vp_Rectangle
                    _locPicture.Add(_ReinfBar)
                    _ReinfBar.SetValue(positionLow.X, positionLow.Y, positionHigh.X, positionHigh.Y)
                    _ReinfBar.LineColor = Color.Black
                    _ReinfBar.FillColor = Color.WhiteSmoke
                    positionList.Add(positionHigh.Clone)
                Else
                    'pos Darstellung

                End If

            Next
            If _isAsyText Then
                PosText = New ReinfPositionText
                _locPicture.Add(PosText)
                PosText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.DimensionLineRevX
                ' The label uses position number 5 and again counts all bars in the list.
                PosText.SetValue(_locPicture.viewPort, positionList, 5, 2 * as_radius, CInt(BarList.Count.ToString), "Asy")
            End If
        End If

    End Sub
    ''' <summary>
    ''' The body matches paintBars2 line for line and uses the same position number 5. In the
    ''' withoutAsx2StirrupAsy case it is called after paintStirrups, so its shapes are added after
    ''' the stirrup bands.
    ''' </summary>
    Private Sub paintStirrupsAsy(BarList As BELNONIA.Project.BarList, LeftAbove As vp_Point, rightDown As vp_Point)

        Dim positionLow As New vp_Point
        Dim positionHigh As New vp_Point
        Dim as_radius As Single = BarList(0).Diameter(mm) / 2
        positionLow.Y = rightDown.Y
        positionHigh.Y = LeftAbove.Y
        positionHigh.XDraw = 1
        positionHigh.YDraw = -1
        'draw for every stirrup a stirrup in the list the X DistancePoint 1
        Dim PosText As ReinfPositionText

        Dim positionList As New List(Of vp_Point)
        If _BarList2.Count > 0 Then
            For i = 0 To BarList.Count - 1


                positionLow.X = LeftAbove.X + _StirrupList2(0).Diameter(mm) + BarList.Item(i).StirrupCornerDistance(mm) - BarList(i).Diameter(mm) / 2
                positionHigh.X = LeftAbove.X + _StirrupList2(0).Diameter(mm) + BarList.Item(i).StirrupCornerDistance(mm) + BarList(i).Diameter(mm) / 2


                ' As in paintBars2, bars that would reach past the box's right edge are left out
                ' of both the drawing and the label points.
                If rightDown.X > positionHigh.X Then
                    _ReinfBar = New vp_Rectangle
                    _locPicture.Add(_ReinfBar)
                    _ReinfBar.SetValue(positionLow.X, positionLow.Y, positionHigh.X, positionHigh.Y)
                    _ReinfBar.LineColor = Color.Black
                    _ReinfBar.FillColor = Color.WhiteSmoke
                    positionList.Add(positionHigh.Clone)
                Else
                    'pos Darstellung

                End If

            Next
            If _isAsyText Then
                PosText = New ReinfPositionText
                _locPicture.Add(PosText)
                PosText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.DimensionLineRevX
                PosText.SetValue(_locPicture.viewPort, positionList, 5, 2 * as_radius, CInt(BarList.Count.ToString), "Asy")
            End If
        End If

    End Sub

End Class
