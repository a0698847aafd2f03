' Builds the two-component detail cut picture that this graphic owns: a hatched joint rectangle
' spanning both components, one outlined rectangle per component, a side view of the selected
' thorn, and reinforcement drawn inside each rectangle. SetComponentCoordinates lets the base
' class fill the coordinate fields, then paintPicture rebuilds the whole picture from them. For
' each component, a width case and a height case choose the rectangle shape, the reinforcement
' corners, the stirrup form and the four side flags. The design code then picks a DIN or a PL
' helper family to draw bars, stirrups and dimension lines. The side flags are fields shared
' across both components, so the order of the calls matters.
Imports System.Drawing
Imports SellaVia.ViewGraphic
Imports BELNONIA.Project
Imports SellaVia.Measurement.Linear

''' <summary>
''' Only one instance is normally used, created through GetInstance. Every painting method writes
''' into the picture and the coordinate and reinforcement fields inherited from DetailReinfBase.
''' </summary>
Public Class DetailCutAA
    Inherits Graphic.DetailReinfBase

    ''' <summary>
    ''' Holds the shared instance that GetInstance creates on its first call and returns on every
    ''' later call.
    ''' </summary>
    Private Shared locGraphic As DetailCutAA

#Region "Private Field"

    ''' <summary>
    ''' Holds the most recent dash-dot line. Each paintB_Max_line method replaces it with a new line
    ''' before drawing.
    ''' </summary>
    Private _b_max_line As New vp_Line
    ''' <summary>
    ''' These initializers read the base coordinate fields while the object is being constructed.
    ''' paintB_Max_line_Bt1 and paintB_Max_line_Bt2 later overwrite both points with the values they
    ''' draw.
    ''' </summary>
    Private startpoint As New vp_Point(_Comp1pRightDown.X - _c_nomPlus1_5DM_Bt1, _Comp1pLeftAbove.Y)
    Private EndPoint As New vp_Point(_Comp1pRightDown.X - _c_nomPlus1_5DM_Bt1, _Comp1pRightDown.Y)
    ''' <summary>
    ''' Shared by all callers of GetInstance, so a check and a creation by one caller cannot
    ''' interleave with another caller's.
    ''' </summary>
    Private Shared locMutex As New System.Threading.Mutex
#End Region

    ''' <summary>
    ''' Calls CreateGraphic after the base constructor, so this instance is ready to draw once
    ''' construction returns.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        CreateGraphic()
    End Sub
    ''' <summary>
    ''' Passes the thorn selection case to the base constructor and does nothing further here.
    ''' </summary>
    Public Sub New(ByVal ThornselectionCase As GraphicBase.ThornselectionCases)
        MyBase.New(ThornselectionCase)
    End Sub
    ''' <summary>
    ''' Lazily creates the single instance. The null check and the assignment both run while the
    ''' shared mutex is held.
    ''' </summary>
    Public Shared Function GetInstance() As DetailCutAA

        ' Blocks until the calling thread owns the mutex. Without it, two first calls could each
        ' see Nothing and build two instances.
        locMutex.WaitOne()
        Try
            If locGraphic Is Nothing Then
                locGraphic = New DetailCutAA
            End If
        Finally
            ' Released in Finally, so the mutex is still released if the constructor throws. A
            ' mutex must be released by the thread that acquired it.
            locMutex.ReleaseMutex()
        End Try

        ' The field is read after the lock is released. Once it is set, no code shown here changes
        ' it again.
        Return locGraphic

    End Function

    ''' <summary>
    ''' Entry point for a redraw. Coordinates must come from the base class before paintPicture
    ''' reads them.
    ''' </summary>
    Protected Overrides Sub SetComponentCoordinates()

        ' When no calculation results exist, neither the base coordinates nor the picture are
        ' touched, so the previous drawing stays as it was.
        If _Calculation.ResultList Is Nothing Then
            Exit Sub
        End If


        ' Order matters: paintPicture reads the _Comp1p, _Comp2p and _UJp points that the base
        ' call sets.
        MyBase.SetComponentCoordinates()
        paintPicture()

    End Sub

    ''' <summary>
    ''' Clears the picture and draws it again. The joint rectangle is drawn first, then component 1
    ''' with its reinforcement, then component 2, and finally an optional vertical dimension at
    ''' _UJ_DY. Setting _isreinfO, _isreinfU, _isreinfL and _isreinfR for component 1 must come
    ''' before the component 1 helpers, which read these fields. The component 2 branch then
    ''' overwrites them.
    ''' </summary>
    Private Sub paintPicture()

        Dim locUJ As New DetailRectangle
        Dim ReinfLeftAbove1 As New vp_Point
        Dim ReinfRightDown1 As New vp_Point
        Dim ReinfLeftAbove2 As New vp_Point
        Dim ReinfRightDown2 As New vp_Point

        ' The old content is always discarded first. An early exit below therefore leaves an empty
        ' or partial picture, not a stale one.
        _locPicture.Clear()
        ' With no active thorn, the picture stays empty and Reset is not called.
        If _actThorn Is Nothing Then
            Exit Sub
        End If
        ' Both range helpers run before any shape is added, so the ranges they compute are in
        ' place for the shapes that follow.
        detpaintRangeDepth()
        detpaintRangeHight()

        ' The joint rectangle runs from the higher of the two component tops down to the lower of
        ' 0 and component 2's bottom. For example, tops of 200 and 350 with a component 2 bottom
        ' of -150 give Y values of 350 and -150. A component 2 bottom of 40 would clamp the lower
        ' Y to 0.
        _UJpRightDown.Y = Math.Max(_Comp1pLeftAbove.Y, _Comp2pLeftAbove.Y)
        _UJpLeftAbove.Y = Math.Min(0, _Comp2pRightDown.Y)

