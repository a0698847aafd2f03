' Fills one shared picture with a component cross-section: a coloured outline, a second white
' rectangle, the reinforcement, the thorn graphic and, for the isFit height case, vertical
' dimension lines. SetComponentCoordinates drives the whole build. After the base class has set
' the component points, it picks the outline type from the thorn position case and the height
' case. On each uncut side it insets the reinforcement box by the cover _Comp_CCfront1, and it
' sets the side flags _isreinfO, _isreinfU, _isreinfL and _isreinfR. paintReinfBT1 reads that box
' and those flags, so it must run after the selections; the stirrup helpers then draw one
' rectangle per stirrup and a position text.
Imports SellaVia.ViewGraphic
Imports SellaVia.Measurement
Imports BELNONIA.Project
Imports BELNONIA.DetCalcValue

''' <summary>
''' GetInstance hands out the one instance kept in _locGraphic; of the two constructors, only the
''' parameterless one calls CreateGraphic.
''' </summary>
Public Class DetailBearingCut
    Inherits DetailReinfBase

    ''' <summary>
    ''' Set only by GetInstance, while _locMutex is held, and never replaced afterwards, so every
    ''' caller shares this instance and its picture.
    ''' </summary>
    Private Shared _locGraphic As DetailBearingCut
    Private _Thorn As vp_Circle
    Private _ThornBody As vp_Rectangle
    Private _Border As vp_Line

    Public Sub New()
        MyBase.New()

        ' Runs after the base constructor; the overload taking a ThornselectionCase does not call
        ' it.
        CreateGraphic()
    End Sub

    Public Sub New(ThornselectionCase As ThornselectionCases)
        MyBase.New(ThornselectionCase)
    End Sub


