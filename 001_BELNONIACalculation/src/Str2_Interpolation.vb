' Places a row of thorns along a joint and searches for the layout whose most heavily loaded thorn
' has the lowest utilisation. On the first CalcList call the two components are cloned, and a
' two-thorn trial at the joint ends sums the loads and picks the direction the row may shift. Each
' call then bisects a single thorn's capacity, which also writes a matching reinforcement layout
' into the clones that every later layout reads. CalcList derives a start count and spacing, then
' alternates a shift search (sampling offsets and narrowing around the best) with fallbacks that
' add sections or shrink spacing, until a layout with utilisation at most 1 is found or the
' spacing and edge limits run out.
Imports BELNONIA.Interfaces
Imports SellaVia.Measurement
Imports SellaVia.Math
Imports BELNONIA.DetCalcValue


Public Class Str2_Interpolation
    Inherits StategyBaseAutoInterpolation
    ''' <summary>
    ''' Amount the spacing is reduced by in each fallback round when neither spacing nor thorn count
    ''' is fixed, e.g. 300 becomes 250.
    ''' </summary>
    Private _delX_dist_int As Double = 50

    ''' <summary>
    ''' A computed spacing is truncated down to a multiple of this value, so 333.3 with 50 gives
    ''' 300.
    ''' </summary>
    Private _dist_int_Rounding As Double = 50.0


    ''' <summary>
    ''' Set by SumLoadsAndCheckMoveAble, which makes at most one of the two flags true; a left move
    ''' makes the shift step in CalcList negative.
    ''' </summary>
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

    Private _CanMoveLeft As Boolean = False
    Private _CanMoveRight As Boolean = False

    ''' <summary>
    ''' When false, both move flags stay false, so CalcList evaluates only centred layouts.
    ''' </summary>
    Public Property CanMoveEnabled As Boolean = True


    ''' <summary>
    ''' Sum of the loads on the two end thorns of the first-call trial; minThornCount divides it by
    ''' maxVrd to estimate the thorn count.
    ''' </summary>
    Public ReadOnly Property SumLoads As Pointload
        Get
            Return _SumLoads
        End Get
    End Property

    Private _SumLoads As Pointload = Pointload.Create
    Private _StaticCal As New StaticCal


    ''' <summary>
    ''' Determine Beginning Startthron
    ''' </summary>
    ''' <returns></returns>
    Private _FirstHere As Boolean = True
    ''' <summary>
    ''' Highest single-thorn load that passed the proof in GetMaxVrdThorn, recomputed on every
    ''' CalcList call.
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
        Set(ByVal value As Double)
            _delX_dist_int = value
        End Set
    End Property

    ''' <summary>
    ''' Replaced by minThornCount before use, and by a fixed thorn count from the boundary
    ''' conditions.
    ''' </summary>
    Private _StartThornCount As Integer = 1                     ' Startwert
    ''' <summary>
    ''' Each refinement round evaluates this many shifted layouts.
    ''' </summary>
    Private _IntervalCount As Integer = 5                       ' Anzahl der Intervalle die herangezogen werden
    ''' <summary>
    ''' Refinement ends after the first round whose step is below this length.
    ''' </summary>
    Private _LimitIntervalLength As Double = 2.0                ' kleinen Abstand in mm , bei dem Abbruch gemacht wird
    Private _NextCalculationList As ICalculationList

    Private _maxVrd As Double

    ''' <summary>
    ''' Clones of the two components: GetMaxVrdThorn writes the reinforcement into them and
    ''' NewCalculation reads it back, so the originals are not changed by the search.
    ''' </summary>
    Private _cloneComp1 As Project.Component
    Private _cloneComp2 As Project.Component

    ''' <summary>
    ''' Working set of evaluated layouts; index 0 holds the current anchor before the shifted
    ''' samples are appended.
    ''' </summary>
    Private _CalculationLists As New List(Of ICalculationList)
    ''' <summary>
    ''' Best layout across all rounds of one CalcList call, ranked by solutioncheck; both fields are
    ''' reset at the start of each call.
    ''' </summary>
    Private _BestSolution As ICalculationList = Nothing
    Private _minLoadDegreeSolution As Double = Double.MaxValue

    ''' <summary>
    ''' Here the calculation itself
    ''' </summary>
    ''' <returns></returns>
    Protected Overrides Function CalcList() As ICalculationList
        ' When a result is already present, nothing is recalculated and Nothing is returned.
        If _locResult Is Nothing Then
            ' Only first time here
            If _FirstHere Then
                ' Check if comp1 or compo2 exist
                If _Comp1 Is Nothing Or _Comp2 Is Nothing Then
                    ' Nothing to do here
                    Return Nothing
                End If

                ' C.=Distances
                _cloneComp1 = DirectCast(_Comp1.Clone, BELNONIA.Project.Component)
                _cloneComp2 = DirectCast(_Comp2.Clone, BELNONIA.Project.Component)

                ' Guarded by _FirstHere, so the load sum and move direction are fixed once and
                ' reused by later calls.
                SumLoadsAndCheckMoveAble()

                _FirstHere = False
            End If

            ' determine min Thorn count by geht max Vrdth
            minThornCount()

            ' First Step :
            Dim distanceLeft As Double = _dist_edge

            ' A fixed thorn count from the boundary conditions replaces the estimate from
            ' minThornCount.
            If _locPos.Geometry.BounderyConditions.NumberOfThornsChecked Then
                _StartThornCount = _locPos.Geometry.BounderyConditions.NumberOfThorns
            End If
            ' Sections are the gaps between thorns, one fewer than the thorn count.
            _Numb_OfSections = _StartThornCount - 1

            If _locPos.Geometry.BounderyConditions.InterDistChecked Then
                _dist_int = _locPos.Geometry.BounderyConditions.IntermediateDistance(Linear.mm)
                ' Fixed spacing: the free length excludes an edge zone of (0.75 + factor/2) times
                ' the height at each end; length 2000, factor 1 and height 400 give 1000, so
                ' spacing 300 gives RoundUp(3.33) = 4 sections, and the row is centred with 400 to
                ' spare on each side.
                Dim lspace As Double = _UJ_length - (2 * (0.75 + _locPos.Geometry.BounderyConditions.DistanceFactor / 2) * _UJ_hight)
                _Numb_OfSections = SellaVia.Math.MathPlus.RoundUp(Of Integer)(lspace / _dist_int)
                distanceLeft = (_UJ_length - _Numb_OfSections * _dist_int) / 2 + _UJ_StartX
            Else
                ' he wants at least one thorn
                If _StartThornCount > 1 Then
                    ' E.g. _l_int 1000 over 3 sections gives 333.3, truncated to 300 with rounding
                    ' 50, then capped at _dist_int_max.
                    _dist_int = _l_int / _Numb_OfSections
                    _dist_int = Math.Truncate(_dist_int / _dist_int_Rounding) * _dist_int_Rounding
                    If _dist_int > _dist_int_max Then
                        _dist_int = _dist_int_max
                    End If
                    ' Centres the row: length 1200 with 3 sections of 300 leaves 150 at each end.
                    distanceLeft = (_UJ_length - _Numb_OfSections * _dist_int) / 2 + _UJ_StartX
                Else
                    ' A single thorn sits at the middle of the joint.
                    _dist_int = 0.0
                    distanceLeft = _UJ_length / 2 + _UJ_StartX
                End If
            End If

            Dim CalculationListMin As New CalculationList


            ' Abstand : Max. Abstand mit der Anzahl der Intervalle 
            Dim maxDistance As Double = distanceLeft - _UJ_StartX - _dist_edge_min
            ' Schrittweite
            Dim dl As Double = maxDistance / _IntervalCount
            ' Nach links verschieben
            If _CanMoveLeft Then
                dl = dl * -1.0
            End If

            ' Samples lie at distanceLeftStart + J*dl for J = 1 to _IntervalCount; maxDistance 150
            ' moving left gives offsets of 30, 60, ... 150, so the last one reaches the minimum
            ' edge distance.
            Dim distanceLeftStart As Double = distanceLeft

            _minLoadDegreeSolution = Double.MaxValue
            _BestSolution = Nothing

            Do
                ' Cleared so that the unshifted layout becomes index 0 and the first anchor of the
                ' refinement.
                _CalculationLists.Clear()

                NewCalculation(_Numb_OfSections + 1, distanceLeft, _dist_int)

                Dim loadDegree As Double = solutioncheck(_CalculationLists(0))
                If loadDegree < _minLoadDegreeSolution Then
                    _BestSolution = _CalculationLists(0)
                    _minLoadDegreeSolution = loadDegree
                End If

                ' Refinement is skipped when the step is at most _LimitIntervalLength, when no
                ' shift direction was chosen, or for a single thorn; the unshifted layout then
                ' decides alone.
                If Math.Abs(dl) > _LimitIntervalLength And (_CanMoveLeft Or _CanMoveRight) And _Numb_OfSections > 0 Then
                    Dim CalculationListMinus As ICalculationList
                    Dim CalculationListPlus As ICalculationList

                    Do
                        ' Schrittweite
                        dl = maxDistance / _IntervalCount
                        ' Nach links verschieben
                        If _CanMoveLeft Then
                            dl = dl * -1.0
                        End If


                        ' The list already holds the anchor at index 0 (the unshifted layout
                        ' first, then the previous lower bracket), so it ends with _IntervalCount
                        ' + 1 entries.
                        For J = 1 To _IntervalCount
                            NewCalculation(_Numb_OfSections + 1, distanceLeftStart + J * dl, _dist_int)
                        Next

                        Dim solutionBestVal As Double
                        Dim solutionBestIndex As Integer
                        For k = 0 To _CalculationLists.Count - 1
                            loadDegree = solutioncheck(_CalculationLists(k))

                            If k = 0 Then
                                solutionBestVal = loadDegree
                                solutionBestIndex = 0
                            Else
                                If loadDegree < solutionBestVal Then
                                    solutionBestVal = loadDegree
                                    solutionBestIndex = k
                                End If
                            End If
                        Next


                        ' The new bracket spans the best entry's neighbours; e.g. best index 3 of
                        ' 0..5 gives 2 and 4, two steps wide, so the next step is 2/5 of this one;
                        ' at either end it spans the best and its only neighbour, a 1/5 reduction.
                        Select Case solutionBestIndex
                            Case 0
                                CalculationListMinus = _CalculationLists(0)
                                CalculationListPlus = _CalculationLists(1)
                            Case _CalculationLists.Count - 1
                                CalculationListMinus = _CalculationLists(_CalculationLists.Count - 2)
                                CalculationListPlus = _CalculationLists(_CalculationLists.Count - 1)
                            Case Else
                                CalculationListMinus = _CalculationLists(solutionBestIndex - 1)
                                CalculationListPlus = _CalculationLists(solutionBestIndex + 1)
                        End Select


                        ' The global best is compared separately, so it can come from any round.
                        If solutionBestVal < _minLoadDegreeSolution Then
                            _BestSolution = _CalculationLists(solutionBestIndex)
                            _minLoadDegreeSolution = solutionBestVal
                        End If

                        _CalculationLists.Clear()

                        ' The next round searches between the brackets: their first-thorn distance
                        ' becomes the search width and the lower bracket becomes the new anchor at
                        ' index 0.
                        maxDistance = Math.Abs(CalculationListMinus.CalcList()(0).th_pl_X_dir - CalculationListPlus.CalcList()(0).th_pl_X_dir)
                        _CalculationLists.Add(CalculationListMinus)
                        ' dl is recomputed at the top of each round, so the loop exits after the
                        ' first round whose step fell below _LimitIntervalLength.
                        distanceLeftStart = CalculationListMinus.CalcList()(0).th_pl_X_dir

                    Loop While Math.Abs(dl) >= _LimitIntervalLength
                    ' A utilisation of at most 1 means each thorn's existing load is within its
                    ' capacity, so the search stops here.
                    If _minLoadDegreeSolution <= 1.0 Then
                        Return _BestSolution
                    End If
                    ' If sich das Nachbessern hier nicht lohnst, einfach mal abbrechen
                ElseIf _minLoadDegreeSolution <= 1.0 Then
                    ' Without refinement, the unshifted layout is accepted on the same condition.
                    Return _BestSolution
                End If

                ' Anzahl der Intervalle prfen
                ' wenn nichts gefunden wird , eine Ausweichstrategie finden.


                If Not _locPos.Geometry.BounderyConditions.InterDistChecked Then
                    ' With a fixed thorn count or no usable maximum spacing there is no other
                    ' layout to try, so the best so far is returned even if its utilisation
                    ' exceeds 1.
                    If _locPos.Geometry.BounderyConditions.NumberOfThornsChecked Or _dist_int_max < 0.1 Then
                        Return _BestSolution
                    End If
                    ' Verkleinern 
                    _dist_int -= _delX_dist_int
                    ' Spacing shrinks and the section count follows it, e.g. 1000 / 250 gives 4.
                    _Numb_OfSections = CInt(Math.Truncate(_l_int / _dist_int))
                Else
                    ' With a fixed spacing, one more section is added instead.
                    _Numb_OfSections += 1
                End If
                ' The edge distance is computed without _UJ_StartX first, so maxDistance is the
                ' margin beyond _dist_edge_min; the start offset is added afterwards.
                distanceLeft = (_UJ_length - _Numb_OfSections * _dist_int) / 2

                'dist_int abschtzen wieviel thorns 


                maxDistance = distanceLeft - _dist_edge_min
                distanceLeft += _UJ_StartX
                ' Schrittweite
                dl = maxDistance / _IntervalCount
                ' Nach links verschieben
                If _CanMoveLeft Then
                    dl = dl * -1.0
                End If
                ' The outer loop continues while the spacing is at least _dist_int_min and the new
                ' edge distance is at least _dist_edge_min.
                distanceLeftStart = distanceLeft
            Loop While _dist_int >= _dist_int_min And distanceLeft - _UJ_StartX >= _dist_edge_min
            ' Limits exhausted: the best layout found is returned, possibly with utilisation above
            ' 1.
            Return _BestSolution
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Despite its name, this is the highest thorn utilisation of _BestSolution as computed by
    ''' solutioncheck.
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
        Set(ByVal value As Double)
            _dist_int_Rounding = value
        End Set
    End Property


    ''' <summary>
    ''' Splits moveLength into _IntervalCount equal steps.
    ''' </summary>
    Private Function Getdl(ByVal moveLength As Double) As Double
        Return moveLength / _IntervalCount

    End Function

    ''' <summary>
    ''' Does nothing when no position is set; otherwise the position loads are applied through
    ''' _StaticCal, and the caller sees results only through changes to the list object it passed,
    ''' since the assignment below rebinds the local parameter.
    ''' </summary>
    Private Sub StaticCalulation(ByVal currentResult As BELNONIA.Interfaces.ICalculationList)
        If _locPos Is Nothing Then
            Exit Sub
        End If
        _StaticCal.init(currentResult, _locPos.Loads)
        currentResult = _StaticCal.GetResult(currentResult)
    End Sub

    Private Sub SumLoadsAndCheckMoveAble()

        ' Bei positionen die in verschiedenen Composits verwendet werden, wird das anders sein


        Dim calculationResultTemp As BELNONIA.Interfaces.ICalculationList = CreateCalculationList(2, _UJ_StartX, _UJ_length)
        ' Trial layout of two thorns, one at _UJ_StartX and one a full joint length further, i.e.
        ' at both ends of the joint.
        Call StaticCalulation(calculationResultTemp)

        'Summe der Last Richtung egal
        _SumLoads.Value(Pointload.kN) = 0.0

        ' Loads are added regardless of direction.
        For ii As Integer = 0 To calculationResultTemp.CalcList().Count - 1
            _SumLoads += calculationResultTemp.CalcList()(ii).V_existing
        Next

        If Not _CanMoveEnabled Then
            _CanMoveLeft = False
            _CanMoveRight = False
            Exit Sub : End If

        ' End loads within 0.1 kN of each other leave the row centred.
        If Math.Abs(calculationResultTemp.CalcList()(0).V_existing.Value(Pointload.kN) - calculationResultTemp.CalcList()(1).V_existing.Value(Pointload.kN)) < 0.1 Then
            _CanMoveLeft = False
            _CanMoveRight = False
            Exit Sub
        End If

        ' The row may shift towards the more heavily loaded end; 60 kN on the left against 40 kN
        ' on the right allows a left shift.
        If calculationResultTemp.CalcList()(0).V_existing.Value(Pointload.kN) > calculationResultTemp.CalcList()(1).V_existing.Value(Pointload.kN) Then
            _CanMoveLeft = True
        Else
            _CanMoveRight = True
        End If


    End Sub

    Private Function GetMaxVrdThorn() As Double

        ' I have to find : NumberOfThorns via vrd 
        ' minimum 1 thorn per straignt edge
        ' maximum : Math.Max(n,Vrdth)
        Dim det As New DetCalcValue.BELNONIADet_Vrd_s_DB(_UJ.Width(Linear.mm), _th_name)
        Dim minVrd As Double = 0.0
        ' The bisection starts between zero and 5% above the value from BELNONIADet_Vrd_s_DB.
        Dim maxVrd As Double = 1.05 * det.det_vrd_s
        Dim actVrd As Double = (minVrd + maxVrd) / 2

        ' A single thorn at the joint centre is used for the bisection.
        Dim result As BELNONIA.Interfaces.ICalculationList = CreateCalculationList(1, _UJ_length / 2 + _UJ_StartX, 0)
        Dim ComponentData As BELNONIA.Interfaces.IComponentData

        ' Bisection on the thorn load: a load above Vrd_trag lowers the upper bound, otherwise it
        ' raises the lower one, until the bracket is under 0.001 kN; a start of 0 to 105 kN needs
        ' about 17 rounds.
        Do
            ComponentData = New ComponentData(_Comp1, _Comp2, _UJ, result)
            Dim proof As New Proof
            proof.init(_locPos.GeneralStatements.DesignCode, result, ComponentData)
            result = proof.CalcList()
            ' Set V_existing To a value
            If result.CalcList()(0).V_existing > result.CalcList()(0).Vrd_trag Then
                maxVrd = result.CalcList()(0).V_existing.Value(Pointload.kN)
            Else
                minVrd = result.CalcList()(0).V_existing.Value(Pointload.kN)
            End If
            actVrd = (minVrd + maxVrd) / 2
            result.CalcList()(0).V_existing.Value(Pointload.kN) = actVrd

        Loop While Math.Abs(minVrd - maxVrd) >= 0.001

        ' The reinforcement the proof chose for the centred thorn is copied into both clones,
        ' which NewCalculation uses to set up every later layout.
        Dim compInd As Integer = 0
        Do
            Dim component As Project.Component = _cloneComp1
            Dim compValue As IComponentResult = result.CalcList()(0).CompValues1
            If compInd = 1 Then
                component = _cloneComp2
                compValue = result.CalcList()(0).CompValues2
            End If
            ' Armouring items are taken by position: 0 stirrups, 1 bars, 2 helper stirrups, which
            ' get the stirrup diameter but zero items.
            Dim stirRup As Project.ReinforcementPosition = component.Armouring.Item(0)
            component.Armouring.UserReinforcementchecked = True
            stirRup.Diameter(Linear.mm) = compValue.stirrupList().Item(0).Diameter(Linear.mm)
            stirRup.NumberOfItems = compValue.stirrupList.Count

            Dim bar As Project.ReinforcementPosition = component.Armouring.Item(1)
            bar.Diameter(Linear.mm) = compValue.barList.Item(0).Diameter(Linear.mm)
            bar.NumberOfItems = compValue.barList.Count

            Dim helpStirRup As Project.ReinforcementPosition = component.Armouring.Item(2)
            helpStirRup.Diameter(Linear.mm) = compValue.stirrupList.Item(0).Diameter(Linear.mm)
            helpStirRup.NumberOfItems = 0

            compInd += 1
        Loop While compInd < 2

        ' minVrd is the highest load that last passed the proof.
        Return minVrd
    End Function

    ''' <summary>
    ''' Start thorn count is the larger of load over capacity and length over maximum spacing; 250
    ''' kN over 80 kN gives RoundUp(3.125) = 4, and 1000 over 300 gives 4.
    ''' </summary>
    Private Sub minThornCount()
        ' Determine the number of thorns 
        ' Left Side: _UJ_HST  , mittleren Teil: _UJ_length - (2 *(0.5+ _distanceFactor/2 ) * _UJ_hight.
        ' RCC 15.15.11

        ' Max dist_inst _dist_int_max
        _maxVrd = GetMaxVrdThorn()
        ' Without a positive capacity or a usable maximum spacing, the load-based estimate falls
        ' back to one thorn.
        If _maxVrd > 0.0 And _dist_int_max > 0.1 Then
            _StartThornCount = CInt(BELNONIA.DetCalcValue.MathPlus.RoundUp((_SumLoads.Value(Pointload.kN) / _maxVrd), 0))
        Else
            _StartThornCount = 1
        End If
        Dim minnoth As Integer = 1
        If _dist_int_max > 0 Then
            minnoth = SellaVia.Math.MathPlus.RoundUp(Of Integer)(_l_int / _dist_int_max, 0)
        End If
        _StartThornCount = Math.Max(_StartThornCount, minnoth)
    End Sub

    ''' <summary>
    ''' Thorns are placed at edgeDistanceLeft + J*thornDistance on the height's centre line.
    ''' </summary>
    Private Function CreateCalculationList(ByVal thornCount As Integer, ByVal edgeDistanceLeft As Double, ByVal thornDistance As Double) As BELNONIA.Interfaces.ICalculationList
        Dim result As BELNONIA.Interfaces.ICalculationList = New CalculationList
        For J = 0 To thornCount - 1
            Dim calculationObject As ICalculationObject = New CalculationObject()
            calculationObject.th_pl_X_dir = edgeDistanceLeft + J * thornDistance
            calculationObject.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
            calculationObject.th_name = _th_name
            result.CalcList().Add(calculationObject)
        Next J

        ' getComp_iw runs only after every thorn in the list has its position.
        For J = 0 To thornCount - 1
            getComp_iw(result, J)
        Next

        Return result
    End Function


    ''' <summary>
    ''' Builds and evaluates one layout in a fixed order: positions, reinforcement from the clones,
    ''' static loads, then the proof, whose result is appended to _CalculationLists.
    ''' </summary>
    Private Sub NewCalculation(ByVal thornCount As Integer, ByVal edgeDistanceLeft As Double, ByVal thornDistance As Double)
        ' The stopwatch timings are not used in any result.
        Dim test As New System.Diagnostics.Stopwatch()

        Dim result As ICalculationList = CreateCalculationList(thornCount, edgeDistanceLeft, thornDistance)

        test.Start()
        ' Define Reinforcement
        Dim reinforcementListFactory As DetCalcValue.IReinforcementListFactory1 = New DetCalcValue.ReinforcementFactoryStandard
        ' The factory is initialised once per thorn and component and reuses the clones' stirrup
        ' diameter and item counts.
        For J = 0 To result.CalcList().Count - 1
            DirectCast(reinforcementListFactory, ReinforcementFactoryStandard).init(1, _cloneComp1.Armouring.Item(0).Diameter(Linear.mm), result.CalcList()(J), _cloneComp1, _cloneComp1.Armouring.Item(0).NumberOfItems, _cloneComp1.Armouring.Item(1).NumberOfItems)
            result.CalcList()(J).CompValues1.stirrupList = reinforcementListFactory.getStiorrupList()
            result.CalcList()(J).CompValues1.barList = reinforcementListFactory.getBarlist()

            DirectCast(reinforcementListFactory, ReinforcementFactoryStandard).init(2, _cloneComp2.Armouring.Item(0).Diameter(Linear.mm), result.CalcList()(J), _cloneComp2, _cloneComp2.Armouring.Item(0).NumberOfItems, _cloneComp2.Armouring.Item(1).NumberOfItems)
            result.CalcList()(J).CompValues2.stirrupList = reinforcementListFactory.getStiorrupList()
            result.CalcList()(J).CompValues2.barList = reinforcementListFactory.getBarlist()
        Next
        test.Stop()

        test.Start()
        ' Loads are applied only after reinforcement is set, and the proof needs both.
        Call StaticCalulation(result)
        test.Stop()

        test.Start()
        Dim ComponentData As IComponentData
        'set thornDistanceList after the first loop
        ComponentData = New ComponentData(_cloneComp1, _cloneComp2, _UJ, result)
        test.Stop()


        Dim proof As New Proof
        proof.init(_locPos.GeneralStatements.DesignCode, result, ComponentData)
        result = proof.CalcList()
        _CalculationLists.Add(result)

    End Sub

    ''' <summary>
    ''' Shifts every thorn of the last evaluated layout by dl and re-evaluates a clone of it,
    ''' appending the result.
    ''' </summary>
    Private Sub MoveCalculationList(ByVal dl As Double)
        Dim result As ICalculationList = DirectCast(_CalculationLists(_CalculationLists.Count - 1).Clone, BELNONIA.Interfaces.ICalculationList)
        For j As Integer = 0 To result.CalcList().Count - 1
            'Und den Aenderungswert
            Dim x As BELNONIA.Interfaces.ICalculationObject = result.CalcList()(j)
            'ThornDistance
            x.th_pl_X_dir += dl
        Next

        For J = 0 To result.CalcList().Count - 1
            getComp_iw(result, J)
        Next

        Call StaticCalulation(result)

        Dim ComponentData As IComponentData = New ComponentData(_cloneComp1, _cloneComp2, _UJ, result)


        Dim proof As New Proof
        ' The proof is run only for the first thorn and, if there is more than one, for the last.
        proof.init(_locPos.GeneralStatements.DesignCode, result, ComponentData, 0)
        result = proof.CalcList()
        If result.CalcList().Count > 1 Then
            proof.init(_locPos.GeneralStatements.DesignCode, result, ComponentData, result.CalcList().Count - 1)
            result = proof.CalcList()
        End If
        _CalculationLists.Add(result)
    End Sub

    ''' <summary>
    ''' Returns the highest ratio of existing load to capacity over all thorns, e.g. 0.8, 1.1 and
    ''' 0.9 give 1.1; an empty list returns 0.
    ''' </summary>
    Private Function solutioncheck(ByVal result As ICalculationList) As Double
        ' Find the best solution of the Calclists
        Dim loadDegreeMin As Double = 0.0
        For i As Integer = 0 To result.CalcList().Count - 1
            Dim V_Rd As Double = result.CalcList()(i).Vrd_trag.Value(Pointload.kN)
            Dim Vexisting As Double = result.CalcList()(i).V_existing.Value(Pointload.kN)

            Dim loadDegree As Double
            If V_Rd > 0.0 Then
                loadDegree = Vexisting / V_Rd
            Else
                ' A thorn without capacity gets a large penalty, so any layout with a working
                ' thorn ranks better.
                loadDegree = 100000.0
            End If
            If i = 0 Then
                loadDegreeMin = loadDegree
            Else
                If loadDegreeMin < loadDegree Then
                    loadDegreeMin = loadDegree
                End If
            End If
        Next
        Return loadDegreeMin
    End Function


End Class