#Region "Component1"

        ' Added before the component rectangles, so its z-order is lower than theirs.
        _locPicture.Add(locUJ)
        locUJ.SetValues(vp_AreaBasis.eRectangleSymbol.Hatch_ZigZig,
                        _UJpLeftAbove,
                        _UJpRightDown,
                        Color.SandyBrown)


        ' Only the first stirrup's diameter is used for the drawing. With an empty list,
        ' _stirrDat1 keeps whatever diameter it already had.
        If _StirrupList1.Count > 0 Then
            _stirrDat1.Diameter(mm) = _StirrupList1(0).Diameter(mm)
        End If

        Dim compZOrder1 As Integer


        If _StirrupList2.Count > 0 Then
            _stirrDat2.Diameter(mm) = _StirrupList2(0).Diameter(mm)
        End If

        ' When there is no calculation list, both components are skipped, but the _UJ_DY dimension
        ' below is still drawn.
        If _actCalcList IsNot Nothing Then
            ' Leaves the method when the selected thorn index is past the end of the list. For
            ' example, with 3 entries and selectedThorn = 3, 2 < 3 is true and it exits. Only the
            ' joint rectangle remains, and Reset is not called.
            If _actCalcList.CalcList.Count - 1 < _Calculation.selectedThorn Then

                Exit Sub
            End If
            ' The z-order is read right after the rectangle is added. The stirrups for component 1
            ' are later placed at this value + 2.
            _comp1det = New DetailRectangle
            _locPicture.Add(_comp1det)
            compZOrder1 = _locPicture.ZOrder(_comp1det)
            _comp2det = New DetailRectangle
            _locPicture.Add(_comp2det)
            ' The thorn side view is added after both component rectangles, so it gets a higher
            ' z-order than either of them.
            Dim actTh = New ThornGraphicSide
            _locPicture.Add(actTh)
            ' The thorn's Y value is passed with its sign flipped, next to the joint width and the
            ' dowel data.
            actTh.SetValues(_UJ_width, -_actCalcList.CalcList.Item(_Calculation.selectedThorn).th_pl_Y_dir, _dowelData)

            ' In these two width cases, the reinforcement is inset by the cover on both the left
            ' and the right. Any other width case keeps the left reinforcement edge on the
            ' component's outer edge, and the stirrup forms open or end at the left.
            If (_is1Small = DetailReinfBase.CompWidthCases.isFit) Or (_is1Small = DetailReinfBase.CompWidthCases.risesOutLit) Then

                ' For each height case, the rectangle variant, the cover inset on the top and
                ' bottom edges, the stirrup form and the side flags are chosen together. They must
                ' stay consistent with each other. A height case not listed here leaves _comp1det
                ' without values and the reinforcement corners at their new vp_Point defaults.
                Select Case _Hight1Case


                    Case DetailReinfBase.CompHightCases.isFit, DetailReinfBase.CompHightCases.risesUpDownOutLit,
                        DetailReinfBase.CompHightCases.risesUpAboveOutlit,
                        DetailReinfBase.CompHightCases.risesUpAboveLitAndDownLitOut
                        _comp1det.SetValues(DetailRectangle.DetailRectangleCase.Standard,
                                          _Comp1pLeftAbove,
                                          _Comp1pRightDown, Color.YellowGreen)

                        ' Y grows upward, so the cover is subtracted from the top and added to the
                        ' bottom. For example, a rectangle from (0, 400) to (300, 0) with cover 40
                        ' gives reinforcement corners (40, 360) and (260, 40).
                        ReinfLeftAbove1.X = _Comp1pLeftAbove.X + _Comp_CCfront1
                        ReinfLeftAbove1.Y = _Comp1pLeftAbove.Y - _Comp_CCfront1
                        ReinfRightDown1.X = _Comp1pRightDown.X - _Comp_CCfront1
                        ReinfRightDown1.Y = _Comp1pRightDown.Y + _Comp_CCfront1
                        _stirrDat1.StirrupForm = Interfaces.StirrupFormType.closed

                        _isreinfO = True
                        _isreinfU = True
                        _isreinfL = True
                        _isreinfR = True

                    ' In this height case, neither the top nor the bottom edge is inset, and only
                    ' the left and right side flags stay set. The stirrup form is BarLeftRight.
                    Case DetailReinfBase.CompHightCases.risesUpAboveAndDownOut
                        _comp1det.SetValues(DetailRectangle.DetailRectangleCase.ClippedRBill_U,
                                         _Comp1pLeftAbove,
                                         _Comp1pRightDown, Color.YellowGreen)

                        ReinfLeftAbove1.X = _Comp1pLeftAbove.X + _Comp_CCfront1
                        ReinfLeftAbove1.Y = _Comp1pLeftAbove.Y
                        ReinfRightDown1.X = _Comp1pRightDown.X - _Comp_CCfront1
                        ReinfRightDown1.Y = _Comp1pRightDown.Y
                        _stirrDat1.StirrupForm = Interfaces.StirrupFormType.BarLeftRight


                        _isreinfO = False
                        _isreinfU = False
                        _isreinfL = True
                        _isreinfR = True
                    ' Only the top edge keeps its outer position. The bottom edge is inset, and
                    ' the stirrup form is open at the top.
                    Case DetailReinfBase.CompHightCases.risesUpAboveOut, DetailReinfBase.CompHightCases.risesUpAboveAndDownlitOut
                        _comp1det.SetValues(DetailRectangle.DetailRectangleCase.ClippedRBill_UO,
                                         _Comp1pLeftAbove,
                                         _Comp1pRightDown, Color.YellowGreen)

                        ReinfLeftAbove1.X = _Comp1pLeftAbove.X + _Comp_CCfront1
                        ReinfLeftAbove1.Y = _Comp1pLeftAbove.Y
                        ReinfRightDown1.X = _Comp1pRightDown.X - _Comp_CCfront1
                        ReinfRightDown1.Y = _Comp1pRightDown.Y + _Comp_CCfront1
                        _stirrDat1.StirrupForm = Interfaces.StirrupFormType.openAbove


                        _isreinfO = False
                        _isreinfU = True
                        _isreinfL = True
                        _isreinfR = True
                    ' This case mirrors the one above: only the bottom edge keeps its outer
                    ' position, and the stirrup form is open at the bottom.
                    Case DetailReinfBase.CompHightCases.risesUpDownOut, DetailReinfBase.CompHightCases.risesUpAbovelitAndDownOut
                        _comp1det.SetValues(DetailRectangle.DetailRectangleCase.ClippedRBill_O,
                                         _Comp1pLeftAbove,
                                         _Comp1pRightDown, Color.YellowGreen)

                        ReinfLeftAbove1.X = _Comp1pLeftAbove.X + _Comp_CCfront1
                        ReinfLeftAbove1.Y = _Comp1pLeftAbove.Y - _Comp_CCfront1
                        ReinfRightDown1.X = _Comp1pRightDown.X - _Comp_CCfront1
                        ReinfRightDown1.Y = _Comp1pRightDown.Y
                        _stirrDat1.StirrupForm = Interfaces.StirrupFormType.openDown


                        _isreinfO = True
                        _isreinfU = False
                        _isreinfL = True
                        _isreinfR = True


                End Select

            Else

                ' The same height cases as above. Here every branch keeps ReinfLeftAbove1.X on the
                ' component's left edge and clears _isreinfL.
                Select Case _Hight1Case

                    Case DetailReinfBase.CompHightCases.isFit, DetailReinfBase.CompHightCases.risesUpDownOutLit,
                        DetailReinfBase.CompHightCases.risesUpAboveOutlit,
                        DetailReinfBase.CompHightCases.risesUpAboveLitAndDownLitOut
                        _comp1det.SetValues(DetailRectangle.DetailRectangleCase.ClippedLBill,
                                            _Comp1pLeftAbove,
                                            _Comp1pRightDown, Color.YellowGreen)

                        ' No cover on the left side, so the stirrup reaches the left edge of the
                        ' rectangle. For example, a rectangle from (0, 400) to (300, 0) with cover
                        ' 40 gives corners (0, 360) and (260, 40).
                        ReinfLeftAbove1.X = _Comp1pLeftAbove.X
                        ReinfLeftAbove1.Y = _Comp1pLeftAbove.Y - _Comp_CCfront1
                        ReinfRightDown1.X = _Comp1pRightDown.X - _Comp_CCfront1
                        ReinfRightDown1.Y = _Comp1pRightDown.Y + _Comp_CCfront1
                        _stirrDat1.StirrupForm = Interfaces.StirrupFormType.openLeft

                        _isreinfO = True
                        _isreinfU = True
                        _isreinfL = False
                        _isreinfR = True

                    Case DetailReinfBase.CompHightCases.risesUpAboveAndDownOut
                        _comp1det.SetValues(DetailRectangle.DetailRectangleCase.ClippedRUBill_L,
                                            _Comp1pLeftAbove,
                                            _Comp1pRightDown, Color.YellowGreen)

                        ReinfLeftAbove1.X = _Comp1pLeftAbove.X
                        ReinfLeftAbove1.Y = _Comp1pLeftAbove.Y
                        ReinfRightDown1.X = _Comp1pRightDown.X - _Comp_CCfront1
                        ReinfRightDown1.Y = _Comp1pRightDown.Y
                        _stirrDat1.StirrupForm = Interfaces.StirrupFormType.BarRight


                        _isreinfO = False
                        _isreinfU = False
                        _isreinfL = False
                        _isreinfR = True
                    Case DetailReinfBase.CompHightCases.risesUpAboveOut, DetailReinfBase.CompHightCases.risesUpAboveAndDownlitOut
                        _comp1det.SetValues(DetailRectangle.DetailRectangleCase.ClippedRUOTBill,
                                            _Comp1pLeftAbove,
                                            _Comp1pRightDown, Color.YellowGreen)

                        ReinfLeftAbove1.X = _Comp1pLeftAbove.X
                        ReinfLeftAbove1.Y = _Comp1pLeftAbove.Y
                        ReinfRightDown1.X = _Comp1pRightDown.X - _Comp_CCfront1
                        ReinfRightDown1.Y = _Comp1pRightDown.Y + _Comp_CCfront1
                        _stirrDat1.StirrupForm = Interfaces.StirrupFormType.BarRightDown


                        _isreinfO = False
                        _isreinfU = True
                        _isreinfL = False
                        _isreinfR = True
                    Case DetailReinfBase.CompHightCases.risesUpDownOut, DetailReinfBase.CompHightCases.risesUpAbovelitAndDownOut
                        _comp1det.SetValues(DetailRectangle.DetailRectangleCase.ClippedUTBill_L,
                                         _Comp1pLeftAbove,
                                         _Comp1pRightDown, Color.YellowGreen)

                        ReinfLeftAbove1.X = _Comp1pLeftAbove.X
                        ReinfLeftAbove1.Y = _Comp1pLeftAbove.Y - _Comp_CCfront1
                        ReinfRightDown1.X = _Comp1pRightDown.X - _Comp_CCfront1
                        ReinfRightDown1.Y = _Comp1pRightDown.Y
                        _stirrDat1.StirrupForm = Interfaces.StirrupFormType.BarLeftAbove


                        _isreinfO = True
                        _isreinfU = False
                        _isreinfL = False
                        _isreinfR = True

                End Select

            End If


            ' Fetches the model from the view controller service and stores it in _Pos. The PL
            ' helpers read _Pos.Geometry later, so this assignment has to come before them.
            _Pos = CType(ApplicationServices.GetInstance().GetService(GetType(SellaVia.Common.IViewController)), SellaVia.Common.IViewController).Model
            ' Only these exact strings draw reinforcement for component 1. Any other design code
            ' leaves the component as a bare rectangle.
            Select Case _Pos.GeneralStatements.DesignCode
                Case "DIN 1045-1", "DIN 1045-1 (2006)"
                    paintBearing_Bt1(ReinfLeftAbove1, ReinfRightDown1, compZOrder1)


                Case "PL", "ITA", "A", "NL"
                    paintBearing_Bt1PL(ReinfLeftAbove1, ReinfRightDown1, compZOrder1)



            End Select


#End Region

