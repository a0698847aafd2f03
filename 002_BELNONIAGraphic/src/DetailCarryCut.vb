' Builds a detail drawing in a shared picture: two component outlines, a reinforcement box with
' its bars and stirrups, a thorn graphic and several dimension lines. SetComponentCoordinates is
' the entry point. After the base class has computed corners and heights, it uses the thorn
' position case and the height case to choose how far the reinforcement box is inset inside the
' second component and which sides get bars. paintReinfBT2 then draws them according to the
' reinforcement case. All drawing state passes through inherited fields (corner points, _isreinf
' flags, bar and stirrup lists, _locPicture), so the corners and flags must be set before
' painting, and Reset runs only after every shape has been added. GetInstance hands out one shared
' instance under a mutex.
Imports BELNONIA.DetCalcValue
Imports BELNONIA.Project
Imports SellaVia.Common
Imports SellaVia.Measurement
Imports SellaVia.ViewGraphic

Public Class DetailCarryCut
    Inherits DetailReinfBase

    ''' <summary>
    ''' Shared instance handed out by GetInstance, created lazily on its first call.
    ''' </summary>
    Private Shared _locGraphic As DetailCarryCut
    Private _Thorn As vp_Circle
    Private _ThornBody As vp_Rectangle


    ''' <summary>
    ''' The base constructor runs implicitly first. Of the two constructors, only this one calls
    ''' CreateGraphic, and GetInstance uses it.
    ''' </summary>
    Public Sub New()

        Call CreateGraphic()

    End Sub

    ''' <summary>
    ''' Passes the thorn selection case to the base and does not call CreateGraphic. An object made
    ''' this way is separate from the shared instance that GetInstance returns.
    ''' </summary>
    Public Sub New(ThornselectionCase As ThornselectionCases)
        MyBase.New(ThornselectionCase)
    End Sub

    ''' <summary>
    ''' The check and the creation both happen while _locMutex is held, so two concurrent first
    ''' callers cannot each create an instance. The Finally block releases the mutex even if the
    ''' constructor throws.
    ''' </summary>
    Public Shared Function GetInstance() As DetailCarryCut

        'Single instance of Class
        _locMutex.WaitOne()
        Try
            If _locGraphic Is Nothing Then
                _locGraphic = New DetailCarryCut
            End If
        Finally
            _locMutex.ReleaseMutex()
        End Try
        Return _locGraphic
    End Function

    Protected Overrides Sub SetComponentCoordinates()

        ' Without a result list nothing is recomputed, and the previous picture stays exactly as
        ' it was.
        If _Calculation.ResultList Is Nothing Then Return
        Call MyBase.SetComponentCoordinates()

        ' Clearing happens before the thorn check, so a missing _actThorn leaves an empty picture,
        ' and Reset at the end is never reached.
        _locPicture.Clear()
        If _actThorn Is Nothing Then Return

        Call detpaintRangeHight()

        Call detpaintRangeWidth()

        ' A fresh _comp2det is created on every call, while _comp1det comes from the base.
        ' _comp2det is added to the picture first.
        _comp2det = New DetailRectangle
        _locPicture.Add(_comp2det)
        _locPicture.Add(_comp1det)

        ' The reinforcement box is _comp2det's rectangle shrunk by _Comp_CCfront1 on selected
        ' sides. This outer case sets the horizontal inset: OnlyOne insets both sides,
        ' leftHandSide only the left, rightHandSide only the right, and InTheMiddle neither. The
        ' inner case on _Hight2Case sets the vertical inset, and each _isreinf flag is True
        ' exactly on the inset sides. Example: OnlyOne with isFit, corners (-150, 0) and (150,
        ' -400) and _Comp_CCfront1 40 give a box from (-110, -40) to (110, -360).
        Select Case _ThornCaseXBT1
            Case ThornBeingCases.OnlyOne
                ' This first group insets both top and bottom, so _isreinfO and _isreinfU are both
                ' True.
                Select Case _Hight2Case
                    Case CompHightCases.risesUpDownOutLit, CompHightCases.isFit, CompHightCases.risesUpAboveOutlit, CompHightCases.risesUpAboveLitAndDownLitOut
                        ' The integer passed first is different for each of the sixteen
                        ' thorn/height combinations in this block.
                        _comp2det.SetValues(0, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)

                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp2pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp2pRightDown.Y + _Comp_CCfront1
                        _isreinfO = True
                        _isreinfU = True
                        _isreinfL = True
                        _isreinfR = True

                    ' The top edge stays on the outline, so _isreinfO is False, while the bottom,
                    ' left and right edges are inset.
                    Case CompHightCases.risesUpAboveOut, CompHightCases.risesUpAboveAndDownlitOut
                        _comp2det.SetValues(2, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)

                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y
                        _ReinfRightDown.X = _Comp2pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp2pRightDown.Y + _Comp_CCfront1
                        _isreinfO = False
                        _isreinfU = True
                        _isreinfL = True
                        _isreinfR = True

                    ' Top and bottom both stay on the outline, so only the left and right sides
                    ' carry bars.
                    Case CompHightCases.risesUpAboveAndDownOut
                        _comp2det.SetValues(9, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)

                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y
                        _ReinfRightDown.X = _Comp2pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp2pRightDown.Y
                        _isreinfO = False
                        _isreinfU = False
                        _isreinfL = True
                        _isreinfR = True
                    ' The bottom edge stays on the outline and the top edge is inset.
                    Case CompHightCases.risesUpDownOut, CompHightCases.risesUpAbovelitAndDownOut
                        _comp2det.SetValues(4, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)

                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp2pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp2pRightDown.Y
                        _isreinfO = True
                        _isreinfU = False
                        _isreinfL = True
                        _isreinfR = True
                End Select

            ' The right edge of the box stays on the outline, and no right-side bars are drawn.
            Case ThornBeingCases.leftHandSide
                Select Case _Hight2Case
                    Case CompHightCases.risesUpDownOutLit, CompHightCases.isFit, CompHightCases.risesUpAboveOutlit, CompHightCases.risesUpAboveLitAndDownLitOut
                        _comp2det.SetValues(3, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp2pRightDown.X
                        _ReinfRightDown.Y = _Comp2pRightDown.Y + _Comp_CCfront1
                        _isreinfO = True
                        _isreinfU = True
                        _isreinfL = True
                        _isreinfR = False

                    Case CompHightCases.risesUpAboveOut, CompHightCases.risesUpAboveAndDownlitOut
                        _comp2det.SetValues(8, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y
                        _ReinfRightDown.X = _Comp2pRightDown.X
                        _ReinfRightDown.Y = _Comp2pRightDown.Y + _Comp_CCfront1
                        _isreinfO = False
                        _isreinfU = True
                        _isreinfL = True
                        _isreinfR = False

                    Case CompHightCases.risesUpAboveAndDownOut
                        _comp2det.SetValues(15, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y
                        _ReinfRightDown.X = _Comp2pRightDown.X
                        _ReinfRightDown.Y = _Comp2pRightDown.Y
                        _isreinfO = False
                        _isreinfU = False
                        _isreinfL = True
                        _isreinfR = False
                    Case CompHightCases.risesUpDownOut, CompHightCases.risesUpAbovelitAndDownOut
                        _comp2det.SetValues(10, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X + _Comp_CCfront1
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp2pRightDown.X
                        _ReinfRightDown.Y = _Comp2pRightDown.Y
                        _isreinfO = True
                        _isreinfU = False
                        _isreinfL = True
                        _isreinfR = False
                End Select

            ' Mirror of leftHandSide: the left edge stays on the outline and _isreinfL is False in
            ' every height group.
            Case ThornBeingCases.rightHandSide
                Select Case _Hight2Case
                    Case CompHightCases.risesUpDownOutLit, CompHightCases.isFit, CompHightCases.risesUpAboveOutlit, CompHightCases.risesUpAboveLitAndDownLitOut
                        _comp2det.SetValues(1, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp2pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp2pRightDown.Y + _Comp_CCfront1
                        _isreinfO = True
                        _isreinfU = True
                        _isreinfL = False
                        _isreinfR = True


                    Case CompHightCases.risesUpAboveOut, CompHightCases.risesUpAboveAndDownlitOut
                        _comp2det.SetValues(5, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y
                        _ReinfRightDown.X = _Comp2pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp2pRightDown.Y + _Comp_CCfront1
                        _isreinfO = False
                        _isreinfU = True
                        _isreinfL = False
                        _isreinfR = True
                    Case CompHightCases.risesUpAboveAndDownOut
                        _comp2det.SetValues(13, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y
                        _ReinfRightDown.X = _Comp2pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp2pRightDown.Y
                        _isreinfO = False
                        _isreinfU = False
                        _isreinfL = False
                        _isreinfR = True
                    Case CompHightCases.risesUpDownOut, CompHightCases.risesUpAbovelitAndDownOut
                        _comp2det.SetValues(11, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp2pRightDown.X - _Comp_CCfront1
                        _ReinfRightDown.Y = _Comp2pRightDown.Y
                        _isreinfO = True
                        _isreinfU = False
                        _isreinfL = False
                        _isreinfR = True
                End Select

            ' Neither vertical edge is inset, so _isreinfL and _isreinfR are False in all four
            ' height groups.
            Case ThornBeingCases.InTheMiddle
                Select Case _Hight2Case
                    Case CompHightCases.risesUpDownOutLit, CompHightCases.isFit, CompHightCases.risesUpAboveOutlit, CompHightCases.risesUpAboveLitAndDownLitOut
                        _comp2det.SetValues(6, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp2pRightDown.X
                        _ReinfRightDown.Y = _Comp2pRightDown.Y + _Comp_CCfront1
                        _isreinfO = True
                        _isreinfU = True
                        _isreinfL = False
                        _isreinfR = False

                    Case CompHightCases.risesUpAboveOut, CompHightCases.risesUpAboveAndDownlitOut
                        _comp2det.SetValues(14, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y
                        _ReinfRightDown.X = _Comp2pRightDown.X
                        _ReinfRightDown.Y = _Comp2pRightDown.Y + _Comp_CCfront1
                        _isreinfO = False
                        _isreinfU = True
                        _isreinfL = False
                        _isreinfR = False
                    Case CompHightCases.risesUpAboveAndDownOut
                        _comp2det.SetValues(17, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y
                        _ReinfRightDown.X = _Comp2pRightDown.X
                        _ReinfRightDown.Y = _Comp2pRightDown.Y
                        _isreinfO = False
                        _isreinfU = False
                        _isreinfL = False
                        _isreinfR = False
                    Case CompHightCases.risesUpDownOut, CompHightCases.risesUpAbovelitAndDownOut
                        _comp2det.SetValues(12, _Comp2pLeftAbove, _Comp2pRightDown, Color.SteelBlue)
                        _ReinfLeftAbove.X = _Comp2pLeftAbove.X
                        _ReinfLeftAbove.Y = _Comp2pLeftAbove.Y - _Comp_CCfront1
                        _ReinfRightDown.X = _Comp2pRightDown.X
                        _ReinfRightDown.Y = _Comp2pRightDown.Y
                        _isreinfO = True
                        _isreinfU = False
                        _isreinfL = False
                        _isreinfR = False
                End Select


        End Select

        ' _comp1det gets the same corners and arguments whatever the thorn or height case is.
        _comp1det.SetValues(17, _Comp1pLeftAbove, _Comp1pRightDown, Color.White)


        ' Must come after the case block, because it reads the four _isreinf flags and both
        ' reinforcement corners set there.
        Call paintReinfBT2()

        ' At most one of two height dimensions is drawn here, at the leftmost X of the two
        ' components. A positive _UJ_DY below 800 gives a line from 0 to -_UJ_DY, and 800 or more
        ' draws nothing. Otherwise a line from -(_hight2 + _UJ_DY) to -_hight1 is drawn, but only
        ' when that first value is below _hight1 and _hight1 is below 450. Example: _UJ_DY -50,
        ' _hight2 200 and _hight1 300 give 150 < 300, so the line runs from -150 to -300.
        If _UJ_DY > 0 Then
            If _UJ_DY < 800 Then
                _DL = New vp_Dimensional_Line(_locPicture.Viewport)
                _DL.MLFakt = _FactDimLine + 0.7
                _locPicture.Add(_DL)
                _DL.SetValue(Math.Min(_Comp1pLeftAbove.X, _Comp2pLeftAbove.X), 0, Math.Min(_Comp1pLeftAbove.X, _Comp2pLeftAbove.X), -_UJ_DY, "")
            End If
        Else
            If _hight2 + _UJ_DY < _hight1 AndAlso _hight1 < 450 Then
                _DL = New vp_Dimensional_Line(_locPicture.Viewport)
                _DL.MLFakt = _FactDimLine + 0.7
                _locPicture.Add(_DL)
                _DL.SetValue(Math.Min(_Comp1pLeftAbove.X, _Comp2pLeftAbove.X), -(_hight2 + _UJ_DY), Math.Min(_Comp1pLeftAbove.X, _Comp2pLeftAbove.X), -_hight1, "")
            End If
        End If


        ' For isFit only, a further line on the same X has length _hight2 and starts at Y =
        ' -_UJ_DY.
        If _Hight2Case = CompHightCases.isFit Then

            _DL = New vp_Dimensional_Line(_locPicture.Viewport)
            _DL.MLFakt = _FactDimLine + 0.7
            _locPicture.Add(_DL)
            _DL.SetValue(Math.Min(_Comp1pLeftAbove.X, _Comp2pLeftAbove.X), -_UJ_DY, Math.Min(_Comp1pLeftAbove.X, _Comp2pLeftAbove.X), -(_hight2 + _UJ_DY), "")

        End If

        'Dowel
        If _actThorn IsNot Nothing Then
            'Zapfen
            Dim RS As Double
            ' Y values are negated throughout, so the thorn's th_pl_Y_dir value places it at Y =
            ' -RS, with X = 0.
            RS = _actThorn.th_pl_Y_dir
            _Th_name = _actThorn.th_name

            ' _dowelData is rebuilt on every call from _UJ_Hight and the current thorn, then
            ' handed to the new ThornGraphic.
            _dowelData = New ThornData(True, _UJ_Hight, _actThorn)
            Dim zapfen As New ThornGraphic
            _locPicture.Add(zapfen)
            zapfen.SetValues(0, -RS, _dowelData)

            ' _XBase is the rightmost X of the two components, so these isFit dimensions sit on
            ' the right, while the earlier ones sit at the leftmost X.
            _XBase = Math.Max(_Comp1pRightDown.X, _Comp2pRightDown.X)
            If _Hight2Case = CompHightCases.isFit Then

                ' Together, the two lines split the _hight2 span at the thorn's Y: one runs from
                ' -(_hight2 + _UJ_DY) to -RS, the other from -RS to -_UJ_DY. Example: _UJ_DY 0,
                ' _hight2 400 and RS 150 give segments of 250 and 150.
                _DL = New vp_Dimensional_Line(_locPicture.Viewport)
                _DL.MLFakt = _FactDimLine + 0.7
                _locPicture.Add(_DL)
                _DL.SetValue(_XBase, -(_hight2 + _UJ_DY), _XBase, -RS, "")


                _DL = New vp_Dimensional_Line(_locPicture.Viewport)
                _DL.MLFakt = _FactDimLine + 0.7
                _locPicture.Add(_DL)
                _DL.SetValue(_XBase, -_actThorn.th_pl_Y_dir, _XBase, -_UJ_DY, "")

            End If
        End If

        ' Runs only after every shape has been added; the early returns above skip it.
        _locPicture.Reset()

    End Sub

    ''' <summary>
    ''' Draws the second component's reinforcement using the corners and flags left by
    ''' SetComponentCoordinates. normal and withoutAsx2 differ only in the stirrup filter: the box
    ''' edges, or ±_b_max_Bt2 around X = 0. withoutAsx2StirrupAsy ignores the four _isreinf flags.
    ''' Any other value of _ReinfCase_Bt2 draws nothing.
    ''' </summary>
    Private Sub paintReinfBT2()
        Select Case _ReinfCase_Bt2
            Case ReinfCases.normal
                'Bt2 reinforcement
                If _isreinfO Then
                    paintBarsO(5, _BarList2, _ReinfLeftAbove, _ReinfRightDown)
                End If
                If _isreinfU Then
                    paintBarsU(6, _BarList2, _ReinfLeftAbove, _ReinfRightDown)
                End If
                paintStirrups(_StirrupList2, _ReinfLeftAbove, _ReinfRightDown)

            Case ReinfCases.withoutAsx2
                'Bt2 reinforcement
                If _isreinfO Then
                    paintBarsO(5, _BarList2, _ReinfLeftAbove, _ReinfRightDown)
                End If
                If _isreinfU Then
                    paintBarsU(6, _BarList2, _ReinfLeftAbove, _ReinfRightDown)

                End If
                paintStirrupsWithoutAsx2(_StirrupList2, _ReinfLeftAbove, _ReinfRightDown)

            Case ReinfCases.withoutAsx2StirrupAsy
                ' Draws one outline around the whole box, taken from _BarList2 and labelled Asy,
                ' then hands the stirrups to paintStirrupsWithoutAsx2StirrupASY.
                paintStirrups(False, _ReinfLeftAbove, _ReinfRightDown)
                paintStirrupsWithoutAsx2StirrupASY(4, _StirrupList2, _ReinfLeftAbove, _ReinfRightDown)

        End Select
    End Sub

    ''' <summary>
    ''' Draws one filled rectangle covering the reinforcement box, plus a single position label. is1
    ''' selects either _stirrDat1 and _BarList1 with the label Asx, or _stirrDat2 and _BarList2 with
    ''' Asy. The chosen bar list must hold at least one element, because its first diameter is read.
    ''' Example: corners (-110, -40) and (110, -360) give a lower-left point (-110, -360), w 220 and
    ''' h 320.
    ''' </summary>
    Private Sub paintStirrups(is1 As Boolean, ReinfLeftAbove1 As vp_Point, ReinfRightDown1 As vp_Point)

        Dim LeftUpper As New vp_Point
        Dim orderAnchor As Integer = _locPicture.ZOrder(_comp2det)
        Dim w As Single
        Dim h As Single

        Dim aprSteps As New List(Of vp_Point)

        'RippBreite
        If is1 Then
            ' The stirrup data takes the first bar's diameter before it is passed to SetValue, so
            ' the outline is drawn with the current bar size.
            _stirrDat1.Diameter(Linear.mm) = _BarList1(0).Diameter(Linear.mm)
        Else
            _stirrDat2.Diameter(Linear.mm) = _BarList2(0).Diameter(Linear.mm)
        End If
        ' The origin is the left X combined with the lower Y. h stays positive as long as
        ' LeftAbove.Y is greater than RightDown.Y.
        LeftUpper.X = ReinfLeftAbove1.X
        LeftUpper.Y = ReinfRightDown1.Y
        w = ReinfRightDown1.X - ReinfLeftAbove1.X
        h = ReinfLeftAbove1.Y - ReinfRightDown1.Y

        _stirrupGraph = New ReinfGraphic
        _locPicture.Add(_stirrupGraph)
        If is1 Then
            _stirrupGraph.SetValue(LeftUpper, w, h, _stirrDat1)
        Else
            _stirrupGraph.SetValue(LeftUpper, w, h, _stirrDat2)
        End If

        _stirrupGraph.FillColor = Color.WhiteSmoke


        Dim ps As ReinfPositionText
        ps = New ReinfPositionText
        _locPicture.Add(ps)

        aprSteps = New List(Of vp_Point)

        _stirrupGraph.PosAnchorPoint.XDraw = 1
        aprSteps.Add(_stirrupGraph.PosAnchorPoint1.Clone)
        ' The count shown in the label is the length of the whole bar list.
        If is1 Then
            ps.SetValue(_locPicture.Viewport, aprSteps, 5,
                                _BarList1(0).Diameter(Linear.mm), _BarList1.Count.ToString, "Asx")
        Else
            ps.SetValue(_locPicture.Viewport, aprSteps, 5,
                                _BarList2(0).Diameter(Linear.mm), _BarList2.Count.ToString, "Asy")
        End If


    End Sub

    ''' <summary>
    ''' Draws each stirrup as a narrow rectangle, AxleBase ± Diameter/2 wide and as tall as the box,
    ''' keeping only stirrups that lie strictly inside the box's X range. Example: box X from -110
    ''' to 110 and diameter 12: AxleBase 100 spans 94..106 and is drawn, while AxleBase 105 spans
    ''' 99..111 and is skipped. A Nothing or empty list draws nothing and adds no label.
    ''' </summary>
    Private Sub paintStirrups(StirrupList As StirrupList, LeftAbove As vp_Point, rightDown As vp_Point)
        If StirrupList Is Nothing OrElse StirrupList.Count < 1 Then Exit Sub

        Dim Bar As vp_Rectangle
        Dim LeftUpper As New vp_Point
        Dim RightLower As New vp_Point
        ' D is half the first stirrup's diameter. The label later receives 2 * D, which is that
        ' first diameter, even if later entries differ.
        Dim D As Single = StirrupList(0).Diameter(Linear.mm) / 2

        'RippBreite
        LeftUpper.Y = rightDown.Y
        RightLower.Y = LeftAbove.Y
        RightLower.XDraw = -3
        RightLower.YDraw = -3
        Dim ps As ReinfPositionText
        Dim aprSteps As New List(Of vp_Point)

        For i As Integer = 0 To StirrupList.Count - 1
            LeftUpper.X = StirrupList(i).AxleBase(Linear.mm) - StirrupList(i).Diameter(Linear.mm) / 2
            RightLower.X = StirrupList(i).AxleBase(Linear.mm) + StirrupList(i).Diameter(Linear.mm) / 2

            If LeftAbove.X < LeftUpper.X AndAlso rightDown.X > RightLower.X Then
                Bar = New vp_Rectangle
                _locPicture.Add(Bar)
                Bar.SetValue(LeftUpper.X, LeftUpper.Y, RightLower.X, RightLower.Y)
                Bar.LineColor = Color.Black
                Bar.FillColor = Color.WhiteSmoke
                ' RightLower is overwritten on every pass, so a clone is stored to keep one anchor
                ' per drawn stirrup.
                aprSteps.Add(RightLower.Clone)

            End If
        Next

        ' The label is added even when no stirrup passed the filter. Its count is the length of
        ' the whole list, not the number of stirrups drawn.
        ps = New ReinfPositionText
        _locPicture.Add(ps)
        ps.PositionDrawingKind = ReinfPositionText.PosDrawingKind.DimensionLineRevX

        ps.SetValue(_locPicture.Viewport, aprSteps, 4,
                            2 * D, StirrupList.Count.ToString, "Asx")
    End Sub

    ''' <summary>
    ''' Same as paintStirrups, but a stirrup is kept when it lies within ±_b_max_Bt2 of X = 0
    ''' instead of within the box edges. A Nothing or empty list draws nothing and adds no
    ''' label.
    ''' </summary>
    Private Sub paintStirrupsWithoutAsx2(StirrupList As StirrupList, LeftAbove As vp_Point, rightDown As vp_Point)
        If StirrupList Is Nothing OrElse StirrupList.Count < 1 Then Exit Sub
        Dim Bar As vp_Rectangle
        Dim LeftUpper As New vp_Point
        Dim RightLower As New vp_Point
        Dim D As Single = StirrupList(0).Diameter(Linear.mm) / 2

        'RippBreite
        LeftUpper.Y = rightDown.Y
        RightLower.Y = LeftAbove.Y
        RightLower.XDraw = -3
        RightLower.YDraw = -3
        Dim ps As ReinfPositionText
        Dim aprSteps As New List(Of vp_Point)

        For i As Integer = 0 To StirrupList.Count - 1
            LeftUpper.X = StirrupList(i).AxleBase(Linear.mm) - StirrupList(i).Diameter(Linear.mm) / 2
            RightLower.X = StirrupList(i).AxleBase(Linear.mm) + StirrupList(i).Diameter(Linear.mm) / 2
            ' Example: _b_max_Bt2 150 and diameter 12: AxleBase 140 spans 134..146 and is kept,
            ' while AxleBase 145 spans 139..151 and is skipped, whatever the box corners are.
            If -_b_max_Bt2 < LeftUpper.X AndAlso _b_max_Bt2 > RightLower.X Then
                Bar = New vp_Rectangle
                _locPicture.Add(Bar)
                Bar.SetValue(LeftUpper.X, LeftUpper.Y, RightLower.X, RightLower.Y)
                Bar.LineColor = Color.Black
                Bar.FillColor = Color.WhiteSmoke
                aprSteps.Add(RightLower.Clone)
            End If
        Next

        ' As in paintStirrups, the label uses the full list count and the first stirrup's
        ' diameter, and it is added even when nothing was drawn.
        ps = New ReinfPositionText
        _locPicture.Add(ps)
        ps.PositionDrawingKind = ReinfPositionText.PosDrawingKind.DimensionLineRevX

        ps.SetValue(_locPicture.Viewport, aprSteps, 4,
                            2 * D, StirrupList.Count.ToString, "Asx")


    End Sub
End Class
