' Finds a thorn layout along a joint between two components by testing a dense row first and then
' thinning it from both ends. On first use it clones both components and sums the shear that two
' end thorns carry. minThornCount then bisects the capacity of a single mid-joint thorn with
' Proof, which also writes the proof's reinforcement into the clones. CalcList places thorns at a
' spacing of 100 between rounded edge distances and rates each layout by its highest thorn load
' over that capacity. It removes thorns in two mirrored working copies while the load degree stays
' at or below 1, and SetReinforcement fills stirrups and bars per thorn from the clones.
Imports SellaVia.Measurement
Imports BELNONIA.DetCalcValue
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports BELNONIA.DetCalcValuePL
Public Class Str4_OptimizeKleine2maxVrdTwoWayAlternative : Inherits Str4_Optimize

    ''' <summary>
    ''' Step used both to round the minimum edge distance up and as the starting thorn spacing in
    ''' CalcList.
    ''' </summary>
    Private _dist_int_Rounding As Double = 100
    ''' <summary>
    ''' Guards the one-time cloning and load summing; it is cleared only after both components
    ''' exist, so a call that returns early for a missing component repeats this next time.
    ''' </summary>
    Private _FirstHere As Boolean = True
    Private _StartThornCount As Integer = 1
    ''' <summary>
    ''' CalcList clears this and NewCalculation appends the dense starting layout, so index 0 is
    ''' that layout; the thinning loop also removes thorns from it.
    ''' </summary>
    Private _CalculationLists As New List(Of ICalculationList)
    ''' <summary>
    ''' Clones whose Armouring positions GetMaxVrdThorn overwrites with the proof result;
    ''' SetReinforcement reads them, so they must be filled before a layout is returned.
    ''' </summary>
    Private _cloneComp1 As Component
    Private _cloneComp2 As Component
    ''' <summary>
    ''' Total shear from the two-end layout built in SumLoadsAndCheckMoveAble, divided by _maxVrd to
    ''' get a load-based thorn count.
    ''' </summary>
    Private _SumLoads As Pointload = Pointload.Create()
    Private _StaticCal As New StaticCal

    ''' <summary>
    ''' Largest shear per thorn in kN that passes the proof, found by bisection; solutioncheck
    ''' divides each thorn load by it.
    ''' </summary>
    Private _maxVrd As Double
    Private _StartDistance As Double = 0
    ''' <summary>
    ''' Lowest load degree reached by a starting layout; values at or below 1 mean the layout holds.
    ''' </summary>
    Private _minLoadDegreeSolution As Double = Double.MaxValue


    Private _StartWith_dist_int_min As Boolean = False
    Public Property StartWith_dist_int_min() As Boolean
        Get
            Return _StartWith_dist_int_min
        End Get
        Set(ByVal value As Boolean)
            _StartWith_dist_int_min = value
        End Set
    End Property

    ''' <summary>
    ''' When True the thinning loop removes thorns without checking that neighbours stay within
    ''' _dist_int_max and the edge limit.
    ''' </summary>
    Private _MaxDistance_Ignoring As Boolean = False
    Public Property MaxDistance_Ignoring() As Boolean
        Get
            Return _MaxDistance_Ignoring
        End Get
        Set(ByVal value As Boolean)
            _MaxDistance_Ignoring = value
        End Set
    End Property


    ''' <summary>
    ''' Produces a layout only while _locResult is Nothing, otherwise returns Nothing; clones and
    ''' load sum are prepared before minThornCount because GetMaxVrdThorn writes into the clones.
    ''' </summary>
    Protected Overrides Function CalcList() As ICalculationList

        If _locResult Is Nothing Then
            If _FirstHere Then
                If _Comp1 Is Nothing Or _Comp2 Is Nothing Then Return Nothing
                _cloneComp1 = _Comp1.Clone
                _cloneComp2 = _Comp2.Clone
                SumLoadsAndCheckMoveAble()
                _FirstHere = False
            End If
            ' Runs before _l_int is recomputed below, so its spacing-based count uses the value
            ' _l_int has on entry.
            minThornCount()

            ' Rounds the edge distance up to a multiple of 100, e.g. 230 gives RoundUp(2.3)=3 and
            ' so 300; _l_int is the length between both edges, e.g. 2000 - 2*300 = 1400.
            _dist_edge_min = SellaVia.Math.MathPlus.RoundUp(Of Integer)(_dist_edge_min / _dist_int_Rounding) * _dist_int_Rounding
            _l_int = _UJ_length - 2 * _dist_edge_min

            _StartDistance = _dist_int_Rounding 'to find a big reinforcement for stability (for not increasing the reucing factor)
            ' Rounding the section count up keeps the actual spacing at or below the start
            ' spacing: 1400/100 gives 14 sections, spacing 100 and 15 thorns from StartX+300 to
            ' StartX+1700.
            _Numb_OfSections = SellaVia.Math.MathPlus.RoundUp(Of Integer)(_l_int / _StartDistance)
            _dist_int = _l_int / _Numb_OfSections


            '\\\first Calc\\\
            _CalculationLists.Clear()
            NewCalculation(_Numb_OfSections + 1, _UJ_StartX + _dist_edge_min, _dist_int)
            ' Load degree is the highest thorn load over _maxVrd, e.g. 90 kN on a 120 kN thorn
            ' gives 0.75.
            Dim Loaddegree As Double = solutioncheck(_CalculationLists(0))
            If Loaddegree < _minLoadDegreeSolution Then _minLoadDegreeSolution = Loaddegree 'allowed Loadegree = 1 ! 
            Dim LoadIndex As Integer = 0

            ' If even the dense row overloads a thorn there is nothing to remove, so it is
            ' returned with reinforcement as it is.
            If Loaddegree > 1 Then
                SetReinforcement(_CalculationLists(0))
                Return _CalculationLists(0)
            Else
                Dim NewThornLeft As ICalculationObject = Nothing
                Dim newThornRight As ICalculationObject = Nothing
                Dim actThorn As ICalculationObject = Nothing

                Dim CalcList0 As ICalculationList = _CalculationLists(0)

                ' Two separate working copies: CalcList1 loses thorns from the left at index i,
                ' CalcList2 from the right at index j, and both indexes move inward until they
                ' cross.
                Dim CalcList1 As ICalculationList = CType(_CalculationLists(0), ICloneable).Clone()
                Dim CalcList2 As ICalculationList = CType(_CalculationLists(0), ICloneable).Clone()

                Dim i As Integer = 0
                Dim j As Integer = CalcList0.CalcList.Count - 1
                Dim moveTop As Boolean = True

                Do
                    ' Pass 0 works on the left copy and pass 1 on the right copy; each pass keeps
                    ' its removed thorn so it can be put back.
                    For Num As Integer = 0 To 1
                        Select Case Num
                            Case 0 : CalcList0 = CalcList1 : moveTop = True
                            Case 1 : CalcList0 = CalcList2 : moveTop = False
                        End Select
                        If moveTop = True Then LoadIndex = i Else LoadIndex = j
                        If _MaxDistance_Ignoring = True Then
                            actThorn = CalcList0.CalcList(LoadIndex)
                            CalcList0.CalcList.RemoveAt(LoadIndex)
                        Else
                            If CalcList0.CalcList.Count > 1 Then
                                ' A thorn may go only if the rest still keep the spacing rules:
                                ' the first if the second lies within _dist_edge_min +
                                ' _dist_int_max/2 of the joint start, the last likewise from the
                                ' joint end, an inner one if its neighbours are at most
                                ' _dist_int_max apart.
                                Select Case LoadIndex
                                    Case 0
                                        If CalcList0.CalcList(1).th_pl_X_dir - _UJ_StartX <= _dist_edge_min + _dist_int_max / 2 Then
                                            actThorn = CalcList0.CalcList(LoadIndex)
                                            CalcList0.CalcList.RemoveAt(LoadIndex)
                                        Else
                                            ' A thorn that must stay moves the index inward, and
                                            ' Continue Do skips the calculation and goes straight
                                            ' to the i <= j test.
                                            If moveTop = True Then
                                                i += 1
                                            Else
                                                j -= 1
                                                CalcList1.CalcList.Insert(i, NewThornLeft)
                                            End If
                                            Continue Do
                                        End If
                                    Case CalcList0.CalcList.Count - 1
                                        If _UJ_length - (CalcList0.CalcList(CalcList0.CalcList.Count - 2).th_pl_X_dir - _UJ_StartX) <= _dist_edge_min + _dist_int_max / 2 Then
                                            actThorn = CalcList0.CalcList(LoadIndex)
                                            CalcList0.CalcList.RemoveAt(LoadIndex)
                                        Else
                                            If moveTop = True Then
                                                i += 1
                                            Else
                                                j -= 1
                                                CalcList1.CalcList.Insert(i, NewThornLeft)
                                            End If
                                            Continue Do
                                        End If
                                    Case Else
                                        If CalcList0.CalcList(LoadIndex + 1).th_pl_X_dir - CalcList0.CalcList(LoadIndex - 1).th_pl_X_dir <= _dist_int_max Then
                                            actThorn = CalcList0.CalcList(LoadIndex)
                                            CalcList0.CalcList.RemoveAt(LoadIndex)
                                        Else
                                            If moveTop = True Then
                                                i += 1
                                            Else
                                                j -= 1
                                                CalcList1.CalcList.Insert(i, NewThornLeft)
                                            End If
                                            Continue Do

                                        End If
                                End Select
                            End If
                        End If

                        Select Case Num
                            Case 0
                                NewThornLeft = actThorn
                            Case 1
                                newThornRight = actThorn
                        End Select

                    Next

                    '\\\\Here the 2 Calculations
                    Calculation(CalcList1)
                    Calculation(CalcList2)

                    ' Both reduced copies are recalculated and rated, and the better of the two
                    ' decides.
                    Dim Loaddegree1 As Double = solutioncheck(CalcList1)
                    Dim Loaddegree2 As Double = solutioncheck(CalcList2)
                    Loaddegree = Math.Min(Loaddegree1, Loaddegree2)

                    ' Both removals overload a thorn, so the removed thorns go back at their
                    ' indexes and both indexes step past them, keeping those thorns.
                    If Loaddegree > 1 Then
                        CalcList1.CalcList.Insert(i, NewThornLeft)
                        CalcList2.CalcList.Insert(j, newThornRight)
                        i += 1
                        j -= 1
                    Else
                        ' The removal with the lower load degree is adopted: it is applied to the
                        ' base list and mirrored in the other copy, which first gets its own
                        ' removed thorn back; a tie favours the left removal.
                        If Loaddegree1 <= Loaddegree2 Then
                            _CalculationLists(0).CalcList.RemoveAt(i)
                            CalcList2.CalcList.Insert(j, newThornRight)
                            CalcList2.CalcList.RemoveAt(i)
                        Else
                            _CalculationLists(0).CalcList.RemoveAt(j)
                            CalcList1.CalcList.Insert(i, NewThornLeft)
                            CalcList1.CalcList.RemoveAt(j)
                        End If
                        ' The list is one entry shorter, so j moves down while i stays, because
                        ' the next thorn has slid into index i.
                        j -= 1
                    End If
                Loop While i <= j

                ' CalcList0 is the working copy assigned last in the For loop.
                SetReinforcement(CalcList0)
                Return CalcList0

            End If
        End If
        Return Nothing
    End Function


    ''' <summary>
    ''' For each thorn builds stirrup and bar lists, side 1 from _cloneComp1 and side 2 from
    ''' _cloneComp2, using the Armouring(0) diameter and the Armouring(0) and (1) counts that
    ''' GetMaxVrdThorn stored.
    ''' </summary>
    Private Sub SetReinforcement(ByVal CalList As ICalculationList)
        Dim Reinf As IReinforcementListFactory1 = New ReinforcementFactoryStandard

        For i As Integer = 0 To CalList.CalcList.Count - 1
            CType(Reinf, ReinforcementFactoryStandard).init(1, _cloneComp1.Armouring(0).Diameter(Linear.mm), CalList.CalcList(i), _cloneComp1, _cloneComp1.Armouring(0).NumberOfItems, _cloneComp1.Armouring(1).NumberOfItems)
            CalList.CalcList(i).compValues1.stirrupList = Reinf.getStiorrupList
            CalList.CalcList(i).compValues1.barList = Reinf.getBarlist
            CType(Reinf, ReinforcementFactoryStandard).init(2, _cloneComp2.Armouring(0).Diameter(Linear.mm), CalList.CalcList(i), _cloneComp2, _cloneComp2.Armouring(0).NumberOfItems, _cloneComp2.Armouring(1).NumberOfItems)
            CalList.CalcList(i).compValues2.stirrupList = Reinf.getStiorrupList
            CalList.CalcList(i).compValues2.barList = Reinf.getBarlist
        Next
    End Sub

    ''' <summary>
    ''' Fills the thorn loads from the position's load set; with no position the list keeps its
    ''' current values.
    ''' </summary>
    Private Sub StaticCalulation(ByVal currentResult As ICalculationList)
        If _locPos IsNot Nothing Then
            _StaticCal.init(currentResult, _locPos.Loads)
            currentResult = _StaticCal.GetResult(currentResult)
        End If
    End Sub


    ''' <summary>
    ''' Places thornCount thorns from edgeDistanceLeft at equal steps on the joint's vertical centre
    ''' line, e.g. (2, StartX, length) gives one thorn at each end and (1, middle, 0) a single
    ''' central thorn.
    ''' </summary>
    Private Function CreateCalculationList(ByVal thornCount As Integer, ByVal edgeDistanceLeft As Double, ByVal thornDistance As Double) As ICalculationList
        Dim CalcList As ICalculationList = New CalculationList
        For i As Integer = 0 To thornCount - 1
            Dim calcobj As ICalculationObject = New CalculationObject

            calcobj.th_pl_X_dir = edgeDistanceLeft + i * thornDistance
            calcobj.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
            calcobj.th_name = _th_name
            CalcList.CalcList.Add(calcobj)
        Next
        Return CalcList
    End Function

    ''' <summary>
    ''' Start count is the larger of the load-based and spacing-based counts, e.g. 450 kN over 120
    ''' kN rounds up to 4 and 1400 over a maximum spacing of 400 rounds up to 4; without capacity or
    ''' maximum spacing each part falls back to 1.
    ''' </summary>
    Private Sub minThornCount()
        _maxVrd = GetMaxVrdThorn()
        If _maxVrd > 0 Then
            _StartThornCount = BELNONIA.DetCalcValue.MathPlus.RoundUp(_SumLoads.Value(Pointload.kN) / _maxVrd, 0)
        Else
            _StartThornCount = 1
        End If

        Dim ThornCount_MaxDistance As Integer = 1
        If _dist_int_max > 0 Then ThornCount_MaxDistance = SellaVia.Math.MathPlus.RoundUp(Of Integer)(_l_int / _dist_int_max, 0)

        _StartThornCount = Math.Max(_StartThornCount, ThornCount_MaxDistance)
    End Sub

    ''' <summary>
    ''' The two end thorns take the whole load, so the sum of their V_existing, accumulated from
    ''' zero, is the total shear a layout must carry.
    ''' </summary>
    Private Sub SumLoadsAndCheckMoveAble()
        Dim calcList As ICalculationList = CreateCalculationList(2, _UJ_StartX, _UJ_length)
        StaticCalulation(calcList)
        _SumLoads.Value(Pointload.kN) = 0
        For i As Integer = 0 To calcList.CalcList.Count - 1
            _SumLoads += calcList.CalcList(i).V_existing
        Next
    End Sub

    Private Function GetMaxVrdThorn() As Double
        ' Bisection bounds run from 0 to 5% above the database shear value for this width and
        ' thorn type.
        Dim vrd As New BELNONIADet_Vrd_s_DB(_UJ.Width(Linear.mm), _th_name)
        Dim loV As Double = 0
        Dim hiV As Double = (1.05 * vrd.det_vrd_s)
        Dim actV As Double = (loV + hiV) / 2
        Dim calcList As ICalculationList = CreateCalculationList(1, _UJ_length / 2 + _UJ_StartX, 0)
        Dim compData As IComponentData
        ' Each step proves a single mid-joint thorn: a load above Vrd_trag becomes the upper
        ' bound, otherwise the lower bound, and the midpoint is written back until the bounds are
        ' within 0.001 kN; needs _locPos set.
        Do
            compData = New ComponentData(_Comp1, _Comp2, _UJ, calcList)
            Dim BELNONIAProof As New Proof
            BELNONIAProof.init(_locPos.GeneralStatements.DesignCode, calcList, compData)
            calcList = BELNONIAProof.CalcList
            If calcList.CalcList(0).V_existing > calcList.CalcList(0).Vrd_trag Then
                hiV = CType(calcList.CalcList(0).V_existing, Pointload).Value(Pointload.kN)
            Else
                loV = CType(calcList.CalcList(0).V_existing, Pointload).Value(Pointload.kN)
            End If

            actV = (loV + hiV) / 2
            calcList.CalcList(0).V_existing.Value(Pointload.kN) = actV
        Loop Until Math.Abs(loV - hiV) < 0.001

        ' Copies the proof's reinforcement into the clones: Armouring(0) stirrups, (1) bars, (2)
        ' transverse with the stirrup diameter and no items; pass 1 uses CompValues2.
        For i As Integer = 0 To 1
            Dim loComp As Component = _cloneComp1
            Dim resultmember As ICalculationObject = calcList.CalcList(0)
            Dim loComponentResult As IComponentResult = resultmember.CompValues1
            If i = 1 Then
                loComp = _cloneComp2
                loComponentResult = resultmember.CompValues2
            End If
            Dim reinforcement_Stirrup As ReinforcementPosition = loComp.Armouring(0)
            loComp.Armouring.UserReinforcementchecked = True
            reinforcement_Stirrup.Diameter(Linear.mm) = loComponentResult.stirrupList(0).Diameter(Linear.mm)
            reinforcement_Stirrup.NumberOfItems = loComponentResult.stirrupList.Count
            Dim reinforcement_Bar As ReinforcementPosition = loComp.Armouring(1)
            reinforcement_Bar.Diameter(Linear.mm) = loComponentResult.barList(0).Diameter(Linear.mm)
            reinforcement_Bar.NumberOfItems = loComponentResult.barList.Count
            Dim reinforcement_trans As ReinforcementPosition = loComp.Armouring(2)
            reinforcement_trans.Diameter(Linear.mm) = loComponentResult.stirrupList(0).Diameter(Linear.mm)
            reinforcement_trans.NumberOfItems = 0
        Next

        ' Start spacing is twice (1.5 times d plus the stirrup axle base), taking the larger side;
        ' CalcList later overwrites _StartDistance.
        _StartDistance = (1.5 * CType(calcList.CalcList(0).CompValues1.resultvalues, IResultValuesDIN).comp_d_m.Value(Linear.mm) + calcList.CalcList(0).CompValues1.stirrupList(0).AxleBase(Linear.mm)) * 2
        _StartDistance = Math.Max(_StartDistance, (1.5 * CType(calcList.CalcList(0).CompValues2.resultvalues, IResultValuesDIN).comp_d_m.Value(Linear.mm) + calcList.CalcList(0).CompValues2.stirrupList(0).AxleBase(Linear.mm)) * 2)
        ' Returns the lower bound, the largest tested load that passed.
        Return loV
    End Function


    ''' <summary>
    ''' Builds and calculates a layout and appends it to _CalculationLists.
    ''' </summary>
    Private Sub NewCalculation(ByVal thornCount As Integer, ByVal edgeDistanceLeft As Double, ByVal thornDistance As Double)
        Dim watch As New Stopwatch
        Dim calcList As ICalculationList = CreateCalculationList(thornCount, edgeDistanceLeft, thornDistance)
        watch.Start()
        watch.Stop()
        watch.Start()
        StaticCalulation(calcList)
        watch.Stop()

        _CalculationLists.Add(calcList)
    End Sub

    Private Sub Calculation(ByVal calList As ICalculationList)
        StaticCalulation(calList)

    End Sub

    ''' <summary>
    ''' Returns the highest load degree over all thorns, 0 for an empty list; with no capacity each
    ''' thorn rates 100000, so the layout counts as overloaded.
    ''' </summary>
    Private Function solutioncheck(ByVal result As ICalculationList) As Double
        Dim maxLoaddegree As Double = 0
        For i As Integer = 0 To result.CalcList.Count - 1
            Dim maxVrd As Double = _maxVrd
            Dim actV As Double = CType(result.CalcList(i).V_existing, Pointload).Value(Pointload.kN)
            Dim Loaddegree As Double
            If maxVrd > 0 Then
                Loaddegree = actV / maxVrd
            Else
                Loaddegree = 100000
            End If
            If i = 0 Then
                maxLoaddegree = Loaddegree
            Else
                If maxLoaddegree < Loaddegree Then
                    maxLoaddegree = Loaddegree
                End If
            End If
        Next
        Return maxLoaddegree
    End Function

End Class
