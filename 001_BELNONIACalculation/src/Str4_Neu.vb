' Finds a dowel layout along a joint by starting with one or two dowels and adding one at a time.
' On the first CalcList call it takes copies of the components and runs a two-dowel trial at the
' joint ends, which gives the total shear and which end carries more. When the boundary conditions
' do not fix the dowel count, a bisection finds one dowel's shear capacity and writes that proof's
' reinforcement into the copies. CreateCalculationList then keeps inserting a dowel beside the one
' held in the shared field _Thornindex, re-running the static calculation and proof on each pass.
' It stops when utilisation reaches 1, when spacing falls below the minimum or when no room is
' left.
Option Explicit On
Option Strict On

Imports SellaVia.Measurement
Imports SellaVia.Math
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports BELNONIA.DetCalcValue

Public Class Str4_Neu
    Inherits Str4_Optimize

    ''' <summary>
    ''' Grid step for the dowel spacing: CalcList truncates _dist_int down to a multiple of it. It
    ''' can be set through Dist_int_Rounding.
    ''' </summary>
    Private _dist_int_Rounding As Double = 50
    ''' <summary>
    ''' SumLoadsFirstStatic sets at most one of these two flags, for the end whose dowel carried
    ''' more in the two-dowel trial. CreateCalculationList(thornCount, thornDistance) uses them to
    ''' shift the starting pair toward that end.
    ''' </summary>
    Private _CanMoveLeft As Boolean = False
    Private _CanMoveRight As Boolean = False
    Private _CanMoveEnabled As Boolean = True
    ''' <summary>
    ''' Total V_existing of the two-dowel trial; divided by _maxVrd it gives the load-based minimum
    ''' dowel count.
    ''' </summary>
    Private _SumLoads As Pointload = Pointload.Create
    Private _StaticCal As New StaticCal
    ''' <summary>
    ''' Guards the one-time cloning and load summation in CalcList.
    ''' </summary>
    Private _FirstHere As Boolean = True
    ''' <summary>
    ''' Comes from minThornCount or from the boundary conditions; CalcList only tests whether it
    ''' exceeds 1.
    ''' </summary>
    Private _StartThornCount As Int32 = 1
    Private _actThornCount As Integer = 0
    ''' <summary>
    ''' Dowel beside which the next dowel is inserted. solutioncheck and then det_dist_int_max write
    ''' it on each pass, and the next pass reads it.
    ''' </summary>
    Private _Thornindex As Integer
    Private _IntervalCount As Integer = 5
    Private _LimitIntervalLength As Double = 2.0#
    Private _NextCalculationList As ICalculationList
    ''' <summary>
    ''' Single-dowel capacity found by GetMaxVrdThorn and exposed as maxVrd.
    ''' </summary>
    Private _maxVrd As Double
    ''' <summary>
    ''' Copies of _Comp1 and _Comp2 made on the first call. GetMaxVrdThorn writes reinforcement into
    ''' them, and OnlyCalculation proves against them.
    ''' </summary>
    Private _cloneComp1 As Component
    Private _cloneComp2 As Component
    Private _StartCalculationList As ICalculationList = Nothing
    Private _BestSolution As ICalculationList = Nothing
    ''' <summary>
    ''' Lowest value of the highest utilisation seen across the passes of the current CalcList call;
    ''' it is reset at the start of each call.
    ''' </summary>
    Private _minLoadDegreeSolution As Double = Double.MaxValue
    Protected Overrides Function CalcList() As ICalculationList

        ' Once _locResult holds a result, no new layout is built.
        If Not _locResult Is Nothing Then Return Nothing
        _minLoadDegreeSolution = Double.MaxValue
        If _FirstHere Then
            If _Comp1 Is Nothing Or _Comp2 Is Nothing Then Return Nothing
            ' The clones must exist before SumLoadsFirstStatic, because its OnlyCalculation proves
            ' against them.
            _cloneComp1 = CType(_Comp1.Clone, Component)
            _cloneComp2 = CType(_Comp2.Clone, Component)
            SumLoadsFirstStatic()
            _FirstHere = False
        End If
        ' A count fixed in the boundary conditions is taken as it is; otherwise it is derived from
        ' load and spacing.
        If Not _locPos.Geometry.BounderyConditions.NumberOfThornsChecked Then
            Call minThornCount()
        Else
            _StartThornCount = _locPos.Geometry.BounderyConditions.NumberOfThorns
        End If

        If _StartThornCount > 1 Then
            ' Spacing is truncated to the rounding grid and then capped, e.g. 237 with step 50
            ' gives Truncate(4.74) · 50 = 200.
            _dist_int = Math.Truncate(_dist_int / _dist_int_Rounding) * _dist_int_Rounding
            If _dist_int > _dist_int_max Then _dist_int = _dist_int_max
            ' The one-argument overload passes Int32.MaxValue as the count, so only utilisation,
            ' spacing or lack of room end the growth loop. The count is never 1 there, so the
            ' spacing is replaced in the two-argument overload.
            _BestSolution = CreateCalculationList(_dist_int)
        Else
            _dist_int = 0.0
            ' Single dowel, put at the joint middle by the count-1 branch; the growth loop then
            ' makes a single pass.
            _BestSolution = CreateCalculationList(1, _dist_int)
        End If

        Return _BestSolution

    End Function

    ''' <summary>
    ''' Runs the static calculation for these dowels under the position's loads; it is skipped when
    ''' there is no position.
    ''' </summary>
    Private Sub StaticCalulation(ByVal currentResult As ICalculationList)
        If Not _locPos Is Nothing Then
            _StaticCal.init(currentResult, _locPos.Loads)
            currentResult = _StaticCal.GetResult(currentResult)
        End If
    End Sub

    Private Sub SumLoadsFirstStatic()
        ' Edge distance 0 and count 2 give a spacing of L/(2−1), so the dowels sit at x = 0 and x
        ' = _UJ_length.
        _StartCalculationList = CreateStartCalculationList(0.0#, 2)
        Dim V_existingTh1 As Double = _StartCalculationList.CalcList()(0).V_existing.Value(Pointload.kN)
        Dim V_existingTh2 As Double = _StartCalculationList.CalcList()(1).V_existing.Value(Pointload.kN)
        ' The Pointload is zeroed first because it is accumulated with +=.
        _SumLoads.Value(Pointload.kN) = 0.0
        For i As Integer = 0 To _StartCalculationList.CalcList.Count - 1
            _SumLoads += _StartCalculationList.CalcList(i).V_existing
        Next i
        ' Loads within 0.1 kN count as balanced. Otherwise only the heavier end's flag is set,
        ' e.g. 60 kN left and 40 kN right set _CanMoveLeft.
        If Math.Abs(V_existingTh1 - V_existingTh2) < 0.1 Then
            _CanMoveLeft = False
            _CanMoveRight = False
        Else
            If V_existingTh1 > V_existingTh2 Then
                _CanMoveLeft = True
            Else
                _CanMoveRight = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Bisects for the shear at which one central dowel just passes the proof. The bounds start at
    ''' 0 and 1.05 · det_vrd_s from the table for this joint width and dowel. A failing load
    ''' (V_existing above Vrd_trag) becomes the upper bound MinVrd, a passing one the lower bound
    ''' MaxVrd, and the midpoint becomes the next V_existing, until the bounds lie within 0.001 kN.
    ''' The first test uses the static V_existing, e.g. table 100 gives [0, 105], and a pass at 70
    ''' makes the next trial 87.5.
    ''' </summary>
    Private Function GetMaxVrdThorn() As Double
        Dim VrdDowel As BELNONIADet_Vrd_s_DB = New BELNONIADet_Vrd_s_DB(CInt(_UJ.Width(Linear.mm)), _th_name)
        Dim MaxVrd As Double = 0.0
        Dim MinVrd As Double = 1.05 * VrdDowel.det_vrd_s
        Dim actVrd As Double = (MaxVrd + MinVrd) / 2.0#
        Dim newCalcList As ICalculationList = CreateMaxVrdTragCalculationList()

        Do
            ' This proof runs against the original components, not the clones.
            Dim compData As IComponentData = New ComponentData(_Comp1, _Comp2, _UJ, newCalcList)
            With compData
                Dim proofCalc As New Proof
                proofCalc.init(_locPos.GeneralStatements.DesignCode, newCalcList, compData)
                newCalcList = proofCalc.CalcList
                If newCalcList.CalcList(0).V_existing > newCalcList.CalcList(0).Vrd_trag Then
                    MinVrd = newCalcList.CalcList(0).V_existing.Value(Pointload.kN)
                Else
                    MaxVrd = newCalcList.CalcList(0).V_existing.Value(Pointload.kN)
                End If
                actVrd = (MaxVrd + MinVrd) / 2.0#
                newCalcList.CalcList(0).V_existing.Value(Pointload.kN) = actVrd
            End With
        Loop Until Math.Abs(MaxVrd - MinVrd) < 0.001
        ' Copies the stirrups and bars chosen by the last proof into both clones and marks them
        ' user-set, so later proofs in OnlyCalculation use them. Position 2 gets the stirrup
        ' diameter with zero items. This needs non-empty stirrup and bar lists and at least three
        ' armouring positions.
        For i As Integer = 0 To 1
            Dim neuComp As Component = _cloneComp1
            Dim compResult As IComponentResult = newCalcList.CalcList(0).CompValues1
            If i = 1 Then
                neuComp = _cloneComp2
                compResult = newCalcList.CalcList(0).CompValues2
            End If
            neuComp.Armouring.UserReinforcementchecked = True
            Dim Reinforcement As ReinforcementPosition = neuComp.Armouring.Item(0)
            Reinforcement.Diameter(Linear.mm) = compResult.stirrupList(0).Diameter(Linear.mm)
            Reinforcement.NumberOfItems = compResult.stirrupList.Count
            Dim Reinforcement2 As ReinforcementPosition = neuComp.Armouring.Item(1)
            Reinforcement2.Diameter(Linear.mm) = compResult.barList(0).Diameter(Linear.mm)
            Reinforcement2.NumberOfItems = compResult.barList.Count
            Dim Reinforcement3 As ReinforcementPosition = neuComp.Armouring.Item(2)
            Reinforcement3.Diameter(Linear.mm) = compResult.stirrupList(0).Diameter(Linear.mm)
            Reinforcement3.NumberOfItems = 0
        Next i
        Return actVrd
    End Function

    ''' <summary>
    ''' Takes the larger of a load count and a spacing count. The load count is _SumLoads / _maxVrd
    ''' through RoundUp (e.g. 230 / 80 = 2.875) and falls to 1 unless _maxVrd &gt; 0 and
    ''' _dist_int_max &gt; 0.1. The spacing count is _l_int / _dist_int_max (e.g. 1500 / 600 = 2.5)
    ''' and stays 1 unless _dist_int_max &gt; 0.
    ''' </summary>
    Private Sub minThornCount()
        _maxVrd = GetMaxVrdThorn()
        If _maxVrd > 0.0 And _dist_int_max > 0.1 Then
            Dim thornCountValue As Double = _SumLoads.Value(Pointload.kN) / _maxVrd
            _StartThornCount = CType(BELNONIA.DetCalcValue.MathPlus.RoundUp(thornCountValue, 0), Integer)
        Else
            _StartThornCount = 1
        End If
        ' nur noch zur Kontrolle
        Dim minThornEdgeCount As Integer = 1
        If _dist_int_max > 0.0 Then minThornEdgeCount = SellaVia.Math.MathPlus.RoundUp(Of Integer)(_l_int / _dist_int_max, 0)
        _StartThornCount = Math.Max(_StartThornCount, minThornEdgeCount)
    End Sub

    ''' <summary>
    ''' The Int32.MaxValue count removes the pass cap and always selects one of the multi-dowel
    ''' branches below.
    ''' </summary>
    Private Function CreateCalculationList(ByVal thornDistance As Double) As ICalculationList
        Dim maxIterationCount As Integer = Int32.MaxValue
        Return CreateCalculationList(maxIterationCount, thornDistance)
    End Function

    ''' <summary>
    ''' Places the first two dowels. With L = 1000, _dist_int_0pt = 200, _dist_edge_min = 100 and
    ''' _dist_int_max = 600, the balanced case gives 100 and 900. _CanMoveLeft gives 100 and 100 +
    ''' (1000 − 100 − 100 − 300) = 600, and _CanMoveRight gives 400 and 900.
    ''' </summary>
    Private Function CreateCalculationList(ByVal thornCount As Integer, ByVal thornDistance As Double) As ICalculationList
        Dim edgeDistanceLeft As Double = 0.0#
        If thornCount = 1 Then
            edgeDistanceLeft = _UJ_length / 2.0 + _UJ_StartX
        ElseIf _CanMoveLeft Then
            edgeDistanceLeft = _dist_int_0pt / 2.0
            thornDistance = _UJ_length - _dist_edge_min - _dist_int_0pt / 2.0 - _dist_int_max / 2.0
        ElseIf _CanMoveRight Then
            edgeDistanceLeft = _dist_edge_min + _dist_int_max / 2.0
            thornDistance = _UJ_length - _dist_edge_min - _dist_int_0pt / 2.0 - _dist_int_max / 2.0
        Else
            edgeDistanceLeft = _dist_int_0pt / 2.0
            thornDistance = (_UJ_length - 2.0 * edgeDistanceLeft) / (Math.Min(thornCount, 2) - 1)
        End If
        Return CreateCalculationList(thornCount, edgeDistanceLeft, thornDistance)
    End Function

    ''' <summary>
    ''' Spaces thornCount dowels evenly from edgeDistanceLeft with divisor min(count, 3) − 1, then
    ''' runs the static calculation and proof; SumLoadsFirstStatic calls it with a count of 2.
    ''' </summary>
    Private Function CreateStartCalculationList(ByVal edgeDistanceLeft As Double, ByVal thornCount As Integer) As ICalculationList
        Dim thornDistance As Double = (_UJ_length - 2.0 * edgeDistanceLeft) / (Math.Min(thornCount, 3) - 1)
        Dim newCalcList As ICalculationList = New CalculationList
        Dim iterationCount As Integer = 0
        For i As Integer = 0 To thornCount - 1
            Dim newThorn As ICalculationObject = New CalculationObject
            With newThorn
                .th_pl_X_dir = edgeDistanceLeft + i * thornDistance
                .th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2.0
                .th_name = _th_name
                newCalcList.CalcList().Add(newThorn)
            End With
            iterationCount += 1
        Next i
        Call OnlyCalculation(newCalcList)
        Return newCalcList
    End Function

    Private Function CreateCalculationList(ByVal edgeDistanceLeft As Double, ByVal thornCount As Int32) As ICalculationList
        ' For a count of 2 or more the divisor is 1, so the second dowel lands at _UJ_length −
        ' edgeDistanceLeft.
        Dim thornDistance As Double = (_UJ_length - 2.0 * edgeDistanceLeft) / (Math.Min(thornCount, 2) - 1)
        Return CreateCalculationList(thornCount, edgeDistanceLeft, thornDistance)
    End Function

    ''' <summary>
    ''' Single dowel at the joint centre, the trial layout for the bisection in GetMaxVrdThorn.
    ''' </summary>
    Private Function CreateMaxVrdTragCalculationList() As ICalculationList
        Dim newCalcList As ICalculationList = New CalculationList
        Dim start As ICalculationObject = New CalculationObject
        With start
            .th_pl_X_dir = _UJ_StartX + _UJ_length / 2.0
            .th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2.0
            .th_name = _th_name
            newCalcList.CalcList().Add(start)
        End With

        For i As Integer = 0 To newCalcList.CalcList.Count - 1
            getComp_iw(newCalcList, i)
        Next i
        Call OnlyCalculation(newCalcList)
        Return newCalcList
    End Function

    ''' <summary>
    ''' Each pass either places the first one or two dowels, or adds one beside _Thornindex; it then
    ''' sorts, recalculates and measures. A one-dowel list leaves at the top of its second pass
    ''' unless utilisation already ended the loop.
    ''' </summary>
    Private Function CreateCalculationList(ByVal thornCount As Integer, ByVal edgeDistanceLeft As Double, _
                                           ByVal thornDistance As Double) As ICalculationList
        Dim newCalcList As ICalculationList = New CalculationList
        Dim iterationCount As Integer = 0
        Try
            Dim minThornDist As Double
            Dim VmaxMinRatio As Double
            Do
                If newCalcList.CalcList.Count < 2 Then
                    If newCalcList.CalcList.Count > 0 Then Exit Do
                    For i As Integer = 0 To Math.Min(thornCount, 2) - 1
                        Dim newThorn As ICalculationObject = New CalculationObject
                        With newThorn
                            .th_pl_X_dir = edgeDistanceLeft + i * thornDistance
                            .th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2.0
                            .th_name = _th_name
                            newCalcList.CalcList().Add(newThorn)
                        End With
                        iterationCount += 1
                    Next i
                Else
                    Dim actTh As CalculationObject = CType(newCalcList.CalcList(_Thornindex), CalculationObject)
                    Dim actCompTh As CalculationObject
                    Dim newThPlace As Double
                    Dim neuThorn As ICalculationObject
                    ' Adds toward the side whose smaller clear width is larger; an end dowel adds
                    ' toward its only neighbour. If that room or
                    ' the load-split distance is below _dist_int_min, the loop stops.
                    If _Thornindex = 0 OrElse (_Thornindex < newCalcList.CalcList.Count - 1 AndAlso _
                                Math.Min(actTh.CompValues1.iw_l, actTh.CompValues2.iw_l) < _
                                Math.Min(actTh.CompValues1.iw_r, actTh.CompValues2.iw_r)) Then
                        If Math.Min(actTh.CompValues1.iw_r, actTh.CompValues2.iw_r) < _dist_int_min Then
                            Exit Do
                        Else
                            actCompTh = CType(newCalcList.CalcList(_Thornindex + 1), CalculationObject)
                            Dim difference = det_Difference(actTh, actCompTh)
                            If difference < _dist_int_min Then
                                Exit Do
                            Else
                                ' The new dowel goes det_Difference from the chosen dowel toward
                                ' its neighbour, nearer the more heavily loaded of the two.
                                newThPlace = actTh.th_pl_X_dir + difference
                            End If
                        End If
                    Else
                        If Math.Min(actTh.CompValues1.iw_l, actTh.CompValues2.iw_l) < _dist_int_min Then
                            Exit Do
                        Else
                            actCompTh = CType(newCalcList.CalcList(_Thornindex - 1), CalculationObject)
                            Dim difference = det_Difference(actTh, actCompTh)
                            If difference < _dist_int_min Then
                                Exit Do
                            Else
                                newThPlace = actTh.th_pl_X_dir - difference
                            End If
                        End If
                    End If
                    neuThorn = New CalculationObject
                    With neuThorn
                        .th_pl_X_dir = newThPlace
                        .th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2.0
                        .th_name = _th_name
                        newCalcList.CalcList.Add(neuThorn)
                    End With
                    iterationCount += 1
                End If
                ' Sorted before the gap scans, which take consecutive entries as neighbours along
                ' X.
                newCalcList.CalcList.Sort()
                For i As Integer = 0 To newCalcList.CalcList.Count - 1
                    getComp_iw(newCalcList, i)
                Next i
                Call OnlyCalculation(newCalcList)
                ' Order matters here. solutioncheck points _Thornindex at the most utilised dowel,
                ' and det_dist_int_max may then redirect it to a dowel bounding an over-wide gap.
                VmaxMinRatio = solutioncheck(newCalcList)
                ' Stays Double.MaxValue with fewer than two dowels, so the spacing stop cannot
                ' fire then.
                minThornDist = det_dist_int_min(newCalcList)

                Dim dist_int_max As Double = det_dist_int_max(newCalcList)
                ' The loop ends when the smallest gap is more than 0.01 under _dist_int_min (e.g.
                ' 149.98 against 150), when utilisation is at most 1, or when iterationCount
                ' exceeds thornCount.
                If VmaxMinRatio < _minLoadDegreeSolution Then
                    _minLoadDegreeSolution = VmaxMinRatio
                End If
            Loop Until _dist_int_min > minThornDist + 0.01 OrElse VmaxMinRatio <= 1.0 OrElse iterationCount > thornCount
        Catch ex As System.Exception
            ' The error is reported under the tag GetResult, and the list built so far is
            ' returned.
            OnUnexpectedError(ex, "GetResult")
            Return newCalcList
        End Try

        Return newCalcList
    End Function

    ''' <summary>
    ''' Computes distance − r/(r+1) · distance with r = v1/v2, which equals distance · v2/(v1+v2).
    ''' For example, dowels 600 apart carrying 60 and 30 kN give r = 2 and 200.
    ''' </summary>
    Private Function det_Difference(ByVal actTh As CalculationObject, ByVal actComparisionTh As CalculationObject) As Double
        Dim distance As Double = Math.Abs(actTh.th_pl_X_dir - actComparisionTh.th_pl_X_dir)
        Dim v_th_1 As Double = actTh.V_existing.Value(Pointload.kN)
        Dim v_th_2 As Double = actComparisionTh.V_existing.Value(Pointload.kN)
        Dim neuDistance As Double = distance - v_th_1 / v_th_2 / (v_th_1 / v_th_2 + 1.0#) * distance
        Return neuDistance
    End Function

    ''' <summary>
    ''' Returns the widest neighbour gap. Whenever a new widest gap exceeds _dist_int_max,
    ''' _Thornindex moves to the more loaded dowel of that pair, or the right one on a tie. If no
    ''' gap is over the limit, solutioncheck's choice stays.
    ''' </summary>
    Private Function det_dist_int_max(ByVal newCalcList As ICalculationList) As Double
        Dim max As Double = 0.0#
        For i As Int32 = 0 To newCalcList.CalcList.Count - 2
            Dim actTh As CalculationObject = CType(newCalcList.CalcList(i), CalculationObject)
            Dim nextTh As CalculationObject = CType(newCalcList.CalcList(i + 1), CalculationObject)
            Dim actThDist As Double = nextTh.th_pl_X_dir - actTh.th_pl_X_dir
            If actThDist > max Then
                max = actThDist
                If actThDist > _dist_int_max Then
                    Dim v_th_2 As Double = nextTh.V_existing.Value(Pointload.kN)
                    Dim v_th_1 As Double = actTh.V_existing.Value(Pointload.kN)
                    If v_th_1 > v_th_2 Then
                        _Thornindex = i
                    Else
                        _Thornindex = i + 1
                    End If
                End If
            End If
        Next i
        Return max
    End Function

    ''' <summary>
    ''' Smallest neighbour gap; Double.MaxValue when there are fewer than two dowels.
    ''' </summary>
    Private Function det_dist_int_min(ByVal newCalcList As ICalculationList) As Double
        Dim min As Double = Double.MaxValue
        For i As Int32 = 0 To newCalcList.CalcList.Count - 2
            Dim actTh As CalculationObject = CType(newCalcList.CalcList(i), CalculationObject)
            Dim nexTh As CalculationObject = CType(newCalcList.CalcList(i + 1), CalculationObject)
            Dim actThDist As Double = nexTh.th_pl_X_dir - actTh.th_pl_X_dir
            If actThDist < min Then min = actThDist
        Next i
        Return min
    End Function

    ''' <summary>
    ''' Runs the static calculation first, then the proof against the cloned components with the
    ''' position's design code; _locPos must be set.
    ''' </summary>
    Private Sub OnlyCalculation(ByVal newCalcList As ICalculationList)
        StaticCalulation(newCalcList)
        Dim compData As IComponentData = New ComponentData(_cloneComp1, _cloneComp2, _UJ, newCalcList)
        Dim proofCalc As New Proof
        proofCalc.init(_locPos.GeneralStatements.DesignCode, newCalcList, compData)
        newCalcList = proofCalc.CalcList
    End Sub

    ''' <summary>
    ''' Returns the highest V_existing / Vrd_trag and points _Thornindex at the first dowel with it,
    ''' e.g. 0.8, 1.3, 1.3 gives 1.3 at index 1. A capacity of zero or less counts as 100000. An
    ''' empty list returns 0 and leaves _Thornindex unchanged.
    ''' </summary>
    Private Function solutioncheck(ByVal result As ICalculationList) As Double
        Dim highestLoadDegree As Double = 0.0#

        For i As Integer = 0 To result.CalcList.Count - 1
            Dim Vmax As Double = result.CalcList(i).Vrd_trag.Value(Pointload.kN)
            Dim Vmin As Double = result.CalcList(i).V_existing.Value(Pointload.kN)
            Dim minMaxRatio As Double
            If Vmax > 0.0 Then
                minMaxRatio = Vmin / Vmax
            Else
                minMaxRatio = 100000.0
            End If
            If i = 0 Then
                highestLoadDegree = minMaxRatio
                _Thornindex = 0
            Else
                If highestLoadDegree < minMaxRatio Then
                    highestLoadDegree = minMaxRatio
                    _Thornindex = i
                End If
            End If
        Next i
        Return highestLoadDegree
    End Function

    Public ReadOnly Property CanMoveLeft() As Boolean
        Get
            Return _CanMoveLeft
        End Get
    End Property
    Public ReadOnly Property CanMoveRight() As Boolean
        Get
            Return _CanMoveRight
        End Get
    End Property
    Public Property CanMoveEnabled() As Boolean
        Get
            Return _CanMoveEnabled
        End Get
        Set(ByVal value As Boolean)
            _CanMoveEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Filled only on the first CalcList call.
    ''' </summary>
    Public ReadOnly Property SumLoads() As Pointload
        Get
            Return _SumLoads
        End Get
    End Property

    Public ReadOnly Property maxVrd() As Double
        Get
            Return _maxVrd
        End Get
    End Property

    ''' <summary>
    ''' Remains Double.MaxValue when the last CalcList call ran no pass.
    ''' </summary>
    Public ReadOnly Property minLoadDegreeSolution() As Double
        Get
            Return _minLoadDegreeSolution
        End Get
    End Property

    ''' <summary>
    ''' Step for the spacing truncation in CalcList; the default is 50.
    ''' </summary>
    Public Property Dist_int_Rounding() As Double
        Get
            Return _dist_int_Rounding
        End Get
        Set(ByVal Value As Double)
            _dist_int_Rounding = Value
        End Set
    End Property
End Class