#Region "Component2"

            ' Read after the thorn view has been added. The stirrups for component 2 are placed at
            ' this value + 1.
            Dim compZOrder2 As Integer = _locPicture.ZOrder(_comp2det)

            ' This mirrors component 1. Here the width test decides whether the right side is
            ' inset by the cover.
            If (_is2Small = DetailReinfBase.CompWidthCases.isFit) Or (_is2Small = DetailReinfBase.CompWidthCases.risesOutLit) Then


                ' These are the same height cases and edge rules as for component 1, with
                ' SteelBlue instead of YellowGreen. Writing the side flags here replaces the
                ' values that component 1 left.
                Select Case _Hight2Case

                    Case DetailReinfBase.CompHightCases.isFit, DetailReinfBase.CompHightCases.risesUpDownOutLit,
                         DetailReinfBase.CompHightCases.risesUpAboveOutlit,
                         DetailReinfBase.CompHightCases.risesUpAboveLitAndDownLitOut
                        _comp2det.SetValues(DetailRectangle.DetailRectangleCase.Standard,
                                             _Comp2pLeftAbove,
                                             _Comp2pRightDown, Color.SteelBlue)
                        ReinfLeftAbove2.X = _Comp2pLeftAbove.X + _Comp_CCfront2
                        ReinfLeftAbove2.Y = _Comp2pLeftAbove.Y - _Comp_CCfront2
                        ReinfRightDown2.X = _Comp2pRightDown.X - _Comp_CCfront2
                        ReinfRightDown2.Y = _Comp2pRightDown.Y + _Comp_CCfront2
                        _stirrDat2.StirrupForm = Interfaces.StirrupFormType.closed

                        _isreinfO = True
                        _isreinfU = True
                        _isreinfL = True
                        _isreinfR = True

                    Case DetailReinfBase.CompHightCases.risesUpAboveAndDownOut
                        _comp2det.SetValues(DetailRectangle.DetailRectangleCase.ClippedRBill_U,
                                            _Comp2pLeftAbove,
                                            _Comp2pRightDown, Color.SteelBlue)
                        ReinfLeftAbove2.X = _Comp2pLeftAbove.X + _Comp_CCfront2
                        ReinfLeftAbove2.Y = _Comp2pLeftAbove.Y
                        ReinfRightDown2.X = _Comp2pRightDown.X - _Comp_CCfront2
                        ReinfRightDown2.Y = _Comp2pRightDown.Y
                        _stirrDat2.StirrupForm = Interfaces.StirrupFormType.BarLeftRight


                        _isreinfO = False
                        _isreinfU = False
                        _isreinfL = True
                        _isreinfR = True
                    Case DetailReinfBase.CompHightCases.risesUpAboveOut, DetailReinfBase.CompHightCases.risesUpAboveAndDownlitOut
                        _comp2det.SetValues(DetailRectangle.DetailRectangleCase.ClippedRBill_UO,
                                             _Comp2pLeftAbove,
                                             _Comp2pRightDown, Color.SteelBlue)
                        ReinfLeftAbove2.X = _Comp2pLeftAbove.X + _Comp_CCfront2
                        ReinfLeftAbove2.Y = _Comp2pLeftAbove.Y
                        ReinfRightDown2.X = _Comp2pRightDown.X - _Comp_CCfront2
                        ReinfRightDown2.Y = _Comp2pRightDown.Y + _Comp_CCfront2
                        _stirrDat2.StirrupForm = Interfaces.StirrupFormType.openAbove

                        _isreinfO = False
                        _isreinfU = True
                        _isreinfL = True
                        _isreinfR = True
                    Case DetailReinfBase.CompHightCases.risesUpDownOut, DetailReinfBase.CompHightCases.risesUpAbovelitAndDownOut
                        _comp2det.SetValues(DetailRectangle.DetailRectangleCase.ClippedRBill_O,
                                            _Comp2pLeftAbove,
                                            _Comp2pRightDown, Color.SteelBlue)
                        ReinfLeftAbove2.X = _Comp2pLeftAbove.X + _Comp_CCfront2
                        ReinfLeftAbove2.Y = _Comp2pLeftAbove.Y - _Comp_CCfront2
                        ReinfRightDown2.X = _Comp2pRightDown.X - _Comp_CCfront2
                        ReinfRightDown2.Y = _Comp2pRightDown.Y
                        _stirrDat2.StirrupForm = Interfaces.StirrupFormType.openDown


                        _isreinfO = True
                        _isreinfU = False
                        _isreinfL = True
                        _isreinfR = True
                End Select
            Else

                ' Every branch here keeps ReinfRightDown2.X on the component's right edge and
                ' clears _isreinfR. This is the mirror of component 1, where the left edge was
                ' kept.
                Select Case _Hight2Case

                    Case DetailReinfBase.CompHightCases.isFit, DetailReinfBase.CompHightCases.risesUpDownOutLit,
                         DetailReinfBase.CompHightCases.risesUpAboveOutlit,
                         DetailReinfBase.CompHightCases.risesUpAboveLitAndDownLitOut
                        _comp2det.SetValues(DetailRectangle.DetailRectangleCase.ClippedLBill,
                                            _Comp2pLeftAbove,
                                            _Comp2pRightDown, Color.SteelBlue)
                        ' For example, a rectangle from (500, 300) to (800, -100) with cover 40
                        ' gives corners (540, 260) and (800, -60).
                        ReinfLeftAbove2.X = _Comp2pLeftAbove.X + _Comp_CCfront2
                        ReinfLeftAbove2.Y = _Comp2pLeftAbove.Y - _Comp_CCfront2
                        ReinfRightDown2.X = _Comp2pRightDown.X
                        ReinfRightDown2.Y = _Comp2pRightDown.Y + _Comp_CCfront2
                        _stirrDat2.StirrupForm = Interfaces.StirrupFormType.openRight

                        _isreinfO = True
                        _isreinfU = True
                        _isreinfL = True
                        _isreinfR = False

                    Case DetailReinfBase.CompHightCases.risesUpAboveAndDownOut
                        _comp2det.SetValues(DetailRectangle.DetailRectangleCase.ClippedRUBill_L,
                                            _Comp2pLeftAbove,
                                            _Comp2pRightDown, Color.SteelBlue)
                        ReinfLeftAbove2.X = _Comp2pLeftAbove.X + _Comp_CCfront2
                        ReinfLeftAbove2.Y = _Comp2pLeftAbove.Y
                        ReinfRightDown2.X = _Comp2pRightDown.X
                        ReinfRightDown2.Y = _Comp2pRightDown.Y
                        _stirrDat2.StirrupForm = Interfaces.StirrupFormType.BarLeft

                        _isreinfO = False
                        _isreinfU = False
                        _isreinfL = True
                        _isreinfR = False
                    Case DetailReinfBase.CompHightCases.risesUpAboveOut, DetailReinfBase.CompHightCases.risesUpAboveAndDownlitOut
                        _comp2det.SetValues(DetailRectangle.DetailRectangleCase.ClippedRUOTBill,
                                             _Comp2pLeftAbove,
                                             _Comp2pRightDown, Color.SteelBlue)
                        ReinfLeftAbove2.X = _Comp2pLeftAbove.X + _Comp_CCfront2
                        ReinfLeftAbove2.Y = _Comp2pLeftAbove.Y
                        ReinfRightDown2.X = _Comp2pRightDown.X
                        ReinfRightDown2.Y = _Comp2pRightDown.Y + _Comp_CCfront2
                        _stirrDat2.StirrupForm = Interfaces.StirrupFormType.BarLeftDown

                        _isreinfO = False
                        _isreinfU = True
                        _isreinfL = True
                        _isreinfR = False
                    Case DetailReinfBase.CompHightCases.risesUpDownOut, DetailReinfBase.CompHightCases.risesUpAbovelitAndDownOut
                        _comp2det.SetValues(DetailRectangle.DetailRectangleCase.ClippedUTBill_L,
                                            _Comp2pLeftAbove,
                                            _Comp2pRightDown, Color.SteelBlue)
                        ReinfLeftAbove2.X = _Comp2pLeftAbove.X + _Comp_CCfront2
                        ReinfLeftAbove2.Y = _Comp2pLeftAbove.Y - _Comp_CCfront2
                        ReinfRightDown2.X = _Comp2pRightDown.X
                        ReinfRightDown2.Y = _Comp2pRightDown.Y
                        _stirrDat2.StirrupForm = Interfaces.StirrupFormType.BarRightAbove

                        _isreinfO = True
                        _isreinfU = False
                        _isreinfL = True
                        _isreinfR = False

                End Select

            End If

            ' Reads the model again so that both components use the model that is current at this
            ' point.
            _Pos = CType(ApplicationServices.GetInstance().GetService(GetType(SellaVia.Common.IViewController)), SellaVia.Common.IViewController).Model
            Select Case _Pos.GeneralStatements.DesignCode
                Case "DIN 1045-1", "DIN 1045-1 (2006)"
                    ' The top and bottom flags are passed by value here, while the component 1
                    ' helpers read the fields directly.
                    paintCarry_Bt2(ReinfLeftAbove2, ReinfRightDown2, compZOrder2, _isreinfO, _isreinfU)


                Case "PL", "ITA", "A", "NL"
                    paintCarry_Bt2PL(ReinfLeftAbove2, ReinfRightDown2, compZOrder2, _isreinfO, _isreinfU)

            End Select

