' Prepares and draws a reinforcement detail around one selected thorn lying between two
' components. SetComponentCoordinates reads the concrete covers and picks the thorn from the
' current calculation list according to _ThornselectionCase. It then sorts the thorn's position
' and each component's width, height and length into enum cases, and fills design-code values
' through refreshResultvaluesDIN or refreshResultvaluesPL. The detpaintRange methods turn those
' cases into the corner points _Comp1p* and _Comp2p*, and the paint methods add rectangles,
' stirrup graphics and position texts to _locPicture from those corners and the bar and stirrup
' lists. Those methods read _actThorn and the lists that SetComponentCoordinates assigns, so it
' has to run to its end first.
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia
Imports SellaVia.ViewGraphic
Imports SellaVia.Common
Imports SellaVia.Measurement
''' <summary>
''' Must be inherited; it holds the shared state computed by SetComponentCoordinates and the drawing
''' helpers that derived graphics combine into one picture.
''' </summary>
Public MustInherit Class DetailReinfBase
    Inherits GraphicBase

#Region "Felder benötigt für die Überprüfung der Lage der Komponente in x und z Richtung für den Bezug zum Dorn (welch eine zufällige Lage sie hat)"
    'Eigenschaften benötigt um die Position der Komponente relativ zum Dorn festzulegen
    Protected _Pos As BELNONIAPosition
    'Die fehlenden Koordinaten müssen einmal festgelegt werden
    Protected _Comp_CCfront1 As Double
    ''' <summary>
    ''' Both front covers are read in mm at the start of every SetComponentCoordinates run; they
    ''' feed the left/right tolerance ranges, the c_nom values and the bar offsets in the ASY paint
    ''' routines and the mat routine.
    ''' </summary>
    Protected _Comp_CCfront2 As Double
    'welchen Wert da der ConcreteCoveringTolarance mindestens hat muss noch definiert werden 
    Protected _Comp_CCAbove1 As Double
    ''' <summary>
    ''' The above covers are only used to build _RangeOfToleranceAbove1 and 2, which set the inner
    ''' thresholds of the height classification.
    ''' </summary>
    Protected _Comp_CCAbove2 As Double
    Protected _Comp_CCDown1 As Double
    ''' <summary>
    ''' The down covers are only used to build _RangeOfToleranceDown1 and 2.
    ''' </summary>
    Protected _Comp_CCDown2 As Double
    ''' <summary>
    ''' RangeOfToleranceleft1 stellt den Min. Platzbedarf für die geometrischen Komponenten Stabdurchmessen+Bügeldurchmesser+ConcerteCoverOrTolerange
    ''' da die höchsten Werte auf der Linken Seite liegen wird dieser Wert immer in Linken höhe gemeesen.
    ''' Je nachdem ob es sich um die oberen oder unteren Längsstube handelt.
    ''' </summary>

    ''' <summary>
    ''' Kann als min platzbedarf in x Richtung benutzt werden wenn zb der Bezug ThornL ist kann der Wert von der Stelle benuzt werden 
    ''' um den Dorn bezug festzuhalten
    ''' </summary>
    Protected _RangeOfToleranceleft1 As Double
    ''' <summary>
    ''' Each range is cover plus the first stirrup diameter plus the first bar diameter of the same
    ''' component, e.g. cover 30, stirrup 10, bar 16 gives 56 mm; the 500 mm thresholds in the width
    ''' and length classification are widened by this amount.
    ''' </summary>
    Protected _RangeOfToleranceright2 As Double
    ''' <summary>
    ''' sin 
    ''' maß wo die Ecke der Komponente ist + min platz der nötigt benötigt ab der Kante bis bei ein neuach außen gezogener Dorn
    ''' von der kannte entfernt ist dieser bezug herzustellen
    ''' 
    ''' </summary>
    Protected _RangeOfToleranceAbove1 As Double
    ''' <summary>
    ''' Built like the left/right ranges but with the upper cover; used as extra margin above the
    ''' thorn window ThornHight - 300 when classifying component 2.
    ''' </summary>
    Protected _RangeOfToleranceAbove2 As Double
    ''' <summary>
    '''  da sich die untereb Ecken bei zb. Plattenunterseite liegen ist das pp y werte negativ
    ''' außer wegbiegungen nach innen
    '''
    ''' </summary>
    Protected _RangeOfToleranceDown1 As Double
    ''' <summary>
    ''' Built with the lower cover; used as extra margin below the thorn window (600 for component
    ''' 1, ThornHight + 300 for component 2).
    ''' </summary>
    Protected _RangeOfToleranceDown2 As Double
#End Region


    ''' <summary>
    ''' Chosen per component from its ConstrUnitKind in refreshResultvaluesDIN or
    ''' refreshResultvaluesPL; stays unchanged when the design code matches neither branch.
    ''' </summary>
    Protected _ReinfCase_Bt1 As ReinfCases
    Protected _ReinfCase_Bt2 As ReinfCases

    ''' <summary>
    ''' Holds only the most recently created rectangle; each paint routine adds a fresh instance to
    ''' _locPicture before setting its values, so earlier rectangles remain in the picture.
    ''' </summary>
    Protected _ReinfBar As vp_Rectangle
    ''' <summary>
    ''' These initial instances are replaced by the thorn's CompValues lists in
    ''' SetComponentCoordinates; the paint methods read element 0 of them, so they must hold entries
    ''' before painting.
    ''' </summary>
    Protected _StirrupList1 As New StirrupList
    Protected _BarList1 As New BarList
    Protected _StirrupList2 As New StirrupList
    Protected _BarList2 As New BarList

    ''' <summary>
    ''' Refers to the last stirrup graphic created by paintStirrups, paintStirrupsAsxStirrup or
    ''' paintStirrupsAsyStirrup; its anchor point is cloned for the position text.
    ''' </summary>
    Protected _stirrupGraph As ReinfGraphic
    ''' <summary>
    ''' Shared stirrup data whose diameter is overwritten immediately before each stirrup drawing,
    ''' so its value depends on which paint routine ran last.
    ''' </summary>
    Protected _stirrDat1 As New Stirrup
    Protected _stirrDat2 As New Stirrup

    ''' <summary>
    ''' Reset to Nothing at the start of SetComponentCoordinates and assigned only after the result
    ''' list and calc list guards pass; all range and paint methods dereference it.
    ''' </summary>
    Protected _actThorn As ICalculationObject

#Region "In welcher Lage ist der aktuelle Dorn?"
    'In was für einer baulichen lage befindet sich der Dorn X-LibrarySingleton.InvariantInstance
    Protected _ThornCaseXBT1 As ThornBeingCases
    Protected _ThornCaseXBT2 As ThornBeingCases
    ''' <summary>
    ''' _ThornCaseY is only ever set to OnlyOne, and only when _actCalcListList holds exactly one
    ''' entry; otherwise it keeps whatever value it had.
    ''' </summary>
    Protected _ThornCaseY As ThornBeingCases
#End Region

#Region "Lage der Komponente relativ zum Dorn in seitlich der X- Achse  Beeinflusst ist_passtIns_BildWidth1und2 "
    ''' <summary>
    ''' Set from _width1 and _width2 against 500 and 500 plus the left or right tolerance range.
    ''' </summary>
    Protected _is1Small As CompWidthCases
    Protected _is2Small As CompWidthCases
#End Region

#Region "Lage der Komponente relativ zum Dorn in höhe  ist immer abhängig vom Dorn(er muss sich immer reindrehen) "
    ''' <summary>
    ''' Component 1 is tested against fixed 600 and 750 marks, component 2 against a window of 300
    ''' mm above and below the thorn height.
    ''' </summary>
    Protected _Hight1Case As CompHightCases
    Protected _Hight2Case As CompHightCases

    ''' <summary>
    ''' These reuse CompHightCases for the X direction: the Above part describes the distance left
    ''' of the thorn and the Down part the distance to its right.
    ''' </summary>
    Protected _length1Case As CompHightCases
    Protected _length2Case As CompHightCases
#End Region

    ''' <summary>
    ''' Both values are copied from component 2's iw_l and iw_r and then serve as the X extent for
    ''' both components when their thorn case is InTheMiddle or at the open side of an edge case.
    ''' </summary>
    Protected _inf_lengthLeft As Double
    Protected _inf_lengthRight As Double
    ''' <summary>
    ''' Influence depths of both components, copied from their CompValues on each full run.
    ''' </summary>
    Protected _inf_Depht1 As Double
    Protected _inf_Depht2 As Double

    ''' <summary>
    ''' Front cover plus 1.5 times comp_d_m in mm, e.g. cover 30 and comp_d_m 200 give 30 + 300 =
    ''' 330 mm.
    ''' </summary>
    Protected _c_nomPlus1_5DM_Bt1 As Double
    ''' <summary>
    ''' b_max in mm from the design-code result values; _b_max_Bt2 limits which stirrups
    ''' paintStirrupsWithoutAsx2StirrupASY draws, to the band from -b_max to +b_max.
    ''' </summary>
    Protected _b_max_Bt1 As Double
    Protected _b_max_Bt2 As Double
    Protected _c_nomPlus1_5DM_Bt2 As Double

    ''' <summary>
    ''' _comp1det is passed to _locPicture.ZOrder before every stirrup graphic is added.
    ''' </summary>
    Protected _comp1det As New DetailRectangle
    Protected _comp2det As New DetailRectangle


    Protected _ReinfLeftAbove As New vp_Point
    Protected _ReinfRightDown As New vp_Point
    ''' <summary>
    ''' Cleared and refilled with four stirrups on each run that passes the guards.
    ''' </summary>
    Protected _ReinfAgExpansion As New StirrupList


    ''' <summary>
    ''' Corner points of the painted component areas; Y grows upward, so positions below the zero
    ''' line are negative, and X is set by detpaintRangeDepth or detpaintRangeWidth, whichever runs
    ''' later.
    ''' </summary>
    Protected _Comp1pRightDown As New vp_Point
    Protected _Comp1pLeftAbove As New vp_Point

    Protected _Comp2pLeftAbove As New vp_Point
    Protected _Comp2pRightDown As New vp_Point


    Protected _DL As vp_Dimensional_Line
    Protected _PosText As ReinfPositionText
    Protected _AnchorPointList As New List(Of vp_Point)
    Protected _Th_name As String

#Region "Constructors"
    ''' <summary>
    ''' Both constructors call CreateGraphic right after the base constructor, before any field of a
    ''' derived class beyond its initializers has been set.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        CreateGraphic()
    End Sub

    ''' <summary>
    ''' Passes the thorn selection case to the base; SetComponentCoordinates later branches on
    ''' _ThornselectionCase to choose which thorn index to draw.
    ''' </summary>
    Public Sub New(ThornselectionCase As ThornselectionCases)
        MyBase.New(ThornselectionCase)
        CreateGraphic()
    End Sub
