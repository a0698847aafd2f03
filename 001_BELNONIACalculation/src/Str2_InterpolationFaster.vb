' Searches for a layout of equally spaced thorns along a joint that keeps the highest load degree
' (existing load divided by capacity, maximised over all thorns) as low as possible. CalcList
' picks a start count and spacing. It evaluates the centred layout in full, then refines a shift
' toward the more heavily loaded end by repeated interval narrowing. After that it shortens the
' spacing or adds a section until a limit is hit. The working lists, the best solution and its
' load degree are held in fields shared by CalcList, NewCalculation, MoveCalculation and
' solutioncheck. The component clones and move flags are set only on the first CalcList call.
' GetBestSolutionCompletely rebuilds the winning layout with reinforcement and a full Proof.
Imports System.Collections.Generic
Imports BELNONIA.DetCalcValue
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Measurement
Imports SellaVia.Math


''' <summary>
''' Keeps state between CalcList calls: the first call clones the components and fixes the move
''' direction, and later calls reuse them.
''' </summary>
Public Class Str2_InterpolationFaster : Inherits StategyBaseAutoInterpolation

    ''' <summary>
    ''' Step by which the intermediate distance shrinks on each outer pass when no distance is
    ''' given, e.g. 500 then 450 then 400.
    ''' </summary>
    Private _delX_dist_int As Double = 50
    ''' <summary>
    ''' Grid the computed intermediate distance is truncated down to, e.g. 466.7 becomes 450 with
    ''' the default 50.
    ''' </summary>
    Private _dist_int_Rounding As Double = 50

    ''' <summary>
    ''' Set by SumLoadsAndCheckMoveAble; at most one of the two flags becomes true, and a true left
    ''' flag makes every shift step dl negative.
    ''' </summary>
    Private _CanMoveLeft As Boolean = False
    Private _CanMoveRight As Boolean = False
    ''' <summary>
    ''' When false, SumLoadsAndCheckMoveAble clears both move flags, so CalcList never runs the
    ''' shift refinement.
    ''' </summary>
    Private _CanMoveEnabled As Boolean = True

    Public ReadOnly Property CanMoveLeft As Boolean
        Get
            Return _CanMoveLeft
        End Get
    End Property

    Public ReadOnly Property CanMoveRight As Boolean
        Get
            Return _CanMoveRight
        End Get
    End Property

    Public Property CanMoveEnabled As Boolean
        Get
            Return _CanMoveEnabled
        End Get
        Set(value As Boolean)
            _CanMoveEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Sum of the existing loads of a two-thorn layout at the joint's two ends, i.e. the total load
    ''' that minThornCount divides by one thorn's capacity.
    ''' </summary>
    Private _SumLoads As Pointload = Pointload.Create

    Public ReadOnly Property SumLoads As Pointload
        Get
            Return _SumLoads
        End Get
    End Property


    ''' <summary>
    ''' One static calculator is reused; StaticCalulation re-initialises it with each list before
    ''' asking for a result.
    ''' </summary>
    Private _StaticCal As New StaticCal

    ''' <summary>
    ''' Only filled by minThornCount, so it keeps its default of zero when the number of thorns is
    ''' given.
    ''' </summary>
    Public ReadOnly Property maxVrd As Double
        Get
            Return _maxVrd
        End Get
    End Property

    Public Property DelX_dist_int As Double
        Get
            Return _delX_dist_int
        End Get
        Set(value As Double)
            _delX_dist_int = value
        End Set
    End Property

    ''' <summary>
    ''' Lowest load degree seen in the current CalcList run; Double.MaxValue until the first layout
    ''' is checked.
    ''' </summary>
    Public ReadOnly Property minLoadDegreeSolution As Double
        Get
            Return _minLoadDegreeSolution
        End Get

    End Property

    Public Property Dist_int_Rounding As Double
        Get
            Return _dist_int_Rounding
        End Get
        Set(value As Double)
            _dist_int_Rounding = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing if a result already exists or a component is missing; otherwise returns the
    ''' fully proven best layout.
    ''' </summary>
    Protected Overrides Function CalcList() As ICalculationList

        If _locResult IsNot Nothing Then
            Return Nothing
        End If

        Dim minLoadDegree As Double
        Dim minLoadDegreeIndex As Integer

        ' The clones must exist before minThornCount runs, because GetMaxVrdThorn writes
        ' reinforcement into them and NewCalculation later reads it back.
        If _FirstHere Then

            If _Comp1 Is Nothing Or _Comp2 Is Nothing Then Return Nothing
            _cloneComp1 = _Comp1.Clone
            _cloneComp2 = _Comp2.Clone


            ' Has to run before any dl is computed, since the move flags decide the sign of every
            ' shift step.
            SumLoadsAndCheckMoveAble()

            _FirstHere = False
        End If

        ' Every branch below overwrites this local with the left position of the first thorn for a
        ' centred layout.
        Dim _Str2_dist_edge As Double = _dist_edge

        ' zunächst muss das minimale Bestes gefunden werden?
        If _locPos.Geometry.BounderyConditions.NumberOfThornsChecked Then
            ' Anzahl der Dorne ist gegeben
            _StartThornCount = _locPos.Geometry.BounderyConditions.NumberOfThorns
        Else
            ' wird von der aufnehmbaren Last bestimmt
            minThornCount()
        End If

        ' One thorn gives zero sections, which later blocks the shift search.
        _Numb_OfSections = _StartThornCount - 1

        If _locPos.Geometry.BounderyConditions.InterDistChecked Then
            ' proof Intermediate distance is given ' Falls der Zwischenabstand gegeben ist
            _dist_int = _locPos.Geometry.BounderyConditions.IntermediateDistance(Linear.mm)
            ' Usable length after both edge zones. Example: length 2000, height 200, factor 1
            ' gives 2000 - 2*(0.75+0.5)*200 = 1500.
            Dim l_int As Double = _UJ_length - 2 * (3 / 4 + _locPos.Geometry.BounderyConditions.DistanceFactor / 2) * _UJ_hight
            ' entspricht minimalem Zwischen-/Randabstand, dass der zu starke Beschleunigungsanstieg bei einer Verschiebung von wenigen Millimetern verhindert wird
            _Numb_OfSections = SellaVia.Math.MathPlus.RoundUp(Of Integer)(l_int / _dist_int)
            ' Centres the layout: (2000 - 4*400)/2 = 200, offset by the joint start.
            _Str2_dist_edge = (_UJ_length - _Numb_OfSections * _dist_int) / 2 + _UJ_StartX
        Else
            If _StartThornCount > 1 Then
                ' Example: _l_int 1400 with 4 thorns gives 3 sections and 466.7, truncated to 450
                ' on the rounding grid, then capped at the maximum distance.
                _dist_int = _l_int / _Numb_OfSections
                _dist_int = Math.Truncate(_dist_int / _dist_int_Rounding) * _dist_int_Rounding
                If _dist_int > _dist_int_max Then _dist_int = _dist_int_max
                _Str2_dist_edge = (_UJ_length - _Numb_OfSections * _dist_int) / 2 + _UJ_StartX
            Else
                _dist_int = 0
                ' A single thorn sits at the joint's midpoint and gets zero spacing.
                _Str2_dist_edge = (_UJ_length / 2) + _UJ_StartX
            End If
        End If


        Dim currentResult As ICalculationList = New CalculationList
        ' How far the first thorn can move toward the joint start before it falls below the
        ' minimum edge distance.
        Dim maxMoveLength = _Str2_dist_edge - _UJ_StartX - _dist_edge_min
        ' Example: maxMoveLength 100 with 5 intervals gives steps of 20, or -20 when moving left.
        Dim dl = maxMoveLength / _IntervalCount
        If _CanMoveLeft Then
            dl *= -1
        End If
        ' Reset per run so a result from an earlier call cannot win.
        _minLoadDegreeSolution = Double.MaxValue
        _BestSolution = Nothing
        ' Each outer pass tests one count/spacing pair and then tightens the spacing or adds a
        ' section.
        Do

            ' NewCalculation appends, so after clearing, index 0 is the fully proven centred
            ' layout that seeds the shift search.
            _CalculationLists.Clear()
            NewCalculation(_Numb_OfSections + 1, _Str2_dist_edge, _dist_int)

            Dim loadDegree As Double = solutioncheck(_CalculationLists(0))

            If loadDegree < _minLoadDegreeSolution Then
                _BestSolution = _CalculationLists(0)
                _minLoadDegreeSolution = loadDegree
            End If

            ' The shift search needs a step above the limit, a move direction and at least two
            ' thorns.
            If (Math.Abs(dl) > _LimitIntervalLength) And (_CanMoveLeft Or _CanMoveRight) And (_Numb_OfSections > 0) Then

                ' Each pass adds _IntervalCount shifted variants after the seed, picks the lowest
                ' load degree and narrows the range to that pick's neighbours.
                Do
                    ' dl is recomputed from the shrinking range. The loop test reads this value,
                    ' so the pass whose step first falls below the limit still runs. Example: 20,
                    ' 8, 3.2, 1.28, then stop.
                    dl = maxMoveLength / _IntervalCount
                    If _CanMoveLeft Then
                        dl *= -1
                    End If
                    ' MoveCalculation always shifts the last list, so variant k sits k*dl from the
                    ' seed.
                    For i As Integer = 1 To _IntervalCount

                        MoveCalculation(dl)

                    Next

                    ' choosing best solution

                    For curI = 0 To _CalculationLists.Count - 1
                        loadDegree = solutioncheck(_CalculationLists(curI))
                        ' Ties keep the earlier index, i.e. the smaller shift.
                        If curI = 0 Then
                            minLoadDegreeIndex = 0
                            minLoadDegree = loadDegree
                        ElseIf loadDegree < minLoadDegree Then
                            minLoadDegreeIndex = curI
                            minLoadDegree = loadDegree
                        End If
                    Next

                    Dim calc1 As ICalculationList, calc2 As ICalculationList
                    ' Picks the two lists bracketing the minimum. Example with indices 0..5: min
                    ' at 3 gives 2 and 4; min at 0 gives 0 and 1; min at 5 gives 4 and 5.
                    Select Case minLoadDegreeIndex

                        Case 0
                            calc1 = _CalculationLists(0)
                            calc2 = _CalculationLists(1)

                        Case _CalculationLists.Count - 1
                            calc1 = _CalculationLists(_CalculationLists.Count - 2)
                            calc2 = _CalculationLists(_CalculationLists.Count - 1)

                        Case Else
                            calc1 = _CalculationLists(minLoadDegreeIndex - 1)
                            calc2 = _CalculationLists(minLoadDegreeIndex + 1)

                    End Select


                    ' Only improvements over the best of all passes replace the stored solution.
                    If minLoadDegree < _minLoadDegreeSolution Then
                        _BestSolution = _CalculationLists(minLoadDegreeIndex)
                        _minLoadDegreeSolution = minLoadDegree
                    End If
                    _CalculationLists.Clear()

                    'reorganization
                    maxMoveLength = Math.Abs(calc1.CalcList(0).th_pl_X_dir - calc2.CalcList(0).th_pl_X_dir)
                    ' calc1 becomes the new seed, because MoveCalculation reads the last list and
                    ' always shifts in the same direction.
                    _CalculationLists.Add(calc1)
                    Dim x = calc1.CalcList(0).th_pl_X_dir

                Loop While Math.Abs(dl) >= _LimitIntervalLength


                ' A layout whose highest load degree is at most 1 is accepted at once.
                If _minLoadDegreeSolution <= 1 Then
                    Return GetBestSolutionCompletely()
                End If


            Else
                If _minLoadDegreeSolution <= 1 Then
                    Return GetBestSolutionCompletely()
                End If
            End If
            ' Without a given distance the spacing shrinks; with a given distance one section is
            ' added instead.
            If Not _locPos.Geometry.BounderyConditions.InterDistChecked Then
                ' A maximum distance near zero leaves nothing to shrink, so the best layout found
                ' so far is returned.
                If _dist_int_max < 0.1 Then
                    Return GetBestSolutionCompletely()
                End If
                _dist_int -= _delX_dist_int


                ' Example: 1500/450 = 3.33 truncates to 3 sections.
                _Numb_OfSections = CInt(Math.Truncate(_l_int / _dist_int))
                If _locPos.Geometry.BounderyConditions.NumberOfThornsChecked Then
                    ' Stops once the layout would need more thorns than the given count.
                    If _Numb_OfSections + 1 > _locPos.Geometry.BounderyConditions.NumberOfThorns Then
                        Return GetBestSolutionCompletely()
                    End If
                End If

            Else
                _Numb_OfSections += 1
            End If

            ' Re-centres the layout; the joint start is added only after maxMoveLength is taken,
            ' which matches the earlier computation.
            _Str2_dist_edge = (_UJ_length - _Numb_OfSections * _dist_int) / 2


            maxMoveLength = _Str2_dist_edge - _dist_edge_min
            _Str2_dist_edge += _UJ_StartX
            dl = maxMoveLength / _IntervalCount
            If _CanMoveLeft Then
                dl *= -1
            End If
        Loop While Not ((_dist_int < _dist_int_min) Or (_Str2_dist_edge - _UJ_StartX < _dist_edge_min))
        Return GetBestSolutionCompletely()

    End Function

    ''' <summary>
    ''' Builds the final layout. The end thorns are reused from the search, while interior thorns
    ''' are rebuilt as plain objects that carry position and load, then get influence widths,
    ''' reinforcement and a full Proof.
    ''' </summary>
    Private Function GetBestSolutionCompletely() As ICalculationList

        Dim result As ICalculationList = New CalculationList
        ' An empty best layout yields an empty list.
        If _BestSolution.CalcList.Count < 1 Then Return result
        result.CalcList.Add(_BestSolution.CalcList(0))
        If _BestSolution.CalcList.Count > 1 Then
            ' Only interior positions and loads are copied; their capacities come from the Proof
            ' run below.
            For i As Integer = 1 To _BestSolution.CalcList.Count - 2
                Dim calcObj As ICalculationObject = New CalculationObject

                calcObj.th_pl_X_dir = _BestSolution.CalcList(i).th_pl_X_dir
                calcObj.th_pl_Y_dir = _BestSolution.CalcList(i).th_pl_Y_dir
                calcObj.th_name = _th_name

                calcObj.V_existing = _BestSolution.CalcList(i).V_existing
                result.CalcList.Add(calcObj)
            Next

            result.CalcList.Add(_BestSolution.CalcList(_BestSolution.CalcList.Count - 1))
        End If
        Reporting.WriteLine("-----------------------------------------")
        Reporting.WriteLine($"Einflussbreitenermittlung für Dorn {_th_name}")
        Reporting.WriteLine("(GetBestSolutionCompletely)")
        Reporting.WriteLine("-----------------------------------------")
        For i As Integer = 1 To _BestSolution.CalcList.Count - 2

            getComp_iw(result, i)
            AddReinforcement(result.CalcList(i))

        Next


        Reporting.WriteLine("-----------------------------------------")
        Reporting.WriteLine($"Ende Einflussbreitenermittlung für Dorn {_th_name}")
        Reporting.WriteLine("-----------------------------------------")
        ' Uses the clones, whose reinforcement GetMaxVrdThorn may have set.
        Dim locCompData As IComponentData = New ComponentData(_cloneComp1, _cloneComp2, _UJ, result)


        Dim proofSolution As Proof = New Proof
        proofSolution.init(_locPos.GeneralStatements.DesignCode, result, locCompData)

        result = proofSolution.CalcList
        Return result

    End Function

    ''' <summary>
    ''' Same division as the inline dl computations, without the direction sign.
    ''' </summary>
    Private Function Getdl(moveLength As Double) As Double
        Return moveLength / _IntervalCount
    End Function

    ''' <summary>
    ''' Statische Berechnung der zu berechneten Situation
    ''' </summary>
    Private Sub StaticCalulation(currentResult As ICalculationList)

        ' Without a position nothing is calculated, and the list keeps the loads it already had.
        If _locPos IsNot Nothing Then
            _StaticCal.init(currentResult, _locPos.Loads)
            currentResult = _StaticCal.GetResult(currentResult)
        End If

    End Sub

    Private Sub SumLoadsAndCheckMoveAble()
        ' Two thorns at the joint start and end, so their loads are the two end reactions.
        Dim calcList As ICalculationList = Me.CreateCalculationList(2, _UJ_StartX, _UJ_length)

        StaticCalulation(calcList)
        ' Zeroed before summing, so the total holds only this list's loads.
        _SumLoads.Value(Pointload.kN) = 0
        For i = 0 To calcList.CalcList.Count - 1
            _SumLoads += calcList.CalcList(i).V_existing
        Next
        If _CanMoveEnabled = False Then
            _CanMoveLeft = False
            _CanMoveRight = False
            Exit Sub
        End If

        ' Reactions within 0.1 kN count as balanced, and no shift is searched.
        If Math.Abs(calcList.CalcList(0).V_existing.Value(Pointload.kN) - calcList.CalcList(1).V_existing.Value(Pointload.kN)) < 0.1 Then
            _CanMoveLeft = False
            _CanMoveRight = False
        ElseIf calcList.CalcList(0).V_existing.Value(Pointload.kN) > calcList.CalcList(1).V_existing.Value(Pointload.kN) Then
            _CanMoveLeft = True
        Else
            _CanMoveRight = True
        End If
    End Sub

    ''' <summary>
    ''' Ermittlung der maximal aufnehmbaren Last eines Dorns für die Ermittlung der minimalen Anzahl von Dornen im Anschlussbereich
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetMaxVrdThorn() As Double

        Dim locDet_Vrd_trag As New BELNONIADet_Vrd_s_DB(_UJ.Width(Linear.mm), _th_name)
        Dim k1 As Double = 0                 '[kN] Startwert
        ' The upper start is 5 % above the value from the capacity helper, so that value itself
        ' lies inside the search range.
        Dim k2 As Double = 1.05 * locDet_Vrd_trag.det_vrd_s '[kN] Endwert

        Dim k As Double = (k1 + k2) / 2 '[kN]

        Dim calc As ICalculationList = CreateCalculationList(1, _UJ_StartX + _UJ_length / 2, 0)
        Dim ComponentData As IComponentData
        ' Be careful! When using the Binary-search k1<k2, otherwise use another condition to break. 
        Do
            ' Built from the original components, not the clones.
            ComponentData = New ComponentData(_Comp1, _Comp2, _UJ, calc)

            ' On an invalid component set the error is reported and 0 is returned, which makes
            ' minThornCount fall back to one thorn.
            If Not ComponentData.status.IsOK Then
                OnError(123, ComponentData.status.ErrorList(0).Message, "GetMaxVrdThorn")
                Return 0
            End If

            Dim proofSolution As Proof = New Proof
            proofSolution.init(_locPos.GeneralStatements.DesignCode, calc, ComponentData)

            calc = proofSolution.CalcList
            Reporting.WriteLine($"Vrd_trag = {calc.CalcList(0).Vrd_trag}")
            ' The first pass tests whatever load the freshly created object carries; later passes
            ' test the midpoint written below.
            Dim d1 As Double = calc.CalcList(0).V_existing.Value(Pointload.kN)
            Dim d2 As Double = calc.CalcList(0).Vrd_trag.Value(Pointload.kN)

            If d1 > d2 Then
                k2 = d1
                Reporting.WriteLine($"neuer Endwert = {k2}")
            Else
                k1 = d1
                Reporting.WriteLine($"neuer Startwert = {k1}")
            End If

            k = (k1 + k2) / 2
            ' Writes the new midpoint as the load for the next Proof.
            calc.CalcList(0).V_existing.Value(Pointload.kN) = k

            Reporting.WriteLine($"aktueller Wert = {k}")

        Loop While Math.Abs(k1 - k2) >= 0.001

        Reporting.WriteLine("-------------------------------------------")
        Reporting.WriteLine("Ende der Ermittlung der maximalen Dornkraft")
        Reporting.WriteLine($"StartValue = {k1}")
        Reporting.WriteLine("-------------------------------------------")

        ' Copies the reinforcement from the last Proof into the clones' armouring positions 0 to
        ' 2. The mid stirrup count is set to zero. The loop exits at the first component lacking
        ' bars or stirrups, which leaves component 2 untouched if component 1 lacks them.
        For i As Integer = 0 To 1
            Dim comp As Component = _cloneComp1
            Dim compValue As IComponentResult = calc.CalcList(0).CompValues1
            If i = 1 Then
                comp = _cloneComp2
                compValue = calc.CalcList(0).CompValues2
            End If

            If compValue.barList.Count < 1 Then Exit For
            If compValue.stirrupList.Count < 1 Then Exit For

            Dim edgeStir As ReinforcementPosition = comp.Armouring(0)
            comp.Armouring.UserReinforcementchecked = True
            edgeStir.Diameter(Linear.mm) = compValue.stirrupList(0).Diameter(Linear.mm)
            edgeStir.NumberOfItems = compValue.stirrupList.Count
            Dim barCount As ReinforcementPosition = comp.Armouring(1)
            barCount.Diameter(Linear.mm) = compValue.barList(0).Diameter(Linear.mm)
            barCount.NumberOfItems = compValue.barList.Count
            Dim midStir As ReinforcementPosition = comp.Armouring(2)
            midStir.Diameter(Linear.mm) = compValue.stirrupList(0).Diameter(Linear.mm)
            midStir.NumberOfItems = 0
        Next i

        Return k1

    End Function


    ''' <summary>
    ''' Start count = total load / thorn capacity rounded up, raised to the count that keeps spacing
    ''' within the maximum and capped by the minimum spacing. Example: 230/60 gives 4; 1500/500
    ''' gives 3; 1500/100 gives 15; result 4.
    ''' </summary>
    Private Sub minThornCount()

        _maxVrd = GetMaxVrdThorn()

        If _maxVrd > 0.0 And _dist_int_max > 0.1 Then
            _StartThornCount = CInt(BELNONIA.DetCalcValue.MathPlus.RoundUp(_SumLoads.Value(Pointload.kN) / _maxVrd, 0))
        Else
            _StartThornCount = 1
        End If

        Dim thornCount2 As Integer = 1
        If _dist_int_max > 0 Then thornCount2 = SellaVia.Math.MathPlus.RoundUp(Of Integer)(_l_int / _dist_int_max, 0)

        _StartThornCount = Math.Max(_StartThornCount, thornCount2)
        ' The minimum-spacing cap is applied last, so it wins over the load requirement.
        _StartThornCount = Math.Min(_StartThornCount, SellaVia.Math.MathPlus.RoundUp(Of Integer)(_l_int / _dist_int_min))

    End Sub

    Private _StartThornCount As Integer = 1

    ''' <summary>
    ''' Number of shifted variants added per refinement pass.
    ''' </summary>
    Private _IntervalCount As Integer = 5
    ''' <summary>
    ''' Refinement stops after the first pass whose step falls below this length.
    ''' </summary>
    Private _LimitIntervalLength As Double = 2.0

    Private _NextCalculationList As ICalculationList

    Private _maxVrd As Double

    Private _cloneComp1 As Component
    Private _cloneComp2 As Component

    Private _FirstHere As Boolean = True

    ''' <summary>
    ''' Index 0 holds the seed; MoveCalculation appends each shifted variant.
    ''' </summary>
    Private _CalculationLists As List(Of ICalculationList) = New List(Of ICalculationList)

    Private _BestSolution As ICalculationList = Nothing
    Private _minLoadDegreeSolution As Double = Double.MaxValue

    ''' <summary>
    ''' Places thorns at edgeDistanceLeft + i*thornDistance at mid-height and computes each
    ''' influence width. Example: 3, 200, 400 gives 200, 600, 1000.
    ''' </summary>
    Private Function CreateCalculationList(thornCount As Integer, edgeDistanceLeft As Double, thornDistance As Double) As ICalculationList
        Dim calcList As ICalculationList = New CalculationList
        For i As Integer = 0 To thornCount - 1
            Dim calcObj As ICalculationObject = New CalculationObject
            calcObj.th_pl_X_dir = edgeDistanceLeft + i * thornDistance
            calcObj.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
            calcObj.th_name = _th_name
            calcList.CalcList.Add(calcObj)

        Next
        Reporting.WriteLine("-----------------------------------------")
        Reporting.WriteLine($"Einflussbreitenermittlung für Dorn {_th_name}")
        Reporting.WriteLine("(CreateCalculationList)")
        Reporting.WriteLine("-----------------------------------------")

        For i As Integer = 0 To thornCount - 1
            getComp_iw(calcList, i)
        Next

        Reporting.WriteLine("-----------------------------------------")
        Reporting.WriteLine($"Ende Einflussbreitenermittlung für Dorn {_th_name}")
        Reporting.WriteLine("-----------------------------------------")
        Reporting.WriteLine("")

        Return calcList

    End Function

    ''' <summary>
    ''' Full evaluation: reinforcement for both components from the clones' armouring, statics, then
    ''' Proof over every thorn. The result is appended to the working lists.
    ''' </summary>
    Private Sub NewCalculation(thornCount As Integer, edgeDistanceLeft As Double, thornDistance As Double)

        Dim calcList As ICalculationList = CreateCalculationList(thornCount, edgeDistanceLeft, thornDistance)

        Dim loc1 As IReinforcementListFactory1 = New ReinforcementFactoryStandard
        For i As Integer = 0 To calcList.CalcList.Count - 1
            ' The first argument selects component 1 or 2; the factory is reused, so its lists are
            ' read right after each init.
            DirectCast(loc1, ReinforcementFactoryStandard).init(1, _cloneComp1.Armouring(0).Diameter(Linear.mm), calcList.CalcList(i), _cloneComp1, _cloneComp1.Armouring(0).NumberOfItems, _cloneComp1.Armouring(1).NumberOfItems)
            calcList.CalcList(i).CompValues1.stirrupList = loc1.getStiorrupList()
            calcList.CalcList(i).CompValues1.barList = loc1.getBarlist()
            DirectCast(loc1, ReinforcementFactoryStandard).init(2, _cloneComp2.Armouring(0).Diameter(Linear.mm), calcList.CalcList(i), _cloneComp2, _cloneComp2.Armouring(0).NumberOfItems, _cloneComp2.Armouring(1).NumberOfItems)
            calcList.CalcList(i).CompValues2.stirrupList = loc1.getStiorrupList()
            calcList.CalcList(i).CompValues2.barList = loc1.getBarlist()
        Next

        StaticCalulation(calcList)

        Dim locCompData As IComponentData = New ComponentData(_cloneComp1, _cloneComp2, _UJ, calcList)

        Dim proofSolution As Proof = New Proof
        proofSolution.init(_locPos.GeneralStatements.DesignCode, calcList, locCompData)

        calcList = proofSolution.CalcList
        _CalculationLists.Add(calcList)


    End Sub

    ''' <summary>
    ''' Same per-thorn reinforcement set-up as in NewCalculation, for a single object.
    ''' </summary>
    Private Sub AddReinforcement(calcObj As ICalculationObject)

        Dim loc1 As IReinforcementListFactory1 = New ReinforcementFactoryStandard
        DirectCast(loc1, ReinforcementFactoryStandard).init(1, _cloneComp1.Armouring(0).Diameter(Linear.mm), calcObj, _cloneComp1, _cloneComp1.Armouring(0).NumberOfItems, _cloneComp1.Armouring(1).NumberOfItems)
        calcObj.CompValues1.stirrupList = loc1.getStiorrupList()
        calcObj.CompValues1.barList = loc1.getBarlist()
        DirectCast(loc1, ReinforcementFactoryStandard).init(2, _cloneComp2.Armouring(0).Diameter(Linear.mm), calcObj, _cloneComp2, _cloneComp2.Armouring(0).NumberOfItems, _cloneComp2.Armouring(1).NumberOfItems)
        calcObj.CompValues2.stirrupList = loc1.getStiorrupList()
        calcObj.CompValues2.barList = loc1.getBarlist()
    End Sub

    ''' <summary>
    ''' calculates the currently last calulated sitiation greater dx
    ''' </summary>
    ''' <param name="dl"></param>
    ''' <remarks></remarks>
    Private Sub MoveCalculation(dl As Double)

        Dim calcList As ICalculationList = _CalculationLists(_CalculationLists.Count - 1)
        Dim calcListSmall As ICalculationList = New CalculationList
        Dim SavecalcCount As Integer = calcList.CalcList.Count


        'begin of the calculation list
        Dim calcObj As ICalculationObject = New CalculationObject
        calcObj.th_pl_X_dir = calcList.CalcList(0).th_pl_X_dir + dl
        calcObj.th_pl_Y_dir = calcList.CalcList(0).th_pl_Y_dir
        calcObj.th_name = _th_name
        AddReinforcement(calcObj)
        calcListSmall.CalcList.Add(calcObj)

        'end of the calculation list

        If calcList.CalcList.Count > 1 Then
            For i As Integer = 1 To SavecalcCount - 2
                ' The interior load starts at zero and is filled by the static calculation below.
                calcObj = New Str2_InterpolationFaster.HelpCalculationObject(calcList.CalcList(i).Vrd_trag.Value(Pointload.kN))
                calcObj.th_pl_X_dir = calcList.CalcList(i).th_pl_X_dir + dl
                calcObj.th_pl_Y_dir = calcList.CalcList(i).th_pl_Y_dir
                calcObj.th_name = _th_name
                calcListSmall.CalcList.Add(calcObj)


            Next

            calcObj = New CalculationObject
            calcObj.th_pl_X_dir = calcList.CalcList(calcList.CalcList.Count - 1).th_pl_X_dir + dl
            calcObj.th_pl_Y_dir = calcList.CalcList(calcList.CalcList.Count - 1).th_pl_Y_dir
            calcObj.th_name = _th_name
            AddReinforcement(calcObj)
            calcListSmall.CalcList.Add(calcObj)

        End If

        For i As Integer = 0 To calcListSmall.CalcList.Count - 1
            getComp_iw(calcListSmall, i)
        Next

        StaticCalulation(calcListSmall)

        ' Component data is built from the end thorns only.
        Dim OnlyStirupCalculationList As ICalculationList = New CalculationList
        OnlyStirupCalculationList.CalcList.Add(calcListSmall.CalcList(0))
        If calcListSmall.CalcList.Count > 1 Then
            OnlyStirupCalculationList.CalcList.Add(calcListSmall.CalcList(calcListSmall.CalcList.Count - 1))
        End If

        Dim locCompData As IComponentData = New ComponentData(_cloneComp1, _cloneComp2, _UJ, OnlyStirupCalculationList)

        Dim proofSolution As Proof = New Proof
        ' The last argument is the index to prove: first 0, then the last index when there is more
        ' than one thorn.
        proofSolution.init(_locPos.GeneralStatements.DesignCode, calcListSmall, locCompData, 0)

        calcListSmall = proofSolution.CalcList
        If calcListSmall.CalcList.Count > 1 Then
            proofSolution.init(_locPos.GeneralStatements.DesignCode, calcListSmall, locCompData, calcListSmall.CalcList.Count - 1)
            calcListSmall = proofSolution.CalcList
        End If

        _CalculationLists.Add(calcListSmall)

    End Sub
    ''' <summary>
    ''' Prüft ob die aktuelle Lösung einer Konstruktion maßgeblich ist.
    ''' </summary>
    ''' <param name="result">Die aktuell zu überprüfende Lösung</param>
    ''' <returns>Der maßgebliche Auslastungsgrad in der Lösung. Je kleiner desto besser ist die Lösung.</returns>
    Private Function solutioncheck(result As ICalculationList) As Double
        Dim minXLoadDegree As Double = 0.0
        For i As Integer = 0 To result.CalcList.Count - 1
            Dim Vmax As Double = result.CalcList(i).Vrd_trag.Value(Pointload.kN)
            Dim Vact As Double = result.CalcList(i).V_existing.Value(Pointload.kN)
            Dim minYLoadDegree As Double

            If Vmax > 0 Then
                minYLoadDegree = Vact / Vmax
            Else
                minYLoadDegree = 100000.0
            End If

            If i = 0 Then
                minXLoadDegree = minYLoadDegree
            ElseIf minXLoadDegree < minYLoadDegree Then
                minXLoadDegree = minYLoadDegree
            End If
        Next
        Return minXLoadDegree
    End Function

    Private Class HelpCalculationObject : Implements ICalculationObject

        Private _th_name As String
        ''' <summary>
        ''' Thorn name
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property th_name As String Implements ICalculationObject.th_name
            Get
                Return _th_name
            End Get
            Set(value As String)
                _th_name = value
            End Set
        End Property

        Private _th_pl_X_dir As Double          '[m] x-position in joint coordinate system
        ''' <summary>
        ''' x-position in joint coordinate system
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property th_pl_X_dir As Double Implements ICalculationObject.th_pl_X_dir
            Get
                Return _th_pl_X_dir
            End Get
            Set(value As Double)
                _th_pl_X_dir = value
            End Set
        End Property


        Private _V_existing As Pointload = Pointload.Create
        ''' <summary>
        ''' SLS-Load at Designpoint
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property V_existing As Pointload Implements ICalculationObject.V_existing
            Get
                Return _V_existing
            End Get
            Set(value As Pointload)
                _V_existing = value
            End Set
        End Property

        Private _Vrd_trag As Pointload = Pointload.Create
        ''' <summary>
        ''' Allowable total load component
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Vrd_trag As Pointload Implements ICalculationObject.Vrd_trag
            Get
                Return _Vrd_trag
            End Get
        End Property

        ''' <summary>
        ''' The capacity is fixed at creation; the load stays zero until a static calculation sets
        ''' it.
        ''' </summary>
        Public Sub New(vrd_trag_kN As Double)
            th_name = "HSD BELNONIA 122"
            V_existing.Value(Pointload.kN) = 0.0

            _Vrd_trag.Value(Pointload.kN) = vrd_trag_kN
        End Sub


        Private _th_pl_Y_dir As Double           '[m] y-position in joint coordinate system
        ''' <summary>
        ''' y-position in joint coordinate system
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property th_pl_Y_dir As Double Implements ICalculationObject.th_pl_Y_dir
            Get
                Return _th_pl_Y_dir
            End Get
            Set(value As Double)
                _th_pl_Y_dir = value
            End Set
        End Property

        Private _iw_l As Double

        Private _iw_r As Double


        Private _CompValues1 As IComponentResult
        ''' <summary>
        ''' Properties of Component 1 at current position of the Thorn 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CompValues1 As IComponentResult Implements ICalculationObject.CompValues1
            Get
                Return Nothing
            End Get
            Set(value As IComponentResult)
                _CompValues1 = value
            End Set
        End Property

        Private _CompValues2 As IComponentResult
        ''' <summary>
        ''' Eigenschaften der Komponente 2 an der aktuellen Position des Dorns
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CompValues2 As IComponentResult Implements ICalculationObject.CompValues2
            Get
                Return Nothing
            End Get
            Set(value As IComponentResult)
                _CompValues2 = value
            End Set
        End Property

        Public ReadOnly Property detLoadCarryingCapacities As IResultValues Implements ICalculationObject.detLoadCarryingCapacities
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides Function ToString() As String
            ' The load degree at the end is printed as a percentage of the capacity.
            Return _th_name & My.Resources.BelnoniaCalculationRessources.XDistance & _th_pl_X_dir & My.Resources.BelnoniaCalculationRessources.LocationOfInstallation & _th_pl_Y_dir & My.Resources.BelnoniaCalculationRessources.ExistingLoad & _V_existing.Value(Pointload.kN) & My.Resources.BelnoniaCalculationRessources.PermissibleLoad & _Vrd_trag.Value(Pointload.kN) & My.Resources.BelnoniaCalculationRessources.LoadDegree & V_existing / Vrd_trag * 100 & "%"
        End Function

    End Class

End Class