#End Region
        End If

        ' A vertical dimension from _UJ_DY to 0 is drawn only while the absolute offset stays
        ' below 800. Negative values put it at component 2's right X. Zero and positive values put
        ' it at component 1's left X. For example, -300 draws from (Comp2 right, -300) to (Comp2
        ' right, 0), while -900 or 900 draw nothing.
        If _UJ_DY < 0 Then
            If _UJ_DY > -800 Then
                _DL = New vp_Dimensional_Line(_locPicture.Viewport)
                _DL.MLFakt = _FactDimLine + 0.7
                _locPicture.Add(_DL)
                _DL.SetValue(_Comp2pRightDown.X,
                         _UJ_DY,
                         _Comp2pRightDown.X, 0, "")
            End If
        Else
            ' An offset of exactly 0 lands in this branch and draws a dimension with zero length.
            If _UJ_DY < 800 Then
                _DL = New vp_Dimensional_Line(_locPicture.Viewport)
                _DL.MLFakt = _FactDimLine + 0.7
                _locPicture.Add(_DL)
                _DL.SetValue(_Comp1pLeftAbove.X,
                         _UJ_DY,
                         _Comp1pLeftAbove.X, 0, "")

            End If
        End If


        ' Called once the picture is complete. The early exits above skip this call.
        _locPicture.Reset()
    End Sub
    ''' <summary>
    ''' The bearing-side drawing for the "PL", "ITA", "A" and "NL" codes. It chooses the
    ''' reinforcement helpers from _ReinfCase_Bt1 and draws the line and labels through
    ''' paintB_Max_line_Bt1PL. Unlike the DIN variant, it returns before drawing anything, including
    ''' the height dimension, when _ReinfAgExpansion is Nothing or empty.
    ''' </summary>
    Private Sub paintBearing_Bt1PL(ByVal ReinfLeftAbove1 As vp_Point, ByVal ReinfRightDown1 As vp_Point, ByVal ZOrderComp1 As Integer)
        If _ReinfAgExpansion Is Nothing Then Exit Sub
        If _ReinfAgExpansion.Count < 1 Then
            Exit Sub
        End If

        Dim locdiameter As Double
        ' The first expansion entry's diameter is used for the inward shifts in the two
        ' open-stirrup cases below.
        locdiameter = _ReinfAgExpansion(0).Diameter(mm)


        ' A case not listed draws no reinforcement, but the height dimension below is still added.
        Select Case _ReinfCase_Bt1

            Case DetailReinfBase.ReinfCases.normal
                If _isreinfU = True Then paintBars1U(_BarList1, ReinfLeftAbove1, ReinfRightDown1)
                If _isreinfO = True Then paintBars1O(_BarList1, ReinfLeftAbove1, ReinfRightDown1)
                paintStirrups1(_StirrupList1, ReinfLeftAbove1, ReinfRightDown1, ZOrderComp1)
                ' In the normal case, the line is drawn only for a fitting height.
                ' paintB_Max_line_Bt1PL itself draws nothing unless component 1 is a slab.
                If _Hight1Case = CompHightCases.isFit Then paintB_Max_line_Bt1PL()
            Case DetailReinfBase.ReinfCases.withoutAsx2
                If _isreinfU = True Then paintBars1U(_BarList1, ReinfLeftAbove1, ReinfRightDown1)
                If _isreinfO = True Then paintBars1O(_BarList1, ReinfLeftAbove1, ReinfRightDown1)
                paintStirrups1(_StirrupList1, ReinfLeftAbove1, ReinfRightDown1, ZOrderComp1)
                ' This case differs from normal only in drawing the line whatever the height case
                ' is.
                paintB_Max_line_Bt1PL()
            Case ReinfCases.withoutAsx2StirrupAsy

                ' In this case, both stirrup helpers receive True.
                paintStirrupsAsyStirrup(ReinfLeftAbove1, ReinfRightDown1, True)
                paintStirrupASYDIN(ReinfLeftAbove1, ReinfRightDown1, True)


            Case DetailReinfBase.ReinfCases.OnlyDefault
                ' Only the default horizontal reinforcement from the expansion list is drawn.
                ' There are no bars, stirrups or line.
                paintdefaultReinfHori(_ReinfAgExpansion, ReinfLeftAbove1, ReinfRightDown1)
            Case ReinfCases.AsXstirrupOpenAsyBar
                If _isreinfU = True Then paintBars1U(_BarList1, ReinfLeftAbove1, ReinfRightDown1)
                If _isreinfO = True Then paintBars1O(_BarList1, ReinfLeftAbove1, ReinfRightDown1)
                paintStirrups1(_StirrupList1, ReinfLeftAbove1, ReinfRightDown1, ZOrderComp1)
            Case ReinfCases.AsyStirrup
                paintdefaultReinfHori(_ReinfAgExpansion, ReinfLeftAbove1, ReinfRightDown1)
                ' Horizontal reinforcement and the Asy2 stirrups share the same corners, followed
                ' by the line.
                paintStirrupsAsy2(_ReinfAgExpansion, ReinfLeftAbove1, ReinfRightDown1, True)
                paintB_Max_line_Bt1PL()


            Case ReinfCases.AsXstirrupOpenAsyStirrup

                ' When both the top and bottom flags are set, the Asy2 stirrups and the line are
                ' each drawn twice, once per flag.
                If _isreinfU = True Then
                    paintStirrupsAsy2(_ReinfAgExpansion, ReinfLeftAbove1, ReinfRightDown1, True)
                    paintB_Max_line_Bt1PL()
                End If

                If _isreinfO = True Then
                    paintStirrupsAsy2(_ReinfAgExpansion, ReinfLeftAbove1, ReinfRightDown1, True)
                    paintB_Max_line_Bt1PL()
                End If
                ' The inner stirrup is narrowed by one expansion diameter on each side. For
                ' example, with a diameter of 12 and corners X of 40 and 260, it spans 52 to 248.
                Dim RLA1 As New vp_Point(ReinfLeftAbove1.X + locdiameter, ReinfLeftAbove1.Y)
                Dim RRD1 As New vp_Point(ReinfRightDown1.X - locdiameter, ReinfRightDown1.Y)
                paintStirrups1(_StirrupList1, RLA1, RRD1, ZOrderComp1)

            Case ReinfCases.AsyStirrupOpen
                paintdefaultSteelFabricMats(_ReinfAgExpansion, ReinfLeftAbove1, ReinfRightDown1)
                paintStirrupsAsy2(_ReinfAgExpansion, ReinfLeftAbove1, ReinfRightDown1, True)

            Case ReinfCases.AsXstirrupOpenAsyStirrupopen
                Dim RLA1 As New vp_Point(ReinfLeftAbove1.X, ReinfLeftAbove1.Y)
                ' Only the right side is pulled in by one diameter. The left X stays, which
                ' matches the left-open forms chosen in paintPicture.
                Dim RRD1 As New vp_Point(ReinfRightDown1.X - locdiameter, ReinfRightDown1.Y)
                paintStirrupsAsy2(_ReinfAgExpansion, ReinfLeftAbove1, ReinfRightDown1, True)
                paintStirrups1(_StirrupList1, RLA1, RRD1, ZOrderComp1)
                If _Hight1Case = CompHightCases.isFit Then paintB_Max_line_Bt1PL()

        End Select


        ' Draws a vertical dimension over the full height of component 1 at its left X, only for a
        ' fitting height.
        If _Hight1Case = CompHightCases.isFit Then
            _DL = New vp_Dimensional_Line(_locPicture.Viewport)
            _DL.MLFakt = _FactDimLine + 0.7
            _locPicture.Add(_DL)
            _DL.SetValue(_Comp1pLeftAbove.X,
                         _Comp1pLeftAbove.Y,
                         _Comp1pLeftAbove.X, _Comp1pRightDown.Y, "")
        End If

        _locPicture.Reset()
    End Sub
    ''' <summary>
    ''' The DIN variant of the bearing-side drawing. Its case structure matches paintBearing_Bt1PL,
    ''' but it uses paintB_Max_line_Bt1 or paintNotB_Max_line_Bt1 for the line. It also runs when
    ''' the expansion list is empty.
    ''' </summary>
    Private Sub paintBearing_Bt1(ByVal ReinfLeftAbove1 As vp_Point, ByVal ReinfRightDown1 As vp_Point, ByVal ZOrderComp1 As Integer)

        Dim locdiameter As Double
        ' When there are no expansion entries, locdiameter stays 0. The narrowed corners below
        ' then equal the unshifted ones.
        If _ReinfAgExpansion IsNot Nothing AndAlso _ReinfAgExpansion.Count > 0 Then
            locdiameter = _ReinfAgExpansion(0).Diameter(mm)
        End If


        Select Case _ReinfCase_Bt1

            Case DetailReinfBase.ReinfCases.normal
                If _isreinfU = True Then paintBars1U(_BarList1, ReinfLeftAbove1, ReinfRightDown1)
                If _isreinfO = True Then paintBars1O(_BarList1, ReinfLeftAbove1, ReinfRightDown1)
                paintStirrups1(_StirrupList1, ReinfLeftAbove1, ReinfRightDown1, ZOrderComp1)
                If _Hight1Case = CompHightCases.isFit Then paintB_Max_line_Bt1()
            Case DetailReinfBase.ReinfCases.withoutAsx2
                If _isreinfU = True Then paintBars1U(_BarList1, ReinfLeftAbove1, ReinfRightDown1)
                If _isreinfO = True Then paintBars1O(_BarList1, ReinfLeftAbove1, ReinfRightDown1)
                paintStirrups1(_StirrupList1, ReinfLeftAbove1, ReinfRightDown1, ZOrderComp1)
                ' Unlike the PL variant, this case draws only a plain width dimension under
                ' component 1, with no dash-dot line.
                paintNotB_Max_line_Bt1()
            Case ReinfCases.withoutAsx2StirrupAsy

                paintStirrupsAsyStirrup(ReinfLeftAbove1, ReinfRightDown1, True)
                paintStirrupASYDIN(ReinfLeftAbove1, ReinfRightDown1, True)


            Case DetailReinfBase.ReinfCases.OnlyDefault
                paintdefaultReinfHori(_ReinfAgExpansion, ReinfLeftAbove1, ReinfRightDown1)
            Case ReinfCases.AsXstirrupOpenAsyBar
                If _isreinfU = True Then paintBars1U(_BarList1, ReinfLeftAbove1, ReinfRightDown1)
                If _isreinfO = True Then paintBars1O(_BarList1, ReinfLeftAbove1, ReinfRightDown1)
                paintStirrups1(_StirrupList1, ReinfLeftAbove1, ReinfRightDown1, ZOrderComp1)
            Case ReinfCases.AsyStirrup
                paintdefaultReinfHori(_ReinfAgExpansion, ReinfLeftAbove1, ReinfRightDown1)
                paintStirrupsAsy2(_ReinfAgExpansion, ReinfLeftAbove1, ReinfRightDown1, True)
                paintNotB_Max_line_Bt1()


            Case ReinfCases.AsXstirrupOpenAsyStirrup

                If _isreinfU = True Then
                    paintStirrupsAsy2(_ReinfAgExpansion, ReinfLeftAbove1, ReinfRightDown1, True)
                    paintNotB_Max_line_Bt1()
                End If

                If _isreinfO = True Then
                    paintStirrupsAsy2(_ReinfAgExpansion, ReinfLeftAbove1, ReinfRightDown1, True)
                    paintNotB_Max_line_Bt1()
                End If
                ' The inner stirrup is narrowed by locdiameter on each side. For example, 12 on
                ' corners X of 40 and 260 gives 52 to 248. It is narrowed by 0 when the expansion
                ' list is empty.
                Dim RLA1 As New vp_Point(ReinfLeftAbove1.X + locdiameter, ReinfLeftAbove1.Y)
                Dim RRD1 As New vp_Point(ReinfRightDown1.X - locdiameter, ReinfRightDown1.Y)
                paintStirrups1(_StirrupList1, RLA1, RRD1, ZOrderComp1)

            Case ReinfCases.AsyStirrupOpen
                paintdefaultSteelFabricMats(_ReinfAgExpansion, ReinfLeftAbove1, ReinfRightDown1)
                paintStirrupsAsy2(_ReinfAgExpansion, ReinfLeftAbove1, ReinfRightDown1, True)

            Case ReinfCases.AsXstirrupOpenAsyStirrupopen
                ' Only the right edge moves in, by locdiameter. This matches the case
                ' paintB_Max_line_Bt1 checks to place its line differently.
                Dim RLA1 As New vp_Point(ReinfLeftAbove1.X, ReinfLeftAbove1.Y)
                Dim RRD1 As New vp_Point(ReinfRightDown1.X - locdiameter, ReinfRightDown1.Y)
                paintStirrupsAsy2(_ReinfAgExpansion, ReinfLeftAbove1, ReinfRightDown1, True)
                paintStirrups1(_StirrupList1, RLA1, RRD1, ZOrderComp1)
                If _Hight1Case = CompHightCases.isFit Then paintB_Max_line_Bt1()

        End Select


        ' The same full-height dimension at component 1's left X as in the PL variant.
        If _Hight1Case = CompHightCases.isFit Then
            _DL = New vp_Dimensional_Line(_locPicture.Viewport)
            _DL.MLFakt = _FactDimLine + 0.7
            _locPicture.Add(_DL)
            _DL.SetValue(_Comp1pLeftAbove.X,
                         _Comp1pLeftAbove.Y,
                         _Comp1pLeftAbove.X, _Comp1pRightDown.Y, "")
        End If

        _locPicture.Reset()
    End Sub
    ''' <summary>
    ''' Draws a vertical dash-dot line inside component 1, a short dimension from that line to the
    ''' cover edge, and a labelled dimension reaching 500 units left of the component. All of them
    ''' are placed 200 units below the bottom of component 1.
    ''' </summary>
    Private Sub paintB_Max_line_Bt1PL()
        Dim locY As Double
        ' Only slabs get the line and its labels; any other unit kind leaves this call
        ' without drawing.
        If _Pos.Geometry.Component1.ConstrUnitKind = BELNONIA.Interfaces.UnitKind.Slab Then
            ' All dimensions of this method sit 200 units below the bottom of component 1. For
            ' example, a bottom Y of -300 puts them at -500.
            locY = _Comp1pRightDown.Y - 200
            _b_max_line = New vp_Line


            _locPicture.Add(_b_max_line)
            ' The line X is the right edge minus the cover minus half of _Copmp1_d. For example,
            ' right X 300, cover 30 and _Copmp1_d 200 give 300 - 30 - 100 = 170.
            Dim p1 As New vp_Point(
                 _Comp1pRightDown.X - _Pos.Geometry.Component1.ConcreteCovering(SellaVia.Measurement.Linear.mm) - (_Copmp1_d / 2),
                 _Comp1pRightDown.Y)
            Dim p2 As New vp_Point(
                _Comp1pRightDown.X - _Pos.Geometry.Component1.ConcreteCovering(SellaVia.Measurement.Linear.mm) - (_Copmp1_d / 2),
                _Comp1pLeftAbove.Y)
            ' Drawn from the top point p2 to the bottom point p1, over the full height of
            ' component 1.
            _b_max_line.SetValue(p2, p1)
            _b_max_line.LineStyle = Drawing2D.DashStyle.DashDot

            'Text of Line 

            _DL = New vp_Dimensional_Line(_locPicture.Viewport)
            _DL.MLFakt = _FactDimLine + 0.7
            _locPicture.Add(_DL)

            ' The short dimension spans from the line to the cover edge. In the example, that is
            ' from 170 to 270.
            _DL.SetValue(
                p2.X, locY,
                _Comp1pRightDown.X - _Pos.Geometry.Component1.ConcreteCovering(SellaVia.Measurement.Linear.mm),
                locY, ""
               )

            'Text of Line 
            _DL = New vp_Dimensional_Line(_locPicture.Viewport)
            _DL.MLFakt = _FactDimLine + 0.7
            _DL.TextPortrayal = vp_DimensionalObject.eTextPortrayal.Vertical
            _DL.AllowAutoTextRotation = False
            _locPicture.Add(_DL)
            ' Starts 500 units left of component 1 and ends at the line. The left end is open and
            ' carries an arrow, and the label text comes from the MustBeLBdAnchored resource.
            _DL.SetValue(_Comp1pLeftAbove.X - 500, locY,
                         p2.X, locY, My.Resources.BelnoniaGrafic2D.MustBeLBdAnchored)
            _DL.LeftOpen = True
            _DL.WithArrow = True
            _DL = New vp_Dimensional_Line(_locPicture.Viewport)
            _DL.MLFakt = _FactDimLine + 0.7
            _DL.TextPortrayal = vp_DimensionalObject.eTextPortrayal.Vertical
            _locPicture.Add(_DL)

        End If
    End Sub
    ''' <summary>
    ''' The DIN counterpart of paintB_Max_line_Bt1PL. It always draws and does not check the unit
    ''' kind. It places the line at the right edge minus _c_nomPlus1_5DM_Bt1, or at a position
    ''' derived from the thorn in the AsXstirrupOpenAsyStirrupopen case. It stores the line ends in
    ''' the startpoint and EndPoint fields.
    ''' </summary>
    Private Sub paintB_Max_line_Bt1()
        Dim locY As Double
        locY = _Comp1pRightDown.Y - 200
        _b_max_line = New vp_Line

        _locPicture.Add(_b_max_line)
        ' In this case, the line is offset from the right edge by 1.5 times the component's depth
        ' below 0 minus the thorn's Y value. For example, a bottom Y of -300 and th_pl_Y_dir 50
        ' give (300 - 50) × 1.5 = 375, so the line sits at right X - 375.
        If _ReinfCase_Bt1 = ReinfCases.AsXstirrupOpenAsyStirrupopen Then
            startpoint = New vp_Point(_Comp1pRightDown.X - ((-_Comp1pRightDown.Y - _actThorn.th_pl_Y_dir) * 1.5), _Comp1pLeftAbove.Y)
            EndPoint = New vp_Point(_Comp1pRightDown.X - ((-_Comp1pRightDown.Y - _actThorn.th_pl_Y_dir) * 1.5), _Comp1pRightDown.Y)
        Else
            ' Otherwise the offset is _c_nomPlus1_5DM_Bt1. For example, a right X of 300 and an
            ' offset of 60 put the line at X = 240.
            startpoint = New vp_Point(_Comp1pRightDown.X - _c_nomPlus1_5DM_Bt1, _Comp1pLeftAbove.Y)
            EndPoint = New vp_Point(_Comp1pRightDown.X - _c_nomPlus1_5DM_Bt1, _Comp1pRightDown.Y)
        End If

        _b_max_line.SetValue(startpoint, EndPoint)
        _b_max_line.LineStyle = Drawing2D.DashStyle.DashDot

        'Text of Line 

        _DL = New vp_Dimensional_Line(_locPicture.Viewport)
        _DL.MLFakt = _FactDimLine + 0.7
        _locPicture.Add(_DL)

        ' Dimensions the distance from the line to the right edge of component 1, 200 units below
        ' its bottom.
        _DL.SetValue(
            startpoint.X, locY,
            _Comp1pRightDown.X,
            locY, ""
           )

        'Text of Line 
        _DL = New vp_Dimensional_Line(_locPicture.Viewport)
        _DL.MLFakt = _FactDimLine + 0.7
        _DL.TextPortrayal = vp_DimensionalObject.eTextPortrayal.Vertical
        _DL.AllowAutoTextRotation = False
        _locPicture.Add(_DL)
        ' The labelled dimension runs from 500 units left of component 1 to the line, with the
        ' MustBeLbNetAnchored resource text. The left end is open and carries an arrow.
        _DL.SetValue(_Comp1pLeftAbove.X - 500, locY,
                         startpoint.X, locY, My.Resources.BelnoniaGrafic2D.MustBeLbNetAnchored)
        _DL.LeftOpen = True
        _DL.WithArrow = True
        _DL = New vp_Dimensional_Line(_locPicture.Viewport)
        _DL.MLFakt = _FactDimLine + 0.7
        _DL.TextPortrayal = vp_DimensionalObject.eTextPortrayal.Vertical
        _locPicture.Add(_DL)

    End Sub
    ''' <summary>
    ''' Used instead of the dash-dot line: a single dimension across the full width of component 1,
    ''' 200 units below its bottom.
    ''' </summary>
    Private Sub paintNotB_Max_line_Bt1()
        Dim locY As Double
        locY = _Comp1pRightDown.Y - 200
        _DL = New vp_Dimensional_Line(_locPicture.Viewport)
        _DL.MLFakt = _FactDimLine + 0.7
        _locPicture.Add(_DL)
        _DL.SetValue(_Comp1pLeftAbove.X,
                 locY,
                 _Comp1pRightDown.X, locY, "")

    End Sub
    ''' <summary>
    ''' Draws the component 1 stirrup as a ReinfGraphic that fills the given reinforcement corners,
    ''' then labels it "Asx". The drawing uses _stirrDat1, so its form and diameter must already be
    ''' set by paintPicture. The count in the label comes from _StirrupList1.
    ''' </summary>
    Private Sub paintStirrups1(ByVal StirrupList As Project.StirrupList, ByVal LeftAbove As vp_Point, ByVal rightDown As vp_Point, ByVal ZOrderComp1 As Integer)
        Dim StirrupStart As New vp_Point
        Dim StirrupWidth As Single
        Dim StirrupHeight As Single
        ' The stirrup is set from its bottom-left point, its width and its height. For example,
        ' corners (40, 360) and (260, 40) give a start of (40, 40), a width of 220 and a height of
        ' 320.
        StirrupStart.X = LeftAbove.X
        StirrupStart.Y = rightDown.Y
        StirrupWidth = rightDown.X - LeftAbove.X
        StirrupHeight = LeftAbove.Y - rightDown.Y

        _stirrupGraph = New ReinfGraphic
        _locPicture.Add(_stirrupGraph)
        ' Placed two steps above the component 1 rectangle's z-order, which was read when that
        ' rectangle was added.
        _locPicture.ZOrder(_stirrupGraph) = ZOrderComp1 + 2
        _stirrupGraph.SetValue(StirrupStart, StirrupWidth, StirrupHeight, _stirrDat1)
        _stirrupGraph.FillColor = Color.WhiteSmoke


        _PosText = New ReinfPositionText
        _locPicture.Add(_PosText)
        _AnchorPointList = New List(Of vp_Point)
        ' The offsets are set before the anchor is cloned below, so the copy placed in the list
        ' keeps them.
        _stirrupGraph.PosAnchorPoint.XDraw = -7
        _stirrupGraph.PosAnchorPoint.YDraw = -5


        ' Forms BarLeftDown, BarDown, openAbove and BarRightDown label at PosAnchorPoint1, the other listed forms at
        ' PosAnchorPoint. Any form not listed leaves the anchor list empty.
        Select Case _stirrDat1.StirrupForm
            Case Interfaces.StirrupFormType.BarAboveDown, Interfaces.StirrupFormType.BarLeft, Interfaces.StirrupFormType.BarAbove
                _AnchorPointList.Add(_stirrupGraph.PosAnchorPoint.Clone)
            Case Interfaces.StirrupFormType.BarLeftRight, Interfaces.StirrupFormType.BarLeftAbove, Interfaces.StirrupFormType.BarRight
                _AnchorPointList.Add(_stirrupGraph.PosAnchorPoint.Clone)
            Case Interfaces.StirrupFormType.openDown, Interfaces.StirrupFormType.BarRightAbove, Interfaces.StirrupFormType.closed
                _AnchorPointList.Add(_stirrupGraph.PosAnchorPoint.Clone)
            Case Interfaces.StirrupFormType.openLeft, Interfaces.StirrupFormType.openRight, Interfaces.StirrupFormType.openWithHook
                _AnchorPointList.Add(_stirrupGraph.PosAnchorPoint.Clone)
            Case Interfaces.StirrupFormType.BarLeftDown, Interfaces.StirrupFormType.BarDown
                _AnchorPointList.Add(_stirrupGraph.PosAnchorPoint1.Clone)
            Case Interfaces.StirrupFormType.openAbove, Interfaces.StirrupFormType.BarRightDown
                _AnchorPointList.Add(_stirrupGraph.PosAnchorPoint1.Clone)
        End Select

        ' Labels with the first stirrup's diameter and the count of _StirrupList1. If the form
        ' matched no case above, the anchor list is empty.
        _PosText.SetValue(_locPicture.Viewport, _AnchorPointList, 1, _stirrDat1.Diameter(mm), _StirrupList1.Count.ToString, "Asx")


    End Sub
    ''' <summary>
    ''' The support-side drawing for the "PL", "ITA", "A" and "NL" codes. It uses the flags passed
    ''' in from paintPicture. Only the normal, withoutAsx2 and withoutAsx2StirrupAsy cases draw
    ''' reinforcement. The height dimension is then added whichever case applies.
    ''' </summary>
    Private Sub paintCarry_Bt2PL(ByVal ReinfLeftAbove2 As vp_Point, ByVal ReinfRightDown2 As vp_Point, ByVal ZOrderComp2 As Integer, ByVal isreinfO As Boolean, ByVal isreinfU As Boolean)

        Select Case _ReinfCase_Bt2

            Case DetailReinfBase.ReinfCases.normal
                If isreinfU = True Then paintBars2U(_BarList2, ReinfLeftAbove2, ReinfRightDown2)
                If isreinfO = True Then paintBars2O(_BarList2, ReinfLeftAbove2, ReinfRightDown2)
                paintStirrups2(_StirrupList2, ReinfLeftAbove2, ReinfRightDown2, ZOrderComp2)
                ' In both bar cases, paintB_Max_line_Bt2PL is called whatever the height case, and
                ' it draws only when component 2 is a slab.
                paintB_Max_line_Bt2PL()
            Case DetailReinfBase.ReinfCases.withoutAsx2
                If isreinfU = True Then paintBars2U(_BarList2, ReinfLeftAbove2, ReinfRightDown2)
                If isreinfO = True Then paintBars2O(_BarList2, ReinfLeftAbove2, ReinfRightDown2)
                paintStirrups2(_StirrupList2, ReinfLeftAbove2, ReinfRightDown2, ZOrderComp2)
                paintB_Max_line_Bt2PL()
            Case ReinfCases.withoutAsx2StirrupAsy

                ' This differs from the DIN variant: the Asx stirrup helper and paintStirrupASYPL
                ' with _BarList2 are used, each with False.
                paintStirrupsAsxStirrup(ReinfLeftAbove2, ReinfRightDown2, False)
                paintStirrupASYPL(_BarList2, ReinfLeftAbove2, ReinfRightDown2, False)

        End Select
        ' Draws a vertical dimension over the full height of component 2 at its right X, only for
        ' a fitting height.
        If _Hight2Case = CompHightCases.isFit Then
            _DL = New vp_Dimensional_Line(_locPicture.Viewport)
            _DL.MLFakt = _FactDimLine + 0.7
            _locPicture.Add(_DL)
            _DL.SetValue(_Comp2pRightDown.X,
                         _Comp2pRightDown.Y,
                          _Comp2pRightDown.X, _Comp2pLeftAbove.Y, "")
        End If
    End Sub
    ''' <summary>
    ''' The DIN support-side drawing. Compared with the PL variant, it draws the dash-dot line only
    ''' for a fitting height in the normal case. In the withoutAsx2 case, it draws a plain width
    ''' dimension instead.
    ''' </summary>
    Private Sub paintCarry_Bt2(ByVal ReinfLeftAbove2 As vp_Point, ByVal ReinfRightDown2 As vp_Point, ByVal ZOrderComp2 As Integer, ByVal isreinfO As Boolean, ByVal isreinfU As Boolean)

        Select Case _ReinfCase_Bt2

            Case DetailReinfBase.ReinfCases.normal
                If isreinfU = True Then paintBars2U(_BarList2, ReinfLeftAbove2, ReinfRightDown2)
                If isreinfO = True Then paintBars2O(_BarList2, ReinfLeftAbove2, ReinfRightDown2)
                paintStirrups2(_StirrupList2, ReinfLeftAbove2, ReinfRightDown2, ZOrderComp2)
                ' This mirrors the component 1 DIN rule: the line is drawn only when the height
                ' fits.
                If _Hight2Case = CompHightCases.isFit Then paintB_Max_line_Bt2()
            Case DetailReinfBase.ReinfCases.withoutAsx2
                If isreinfU = True Then paintBars2U(_BarList2, ReinfLeftAbove2, ReinfRightDown2)
                If isreinfO = True Then paintBars2O(_BarList2, ReinfLeftAbove2, ReinfRightDown2)
                paintStirrups2(_StirrupList2, ReinfLeftAbove2, ReinfRightDown2, ZOrderComp2)
                paintNotB_Max_line_Bt2()
            Case ReinfCases.withoutAsx2StirrupAsy

                ' The same stirrup helpers as component 1 uses in this case, but with False
                ' instead of True.
                paintStirrupsAsyStirrup(ReinfLeftAbove2, ReinfRightDown2, False)
                paintStirrupASYDIN(ReinfLeftAbove2, ReinfRightDown2, False)

        End Select
        If _Hight2Case = CompHightCases.isFit Then
            _DL = New vp_Dimensional_Line(_locPicture.Viewport)
            _DL.MLFakt = _FactDimLine + 0.7
            _locPicture.Add(_DL)
            _DL.SetValue(_Comp2pRightDown.X,
                         _Comp2pRightDown.Y,
                          _Comp2pRightDown.X, _Comp2pLeftAbove.Y, "")
        End If
    End Sub
    ''' <summary>
    ''' The component 2 counterpart of paintStirrups1. It uses _stirrDat2, always labels at
    ''' PosAnchorPoint1 whatever the stirrup form is, and takes its count from _StirrupList2.
    ''' </summary>
    Private Sub paintStirrups2(ByVal StirrupList As Project.StirrupList, ByVal LeftAbove As vp_Point, ByVal rightDown As vp_Point, ByVal ZOrderComp2 As Integer)
        Dim StirrupStart As New vp_Point
        Dim StirrupWidth As Single
        Dim StirrupHeight As Single
        StirrupWidth = rightDown.X - LeftAbove.X
        StirrupHeight = LeftAbove.Y - rightDown.Y
        StirrupStart.X = LeftAbove.X
        StirrupStart.Y = rightDown.Y
        _stirrupGraph = New ReinfGraphic
        _locPicture.Add(_stirrupGraph)
        ' This is one step above the component 2 rectangle's z-order, where component 1's stirrup
        ' sits two steps above its own rectangle.
        _locPicture.ZOrder(_stirrupGraph) = ZOrderComp2 + 1
        _stirrupGraph.SetValue(StirrupStart, StirrupWidth, StirrupHeight, _stirrDat2)
        _stirrupGraph.FillColor = Color.WhiteSmoke

        _PosText = New ReinfPositionText
        _locPicture.Add(_PosText)
        _AnchorPointList = New List(Of vp_Point)
        _stirrupGraph.PosAnchorPoint.XDraw = 1
        _AnchorPointList.Add(_stirrupGraph.PosAnchorPoint1.Clone) 'Ankerpunkt in rechte Obere Ecke vom Bügel

        ' Labels with _stirrDat2's diameter and the count of _StirrupList2, as "Asx".
        _PosText.SetValue(_locPicture.Viewport, _AnchorPointList, 4, _stirrDat2.Diameter(mm), _StirrupList2.Count.ToString, "Asx")
    End Sub
    ''' <summary>
    ''' The mirror of paintB_Max_line_Bt1PL for component 2. The line is measured from the left
    ''' edge, and the labelled dimension extends 500 units to the right. It draws nothing unless
    ''' component 2 is a slab.
    ''' </summary>
    Private Sub paintB_Max_line_Bt2PL()

        If _Pos.Geometry.Component2.ConstrUnitKind = BELNONIA.Interfaces.UnitKind.Slab Then
            Dim locY = _Comp2pRightDown.Y - 200
            _b_max_line = New vp_Line
            _locPicture.Add(_b_max_line)
            ' The line X is the left edge plus the cover plus half of _Copmp2_d. For example, left
            ' X 500, cover 30 and _Copmp2_d 200 give 630.
            Dim p1 As New vp_Point(
                 _Comp2pLeftAbove.X + _Pos.Geometry.Component2.ConcreteCovering(SellaVia.Measurement.Linear.mm) + (_Copmp2_d / 2),
                 _Comp2pRightDown.Y)
            Dim p2 As New vp_Point(
                _Comp2pLeftAbove.X + _Pos.Geometry.Component2.ConcreteCovering(SellaVia.Measurement.Linear.mm) + (_Copmp2_d / 2),
                _Comp2pLeftAbove.Y)
            _b_max_line.SetValue(p2, p1)
            _b_max_line.LineStyle = Drawing2D.DashStyle.DashDot

            _DL = New vp_Dimensional_Line(_locPicture.Viewport)
            _DL.MLFakt = _FactDimLine + 0.7
            _locPicture.Add(_DL)
            ' Dimensions from the cover edge to the line. In the example, that is from 530 to 630,
            ' 200 units below component 2's bottom.
            _DL.SetValue(
                _Comp2pLeftAbove.X + _Pos.Geometry.Component2.ConcreteCovering(SellaVia.Measurement.Linear.mm), locY,
                p1.X, locY, "")
            'Text of Line 
            _DL = New vp_Dimensional_Line(_locPicture.Viewport)
            _DL.MLFakt = _FactDimLine + 0.7
            _DL.TextPortrayal = vp_DimensionalObject.eTextPortrayal.Vertical
            _locPicture.Add(_DL)
            _DL.AllowAutoTextRotation = False
            ' Runs from the line to 500 units past component 2's right edge. The right end is open
            ' and carries an arrow, with the MustBeLBdAnchored text.
            _DL.SetValue(p1.X, locY,
                         _Comp2pRightDown.X + 500, locY, My.Resources.BelnoniaGrafic2D.MustBeLBdAnchored)
            _DL.RightOpen = True
            _DL.WithArrow = True
            _DL = New vp_Dimensional_Line(_locPicture.Viewport)
            _DL.MLFakt = _FactDimLine + 0.7
            _DL.TextPortrayal = vp_DimensionalObject.eTextPortrayal.Vertical
            _locPicture.Add(_DL)
        End If
    End Sub
    ''' <summary>
    ''' The DIN mirror of paintB_Max_line_Bt1 for component 2. The line is placed
    ''' _c_nomPlus1_5DM_Bt2 to the right of the left edge, and there is no thorn-based case. It
    ''' overwrites the shared startpoint and EndPoint fields.
    ''' </summary>
    Private Sub paintB_Max_line_Bt2()
        Dim locY As Double
        locY = _Comp2pRightDown.Y - 200
        _b_max_line = New vp_Line
        _locPicture.Add(_b_max_line)
        ' For example, a left X of 500 and an offset of 60 put the line at X = 560 over the full
        ' height of component 2.
        startpoint = New vp_Point(_Comp2pLeftAbove.X + _c_nomPlus1_5DM_Bt2, _Comp2pLeftAbove.Y)
        EndPoint = New vp_Point(_Comp2pLeftAbove.X + _c_nomPlus1_5DM_Bt2, _Comp2pRightDown.Y)
        _b_max_line.SetValue(startpoint, EndPoint)

        _b_max_line.LineStyle = Drawing2D.DashStyle.DashDot
        _DL = New vp_Dimensional_Line(_locPicture.Viewport)
        _DL.MLFakt = _FactDimLine + 0.7
        _locPicture.Add(_DL)
        ' Dimensions from component 2's left edge to the line, 200 units below its bottom.
        _DL.SetValue(
            _Comp2pLeftAbove.X, locY,
            _Comp2pLeftAbove.X + _c_nomPlus1_5DM_Bt2,
            locY, ""
           )
        'Text of Line 
        _DL = New vp_Dimensional_Line(_locPicture.Viewport)
        _DL.MLFakt = _FactDimLine + 0.7
        _DL.TextPortrayal = vp_DimensionalObject.eTextPortrayal.Vertical
        _locPicture.Add(_DL)
        _DL.AllowAutoTextRotation = False
        ' The labelled dimension runs from the line to 500 units past the right edge, with the
        ' MustBeLbNetAnchored text and an open right end with an arrow.
        _DL.SetValue(
            _Comp2pLeftAbove.X + _c_nomPlus1_5DM_Bt2, locY,
            _Comp2pRightDown.X + 500, locY, My.Resources.BelnoniaGrafic2D.MustBeLbNetAnchored)
        _DL.RightOpen = True
        _DL.WithArrow = True
        _DL = New vp_Dimensional_Line(_locPicture.Viewport)
        _DL.MLFakt = _FactDimLine + 0.7
        _DL.TextPortrayal = vp_DimensionalObject.eTextPortrayal.Vertical
        _locPicture.Add(_DL)
    End Sub
    ''' <summary>
    ''' A single dimension across the full width of component 2, 200 units below its bottom. It
    ''' takes the place of the dash-dot line.
    ''' </summary>
    Private Sub paintNotB_Max_line_Bt2()
        Dim locY As Double
        locY = _Comp2pRightDown.Y - 200
        _DL = New vp_Dimensional_Line(_locPicture.Viewport)
        _DL.MLFakt = _FactDimLine + 0.7
        _locPicture.Add(_DL)
        _DL.SetValue(_Comp2pLeftAbove.X,
                     locY,
                     _Comp2pRightDown.X, locY, "")
    End Sub
    ''' <summary>
    ''' Draws one circle per bar along the top of component 1. Bars are placed leftward from the
    ''' right reinforcement edge, and the drawn bars are labelled "Asy" when _isAsyText is set.
    ''' Nothing is drawn unless the passed list, _BarList1 and _StirrupList1 all have entries.
    ''' </summary>
    Private Sub paintBars1O(ByVal BarList As Project.BarList, ByVal LeftAbove As vp_Point, ByVal rightDown As vp_Point)
        ' The later lines index the first element of both lists, so any empty or missing list
        ' stops the method here.
        If (BarList Is Nothing) OrElse (BarList.Count < 1) OrElse (_BarList1.Count < 1) OrElse (_StirrupList1.Count < 1) Then Exit Sub
        Dim locBarPosition As New vp_Point
        ' The row sits one stirrup diameter and half a bar diameter below the top. For example, a
        ' top of 360, a stirrup diameter of 10 and a bar diameter of 16 give 360 - 10 - 8 = 342.
        locBarPosition.Y = LeftAbove.Y - _StirrupList1(0).Diameter(mm) - _BarList1(0).Diameter(mm) / 2
        locBarPosition.XDraw = -5
        locBarPosition.YDraw = -5
        ' Despite its name, this holds the radius. Every circle uses the first bar's size, and the
        ' label doubles it back to a diameter.
        Dim locBarDiameter As Single = BarList(0).Diameter(mm) / 2
        Dim Bar As vp_Circle

        Dim PosText As ReinfPositionText
        Dim TextAnchorPointList As New List(Of vp_Point)

        If _BarList1.Count > 0 Then
            For i = 0 To (BarList.Count - 1)
                ' Each bar's centre is measured in from the right edge. For example, a right edge
                ' of 260, a stirrup of 10, a corner distance of 20 and a bar diameter of 16 give
                ' 260 - 10 - 20 - 8 = 222.
                locBarPosition.X = rightDown.X - _StirrupList1(0).Diameter(mm) - BarList(i).StirrupCornerDistance(mm) - BarList(i).Diameter(mm) / 2
                ' Bars whose centre would not lie right of the left edge are skipped. The count in
                ' the label still uses the full list.
                If LeftAbove.X < locBarPosition.X Then
                    Bar = New vp_Circle
                    _locPicture.Add(Bar)

                    Bar.SetValue(locBarPosition.X, locBarPosition.Y, locBarDiameter)
                    Bar.LineColor = Color.Black
                    Bar.FillColor = Color.WhiteSmoke
                    ' The same point object is moved on every pass, so a clone records this bar's
                    ' position for the label.
                    TextAnchorPointList.Add(locBarPosition.Clone())
                End If
            Next
            If _isAsyText = True Then
                PosText = New ReinfPositionText
                _locPicture.Add(PosText)
                PosText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.DimensionLineRevX
                ' The label counts every entry of BarList, not only the bars drawn.
                PosText.SetValue(_locPicture.Viewport, TextAnchorPointList, 2, 2 * locBarDiameter, BarList.Count.ToString(), "Asy")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The bottom-row counterpart of paintBars1O. It uses the same X placement from the right edge
    ''' and the same guard, and differs in the row height and the label style.
    ''' </summary>
    Private Sub paintBars1U(ByVal BarList As Project.BarList, ByVal LeftAbove As vp_Point, ByVal rightDown As vp_Point)
        If (BarList Is Nothing) OrElse (BarList.Count < 1) OrElse (_BarList1.Count < 1) OrElse (_StirrupList1.Count < 1) Then Exit Sub
        Dim locBarPosition As New vp_Point
        ' The row sits above the bottom edge. For example, a bottom of 40, a stirrup of 10 and a
        ' bar diameter of 16 give 40 + 10 + 8 = 58.
        locBarPosition.Y = rightDown.Y + _StirrupList1(0).Diameter(mm) + _BarList1(0).Diameter(mm) / 2
        locBarPosition.XDraw = -5
        locBarPosition.YDraw = -7
        Dim locBarDiameter As Single = BarList(0).Diameter(mm) / 2
        Dim Bar As vp_Circle

        Dim PosText As ReinfPositionText
        Dim TextAnchorPointList As New List(Of vp_Point)
        If _BarList1.Count > 0 Then
            For i = 0 To (BarList.Count - 1)
                ' The same right-to-left placement as the top row, so the top and bottom bars line
                ' up in X.
                locBarPosition.X = rightDown.X - _StirrupList1(0).Diameter(mm) - BarList(i).StirrupCornerDistance(mm) - BarList(i).Diameter(mm) / 2
                If LeftAbove.X < locBarPosition.X Then
                    Bar = New vp_Circle
                    _locPicture.Add(Bar)
                    Bar.SetValue(locBarPosition.X, locBarPosition.Y, locBarDiameter)
                    Bar.LineColor = Color.Black
                    Bar.FillColor = Color.WhiteSmoke
                    TextAnchorPointList.Add(locBarPosition.Clone())
                End If
            Next
            If _isAsyText = True Then
                PosText = New ReinfPositionText
                _locPicture.Add(PosText)
                PosText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.DimensionLineX
                PosText.SetValue(_locPicture.Viewport, TextAnchorPointList, 3, 2 * locBarDiameter, BarList.Count.ToString(), "Asy")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws the top bars of component 2. They are placed rightward from the left reinforcement
    ''' edge, the mirror of paintBars1O. The method returns early when the bar list or _StirrupList2
    ''' is missing or empty.
    ''' </summary>
    Private Sub paintBars2O(ByVal BarList As Project.BarList, ByVal LeftAbove As vp_Point, ByVal rightDown As vp_Point)
        If (BarList Is Nothing) OrElse (BarList.Count < 1) OrElse (_StirrupList2 Is Nothing) OrElse (_StirrupList2.Count < 1) Then Exit Sub

        Dim locBarPosition As New vp_Point
        ' Unlike the component 1 version, both offsets here come from the passed list and
        ' _StirrupList2. For example, a top of 260, a stirrup of 10 and a bar of 16 give 242.
        locBarPosition.Y = LeftAbove.Y - _StirrupList2(0).Diameter(mm) - BarList(0).Diameter(mm) / 2
        locBarPosition.XDraw = 4
        locBarPosition.YDraw = -5
        Dim locBarDiameter As Single = BarList(0).Diameter(mm) / 2
        Dim Bar As vp_Circle

        Dim PosText As ReinfPositionText
        Dim TextAnchorPointList As New List(Of vp_Point)
        If BarList.Count > 0 Then
            For i = 0 To (BarList.Count - 1)
                ' For example, a left edge of 540, a stirrup of 10, a corner distance of 20 and a
                ' bar diameter of 16 give 540 + 10 + 20 + 8 = 578.
                locBarPosition.X = LeftAbove.X + _StirrupList2(0).Diameter(mm) + BarList(i).StirrupCornerDistance(mm) + BarList(i).Diameter(mm) / 2
                ' Only bars whose centre lies left of the right reinforcement edge are drawn. The
                ' label still counts the whole list.
                If rightDown.X > locBarPosition.X Then
                    Bar = New vp_Circle
                    _locPicture.Add(Bar)
                    Bar.SetValue(locBarPosition.X, locBarPosition.Y, locBarDiameter)
                    Bar.LineColor = Color.Black
                    Bar.FillColor = Color.WhiteSmoke
                    TextAnchorPointList.Add(locBarPosition.Clone())
                End If
            Next
            If _isAsyText = True Then
                PosText = New ReinfPositionText
                _locPicture.Add(PosText)
                PosText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.DimensionLineRevX
                PosText.SetValue(_locPicture.Viewport, TextAnchorPointList, 5, 2 * locBarDiameter, BarList.Count.ToString(), "Asy")
            End If
        End If

    End Sub
    ''' <summary>
    ''' The bottom-row counterpart of paintBars2O for component 2. It uses the same guard and
    ''' left-edge placement, with the row set above the bottom edge.
    ''' </summary>
    Private Sub paintBars2U(ByVal BarList As Project.BarList, ByVal LeftAbove As vp_Point, ByVal rightDown As vp_Point)
        If (_StirrupList2 Is Nothing) OrElse (_StirrupList2.Count < 1) OrElse (BarList Is Nothing) OrElse (BarList.Count < 1) Then Exit Sub

        Dim locBarPosition As New vp_Point
        locBarPosition.Y = rightDown.Y + _StirrupList2(0).Diameter(mm) + BarList(0).Diameter(mm) / 2
        locBarPosition.XDraw = 4
        locBarPosition.YDraw = -7
        Dim locBarDiameter As Single = BarList(0).Diameter(mm) / 2
        Dim Bar As vp_Circle

        Dim PosText As ReinfPositionText
        Dim TextAnchorPointList As New List(Of vp_Point)

        ' There is no extra count check here because the guard above already ensures the list has
        ' entries.
        For i = 0 To (BarList.Count - 1)
            locBarPosition.X = LeftAbove.X + _StirrupList2(0).Diameter(mm) + BarList(i).StirrupCornerDistance(mm) + BarList(i).Diameter(mm) / 2
            If rightDown.X > locBarPosition.X Then
                Bar = New vp_Circle
                _locPicture.Add(Bar)
                Bar.SetValue(locBarPosition.X, locBarPosition.Y, locBarDiameter)
                Bar.LineColor = Color.Black
                Bar.FillColor = Color.WhiteSmoke
                TextAnchorPointList.Add(locBarPosition.Clone())
            End If
        Next
        If _isAsyText = True Then
            PosText = New ReinfPositionText
            _locPicture.Add(PosText)
            PosText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.DimensionLineX
            ' When _isAsyText is set, a label is added even if the range test skipped every bar,
            ' and it is given an empty anchor list.
            PosText.SetValue(_locPicture.Viewport, TextAnchorPointList, 6, 2 * locBarDiameter, BarList.Count.ToString(), "Asy")
        End If
    End Sub

End Class