#End Region
    Protected _XBase As Double = 0
    ''' <summary>
    ''' Declared as Object and filled from each component's d_m.
    ''' </summary>
    Protected _Copmp1_d, _Copmp2_d As Object
    ''' <summary>
    ''' Bestimmt die Varaiblen die Benötigt werden um die relation der Bauteile zueianderzu definieren
    ''' </summary>
    ''' funkjtion um richtig auf andere bauteile einzugehen
    ''' <remarks></remarks>
    Protected Overrides Sub SetComponentCoordinates()
        ' The base call runs first; _locPosition, the component widths and heights, the _UJ values
        ' and _actCalcList are read here but not assigned in this method.
        MyBase.SetComponentCoordinates()
        ' Clearing the thorn first means an early exit below leaves no thorn from an earlier run
        ' in place.
        _actThorn = Nothing
        'Nur die Distanzen (Senkrechtbypass Komponente) sind noch wichtig für die Dickenaufteilung, der Rest der Bauteilverteilung 1und 2 ist schon von den 
        _Comp_CCfront1 = _locPosition.Geometry.Component1.ConcreteCovering(Linear.mm)
        _Comp_CCfront2 = _locPosition.Geometry.Component2.ConcreteCovering(Linear.mm)

        _Comp_CCAbove1 = _locPosition.Geometry.Component1.ConcreteCoveringUp(Linear.mm)
        _Comp_CCAbove2 = _locPosition.Geometry.Component2.ConcreteCoveringUp(Linear.mm)

        _Comp_CCDown1 = _locPosition.Geometry.Component1.ConcreteCoveringDown(Linear.mm)
        _Comp_CCDown2 = _locPosition.Geometry.Component2.ConcreteCoveringDown(Linear.mm)


        ' Each guard ends the run quietly; fields not yet reached keep their values from the
        ' previous run.
        If _Calculation.ResultList Is Nothing Then Exit Sub
        ' selectedIndex must be a valid index into ResultList and selectedThorn a valid index into
        ' CalcList before any thorn is fetched.
        If _Calculation.ResultList.Count <= _Calculation.selectedIndex Then Exit Sub 'to avoid array_index_out_of_range
        If _actCalcList Is Nothing Then Exit Sub
        If _actCalcList.CalcList.Count <= _Calculation.selectedThorn Then Exit Sub
        ' Cleared only after the guards pass, so the four stirrups added further down are not
        ' appended twice over repeated runs.
        _ReinfAgExpansion.Clear()
        ' The selected thorn is the default; each Select branch may replace it, and a selection
        ' case matched by no branch keeps it with the previous thorn cases.
        _actThorn = _actCalcList.CalcList(_Calculation.selectedThorn)
        ' Every branch classifies the chosen index the same way: one thorn gives OnlyOne, index 0
        ' gives leftHandSide, the last index gives rightHandSide, any other index gives
        ' InTheMiddle; e.g. with four thorns index 3 is rightHandSide and index 1 InTheMiddle. BT1
        ' and BT2 always receive the same case here.
        Select Case _ThornselectionCase
            Case ThornselectionCases.selectedThorn
                _actThorn = _actCalcList.CalcList(_Calculation.selectedThorn)
                ' Count - 1 = 0 means the list holds exactly one thorn.
                If _actCalcList.CalcList.Count - 1 = 0 Then
                    _ThornCaseXBT1 = ThornBeingCases.OnlyOne
                    _ThornCaseXBT2 = ThornBeingCases.OnlyOne
                ElseIf _Calculation.selectedThorn = 0 Then
                    _ThornCaseXBT1 = ThornBeingCases.leftHandSide
                    _ThornCaseXBT2 = ThornBeingCases.leftHandSide
                ElseIf _Calculation.selectedThorn = _actCalcList.CalcList.Count - 1 Then
                    _ThornCaseXBT1 = ThornBeingCases.rightHandSide
                    _ThornCaseXBT2 = ThornBeingCases.rightHandSide
                Else
                    _ThornCaseXBT1 = ThornBeingCases.InTheMiddle
                    _ThornCaseXBT2 = ThornBeingCases.InTheMiddle
                End If
                ' Only the single-list case is recognised for Y; with several calc lists
                ' _ThornCaseY stays unchanged.
                If _actCalcListList.Count - 1 = 0 Then
                    _ThornCaseY = ThornBeingCases.OnlyOne
                End If
            ' Same classification, but keyed on the index of the most reinforced thorn of
            ' component 1; the index is used in CalcList without a range check.
            Case ThornselectionCases.mostReinfThorn_Bt1
                _actThorn = _actCalcList.CalcList(_Calculation.mostReinforcedThorn_Bt1)
                If _actCalcList.CalcList.Count - 1 = 0 Then
                    _ThornCaseXBT1 = ThornBeingCases.OnlyOne
                    _ThornCaseXBT2 = ThornBeingCases.OnlyOne
                ElseIf _Calculation.mostReinforcedThorn_Bt1 = 0 Then
                    _ThornCaseXBT1 = ThornBeingCases.leftHandSide
                    _ThornCaseXBT2 = ThornBeingCases.leftHandSide
                ElseIf _Calculation.mostReinforcedThorn_Bt1 = _actCalcList.CalcList.Count - 1 Then
                    _ThornCaseXBT1 = ThornBeingCases.rightHandSide
                    _ThornCaseXBT2 = ThornBeingCases.rightHandSide
                Else
                    _ThornCaseXBT1 = ThornBeingCases.InTheMiddle
                    _ThornCaseXBT2 = ThornBeingCases.InTheMiddle
                End If
                If _actCalcListList.Count - 1 = 0 Then
                    _ThornCaseY = ThornBeingCases.OnlyOne
                End If

            ' Same classification keyed on the most reinforced thorn of component 2.
            Case ThornselectionCases.mostReinfThorn_Bt2
                _actThorn = _actCalcList.CalcList(_Calculation.mostReinforcedThorn_Bt2)
                If _actCalcList.CalcList.Count - 1 = 0 Then
                    _ThornCaseXBT1 = ThornBeingCases.OnlyOne
                    _ThornCaseXBT2 = ThornBeingCases.OnlyOne
                ElseIf _Calculation.mostReinforcedThorn_Bt2 = 0 Then
                    _ThornCaseXBT1 = ThornBeingCases.leftHandSide
                    _ThornCaseXBT2 = ThornBeingCases.leftHandSide
                ElseIf _Calculation.mostReinforcedThorn_Bt2 = _actCalcList.CalcList.Count - 1 Then
                    _ThornCaseXBT1 = ThornBeingCases.rightHandSide
                    _ThornCaseXBT2 = ThornBeingCases.rightHandSide
                Else
                    _ThornCaseXBT1 = ThornBeingCases.InTheMiddle
                    _ThornCaseXBT2 = ThornBeingCases.InTheMiddle
                End If
                If _actCalcListList.Count - 1 = 0 Then
                    _ThornCaseY = ThornBeingCases.OnlyOne
                End If
            ' Same classification keyed on the thorn with the highest load degree.
            Case ThornselectionCases.ThornWithHighestLoadDegree
                _actThorn = _actCalcList.CalcList(_Calculation.ThornWihtHighestLoadDegree)
                If _actCalcList.CalcList.Count - 1 = 0 Then
                    _ThornCaseXBT1 = ThornBeingCases.OnlyOne
                    _ThornCaseXBT2 = ThornBeingCases.OnlyOne
                ElseIf _Calculation.ThornWihtHighestLoadDegree = 0 Then
                    _ThornCaseXBT1 = ThornBeingCases.leftHandSide
                    _ThornCaseXBT2 = ThornBeingCases.leftHandSide
                ElseIf _Calculation.ThornWihtHighestLoadDegree = _actCalcList.CalcList.Count - 1 Then
                    _ThornCaseXBT1 = ThornBeingCases.rightHandSide
                    _ThornCaseXBT2 = ThornBeingCases.rightHandSide
                Else
                    _ThornCaseXBT1 = ThornBeingCases.InTheMiddle
                    _ThornCaseXBT2 = ThornBeingCases.InTheMiddle
                End If
                If _actCalcListList.Count - 1 = 0 Then
                    _ThornCaseY = ThornBeingCases.OnlyOne
                End If
            ' Same classification keyed on the thorn with the highest load.
            Case ThornselectionCases.ThornWithHighestLoad
                _actThorn = _actCalcList.CalcList(_Calculation.ThornWihtHighestLoad)
                If _actCalcList.CalcList.Count - 1 = 0 Then
                    _ThornCaseXBT1 = ThornBeingCases.OnlyOne
                    _ThornCaseXBT2 = ThornBeingCases.OnlyOne
                ElseIf _Calculation.ThornWihtHighestLoad = 0 Then
                    _ThornCaseXBT1 = ThornBeingCases.leftHandSide
                    _ThornCaseXBT2 = ThornBeingCases.leftHandSide
                ElseIf _Calculation.ThornWihtHighestLoad = _actCalcList.CalcList.Count - 1 Then
                    _ThornCaseXBT1 = ThornBeingCases.rightHandSide
                    _ThornCaseXBT2 = ThornBeingCases.rightHandSide
                Else
                    _ThornCaseXBT1 = ThornBeingCases.InTheMiddle
                    _ThornCaseXBT2 = ThornBeingCases.InTheMiddle
                End If
                If _actCalcListList.Count - 1 = 0 Then
                    _ThornCaseY = ThornBeingCases.OnlyOne
                End If
        End Select
        ' The thorn's Y position serves as the centre of the 600 mm window (±300) used to classify
        ' component 2's height.
        Dim ThornHight As Double
        ThornHight = _actThorn.th_pl_Y_dir

        '---
        'initialize BarList
        '---
        _BarList1 = _actThorn.CompValues1.barList
        If _BarList1 Is Nothing Then Exit Sub
        If _BarList1.Count < 1 Then Exit Sub

        '---
        'initialize BarList
        '---
        _BarList2 = _actThorn.CompValues2.barList
        If _BarList2 Is Nothing Then Exit Sub
        If _BarList2.Count < 1 Then Exit Sub

        '---
        'initialize StirrupList
        '---
        _StirrupList1 = _actThorn.CompValues1.stirrupList
        If _StirrupList1 Is Nothing Then Exit Sub
        If _StirrupList1.Count < 1 Then Exit Sub

        _StirrupList2 = _actThorn.CompValues2.stirrupList
        If _StirrupList2 Is Nothing Then Exit Sub
        If _StirrupList2.Count < 1 Then Exit Sub

        ' Both d_m values are stored without conversion.
        _Copmp1_d = _actThorn.CompValues1.d_m
        _Copmp2_d = _actThorn.CompValues2.d_m

        ' Four reference stirrups with the diameter of component 1's first stirrup, placed
        ' symmetrically around zero: with Th_H_all 200 the axle bases are 100, -100, 150 and -150.
        Dim abc As New Stirrup
        abc.Diameter(Linear.mm) = _actThorn.CompValues1.stirrupList(0).Diameter(Linear.mm)
        abc.AxleBase(Linear.mm) = _dowelData.Th_H_all / 2.0#
        _ReinfAgExpansion.Add(abc)

        abc = New Stirrup
        abc.Diameter(Linear.mm) = _actThorn.CompValues1.stirrupList(0).Diameter(Linear.mm)
        abc.AxleBase(Linear.mm) = -(_dowelData.Th_H_all / 2.0#)
        _ReinfAgExpansion.Add(abc)

        abc = New Stirrup
        abc.Diameter(Linear.mm) = _actThorn.CompValues1.stirrupList(0).Diameter(Linear.mm)
        abc.AxleBase(Linear.mm) = _dowelData.Th_H_all / 2.0# + 50.0#
        _ReinfAgExpansion.Add(abc)

        abc = New Stirrup
        abc.Diameter(Linear.mm) = _actThorn.CompValues1.stirrupList(0).Diameter(Linear.mm)
        abc.AxleBase(Linear.mm) = -(_dowelData.Th_H_all / 2.0#) - 50.0#
        _ReinfAgExpansion.Add(abc)


        ' All six ranges reuse element 0 of the lists checked above, so the first bar and first
        ' stirrup stand for the whole component.
        _RangeOfToleranceleft1 = _Comp_CCfront1 + _StirrupList1(0).Diameter(Linear.mm) + _BarList1(0).Diameter(Linear.mm)

        _RangeOfToleranceright2 = _Comp_CCfront2 + _StirrupList2(0).Diameter(Linear.mm) + _BarList2(0).Diameter(Linear.mm)

        _RangeOfToleranceAbove1 = _Comp_CCAbove1 + _StirrupList1(0).Diameter(Linear.mm) + _BarList1(0).Diameter(Linear.mm)

        _RangeOfToleranceAbove2 = _Comp_CCAbove2 + _StirrupList2(0).Diameter(Linear.mm) + _BarList2(0).Diameter(Linear.mm)

        _RangeOfToleranceDown1 = _Comp_CCDown1 + _StirrupList1(0).Diameter(Linear.mm) + _BarList1(0).Diameter(Linear.mm)

        _RangeOfToleranceDown2 = _Comp_CCDown2 + _StirrupList2(0).Diameter(Linear.mm) + _BarList2(0).Diameter(Linear.mm)

        '#Sind die Komponenten Breiter als 300 Plus Der Platzbedarf aber kleienr als 2 stirrups weil etwas Bewehrung ist noch nötig dann schritt 2 li und rh
        '# ist alles kleiener dann aufs bild bringen in XY richtung

        If _width1 >= 500 + _RangeOfToleranceleft1 Then _is1Small = CompWidthCases.risesOut Else If _width1 > 500 Then _is1Small = CompWidthCases.risesOutLit Else _is1Small = CompWidthCases.isFit

        ' Component 2 is risesOut at 500 plus its range or more, risesOutLit from 500, isFit
        ' below; with range 56 a width of 600 is risesOut, 520 risesOutLit, 400 isFit. Component
        ' 1's line above uses > 500 for the middle case, so exactly 500 is isFit there but
        ' risesOutLit here.
        If _width2 >= 500 + _RangeOfToleranceright2 Then _is2Small = CompWidthCases.risesOut Else If _width2 >= 500 Then _is2Small = CompWidthCases.risesOutLit Else _is2Small = CompWidthCases.isFit
        '---------
        'Falls nicht alles passt dann muss gesagt, weden wo die Komponente anfängt und aufhört in H richtung
        '----### zu den Fällen ruunter ist die Breite bezug zum Dornausruck finden :
        '  #sind beide Max Überdeckungen größer als RangeOfTolerance  aufhören muss gleich mitte + 300 +  RangeOfTolerance
        '
        ' ist eine der Komponenten  größer aber die andere passt überiegenden vom Punkt des pointLeftAbove+ RangeOfTolerance bis 50 darüber
        ' wenns das die Untere ist ist es symetrisch

        If _hight1 < 600 And _UJpRightDown.Y < 600 Then
            ' Component 1 fits only when both its height and _UJpRightDown.Y stay below 600.
            _Hight1Case = CompHightCases.isFit
        ElseIf _UJpRightDown.Y < 600 Then
            ' Only the height reaches 600 here; with RangeOfToleranceDown1 60 a height of 700 (≥
            ' 660) is risesUpDownOut and 630 is risesUpDownOutLit.
            If _hight1 >= 600 + _RangeOfToleranceDown1 Then
                _Hight1Case = CompHightCases.risesUpDownOut
            ElseIf _hight1 < 600 + _RangeOfToleranceDown1 Then
                _Hight1Case = CompHightCases.risesUpDownOutLit
            End If

        ElseIf _hight1 > 750 And _UJpRightDown.Y > _hight1 - 750 Then
            ' Taken when the height exceeds 750 and _UJpRightDown.Y lies more than 750 above the
            ' height, e.g. height 1000 and Y 800 (800 > 250).
            _Hight1Case = CompHightCases.risesUpAboveAndDownOut
        Else
            ' Everything else, including _UJpRightDown.Y of 600 or more in a height of 750 or
            ' less, counts as rising out above.
            _Hight1Case = CompHightCases.risesUpAboveOut

        End If

        '#5 Komponente Breiter als 600
        '### zu den 4 Fällen darunter der Bezug wird immr der nächstgelegene Bügel der die Dornkoordinate hat dh.>=>300 und <=300
        'ist der obere <300 muss er untere >300 +dem Dorn sein bzw. ist oberer >300 muss er unterer <300 dem untern bügel seind dh aber das irgendeine kombination aus oberem und unterem bügel glech dem dornbezug entstehen muss.Und dann darüber nachzudenken bei übergroßen bauteilen die größenbeschränkung von 1,5dm zu verwenden da die bügel in abhängigkeit des dornes sein müssen.
        ' ist unter<300 muss oben >300 mehr als RangeOfTolerance sein und andersrum und der andere muss wieder kleiner sein aber muss knappt dem dorn drüber hinausragen also PC_Down -300 außer beiden fällen ist der obere bei PC_Down -300 und der untree bei PC_Down+300
        ' Ist oben <300 muss der untere größer als untere +300+RangeofTolerance sein und ausrundet ist muss oben mindestens oberer-300-RangeOfTolereance >=kleineralspc_Down-300
        ' unten k<300 muss unten >300 + RangeOfTolerance sein und oben > C_down+300+rightOfToleraqnce
        If _UJ_DY > ThornHight - 300 And _hight2 + _UJ_DY < ThornHight + 300 Then
            ' Component 2 spans _UJ_DY to _hight2 + _UJ_DY; with ThornHight 400 the window is 100
            ' to 700, so _UJ_DY 150 and a bottom of 650 fit.
            _Hight2Case = CompHightCases.isFit
        ElseIf _UJ_DY <= ThornHight - 300 And _hight2 + _UJ_DY >= ThornHight + 300 Then
            ' Both edges reach the window; the tolerance ranges decide how far. With ranges of 60
            ' and ThornHight 400, a top at 40 or less and a bottom at 760 or more is fully out on
            ' both sides; because the first test uses <=, a top of exactly 40 never reaches the >=
            ' test that follows.
            If _UJ_DY <= ThornHight - 300 - _RangeOfToleranceAbove2 And _hight2 + _UJ_DY >=
                ThornHight + 300 + _RangeOfToleranceDown2 Then
                _Hight2Case = CompHightCases.risesUpAboveAndDownOut
            ElseIf _UJ_DY >= ThornHight - 300 - _RangeOfToleranceAbove2 And _hight2 + _UJ_DY >=
                ThornHight + 300 + _RangeOfToleranceDown2 Then
                _Hight2Case = CompHightCases.risesUpAbovelitAndDownOut
            ElseIf _UJ_DY <= ThornHight - 300 - _RangeOfToleranceAbove2 And _hight2 + _UJ_DY <=
                ThornHight + 300 + _RangeOfToleranceDown2 Then
                _Hight2Case = CompHightCases.risesUpAboveAndDownlitOut
            Else
                _Hight2Case = CompHightCases.risesUpAboveLitAndDownLitOut
            End If
        ElseIf _UJ_DY <= ThornHight - 300 And _hight2 + _UJ_DY < ThornHight + 300 Then
            ' Only the top edge reaches the window; it is fully out when it lies at least
            ' RangeOfToleranceAbove2 beyond ThornHight - 300.
            If _UJ_DY <= ThornHight - 300 - _RangeOfToleranceAbove2 Then
                _Hight2Case = CompHightCases.risesUpAboveOut
            ElseIf _UJ_DY > ThornHight - 300 - _RangeOfToleranceAbove2 Then
                _Hight2Case = CompHightCases.risesUpAboveOutlit
            End If
        ElseIf _UJ_DY > ThornHight - 300 And _hight2 + _UJ_DY >= ThornHight + 300 Then
            ' Only the bottom edge reaches the window; it is fully out at ThornHight + 300 +
            ' RangeOfToleranceDown2 or more.
            If _hight2 + _UJ_DY >= ThornHight + 300 + _RangeOfToleranceDown2 Then
                _Hight2Case = CompHightCases.risesUpDownOut
            ElseIf _hight2 + _UJ_DY < ThornHight + 300 + _RangeOfToleranceDown2 Then
                _Hight2Case = CompHightCases.risesUpDownOutLit
            End If
        Else
            _Hight2Case = CompHightCases.risesUpAboveAndDownOut


        End If

        'witdh 1
        If _actThorn.th_pl_X_dir <= 500 Then
            ' The outer test measures the room left of the thorn (its X position) and the inner
            ' test the room right of it (_length1 - X), each against 500 and 500 plus the left
            ' range; e.g. X 300 and length 1000 leave 700 on the right, above 556, so
            ' risesUpDownOut.
            If _length1 - _actThorn.th_pl_X_dir <= 500 Then
                _length1Case = CompHightCases.isFit
            ElseIf _length1 - _actThorn.th_pl_X_dir <= 500 + _RangeOfToleranceleft1 Then
                _length1Case = CompHightCases.risesUpDownOutLit
            Else
                _length1Case = CompHightCases.risesUpDownOut

            End If

        ElseIf _actThorn.th_pl_X_dir <= 500 + _RangeOfToleranceleft1 Then


            ' Left room lies between 500 and 500 plus the range, so the left side counts as
            ' slightly out and the right side picks the rest.
            If _length1 - _actThorn.th_pl_X_dir <= 500 Then
                _length1Case = CompHightCases.risesUpAboveOutlit
            ElseIf _length1 - _actThorn.th_pl_X_dir <= 500 + _RangeOfToleranceleft1 Then
                _length1Case = CompHightCases.risesUpAboveLitAndDownLitOut

            Else
                _length1Case = CompHightCases.risesUpAbovelitAndDownOut
            End If


        Else
            ' Left room exceeds 500 plus the range; the right room again picks between only left
            ' out, left out with right slightly out, and both out.
            If _length1 - _actThorn.th_pl_X_dir <= 500 Then
                _length1Case = CompHightCases.risesUpAboveOut
            ElseIf _length1 - _actThorn.th_pl_X_dir <= 500 + _RangeOfToleranceleft1 Then
                _length1Case = CompHightCases.risesUpAboveAndDownlitOut

            Else
                _length1Case = CompHightCases.risesUpAboveAndDownOut
            End If


        End If


        'witdh 2

        If (_actThorn.th_pl_X_dir - _UJ_DX) <= 500 Then


            ' For component 2 the left room is the thorn X minus _UJ_DX, while the right room is
            ' _length2 minus the thorn X; both use RangeOfToleranceright2, e.g. X 800 and _UJ_DX
            ' 500 leave 300 on the left.
            If _length2 - _actThorn.th_pl_X_dir <= 500 Then
                _length2Case = CompHightCases.isFit
            ElseIf (_length2 - _actThorn.th_pl_X_dir <= 500 + _RangeOfToleranceright2) Then
                _length2Case = CompHightCases.risesUpDownOutLit
            Else
                _length2Case = CompHightCases.risesUpDownOut


            End If

        ElseIf (_actThorn.th_pl_X_dir - _UJ_DX) <= 500 + _RangeOfToleranceright2 Then
            ' Left room lies between 500 and 500 plus the right range.
            If _length2 - _actThorn.th_pl_X_dir <= 500 Then
                _length2Case = CompHightCases.risesUpAboveOutlit
            ElseIf _length2 - _actThorn.th_pl_X_dir <= 500 + _RangeOfToleranceright2 Then
                _length2Case = CompHightCases.risesUpAboveLitAndDownLitOut
            Else
                _length2Case = CompHightCases.risesUpAbovelitAndDownOut

            End If


        Else
            ' Left room exceeds 500 plus the right range.
            If _length2 - _actThorn.th_pl_X_dir <= 500 Then
                _length2Case = CompHightCases.risesUpAboveOut
            ElseIf _length2 - _actThorn.th_pl_X_dir <= 500 + _RangeOfToleranceright2 Then
                _length2Case = CompHightCases.risesUpAboveAndDownlitOut
            Else
                _length2Case = CompHightCases.risesUpAboveAndDownOut


            End If
        End If

        ' Read only after all classifications, so an early exit above leaves the influence values
        ' of the previous run.
        _inf_lengthLeft = _actThorn.CompValues2.iw_l
        _inf_lengthRight = _actThorn.CompValues2.iw_r
        _inf_Depht1 = _actThorn.CompValues1.infl_depht
        _inf_Depht2 = _actThorn.CompValues2.infl_depht

        ' The model is fetched fresh from the registered IViewController on each full run;
        ' DirectCast requires the service to be of that type.
        _Pos = DirectCast(ApplicationServices.GetInstance().GetService(GetType(IViewController)), IViewController).Model

        ' Only the listed design codes refresh b_max, the reinforcement cases and the c_nom
        ' values; any other string leaves them as they were.
        Select Case _Pos.GeneralStatements.DesignCode

            Case "DIN 1045-1", "DIN 1045-1 (2006)"
                refreshResultvaluesDIN()

            Case "PL", "ITA", "A", "NL"
                refreshResultvaluesPL()
        End Select



    End Sub

#Region "Refresh result valeu"
    ''' <summary>
    ''' Fills the same fields as refreshResultvaluesDIN, but component 1 compares F_Rd_c against the
    ''' absolute existing shear only for Support and Free.
    ''' </summary>
    Private Sub refreshResultvaluesPL()
        Dim _actvalues1 As IResultValuesPL = _actThorn.CompValues1.resultvalues
        Dim _actvalues2 As IResultValuesPL = _actThorn.CompValues2.resultvalues
        _b_max_Bt1 = _actvalues1.b_max.Value(Linear.mm)
        _b_max_Bt2 = _actvalues2.b_max.Value(Linear.mm)
        ' Slab and WallFace map to normal, WallSide to withoutAsx2 and JoistSide to AsyStirrup
        ' without any load check.
        Select Case _DatComp1.ConstrUnitKind
            Case UnitKind.Slab
                _ReinfCase_Bt1 = ReinfCases.normal
            Case UnitKind.WallSide
                _ReinfCase_Bt1 = ReinfCases.withoutAsx2
            Case UnitKind.WallFace
                _ReinfCase_Bt1 = ReinfCases.normal
            Case UnitKind.JoistSide
                _ReinfCase_Bt1 = ReinfCases.AsyStirrup
            Case UnitKind.Support
                ' The absolute value makes the sign of V_existing irrelevant: F_Rd_c 120 kN
                ' against V -90 kN gives 120 > 90, so OnlyDefault; at 120 kN against 130 kN the
                ' open stirrup case is chosen.
                If _actvalues1.F_Rd_c.Value(Pointload.kN) > Math.Abs(_actThorn.V_existing.Value(Pointload.kN)) Then
                    _ReinfCase_Bt1 = ReinfCases.OnlyDefault
                Else
                    _ReinfCase_Bt1 = ReinfCases.AsXstirrupOpenAsyBar
                End If

            Case UnitKind.Free
                If _actvalues1.F_Rd_c.Value(Pointload.kN) > Math.Abs(_actThorn.V_existing.Value(Pointload.kN)) Then
                    _ReinfCase_Bt1 = ReinfCases.AsyStirrupOpen
                Else
                    _ReinfCase_Bt1 = ReinfCases.AsXstirrupOpenAsyStirrupopen

                End If
        End Select

        ' Component 2 never compares loads; Support always maps to OnlyDefault and Free to
        ' AsyStirrupOpen.
        Select Case _DatComp2.ConstrUnitKind
            Case UnitKind.Slab
                _ReinfCase_Bt2 = ReinfCases.normal
            Case UnitKind.WallSide
                _ReinfCase_Bt2 = ReinfCases.withoutAsx2
            Case UnitKind.WallFace
                _ReinfCase_Bt2 = ReinfCases.normal
            Case UnitKind.JoistSide
                _ReinfCase_Bt2 = ReinfCases.AsyStirrup
            Case UnitKind.Support
                _ReinfCase_Bt2 = ReinfCases.OnlyDefault
            Case UnitKind.Free
                _ReinfCase_Bt2 = ReinfCases.AsyStirrupOpen
        End Select
        ' Example: cover 30 and comp_d_m 200 give 30 + 1.5 * 200 = 330 mm.
        _c_nomPlus1_5DM_Bt1 = _Comp_CCfront1 + _actvalues1.comp_d_m.Value(Linear.mm) * 1.5
        _c_nomPlus1_5DM_Bt2 = _Comp_CCfront2 + _actvalues2.comp_d_m.Value(Linear.mm) * 1.5


    End Sub

    ''' <summary>
    ''' Same mapping as refreshResultvaluesPL, except that it uses Vrd_c0 and component 1's
    ''' JoistSide also depends on the load check.
    ''' </summary>
    Private Sub refreshResultvaluesDIN()

        Dim _actvalues1 As IResultValuesDIN = _actThorn.CompValues1.resultvalues
        Dim _actvalues2 As IResultValuesDIN = _actThorn.CompValues2.resultvalues
        _b_max_Bt1 = _actvalues1.b_max.Value(Linear.mm)
        _b_max_Bt2 = _actvalues2.b_max.Value(Linear.mm)
        Select Case _DatComp1.ConstrUnitKind
            Case UnitKind.Slab
                _ReinfCase_Bt1 = ReinfCases.normal
            Case UnitKind.WallSide
                _ReinfCase_Bt1 = ReinfCases.withoutAsx2
            Case UnitKind.WallFace
                _ReinfCase_Bt1 = ReinfCases.normal
            Case UnitKind.JoistSide
                ' With Vrd_c0 80 kN and V_existing -60 kN, 80 > 60 keeps AsyStirrup; at -100 kN
                ' the open Asx stirrup case is used.
                If _actvalues1.Vrd_c0.Value(Pointload.kN) > Math.Abs(_actThorn.V_existing.Value(Pointload.kN)) Then
                    _ReinfCase_Bt1 = ReinfCases.AsyStirrup
                Else
                    _ReinfCase_Bt1 = ReinfCases.AsXstirrupOpenAsyStirrup

                End If
            Case UnitKind.Support
                If _actvalues1.Vrd_c0.Value(Pointload.kN) > Math.Abs(_actThorn.V_existing.Value(Pointload.kN)) Then
                    _ReinfCase_Bt1 = ReinfCases.OnlyDefault
                Else
                    _ReinfCase_Bt1 = ReinfCases.AsXstirrupOpenAsyBar
                End If

            Case UnitKind.Free
                If _actvalues1.Vrd_c0.Value(Pointload.kN) > Math.Abs(_actThorn.V_existing.Value(Pointload.kN)) Then
                    _ReinfCase_Bt1 = ReinfCases.AsyStirrupOpen
                Else
                    _ReinfCase_Bt1 = ReinfCases.AsXstirrupOpenAsyStirrupopen

                End If
        End Select

        Select Case _DatComp2.ConstrUnitKind
            Case UnitKind.Slab
                _ReinfCase_Bt2 = ReinfCases.normal
            Case UnitKind.WallSide
                _ReinfCase_Bt2 = ReinfCases.withoutAsx2
            Case UnitKind.WallFace
                _ReinfCase_Bt2 = ReinfCases.normal
            Case UnitKind.JoistSide
                _ReinfCase_Bt2 = ReinfCases.AsyStirrup
            Case UnitKind.Support
                _ReinfCase_Bt2 = ReinfCases.OnlyDefault
            Case UnitKind.Free
                _ReinfCase_Bt2 = ReinfCases.AsyStirrupOpen
        End Select
        _c_nomPlus1_5DM_Bt1 = _Comp_CCfront1 + _actvalues1.comp_d_m.Value(Linear.mm) * 1.5
        _c_nomPlus1_5DM_Bt2 = _Comp_CCfront2 + _actvalues2.comp_d_m.Value(Linear.mm) * 1.5


    End Sub
#End Region
    ''' <summary>
    '''  bestimmt die verschiedenen Lagen der Komponenten zur x Achse
    ''' </summary>

#Region "Enums"

#Region "paint ranges"

#End Region

    ''' <summary>
    ''' X ranges for the depth view: the junction runs from 0 to _UJ_width, component 1 extends left
    ''' and component 2 right, each by at most 800 mm.
    ''' </summary>
    Protected Sub detpaintRangeDepth()
        _UJpRightDown.X = _UJ_width
        _UJpLeftAbove.X = 0

        _Comp1pRightDown.X = 0
        ' A width of 1200 is cut to 800, giving -800; a width of 300 gives -300.
        _Comp1pLeftAbove.X = -Math.Min(_width1, 800)

        _Comp2pLeftAbove.X = _UJ_width
        ' Equals _UJ_width plus the smaller of _width2 and 800; with _width2 300 and _UJ_width 250
        ' the edge lies at 550.
        _Comp2pRightDown.X = Math.Min(_width2 + _UJ_width, 800 + _UJ_width)
    End Sub

    ''' <summary>
    ''' Top of component 1 sits 300 mm above the thorn but never above zero: thorn Y 200 gives 0,
    ''' thorn Y 500 gives -200.
    ''' </summary>
    Protected Sub detpaintRangeHight()
        _Comp1pLeftAbove.Y = -Math.Max(0, _actThorn.th_pl_Y_dir - 300)
        ' risesUpDownOutLit cuts at 600 plus the down range, risesUpAboveAndDownOut at thorn Y
        ' plus 300; every other case cuts 150 mm below _UJpRightDown.Y, never beyond the full
        ' height.
        Select Case _Hight1Case

            Case CompHightCases.risesUpDownOutLit
                _Comp1pRightDown.Y = -Math.Min(_hight1, 600 + _RangeOfToleranceDown1)

            Case CompHightCases.risesUpAboveAndDownOut
                _Comp1pRightDown.Y = -Math.Min(_hight1, _actThorn.th_pl_Y_dir + 300)


            Case Else
                ' The negative sign puts the lower edge below the zero line, matching the Y-up
                ' convention of the corner points.
                _Comp1pRightDown.Y = -Math.Min(_hight1, _UJpRightDown.Y + 150)
        End Select

        ' Most cases draw component 2 from -_UJ_DY down to -(hight2 + _UJ_DY); the cases rising
        ' out above raise the top to +150, and the fully out cases replace the edges by the thorn
        ' window or a fixed -600.
        Select Case _Hight2Case
            Case CompHightCases.isFit
                _Comp2pLeftAbove.Y = -_UJ_DY
                _Comp2pRightDown.Y = -(_hight2 + _UJ_DY)

            Case CompHightCases.risesUpAboveAndDownlitOut
                ' A positive 150 places the top edge above the zero line, leaving room for the
                ' part that rises out.
                _Comp2pLeftAbove.Y = 150
                _Comp2pRightDown.Y = -(_hight2 + _UJ_DY)


            Case (CompHightCases.risesUpAboveAndDownOut)
                ' With thorn Y 400 the area runs from -100 to -700, exactly 300 mm each side of
                ' the thorn.
                _Comp2pLeftAbove.Y = -(_actThorn.th_pl_Y_dir - 300)
                _Comp2pRightDown.Y = -(_actThorn.th_pl_Y_dir + 300)

            Case (CompHightCases.risesUpAboveLitAndDownLitOut)
                _Comp2pLeftAbove.Y = -_UJ_DY

                _Comp2pRightDown.Y = -(_hight2 + _UJ_DY)

            Case (CompHightCases.risesUpAbovelitAndDownOut)

                _Comp2pLeftAbove.Y = -_UJ_DY

                _Comp2pRightDown.Y = -(_hight2 + _UJ_DY)


            Case (CompHightCases.risesUpAboveOut)

                _Comp2pLeftAbove.Y = 150
                _Comp2pRightDown.Y = -(_hight2 + _UJ_DY)

            Case (CompHightCases.risesUpAboveOutlit)

                _Comp2pLeftAbove.Y = -_UJ_DY

                _Comp2pRightDown.Y = -(_hight2 + _UJ_DY)


            Case CompHightCases.risesUpDownOutLit
                _Comp2pLeftAbove.Y = -_UJ_DY

                _Comp2pRightDown.Y = -(_hight2 + _UJ_DY)

            Case CompHightCases.risesUpDownOut
                _Comp2pLeftAbove.Y = -_UJ_DY

                ' The bottom is fixed at -600 instead of following the component height.
                _Comp2pRightDown.Y = -600

            Case Else
                _Comp2pLeftAbove.Y = 150

                _Comp2pRightDown.Y = -600

        End Select
    End Sub

    ''' <summary>
    ''' X ranges relative to the thorn at X = 0; this overwrites X values from detpaintRangeDepth.
    ''' An edge case whose thorn sits 500 or more from the edge is switched to InTheMiddle, so a
    ''' second call takes the InTheMiddle branch.
    ''' </summary>
    Protected Sub detpaintRangeWidth()

        Select Case _ThornCaseXBT1

            ' Both sides are limited to 500 mm: thorn X 300 in a length of 2000 gives -300 and
            ' 500.
            Case ThornBeingCases.OnlyOne

                _Comp1pLeftAbove.X = -Math.Min(_actThorn.th_pl_X_dir, 500)
                _Comp1pRightDown.X = Math.Min(_DatComp1.len(Linear.mm) - _actThorn.th_pl_X_dir, 500)


            Case ThornBeingCases.leftHandSide
                ' A thorn within 500 mm of the left edge shows the full left part; further in, the
                ' left side is cut at -500 and the case becomes InTheMiddle.
                If _actThorn.th_pl_X_dir < 500 Then
                    _Comp1pLeftAbove.X = -_actThorn.th_pl_X_dir
                Else
                    _Comp1pLeftAbove.X = -500
                    ' Changing the shared case here also changes what a later call of this method
                    ' does.
                    _ThornCaseXBT1 = ThornBeingCases.InTheMiddle

                End If

                _Comp1pRightDown.X = _inf_lengthRight
            ' The left side uses the influence length; the right side shows up to the end when it
            ' is closer than 500 mm.
            Case ThornBeingCases.rightHandSide
                _Comp1pLeftAbove.X = -_inf_lengthLeft
                If _DatComp1.len(Linear.mm) - _actThorn.th_pl_X_dir < 500 Then
                    _Comp1pRightDown.X = _DatComp1.len(Linear.mm) - _actThorn.th_pl_X_dir
                Else
                    _Comp1pRightDown.X = 500
                    _ThornCaseXBT1 = ThornBeingCases.InTheMiddle

                End If

            Case ThornBeingCases.InTheMiddle
                ' Both sides follow the influence lengths taken from component 2.
                _Comp1pLeftAbove.X = -_inf_lengthLeft

                _Comp1pRightDown.X = _inf_lengthRight

        End Select
        ' Component 2 works the same way but measures the thorn from _UJ_DX: thorn X 800 and
        ' _UJ_DX 500 give 300, so the left edge is -300.
        Select Case _ThornCaseXBT2
            Case ThornBeingCases.OnlyOne
                ' The right room is len + _UJ_DX - X, so len 1000, _UJ_DX 500 and X 800 give 700,
                ' limited to 500.
                _Comp2pLeftAbove.X = -Math.Min(_actThorn.th_pl_X_dir - _UJ_DX, 500)
                _Comp2pRightDown.X = Math.Min(_DatComp2.len(Linear.mm) + _UJ_DX - _actThorn.th_pl_X_dir,
                                                       500)

            Case ThornBeingCases.leftHandSide

                ' Within 500 mm the full left part is shown; otherwise it is cut to -500 and the
                ' case becomes InTheMiddle.
                If _actThorn.th_pl_X_dir - _UJ_DX < 500 Then
                    _Comp2pLeftAbove.X = -(_actThorn.th_pl_X_dir - _UJ_DX)
                Else
                    _Comp2pLeftAbove.X = -500
                    _ThornCaseXBT2 = ThornBeingCases.InTheMiddle

                End If

                _Comp2pRightDown.X = _inf_lengthRight
            Case ThornBeingCases.rightHandSide

                _Comp2pLeftAbove.X = -_inf_lengthLeft
                ' Same right-edge test as component 1, shifted by _UJ_DX.
                If _DatComp2.len(Linear.mm) + _UJ_DX - _actThorn.th_pl_X_dir < 500 Then
                    _Comp2pRightDown.X = _DatComp2.len(Linear.mm) + _UJ_DX - _actThorn.th_pl_X_dir

                Else
                    _Comp2pRightDown.X = 500
                    _ThornCaseXBT2 = ThornBeingCases.InTheMiddle

                End If
            Case ThornBeingCases.InTheMiddle
                _Comp2pLeftAbove.X = -_inf_lengthLeft

                _Comp2pRightDown.X = _inf_lengthRight


        End Select
    End Sub
#End Region

#Region "Paint BarGroup Reinforcements"
    ''' <summary>
    ''' Draws the top bar group as one band from LeftAbove.X to rightDown.X, lowered below
    ''' LeftAbove.Y by the first stirrup diameter of _StirrupList1; e.g. top -40, stirrup 10 and bar
    ''' 16 give a band from -66 to -50.
    ''' </summary>
    Protected Sub paintBarsO(Pos As Integer, BarList As BarList, LeftAbove As vp_Point, rightDown As vp_Point)
        If (BarList Is Nothing) Then
            Exit Sub
        End If
        If (BarList.Count < 1) Then
            Exit Sub
        End If

        Dim LeftAboveBarGroup As New vp_Point
        Dim rightDoBarGroup As New vp_Point
        Dim pnt As New vp_Point
        LeftAboveBarGroup.X = LeftAbove.X
        LeftAboveBarGroup.XDraw = -5
        LeftAboveBarGroup.YDraw = -10
        rightDoBarGroup.X = rightDown.X
        ' Half the first bar diameter; doubled again for the label, so the label shows the full
        ' diameter.
        Dim myRadius As Single = BarList(0).Diameter(Linear.mm) / 2

        Dim PosT As ReinfPositionText
        Dim PointList As New List(Of vp_Point)

        ' Drawing happens only when _BarList1 holds entries, independent of the passed list.
        If _BarList1.Count > 0 Then
            LeftAboveBarGroup.Y = LeftAbove.Y - _StirrupList1(0).Diameter(Linear.mm) - BarList(0).Diameter(Linear.mm)
            rightDoBarGroup.Y = LeftAbove.Y - _StirrupList1(0).Diameter(Linear.mm)

            _ReinfBar = New vp_Rectangle
            _locPicture.Add(_ReinfBar)
            _ReinfBar.SetValue(LeftAboveBarGroup.X, LeftAboveBarGroup.Y, rightDoBarGroup.X, rightDoBarGroup.Y)
            _ReinfBar.LineColor = System.Drawing.Color.Black
            _ReinfBar.FillColor = System.Drawing.Color.WhiteSmoke
            ' The label anchor is a clone of the band's left corner moved 50 mm inward, so the
            ' band's point stays unchanged.
            pnt = LeftAboveBarGroup.Clone
            pnt.X += 50
            PointList.Add(pnt)

            ' The position text is only added when _isAsyText is set; it shows Pos, the diameter
            ' and the count of the passed list.
            If _isAsyText = True Then
                PosT = New ReinfPositionText
                _locPicture.Add(PosT)

                PosT.SetValue(_locPicture.Viewport, PointList, Pos, 2 * myRadius, BarList.Count.ToString, "Asy")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Mirror of paintBarsO for the bottom group: the band starts one stirrup diameter above
    ''' rightDown.Y; bottom -600, stirrup 10 and bar 16 give -590 to -574.
    ''' </summary>
    Protected Sub paintBarsU(Pos As Integer, BarList As BarList, LeftAbove As vp_Point, rightDown As vp_Point)
        If BarList Is Nothing Then Exit Sub
        If BarList.Count < 1 Then Exit Sub

        Dim LeftAboveBarGroup As New vp_Point
        Dim rightDoBarGroup As New vp_Point
        Dim pnt As New vp_Point
        LeftAboveBarGroup.X = LeftAbove.X
        LeftAboveBarGroup.XDraw = 5
        LeftAboveBarGroup.YDraw = -5
        rightDoBarGroup.X = rightDown.X
        Dim myRadius As Single = BarList(0).Diameter(Linear.mm) / 2

        Dim PosT As ReinfPositionText
        Dim PointList As New List(Of vp_Point)

        ' Same guard on _BarList1 as in paintBarsO.
        If _BarList1.Count > 0 Then
            LeftAboveBarGroup.Y = rightDown.Y + _StirrupList1(0).Diameter(Linear.mm)
            rightDoBarGroup.Y = rightDown.Y + _StirrupList1(0).Diameter(Linear.mm) + BarList(0).Diameter(Linear.mm)

            _ReinfBar = New vp_Rectangle
            _locPicture.Add(_ReinfBar)
            _ReinfBar.SetValue(LeftAboveBarGroup.X, LeftAboveBarGroup.Y, rightDoBarGroup.X, rightDoBarGroup.Y)
            _ReinfBar.LineColor = System.Drawing.Color.Black
            _ReinfBar.FillColor = System.Drawing.Color.WhiteSmoke
            pnt = LeftAboveBarGroup.Clone
            pnt.YDraw = 5
            pnt.X += 50

            PointList.Add(pnt)


            If _isAsyText = True Then
                PosT = New ReinfPositionText
                _locPicture.Add(PosT)

                PosT.SetValue(_locPicture.Viewport, PointList, Pos, 2 * myRadius, BarList.Count.ToString, "Asy")
            End If
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Exposes _locPicture so callers can show what the paint methods added to it.
    ''' </summary>
    Public ReadOnly Property Picture As vp_Picture
        Get
            Return _locPicture
        End Get
    End Property

    ''' <summary>
    ''' Paints stirrups as asy2 in sides in the direction of the axis if it is on the left side down it is frist bt1
    '''                  the left side is ment in relation to the te rayis if second bt2 right
    ''' </summary>
    ''' <param name="StirrupList"></param>
    ''' <param name="LeftAbove"></param>
    ''' <param name="rightDown"></param>
    ''' <param name="is1"></param>
    ''' <remarks></remarks>
    Protected Sub paintStirrupsAsy2(StirrupList As StirrupList, LeftAbove As vp_Point, rightDown As vp_Point, is1 As Boolean)


        ' One horizontal band per stirrup between LeftAbove.X and rightDown.X, centred at
        ' -AxleBase - thorn Y with the stirrup's thickness; AxleBase 100, diameter 10 and thorn Y
        ' 200 give -295 to -305. Element 0 is read for the label diameter, so the list must not be
        ' empty.
        Dim SP12lP As New vp_Point
        Dim SP12rD As New vp_Point
        Dim myRadius As Single = StirrupList(0).Diameter(Linear.mm) / 2


        'zeichne ab jeden offenen bügel einmal
        ' immer wie in pkt1 die veriable entscvheidung ist dieemnionlineRevY(false) oder timensionlineY (true)
        ' Rectangle wie(pkt1 darech die velraige entscheindet ob im 2 oder 4 quadrant) Bedeutet so 2 im 2 und 1 quadranten  und 4 im 3u4-Quadranten 
        '1. Diameter und Xmin Angeben
        '2-x Paramaytersatz für die tex itm stirruphaver von Textins Bautel reinrechnen
        If is1 = True Then
            ' is1 decides which corner carries the draw offsets and later becomes the label
            ' anchor: the left-upper one for component 1, the right-lower one otherwise.
            SP12lP.X = LeftAbove.X
            SP12lP.XDraw = -1.0
            SP12lP.YDraw = -1.0

            SP12rD.X = rightDown.X

        Else
            SP12lP.X = LeftAbove.X

            SP12rD.X = rightDown.X
            SP12rD.XDraw = 1.0
            SP12rD.YDraw = 1.0

        End If
        Dim reinfText As ReinfPositionText
        Dim PointList As New List(Of vp_Point)

        ' The same two point objects are reused each pass, so only their clones go into PointList.
        For i = 0 To StirrupList.Count - 1
            SP12lP.Y = -(StirrupList(i).AxleBase(Linear.mm) - StirrupList(i).Diameter(Linear.mm) / 2) - _
                _actThorn.th_pl_Y_dir


            SP12rD.Y = -(StirrupList(i).AxleBase(Linear.mm) + StirrupList(i).Diameter(Linear.mm) / 2) - _
                _actThorn.th_pl_Y_dir

            ' A band is drawn only when it lies strictly between the top and bottom of the given
            ' range; bands on or past the border are skipped.
            If (LeftAbove.Y > SP12lP.Y) AndAlso (rightDown.Y < SP12rD.Y) Then
                _ReinfBar = New vp_Rectangle
                _locPicture.Add(_ReinfBar)
                _ReinfBar.SetValue(SP12lP.X, SP12lP.Y, SP12rD.X, SP12rD.Y)
                _ReinfBar.LineColor = System.Drawing.Color.Black
                _ReinfBar.FillColor = System.Drawing.Color.WhiteSmoke

                If is1 = True Then


                    PointList.Add(SP12lP.Clone)

                Else

                    PointList.Add(SP12rD.Clone)


                End If

            End If
        Next
        ' The text is added even when no band was drawn; its count is the full list count, not the
        ' number of drawn bands. Component 1 uses position 1 with DimensionLineY, component 2
        ' position 4 with DimensionLineRevY.
        reinfText = New ReinfPositionText
        _locPicture.Add(reinfText)
        If is1 = True Then

            reinfText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.DimensionLineY
            reinfText.SetValue(_locPicture.Viewport, PointList, 1, 2 * myRadius, StirrupList.Count.ToString,
                               "Asy,2")
        Else
            reinfText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.DimensionLineRevY
            reinfText.SetValue(_locPicture.Viewport, PointList, 4, 2 * myRadius, StirrupList.Count.ToString,
                               "Asy,2")
        End If
    End Sub

    ''' <summary>
    ''' Draws two vertical bars, each one stirrup diameter wide and set one diameter in from its
    ''' side; with edges -500 and 500 and diameter 10 they span 480 to 490 and -490 to -480.
    ''' </summary>
    Protected Sub paintdefaultReinfHori(StirrupList As StirrupList, LeftAbove As vp_Point, rightDown As vp_Point)

        Dim pointrD As New vp_Point
        Dim pointlA As New vp_Point
        Dim myRadius As Single = StirrupList(0).Diameter(Linear.mm) / 2
        'zeichne von jedem Bügel einmal
        ' immer wie in pkt1 die veriable entscheidung ist dieemnionlineRevY(false) oder timensionlineY (true)
        ' Rectangle wie(pkt1 darech die velraige entscheindet ob im 2 oder 4 quadrant) Bedeutet so 2 im 2 und 1 quadranten  und 4 im 3u4-Quadranten 

        pointrD.Y = rightDown.Y

        pointlA.Y = LeftAbove.Y
        pointlA.XDraw = -3
        pointlA.YDraw = -3

        Dim reinfText As ReinfPositionText

        Dim PointList As New List(Of vp_Point)

        ' The right bar comes first; both corners move left from rightDown.X, by one and by two
        ' diameters.
        pointrD.X = rightDown.X - StirrupList(0).Diameter(Linear.mm)

        pointlA.X = rightDown.X - StirrupList(0).Diameter(Linear.mm) * 2
        _ReinfBar = New vp_Rectangle
        _locPicture.Add(_ReinfBar)

        _ReinfBar.SetValue(pointrD.X, pointrD.Y, pointlA.X, pointlA.Y)
        _ReinfBar.LineColor = System.Drawing.Color.Black
        _ReinfBar.FillColor = System.Drawing.Color.WhiteSmoke

        PointList.Add(pointlA.Clone)


        ' The left bar mirrors it from LeftAbove.X inward.
        pointrD.X = LeftAbove.X + StirrupList(0).Diameter(Linear.mm) * 2
        pointlA.X = LeftAbove.X + StirrupList(0).Diameter(Linear.mm)

        _ReinfBar = New vp_Rectangle
        _locPicture.Add(_ReinfBar)
        _ReinfBar.SetValue(pointrD.X, pointrD.Y, pointlA.X, pointlA.Y)
        _ReinfBar.LineColor = System.Drawing.Color.Black
        _ReinfBar.FillColor = System.Drawing.Color.WhiteSmoke

        PointList.Add(pointlA.Clone)

        reinfText = New ReinfPositionText
        _locPicture.Add(reinfText)
        reinfText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.TextDimensionLineRevX
        reinfText.SetValue(_locPicture.Viewport, PointList, My.Resources.BelnoniaGrafic2D.InPlace, My.Resources.BelnoniaGrafic2D.Reinforcement)
    End Sub
    ''' <summary>
    ''' Draws a mat: vertical bars every 150 mm from cover plus diameter inside the left edge, then
    ''' horizontal bars every 150 mm downward from the top; only the vertical bars feed the label
    ''' points. Element 0 of StirrupList gives the diameter.
    ''' </summary>
    Protected Sub paintdefaultSteelFabricMats(StirrupList As StirrupList, LeftAbove As vp_Point, rightDown As vp_Point)

        Dim pointrD As New vp_Point
        Dim pointlA As New vp_Point
        Dim myRadius As Single = StirrupList(0).Diameter(Linear.mm) / 2
        'zeichne von jedem Bügel einmal
        ' immer wie in pkt1 die veriable entscheidung ist dieemnionlineRevY(false) oder timensionlineY (true)
        ' Rectangle wie(pkt1 darech die velraige entscheindet ob im 2 oder 4 quadrant) Bedeutet so 2 im 2 und 1 quadranten  und 4 im 3u4-Quadranten 

        pointrD.Y = rightDown.Y

        pointlA.Y = LeftAbove.Y
        pointlA.XDraw = -3
        pointlA.YDraw = -3

        Dim reinfText As ReinfPositionText

        Dim PointList As New List(Of vp_Point)

        ' Both directions use _Comp_CCfront1 as the cover, whichever component is drawn.
        pointrD.X = LeftAbove.X + StirrupList(0).Diameter(Linear.mm) * 2 + _Comp_CCfront1

        pointlA.X = LeftAbove.X + StirrupList(0).Diameter(Linear.mm) + _Comp_CCfront1
        ' Do ... Loop Until runs at least once; with left edge 0, diameter 10, cover 30 and right
        ' edge 400 the bars start at 40, 190 and 340, and the next start of 490 ends the loop.
        Do
            _ReinfBar = New vp_Rectangle
            _locPicture.Add(_ReinfBar)

            _ReinfBar.SetValue(pointrD.X, pointrD.Y, pointlA.X, pointlA.Y)
            _ReinfBar.LineColor = System.Drawing.Color.Black
            _ReinfBar.FillColor = System.Drawing.Color.WhiteSmoke

            PointList.Add(pointlA.Clone)
            pointrD.X += 150
            pointlA.X += 150


        Loop Until pointlA.X >= rightDown.X
        ' Horizontal bars run the full width from LeftAbove.X to rightDown.X.
        pointrD.X = LeftAbove.X
        pointlA.X = rightDown.X

        pointlA.Y = LeftAbove.Y - StirrupList(0).Diameter(Linear.mm) * 2 - _Comp_CCfront1
        pointrD.Y = LeftAbove.Y - StirrupList(0).Diameter(Linear.mm) - _Comp_CCfront1
        ' Also runs at least once; it stops when the upper bar edge reaches rightDown.Y or lower.
        Do

            _ReinfBar = New vp_Rectangle
            _locPicture.Add(_ReinfBar)
            _ReinfBar.SetValue(pointrD.X, pointrD.Y, pointlA.X, pointlA.Y)
            _ReinfBar.LineColor = System.Drawing.Color.Black
            _ReinfBar.FillColor = System.Drawing.Color.WhiteSmoke

            pointrD.Y -= 150
            pointlA.Y -= 150
        Loop Until pointrD.Y <= rightDown.Y


        reinfText = New ReinfPositionText
        _locPicture.Add(reinfText)
        reinfText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.TextDimensionLineRevX
        reinfText.SetValue(_locPicture.Viewport, PointList, My.Resources.BelnoniaGrafic2D.InPlace, My.Resources.BelnoniaGrafic2D.ReinforcementMat)
    End Sub
    ''' <summary>
    ''' Draws a closed stirrup filling the rectangle: the base point is the lower-left corner, with
    ''' LeftAbove (-200,-50) and RightDown (200,-550) giving (-200,-550), width 400 and height 500.
    ''' </summary>
    Protected Sub paintStirrups(is1 As Boolean, ReinfLeftAbove1 As vp_Point, ReinfRightDown1 As vp_Point)
        Dim Pointset As New vp_Point
        ' ZOrder for _comp1det is called before the stirrup graphic is added.
        _locPicture.ZOrder(_comp1det)
        Dim Width As Single
        Dim Height As Single

        Dim PointList As New List(Of vp_Point)

        ' The stirrup data of the chosen component gets the first bar diameter of that component.
        If is1 Then _stirrDat1.Diameter(Linear.mm) = _BarList1(0).Diameter(Linear.mm) Else _stirrDat2.Diameter(Linear.mm) = _BarList2(0).Diameter(Linear.mm)
        ' Width and Height are Single, so the Double coordinates are narrowed.
        Pointset.X = ReinfLeftAbove1.X
        Pointset.Y = ReinfRightDown1.Y
        Width = ReinfRightDown1.X - ReinfLeftAbove1.X
        Height = ReinfLeftAbove1.Y - ReinfRightDown1.Y

        _stirrupGraph = New ReinfGraphic
        _locPicture.Add(_stirrupGraph)
        If is1 Then _stirrupGraph.SetValue(Pointset, Width, Height, _stirrDat1) Else _
            _stirrupGraph.SetValue(Pointset, Width, Height, _stirrDat2)
        _stirrupGraph.FillColor = System.Drawing.Color.WhiteSmoke

        Dim reinfText As New ReinfPositionText
        _locPicture.Add(reinfText)
        PointList = New List(Of vp_Point)
        _stirrupGraph.PosAnchorPoint.XDraw = 1
        PointList.Add(_stirrupGraph.PosAnchorPoint1.Clone)


        If is1 Then
            reinfText.SetValue(_locPicture.Viewport, PointList, 2, _BarList1(0).Diameter(Linear.mm),
                               _BarList1.Count.ToString, "Asy")
        Else
            reinfText.SetValue(_locPicture.Viewport, PointList, 2, _BarList2(0).Diameter(Linear.mm),
                               _BarList2.Count.ToString, "Asy")
        End If
    End Sub

    ''' <summary>
    ''' Like paintStirrups, but the stirrup is inset top and bottom by the first bar diameter of
    ''' component 1: bar 16 with top -50 and bottom -550 gives base Y -534 and height 468.
    ''' </summary>
    Protected Sub paintStirrupsAsxStirrup(ReinfLeftAbove1 As vp_Point, ReinfRightDown1 As vp_Point, is1 As Boolean)
        Dim Pointset As New vp_Point

        Dim Width As Single
        Dim Height As Single
        Dim reinfText As ReinfPositionText
        Dim RadiusBar As Double = _BarList1(0).Diameter(Linear.mm)
        _locPicture.ZOrder(_comp1det)
        Dim PtL As New List(Of vp_Point)

        Pointset.X = ReinfLeftAbove1.X

        ' RadiusBar holds a full diameter, so the inset is one diameter each side.
        Pointset.Y = ReinfRightDown1.Y + RadiusBar
        Width = ReinfRightDown1.X - ReinfLeftAbove1.X
        Height = ReinfLeftAbove1.Y - ReinfRightDown1.Y - 2 * RadiusBar

        _stirrupGraph = New ReinfGraphic
        _locPicture.Add(_stirrupGraph)
        ' The diameter comes from the component's first stirrup; the label is placed at position 2
        ' for component 1 and 4 otherwise, tagged Asx.
        If is1 Then
            _stirrDat1.Diameter(Linear.mm) = _StirrupList1(0).Diameter(Linear.mm)
            _stirrupGraph.SetValue(Pointset, Width, Height, _stirrDat1)
        Else
            _stirrDat2.Diameter(Linear.mm) = _StirrupList2(0).Diameter(Linear.mm)
            _stirrupGraph.SetValue(Pointset, Width, Height, _stirrDat2)
        End If
        _stirrupGraph.FillColor = System.Drawing.Color.WhiteSmoke


        reinfText = New ReinfPositionText
        _locPicture.Add(reinfText)
        PtL = New List(Of vp_Point)
        _stirrupGraph.PosAnchorPoint.XDraw = 1
        PtL.Add(_stirrupGraph.PosAnchorPoint1.Clone)

        If is1 Then

            reinfText.SetValue(_locPicture.Viewport, PtL, 2, _StirrupList1(0).Diameter(Linear.mm),
                               _StirrupList1.Count.ToString, "Asx")
        Else
            reinfText.SetValue(_locPicture.Viewport, PtL, 4, _StirrupList2(0).Diameter(Linear.mm),
                               _StirrupList2.Count.ToString, "Asx")
        End If
    End Sub

    ''' <summary>
    ''' Same inset as paintStirrupsAsxStirrup, but component 1 uses its first bar diameter and
    ''' component 2 its first stirrup diameter, both for the inset and the drawn stirrup.
    ''' </summary>
    Protected Sub paintStirrupsAsyStirrup(ReinfLeftAbove1 As vp_Point, ReinfRightDown1 As vp_Point, is1 As Boolean)
        Dim Pointset As New vp_Point

        Dim Width As Single
        Dim Height As Single
        Dim reinfText As ReinfPositionText
        _locPicture.ZOrder(_comp1det)
        Dim radius As Double

        Dim PtL As New List(Of vp_Point)

        ' The label for component 1 reads Asy with the bar list, for component 2 Asx with the
        ' stirrup list.
        If is1 Then _stirrDat1.Diameter(Linear.mm) = _BarList1(0).Diameter(Linear.mm) Else _stirrDat2.Diameter(Linear.mm) = _StirrupList2(0).Diameter(Linear.mm)

        If is1 Then
            radius = _BarList1(0).Diameter(Linear.mm)
        Else
            radius = _StirrupList2(0).Diameter(Linear.mm)
        End If
        Pointset.X = ReinfLeftAbove1.X

        Pointset.Y = ReinfRightDown1.Y + radius
        Width = ReinfRightDown1.X - ReinfLeftAbove1.X
        Height = ReinfLeftAbove1.Y - ReinfRightDown1.Y - 2 * radius

        _stirrupGraph = New ReinfGraphic
        _locPicture.Add(_stirrupGraph)
        If is1 Then _stirrupGraph.SetValue(Pointset, Width, Height, _stirrDat1) Else _
            _stirrupGraph.SetValue(Pointset, Width, Height, _stirrDat2)
        _stirrupGraph.FillColor = System.Drawing.Color.WhiteSmoke


        reinfText = New ReinfPositionText
        _locPicture.Add(reinfText)
        PtL = New List(Of vp_Point)
        _stirrupGraph.PosAnchorPoint.XDraw = 1
        PtL.Add(_stirrupGraph.PosAnchorPoint1.Clone)

        If is1 Then

            reinfText.SetValue(_locPicture.Viewport, PtL, 2, _BarList1(0).Diameter(Linear.mm),
                               _BarList1.Count.ToString, "Asy")
        Else
            reinfText.SetValue(_locPicture.Viewport, PtL, 4, _StirrupList2(0).Diameter(Linear.mm),
                               _StirrupList2.Count.ToString, "Asx")
        End If
    End Sub

    ''' <summary>
    ''' Draws a vertical band per stirrup at AxleBase ± diameter/2, inset top and bottom by the
    ''' first bar diameter of component 1; bands touching either side are moved one diameter inside
    ''' it.
    ''' </summary>
    Protected Sub paintStirrupsWithoutAsx2StirrupASY(PosNr As Integer, StirrupList As StirrupList,
                                                             LeftAbove As vp_Point,
                                                             rightDown As vp_Point)


        Dim SP12lP As New vp_Point
        Dim SP12rD As New vp_Point

        Dim RadiusBar As Double = _BarList1(0).Diameter(Linear.mm)
        Dim myRadius As Single = StirrupList(0).Diameter(Linear.mm) / 2

        'zeichne ab jeden offenen bügel einmal
        ' immer wie in pkt1 die veriable entscheidung ist dieemnionlineRevY(false) oder timensionlineY (true)
        ' Rectangle wie(pkt1 darech die velraige entscheindet ob im 2 oder 4 quadrant) Bedeutet so 2 im 2 und 1 quadranten  und 4 im 3u4-Quadranten 
        '1. Diameter und Xmin Angeben

        SP12lP.Y = rightDown.Y + RadiusBar


        ' Upper end lies one bar diameter below LeftAbove.Y; the lower end is set the same
        ' distance above rightDown.Y.
        SP12rD.Y = LeftAbove.Y - RadiusBar
        SP12rD.XDraw = -3
        SP12rD.YDraw = -3

        Dim reinfText As ReinfPositionText
        Dim PointList As New List(Of vp_Point)

        ' The two point objects are reused, so the left side is corrected before the right side is
        ' tested.
        For i = 0 To StirrupList.Count - 1
            SP12lP.X = StirrupList(i).AxleBase(Linear.mm) - StirrupList(i).Diameter(Linear.mm) / 2

            SP12rD.X = StirrupList(i).AxleBase(Linear.mm) + StirrupList(i).Diameter(Linear.mm) / 2
            ' E.g. left edge -300 and a stirrup at -310 with diameter 10 (band -315 to -305) is
            ' moved to -290 to -280.
            If LeftAbove.X >= SP12lP.X Then

                SP12lP.X = LeftAbove.X + StirrupList(i).Diameter(Linear.mm)
                SP12rD.X = LeftAbove.X + 2 * StirrupList(i).Diameter(Linear.mm)

            End If
            ' A band reaching the right edge is placed between two and one diameters inside it.
            If rightDown.X <= SP12rD.X Then
                SP12lP.X = rightDown.X - 2 * StirrupList(i).Diameter(Linear.mm)
                SP12rD.X = rightDown.X - StirrupList(i).Diameter(Linear.mm)
            End If
            ' Only bands strictly inside -_b_max_Bt2 to +_b_max_Bt2 are drawn; with b_max 400 the
            ' band -290 to -280 is kept.
            If (-(_b_max_Bt2) < SP12lP.X) AndAlso (_b_max_Bt2 > SP12rD.X) Then
                _ReinfBar = New vp_Rectangle
                _locPicture.Add(_ReinfBar)
                _ReinfBar.SetValue(SP12lP.X, SP12lP.Y, SP12rD.X, SP12rD.Y)
                _ReinfBar.LineColor = System.Drawing.Color.Black
                _ReinfBar.FillColor = System.Drawing.Color.WhiteSmoke

                PointList.Add(SP12rD.Clone)


            End If
        Next
        ' The label lists every stirrup in the list, whether drawn or not.
        reinfText = New ReinfPositionText
        _locPicture.Add(reinfText)

        reinfText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.DimensionLineRevX
        reinfText.SetValue(_locPicture.Viewport, PointList, PosNr, 2 * myRadius, StirrupList.Count.ToString,
                           "Asx")

    End Sub


    ''' <summary>
    ''' Draws one vertical band per bar, offset from the component edge by StirrupCornerDistance,
    ''' the first stirrup diameter of component 1 and the front cover of component 1; every bar is
    ''' drawn without filtering.
    ''' </summary>
    Protected Sub paintStirrupASYPL(BarList As BarList, LeftAbove As vp_Point, rightDown As vp_Point, is1 As Boolean)


        Dim SP12lP As New vp_Point
        Dim SP12rD As New vp_Point

        ' RadiusBar holds the full first stirrup diameter of component 1 for both sides.
        Dim RadiusBar As Double = _StirrupList1(0).Diameter(Linear.mm)
        Dim myRadius As Single = BarList(0).Diameter(Linear.mm) / 2

        'zeichne ab jeden offenen bügel einmal
        ' immer wie in pkt1 die veriable entscheidung ist dieemnionlineRevY(false) oder timensionlineY (true)
        ' Rectangle wie(pkt1 darech die velraige entscheindet ob im 2 oder 4 quadrant) Bedeutet so 2 im 2 und 1 quadranten  und 4 im 3u4-Quadranten 
        '1. Diameter und Xmin Angeben

        SP12lP.Y = rightDown.Y

        SP12rD.Y = LeftAbove.Y
        SP12rD.XDraw = -3.0
        SP12rD.YDraw = -3.0

        Dim reinfText As ReinfPositionText
        Dim PointList As New List(Of vp_Point)

        ' Component 2: corner distance 50, bar 16, stirrup 10, cover 30 and _UJ_width 250 give a
        ' band from 332 to 348. Component 1 mirrors to negative X: -82 to -98.
        For i = 0 To BarList.Count - 1
            ' For component 1 the left corner ends up right of the right corner, because both are
            ' negated.
            If is1 = True Then
                SP12lP.X = -(BarList(i).StirrupCornerDistance(Linear.mm) - BarList(i).Diameter(Linear.mm) / 2 + RadiusBar + _Comp_CCfront1)

                SP12rD.X = -(BarList(i).StirrupCornerDistance(Linear.mm) + BarList(i).Diameter(Linear.mm) / 2 + RadiusBar + _Comp_CCfront1)
            Else
                SP12lP.X = BarList(i).StirrupCornerDistance(Linear.mm) - BarList(i).Diameter(Linear.mm) / 2 + RadiusBar + _Comp_CCfront1 + _UJ_width
                SP12rD.X = BarList(i).StirrupCornerDistance(Linear.mm) + BarList(i).Diameter(Linear.mm) / 2 + RadiusBar + _Comp_CCfront1 + _UJ_width

            End If

            _ReinfBar = New vp_Rectangle
            _locPicture.Add(_ReinfBar)
            _ReinfBar.SetValue(SP12lP.X, SP12lP.Y, SP12rD.X, SP12rD.Y)
            _ReinfBar.LineColor = System.Drawing.Color.Black
            _ReinfBar.FillColor = System.Drawing.Color.WhiteSmoke

            PointList.Add(SP12rD.Clone)

        Next
        ' The label always uses position 5 here.
        reinfText = New ReinfPositionText
        _locPicture.Add(reinfText)

        reinfText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.DimensionLineRevX
        reinfText.SetValue(_locPicture.Viewport, PointList, 5, 2 * myRadius, BarList.Count.ToString,
                           "Asy")

    End Sub

    ''' <summary>
    ''' Same band layout as paintStirrupASYPL, but the method takes the bar list of the chosen
    ''' component itself.
    ''' </summary>
    Protected Sub paintStirrupASYDIN(LeftAbove As vp_Point, rightDown As vp_Point, is1 As Boolean)


        Dim SP12lP As New vp_Point
        Dim SP12rD As New vp_Point

        Dim RadiusBar As Double = _StirrupList1(0).Diameter(Linear.mm)
        Dim myRadius As Single
        Dim BarList As BarList
        ' The label diameter follows the chosen component's first bar.
        If is1 Then
            myRadius = _BarList1(0).Diameter(Linear.mm) / 2
            BarList = _BarList1
        Else
            myRadius = _BarList2(0).Diameter(Linear.mm) / 2
            BarList = _BarList2
        End If
        'zeichne ab jeden offenen bügel einmal
        ' immer wie in pkt1 die veriable entscheidung ist dieemnionlineRevY(false) oder timensionlineY (true)
        ' Rectangle wie(pkt1 darech die velraige entscheindet ob im 2 oder 4 quadrant) Bedeutet so 2 im 2 und 1 quadranten  und 4 im 3u4-Quadranten 
        '1. Diameter und Xmin Angeben

        SP12lP.Y = rightDown.Y

        SP12rD.Y = LeftAbove.Y
        SP12rD.XDraw = -3
        SP12rD.YDraw = -3

        Dim reinfText As ReinfPositionText
        Dim PointList As New List(Of vp_Point)

        ' Offsets still use component 1's stirrup diameter and front cover, with component 2
        ' shifted by _UJ_width.
        For i = 0 To BarList.Count - 1
            If is1 = True Then
                SP12lP.X = -(BarList(i).StirrupCornerDistance(Linear.mm) - BarList(i).Diameter(Linear.mm) / 2 + RadiusBar + _Comp_CCfront1)

                SP12rD.X = -(BarList(i).StirrupCornerDistance(Linear.mm) + BarList(i).Diameter(Linear.mm) / 2 + RadiusBar + _Comp_CCfront1)
            Else
                SP12lP.X = BarList(i).StirrupCornerDistance(Linear.mm) - BarList(i).Diameter(Linear.mm) / 2 + RadiusBar + _Comp_CCfront1 + _UJ_width
                SP12rD.X = BarList(i).StirrupCornerDistance(Linear.mm) + BarList(i).Diameter(Linear.mm) / 2 + RadiusBar + _Comp_CCfront1 + _UJ_width

            End If

            _ReinfBar = New vp_Rectangle
            _locPicture.Add(_ReinfBar)
            _ReinfBar.SetValue(SP12lP.X, SP12lP.Y, SP12rD.X, SP12rD.Y)
            _ReinfBar.LineColor = System.Drawing.Color.Black
            _ReinfBar.FillColor = System.Drawing.Color.WhiteSmoke

            PointList.Add(SP12rD.Clone)

        Next
        reinfText = New ReinfPositionText
        _locPicture.Add(reinfText)

        reinfText.PositionDrawingKind = ReinfPositionText.PosDrawingKind.DimensionLineRevX
        ' Component 1 is labelled at position 4, component 2 at position 5.
        If (is1) Then
            reinfText.SetValue(_locPicture.Viewport, PointList, 4, 2 * myRadius, BarList.Count.ToString,
                           "Asy")
        Else
            reinfText.SetValue(_locPicture.Viewport, PointList, 5, 2 * myRadius, BarList.Count.ToString,
                           "Asy")

        End If
    End Sub

#Region "enums"

    ''' <summary>
    ''' These are the different stages of the width of a cause as available in pic
    ''' Parameters if it hangs or not above the picture and to the right and left it may sprout
    ''' and down the hight in the picture, has to break off if the goods are hight 
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum CompWidthCases

        ''' <summary>
        ''' Chosen when the width stays below the 500 mm mark (component 1 up to and including 500).
        ''' </summary>
        <Description("passt ins Bild")> _
        isFit

        <Description("ragt seitlich heraus")> _
        risesOut

        <Description("ragt seitlich ein wenig heraus")> _
        risesOutLit
    End Enum

    ''' <summary>
    ''' Used both for the Y classification in _Hight1Case/_Hight2Case and for the X classification
    ''' in _length1Case/_length2Case.
    ''' </summary>
    Public Enum CompHightCases
        <Description("passt ins Bild")> _
        isFit

        <Description("ragt unten heraus")> _
        risesUpDownOut

        <Description("ragt unten ein wenig heraus")> _
        risesUpDownOutLit

        <Description("ragt oben heraus")> _
        risesUpAboveOut

        <Description("ragt oben ein wenig heraus")> _
        risesUpAboveOutlit

        ''' <summary>
        ''' The four combined cases share the same description text, so a display built from
        ''' Description alone cannot tell them apart.
        ''' </summary>
        <Description("mittig")> _
        risesUpAboveAndDownOut

        <Description("mittig")> _
        risesUpAbovelitAndDownOut

        <Description("mittig")> _
        risesUpAboveAndDownlitOut

        <Description("mittig")> _
        risesUpAboveLitAndDownLitOut
    End Enum

    ''' <summary>
    ''' Values are assigned per component from the unit kind and, for some kinds, a shear comparison
    ''' in the refresh routines.
    ''' </summary>
    Public Enum ReinfCases
        <Description("normal")> _
        normal

        <Description("Ohne Asx2")> _
        withoutAsx2

        <Description("Ohne Asx2 mit Asy als Bügel")> _
        withoutAsx2StirrupAsy


        ''' <summary>
        ''' Asx ein geschlossener bügel und asy die oberen unteren Längstsäbe
        ''' </summary>
        ''' 
        <Description("Ohne Asx1, Asy als geschlossenener Bügel")> _
        AsyStirrup


        ''' <summary>
        ''' Asx ein geschlossener bügel und asy die oberen unteren Längstsäbe
        ''' </summary>
        ''' 
        <Description("Ohne Asx1, Asy als Steckbügel")> _
        AsyStirrupOpen

        ''' <summary>
        ''' Assigned to component 2 for every Support, and to component 1 for Support when the
        ''' resistance exceeds the absolute existing shear.
        ''' </summary>
        <Description("Nur im Bauteil vorhandene Bewehrung")> _
        OnlyDefault

        <Description("oben offene Bügel und Stabewehrung")> _
        AsXstirrupOpenAsyBar

        <Description("oben offene Bügel und Asy als geschlossene Bügel")> _
        AsXstirrupOpenAsyStirrup

        <Description("oben offene Bügel und Asy als offene Bügel")> _
        AsXstirrupOpenAsyStirrupopen
    End Enum

    ''' <summary>
    ''' therein what an thorn beding case one of four actions is fulfilled.
    ''' Only one thorn does not have to be drawn
    ''' an end
    ''' the thorn is as far in the middle as possible can still be drawn from the end
    ''' the thorn is as far in the middle as possible can still be drawn from the other end
    ''' the thorn can still be drawn by the end
    ''' totally in the middle
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum ThornBeingCases
        ''' <summary>
        ''' Assigned by thorn index in SetComponentCoordinates; detpaintRangeWidth may change an
        ''' edge case to InTheMiddle.
        ''' </summary>
        <Description("nur ein Dorn")> _
        OnlyOne

        <Description("am linken Rand")> _
        leftHandSide

        <Description("am rechten Rand")> _
        rightHandSide

        <Description("mittig")> _
        InTheMiddle
    End Enum

#End Region

    Protected _isreinfO As Boolean = False
    Protected _isreinfU As Boolean = False
    Protected _isreinfL As Boolean = False
    Protected _isreinfR As Boolean = False
End Class