#Region "Methods"

    ''' <summary>
    ''' Instanzierung.
    ''' </summary>
    Public Shared Function GetInstance() As DetailBearingCut

        ' The null check and the creation both run while the mutex is held, so two threads calling
        ' at the same time cannot each build an instance.
        _locMutex.WaitOne()

        ' The Finally releases the mutex even if the constructor throws, so later callers are not
        ' left waiting on a mutex that is still held.
        Try
            If _locGraphic Is Nothing Then
                _locGraphic = New DetailBearingCut
            End If
        Finally
            _locMutex.ReleaseMutex()
        End Try

        ' Read after the mutex is released; because the field is only ever set once, this is the
        ' instance the first call built.
        Return _locGraphic

    End Function

    ''' <summary>
    ''' Bestimmt die Koordinaten aller Bestandteile.
    ''' </summary>
    Protected Overrides Sub SetComponentCoordinates()

        ' With no calculation results the method returns before the base update and before the
        ' picture is cleared, so the previous drawing stays unchanged.
        If (_Calculation.ResultList Is Nothing) Then Exit Sub

        MyBase.SetComponentCoordinates()

        ' The picture is cleared before the thorn check, so with no current thorn it is left empty
        ' and Reset is not reached.
        _locPicture.Clear()

        If _actThorn Is Nothing Then Exit Sub

        detpaintRangeHight()
        detpaintRangeWidth()
        ' _comp2det is created and added after the Select.
        _comp1det = New DetailRectangle
        ' Added first, so it comes before _comp2det, the reinforcement and the thorn in the
        ' picture.
        _locPicture.Add(_comp1det)

        Dim YDimline As vp_Dimensional_Line

        ' The outer case fixes which vertical sides of the outline are cut and the inner case
        ' fixes which horizontal sides are cut. An uncut side has its reinforcement edge moved
        ' inward by _Comp_CCfront1 and its flag set True. If no case matches, _comp1det gets no
        ' SetValues call, and the _Reinf points and flags keep their earlier values.
        Select Case _ThornCaseXBT1
            Case ThornBeingCases.OnlyOne
                Select Case _Hight1Case
                    Case CompHightCases.risesUpDownOutLit, CompHightCases.risesUpAboveLitAndDownLitOut, CompHightCases.risesUpAboveOutlit, CompHightCases.isFit
                        'alles nicht aufgeschnitten 
                        _comp1det.SetValues(CompMaxDetTypes.hightAssert_widthAssert, _Comp1pLeftAbove, _Comp1pRightDown,
                                            System.Drawing.Color.YellowGreen)
                        ' Example: outline (-200, 0) to (200, -500) with _Comp_CCfront1 = 40 gives
                        ' a reinforcement box from (-160, -40) to (160, -460). Y grows upward, so
                        ' the top edge moves down by subtracting and the bottom edge moves up by
                        ' adding.
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp1pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp1pRightDown.Y + _Comp_CCfront1
                        _isreinfO = True
                        _isreinfU = True
                        _isreinfL = True
                        _isreinfR = True

                    ' The top is cut here, so the top Y stays on the outline edge and _isreinfO is
                    ' False; paintReinfBT1 then draws no top bars.
                    Case CompHightCases.risesUpAboveAndDownlitOut, CompHightCases.risesUpAboveOut
                        'oben aufgeschnitten 
                        _comp1det.SetValues(CompMaxDetTypes.hightLitAssert2_widthAssert, _Comp1pLeftAbove, _Comp1pRightDown,
                                            System.Drawing.Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y
                        _ReinfRightDown.X = _Comp1pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp1pRightDown.Y + _Comp_CCfront1
                        _isreinfO = False
                        _isreinfU = True
                        _isreinfL = True
                        _isreinfR = True

                    ' Cut at both top and bottom, so only the X edges are inset and neither bar
                    ' row is drawn.
                    Case CompHightCases.risesUpAboveAndDownOut
                        'oben und unten aufgeschnitten 
                        _comp1det.SetValues(CompMaxDetTypes.hightLit2_widthAssert, _Comp1pLeftAbove, _Comp1pRightDown,
                                            System.Drawing.Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y
                        _ReinfRightDown.X = _Comp1pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp1pRightDown.Y
                        _isreinfO = False
                        _isreinfU = False
                        _isreinfL = True
                        _isreinfR = True
                    ' Cut only at the bottom, so the bottom Y stays on the outline edge and
                    ' _isreinfU is False.
                    Case CompHightCases.risesUpDownOut, CompHightCases.risesUpAboveLitAndDownOut
                        'unten aufgeschnitten 
                        _comp1det.SetValues(CompMaxDetTypes.hightAssertLit2_widthAssert, _Comp1pLeftAbove, _Comp1pRightDown,
                                            System.Drawing.Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp1pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp1pRightDown.Y
                        _isreinfO = True
                        _isreinfU = False
                        _isreinfL = True
                        _isreinfR = True
                End Select
            ' Here the right side is cut. Every height case keeps _ReinfRightDown.X on the outline
            ' edge, sets _isreinfR False and uses a width type ending in Lit2; the height handling
            ' matches the OnlyOne cases.
            Case ThornBeingCases.leftHandSide
                Select Case _Hight1Case
                    Case CompHightCases.risesUpDownOutLit, CompHightCases.risesUpAboveLitAndDownLitOut, CompHightCases.risesUpAboveOutlit, CompHightCases.isFit
                        _comp1det.SetValues(CompMaxDetTypes.hightAssert_widthAssertLit2, _Comp1pLeftAbove, _Comp1pRightDown,
                                            System.Drawing.Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp1pRightDown.X
                        _ReinfRightDown.Y = _Comp1pRightDown.Y + _Comp_CCfront1
                        _isreinfO = True
                        _isreinfU = True
                        _isreinfL = True
                        _isreinfR = False
                    ' Example with the numbers above: box (-160, 0) to (200, -460), with only the
                    ' bottom and left flags set.
                    Case CompHightCases.risesUpAboveAndDownlitOut, CompHightCases.risesUpAboveOut
                        _comp1det.SetValues(CompMaxDetTypes.hightLitAssert2_widthAssertLit2, _Comp1pLeftAbove, _Comp1pRightDown,
                                            System.Drawing.Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y
                        _ReinfRightDown.X = _Comp1pRightDown.X
                        _ReinfRightDown.Y = _Comp1pRightDown.Y + _Comp_CCfront1
                        _isreinfO = False
                        _isreinfU = True
                        _isreinfL = True
                        _isreinfR = False
                    Case CompHightCases.risesUpAboveAndDownOut
                        _comp1det.SetValues(CompMaxDetTypes.hightLit2_widthAssertLit2, _Comp1pLeftAbove, _Comp1pRightDown,
                                            System.Drawing.Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y
                        _ReinfRightDown.X = _Comp1pRightDown.X
                        _ReinfRightDown.Y = _Comp1pRightDown.Y
                        _isreinfO = False
                        _isreinfU = False
                        _isreinfL = True
                        _isreinfR = False
                    Case CompHightCases.risesUpDownOut, CompHightCases.risesUpAboveLitAndDownOut
                        _comp1det.SetValues(CompMaxDetTypes.hightAssertLit2_widthAssertLit2, _Comp1pLeftAbove, _Comp1pRightDown,
                                            System.Drawing.Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp1pRightDown.X
                        _ReinfRightDown.Y = _Comp1pRightDown.Y
                        _isreinfO = True
                        _isreinfU = False
                        _isreinfL = True
                        _isreinfR = False
                End Select
            ' Mirror of the left-hand cases: the left X stays on the outline edge and _isreinfL is
            ' False in every height case.
            Case ThornBeingCases.rightHandSide
                Select Case _Hight1Case
                    Case CompHightCases.risesUpDownOutLit, CompHightCases.risesUpAboveLitAndDownLitOut, CompHightCases.risesUpAboveOutlit, CompHightCases.isFit
                        _comp1det.SetValues(CompMaxDetTypes.hightAssert_widthLitAssert2, _Comp1pLeftAbove, _Comp1pRightDown,
                                            System.Drawing.Color.YellowGreen)

                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp1pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp1pRightDown.Y + _Comp_CCfront1
                        _isreinfO = True
                        _isreinfU = True
                        _isreinfL = False
                        _isreinfR = True
                    Case CompHightCases.risesUpAboveOut, CompHightCases.risesUpAboveAndDownlitOut
                        _comp1det.SetValues(CompMaxDetTypes.hightLitAssert2_widthLitAssert2, _Comp1pLeftAbove, _Comp1pRightDown,
                                            System.Drawing.Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y
                        _ReinfRightDown.X = _Comp1pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp1pRightDown.Y + _Comp_CCfront1
                        _isreinfO = False
                        _isreinfU = True
                        _isreinfL = False
                        _isreinfR = True
                    Case CompHightCases.risesUpAboveAndDownOut
                        _comp1det.SetValues(CompMaxDetTypes.hightLit2_widthLitAssert2, _Comp1pLeftAbove, _Comp1pRightDown,
                                            System.Drawing.Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y
                        _ReinfRightDown.X = _Comp1pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp1pRightDown.Y
                        _isreinfO = False
                        _isreinfU = False
                        _isreinfL = False
                        _isreinfR = True
                    Case CompHightCases.risesUpDownOut, CompHightCases.risesUpAboveLitAndDownOut
                        _comp1det.SetValues(CompMaxDetTypes.hightAssertLit2_widthLitAssert2, _Comp1pLeftAbove, _Comp1pRightDown,
                                            System.Drawing.Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp1pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp1pRightDown.Y
                        _isreinfO = True
                        _isreinfU = False
                        _isreinfL = False
                        _isreinfR = True
                End Select
            ' Both vertical sides are cut, so neither X is inset and both _isreinfL and _isreinfR
            ' are False in every height case.
            Case ThornBeingCases.InTheMiddle
                Select Case _Hight1Case
                    Case CompHightCases.risesUpDownOutLit, CompHightCases.risesUpAboveLitAndDownLitOut, CompHightCases.risesUpAboveOutlit, CompHightCases.isFit
                        _comp1det.SetValues(CompMaxDetTypes.hightAssert_widthLit2, _Comp1pLeftAbove, _Comp1pRightDown,
                                            System.Drawing.Color.YellowGreen)

                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp1pRightDown.X
                        _ReinfRightDown.Y = _Comp1pRightDown.Y + _Comp_CCfront1
                        _isreinfO = True
                        _isreinfU = True
                        _isreinfL = False
                        _isreinfR = False

                    Case CompHightCases.risesUpAboveOut, CompHightCases.risesUpAboveAndDownlitOut
                        _comp1det.SetValues(CompMaxDetTypes.hightLitAssert2_widthLit2, _Comp1pLeftAbove, _Comp1pRightDown,
                                            System.Drawing.Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y
                        _ReinfRightDown.X = _Comp1pRightDown.X
                        _ReinfRightDown.Y = _Comp1pRightDown.Y + _Comp_CCfront1
                        _isreinfO = False
                        _isreinfU = True
                        _isreinfL = False
                        _isreinfR = False
                    Case CompHightCases.risesUpAboveAndDownOut
                        _comp1det.SetValues(CompMaxDetTypes.hightLit2_widthLit2, _Comp1pLeftAbove, _Comp1pRightDown,
                                            System.Drawing.Color.YellowGreen)
                        ' Every side is cut, so the reinforcement box equals the outline exactly
                        ' and all four flags are False.
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y
                        _ReinfRightDown.X = _Comp1pRightDown.X
                        _ReinfRightDown.Y = _Comp1pRightDown.Y
                        _isreinfO = False
                        _isreinfU = False
                        _isreinfL = False
                        _isreinfR = False
                    Case CompHightCases.risesUpDownOut, CompHightCases.risesUpAboveLitAndDownOut

                        _comp1det.SetValues(CompMaxDetTypes.hightAssertLit2_widthLit2, _Comp1pLeftAbove, _Comp1pRightDown,
                                            System.Drawing.Color.YellowGreen)
                        _ReinfLeftAbove.X = _Comp1pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp1pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp1pRightDown.X
                        _ReinfRightDown.Y = _Comp1pRightDown.Y
                        _isreinfO = True
                        _isreinfU = False
                        _isreinfL = False
                        _isreinfR = False
                End Select

        End Select

        'die details aufbauen

        _comp2det = New DetailRectangle
        ' Added after the outline regardless of the cases above; it always uses
        ' hightLit2_widthLit2 and white fill with the _Comp2p points.
        _locPicture.Add(_comp2det)
        _comp2det.SetValues(CompMaxDetTypes.hightLit2_widthLit2, _Comp2pLeftAbove, _Comp2pRightDown,
                                System.Drawing.Color.White)
        If _Hight1Case = CompHightCases.isFit Then
            'Dimension für Stutzenhoehe
            YDimline = New vp_Dimensional_Line(_locPicture.Viewport)
            ' Uses the same offset factor as the other two dimension lines below, 0.7 above
            ' _FactDimLine.
            YDimline.MLFakt = _FactDimLine + 0.7
            YDimline.AllowAutoTextRotation = False
            _locPicture.Add(YDimline)
            ' Placed at the smaller left X of the two rectangles and running from 0 down to
            ' -_hight1. Example: left X of -200 and -150 with _hight1 = 500 give a line at X =
            ' -200 from 0 to -500.
            YDimline.SetValue(Math.Min(_Comp1pLeftAbove.X, _Comp2pLeftAbove.X), 0,
                              Math.Min(_Comp1pLeftAbove.X, _Comp2pLeftAbove.X), -_hight1, "")
        End If

        ' Must come after the case selections, because it draws from _ReinfLeftAbove,
        ' _ReinfRightDown and the side flags set there.
        paintReinfBT1()

        If _actThorn IsNot Nothing Then

            ' Read from the thorn's th_pl_Y_dir; the thorn graphic and both right-hand dimension
            ' lines are placed at its negative.
            Dim HeightBeforeBearing As Double = _actThorn.th_pl_Y_dir

            _Th_name = _actThorn.th_name
            'ThornSave  (ersetzt durch slidingSocketdata)
            _slidingSocketData = New ThornData(False, _UJ_Hight, _actThorn)

            Dim ThornDet As New ThornGraphic
            _locPicture.Add(ThornDet)
            ' The thorn is drawn at X = 0, lowered by HeightBeforeBearing from the top line Y = 0.
            ThornDet.SetValues(0, 0 - HeightBeforeBearing, _slidingSocketData)

            ' The right-hand dimension lines sit at the larger right X of the two rectangles, so
            ' they stay outside both.
            _XBase = Math.Max(_Comp1pRightDown.X, _Comp2pRightDown.X)

            If _Hight1Case = CompHightCases.isFit Then
                YDimline = New vp_Dimensional_Line(_locPicture.Viewport)
                YDimline.MLFakt = _FactDimLine + 0.7
                _locPicture.Add(YDimline)
                ' The two lines split the height at the thorn. Example: _hight1 = 500 and
                ' th_pl_Y_dir = 300 give one line from -500 to -300 (200) and one from -300 to 0
                ' (300).
                YDimline.SetValue(_XBase, -_hight1, _XBase, -HeightBeforeBearing, "")
                YDimline = New vp_Dimensional_Line(_locPicture.Viewport)
                YDimline.MLFakt = _FactDimLine + 0.7
                _locPicture.Add(YDimline)
                YDimline.SetValue(_XBase, -_actThorn.th_pl_Y_dir, _XBase, 0, "")
            End If

        End If

        ' Called once, after every element has been added; both early exits skip it.
        _locPicture.Reset()
    End Sub

    ''' <summary>
    ''' Chooses the drawing routines from _ReinfCase_Bt1. The side flags only gate the top and
    ''' bottom bar rows, while stirrups get the full box and are clipped by its X range. An
    ''' unmatched case draws no reinforcement.
    ''' </summary>
    Private Sub paintReinfBT1()
        Select Case _ReinfCase_Bt1
            Case ReinfCases.normal
                ' The first argument is 2 for the top bar row and 3 for the bottom row; the same
                ' pairs are used in the other bar cases.
                If _isreinfO Then paintBarsO(2, _BarList1, _ReinfLeftAbove, _ReinfRightDown)
                If _isreinfU Then paintBarsU(3, _BarList1, _ReinfLeftAbove, _ReinfRightDown)
                paintStirrups(_StirrupList1, _ReinfLeftAbove, _ReinfRightDown)

            Case ReinfCases.withoutAsx2
                If _isreinfO Then paintBarsO(2, _BarList1, _ReinfLeftAbove, _ReinfRightDown)
                If _isreinfU Then paintBarsU(3, _BarList1, _ReinfLeftAbove, _ReinfRightDown)
                paintStirrups(_StirrupList1, _ReinfLeftAbove, _ReinfRightDown)
            Case ReinfCases.withoutAsx2StirrupAsy
                ' MyBase is needed because the local paintStirrups has a different parameter list,
                ' with a StirrupList first instead of a Boolean.
                MyBase.paintStirrups(True, _ReinfLeftAbove, _ReinfRightDown)
                paintStirrupsWithoutAsx2StirrupASY(4, _StirrupList1, _ReinfLeftAbove, _ReinfRightDown)

            Case ReinfCases.OnlyDefault
                ' Only the default mats are drawn here, so the side flags and the stirrup list are
                ' not used.
                paintdefaultSteelFabricMats(_ReinfAgExpansion, _ReinfLeftAbove, _ReinfRightDown)
            Case ReinfCases.AsXstirrupOpenAsyBar
                If _isreinfO Then paintBarsO(2, _BarList1, _ReinfLeftAbove, _ReinfRightDown)
                If _isreinfU Then paintBarsU(3, _BarList1, _ReinfLeftAbove, _ReinfRightDown)
                paintStirrups(_StirrupList1, _ReinfLeftAbove, _ReinfRightDown)
            Case ReinfCases.AsyStirrup
                paintdefaultReinfHori(_ReinfAgExpansion, _ReinfLeftAbove, _ReinfRightDown)
                ' This case and AsyStirrupOpen make identical calls.
                paintStirrupsAsy2(_ReinfAgExpansion, _ReinfLeftAbove, _ReinfRightDown, True)
            Case ReinfCases.AsXstirrupOpenAsyStirrup
                ' This case and AsXstirrupOpenAsyStirrupopen make identical calls: the Asy
                ' stirrups are drawn first, then the listed stirrups.
                paintStirrupsAsy2(_ReinfAgExpansion, _ReinfLeftAbove, _ReinfRightDown, True)
                paintStirrups(_StirrupList1, _ReinfLeftAbove, _ReinfRightDown)
            Case ReinfCases.AsyStirrupOpen
                paintdefaultReinfHori(_ReinfAgExpansion, _ReinfLeftAbove, _ReinfRightDown)
                paintStirrupsAsy2(_ReinfAgExpansion, _ReinfLeftAbove, _ReinfRightDown, True)
            Case ReinfCases.AsXstirrupOpenAsyStirrupopen
                paintStirrupsAsy2(_ReinfAgExpansion, _ReinfLeftAbove, _ReinfRightDown, True)
                paintStirrups(_StirrupList1, _ReinfLeftAbove, _ReinfRightDown)
        End Select
    End Sub

    ''' <summary>
    ''' Draws each listed stirrup as a rectangle that spans the full height of the given box and is
    ''' as wide as its diameter, then adds one position text labelled "Asx". A missing or empty list
    ''' draws nothing, not even the text.
    ''' </summary>
    Private Sub paintStirrups(StirrupList As StirrupList, LeftAbove As vp_Point, rightDown As vp_Point)

        If StirrupList Is Nothing OrElse StirrupList.Count < 1 Then
            Exit Sub
        End If
        Dim rectPLeftAbove As New vp_Point
        Dim rectPRightDown As New vp_Point
        ' Taken from the first stirrup only; the label later uses 2 * rad, which is that stirrup's
        ' diameter, for the whole list.
        Dim rad As Single = StirrupList(0).Diameter(Linear.mm) / 2.0#
        Dim rectPList As New List(Of vp_Point)
        Dim uzp As String
        Dim PositionText As ReinfPositionText
        rectPLeftAbove.X = LeftAbove.X
        rectPLeftAbove.Y = LeftAbove.Y

        ' The Y values are fixed for every stirrup; only the X values are rewritten inside the
        ' loop.
        rectPRightDown.Y = rightDown.Y

        rectPLeftAbove.XDraw = -3
        rectPLeftAbove.YDraw = -3
        For I = 0 To StirrupList.Count - 1

            ' Example: AxleBase 150 mm and diameter 12 mm give X from 144 to 156.
            rectPLeftAbove.X = StirrupList(I).AxleBase(Linear.mm) - StirrupList(I).Diameter(Linear.mm) / 2.0#
            rectPRightDown.X = StirrupList(I).AxleBase(Linear.mm) + StirrupList(I).Diameter(Linear.mm) / 2.0#

            ' Both comparisons are strict, so a stirrup must lie fully inside the box in X. With a
            ' box from -160 to 160, an axle at 150 (144 to 156) is drawn, while an axle at 158
            ' (152 to 164) is skipped.
            If LeftAbove.X < rectPLeftAbove.X AndAlso
             rightDown.X > rectPRightDown.X Then


                _ReinfBar = New vp_Rectangle
                _locPicture.Add(_ReinfBar)

                _ReinfBar.SetValue(rectPLeftAbove.X, rectPLeftAbove.Y, rectPRightDown.X, rectPRightDown.Y)
                _ReinfBar.LineColor = Color.Black
                _ReinfBar.FillColor = Color.WhiteSmoke
                ' One right-down corner is collected for each drawn stirrup; these points place
                ' the position text.
                rectPList.Add(rectPRightDown.Clone)

            End If
        Next
        ' The text is the full list count, so stirrups skipped by the X test are still counted.
        uzp = StirrupList.Count.ToString()
        PositionText = New ReinfPositionText
        _locPicture.Add(PositionText)
        PositionText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.DimensionLineRevX
        ' Built from the points of the drawn stirrups only, in the order of the list.
        PositionText.SetValue(_locPicture.Viewport, rectPList, 1, 2 * rad, uzp, "Asx")
    End Sub

    ''' <summary>
    ''' Same drawing as paintStirrups, except for two differences. The X test uses the symmetric
    ''' range -_b_max_Bt1 to _b_max_Bt1 instead of the box edges. The position text gets no "Asx"
    ''' label argument.
    ''' </summary>
    Private Sub paintStirrupsWihoutAsx(StirrupList As StirrupList, LeftAbove As vp_Point, rightDown As vp_Point)

        If StirrupList Is Nothing OrElse StirrupList.Count < 1 Then
            Exit Sub
        End If
        Dim rectPLeftAbove As New vp_Point
        Dim rectPRightDown As New vp_Point
        Dim rad As Single = StirrupList(0).Diameter(Linear.mm) / 2.0#
        Dim rectPList As New List(Of vp_Point)
        Dim uzp As String
        Dim PositionText As ReinfPositionText
        rectPLeftAbove.X = LeftAbove.X
        rectPLeftAbove.Y = LeftAbove.Y

        rectPRightDown.Y = rightDown.Y

        rectPLeftAbove.XDraw = -3
        rectPLeftAbove.YDraw = -3
        For I = 0 To StirrupList.Count - 1

            rectPLeftAbove.X = StirrupList(I).AxleBase(Linear.mm) - StirrupList(I).Diameter(Linear.mm) / 2.0#
            rectPRightDown.X = StirrupList(I).AxleBase(Linear.mm) + StirrupList(I).Diameter(Linear.mm) / 2.0#

            ' Example: _b_max_Bt1 = 200 with an axle at 195 and diameter 12 gives 189 to 201; 201
            ' is not below 200, so that stirrup is skipped.
            If -_b_max_Bt1 < rectPLeftAbove.X AndAlso
             _b_max_Bt1 > rectPRightDown.X Then


                _ReinfBar = New vp_Rectangle
                _locPicture.Add(_ReinfBar)

                _ReinfBar.SetValue(rectPLeftAbove.X, rectPLeftAbove.Y, rectPRightDown.X, rectPRightDown.Y)
                _ReinfBar.LineColor = Color.Black
                _ReinfBar.FillColor = Color.WhiteSmoke
                rectPList.Add(rectPRightDown.Clone)

            End If
        Next
        uzp = StirrupList.Count.ToString()
        PositionText = New ReinfPositionText
        _locPicture.Add(PositionText)
        PositionText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.DimensionLineRevX
        ' As in paintStirrups, the count text includes stirrups that the range test skipped.
        PositionText.SetValue(_locPicture.Viewport, rectPList, 1, 2 * rad, uzp)
    End Sub

#End Region

End Class
