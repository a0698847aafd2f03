' Builds a thorn layout along a joint by adding thorns pass by pass until the widest gap fits
' _dist_int_max and the highest utilisation V_existing/Vrd_trag drops below 1. On the first call
' it clones both components and calculates two thorns at the joint ends, which gives the total
' load and a preferred side. Unless the boundary conditions give a count, it derives a start count
' from that total and from the capacity of one central thorn, found by bisection. Each pass sorts
' the list, runs the static beam calculation and the proof. The next pass reads the deflection
' maximum left in the shared _StaticCal beam to decide where to insert.
Imports System.Math
Imports BELNONIA.Project
Imports SellaVia.Measurement
Imports SellaVia.Measurement.Pointload
Imports SellaVia.Measurement.Linear
Imports SellaVia.Math.MathPlus

Public Class Str4_max_w
    Inherits Str4_Optimize

    ''' <summary>
    ''' Step to which CalcList rounds _dist_int down; for example, 437 becomes 400 with the default
    ''' 50.
    ''' </summary>
    Private _dist_int_Rounding As Double = 50.0

    ''' <summary>
    ''' Set once in SumLoadsFirstStatic from the two end reactions; CreateCalculationList reads them
    ''' through CanMoveLeft and CanMoveRight to shift the first two thorns.
    ''' </summary>
    Private _CanMoveLeft As Boolean = False
    Private _CanMoveRight As Boolean = False

    ''' <summary>
    ''' Indicates, whether Str4_max_w may move the left boundary when setting new Calculationlist
    ''' </summary>
    Private _CanMoveEnabled As Boolean = True

    ''' <summary>
    ''' Sum of the end reactions of the two-thorn start layout; minThornCount divides it by one
    ''' thorn's capacity.
    ''' </summary>
    Private _SumLoads As Pointload = Pointload.Create()

    ''' <summary>
    ''' Shared beam calculation: each OnlyCalculation overwrites it, and the next insertion pass
    ''' reads the deflection maximum from the latest run.
    ''' </summary>
    Private _StaticCal As New StaticCal

    ''' <summary>
    ''' Guards the one-time setup in CalcList, so the clones, total load and side flags are computed
    ''' only on the first call.
    ''' </summary>
    Private _FirstHere As Boolean = True


    ''' <summary>
    ''' Target thorn count, taken from the boundary conditions or from minThornCount; it sizes the
    ''' insertions and the symmetric offset in CreateCalculationList.
    ''' </summary>
    Private _StartThornCount As Integer = 1

    Private _actThornCount As Integer = 0

    ''' <summary>
    ''' Thorn index left by solutioncheck (highest utilisation) or by det_dist_int_max (the more
    ''' loaded thorn of an over-wide gap).
    ''' </summary>
    Private _Thornindex As Integer

    Private _IntervalCount As Integer = 5

    Private _LimitIntervalLength As Double = 2

    Private _NextCalculationList As Interfaces.ICalculationList

    Private _maxVrd As Double

    ''' <summary>
    ''' Working copies that GetMaxVrdThorn equips with reinforcement and that OnlyCalculation passes
    ''' to the proof.
    ''' </summary>
    Private _cloneComp1 As Component

    Private _cloneComp2 As Component
    Private _StartCalculationList As Interfaces.ICalculationList = Nothing
    Private _BestSolution As Interfaces.ICalculationList = Nothing

    ''' <summary>
    ''' Lowest of the per-pass highest utilisations seen during one CalcList call.
    ''' </summary>
    Private _minLoadDegreeSolution As Double = Double.MaxValue

    Protected Overrides Function CalcList() As Interfaces.ICalculationList
        ' Only one layout is produced: once a result exists, Nothing is returned.
        If _locResult IsNot Nothing Then Return Nothing

        _minLoadDegreeSolution = Double.MaxValue

        If _FirstHere Then

            ' Both components are needed for cloning and for the proof, so without either no list
            ' is built.
            If _Comp1 Is Nothing Or _Comp2 Is Nothing Then
                Return Nothing
            End If


            _cloneComp1 = CType(_Comp1.Clone(), Component)
            _cloneComp2 = CType(_Comp2.Clone(), Component)


            SumLoadsFirstStatic()

            _FirstHere = False

        End If

        ' A user-given thorn count takes precedence over the count derived from loads and spacing.
        If _locPos.Geometry.BounderyConditions.NumberOfThornsChecked Then

            _StartThornCount = CInt(_locPos.Geometry.BounderyConditions.NumberOfThorns)

        Else

            minThornCount()

        End If

        If _StartThornCount > 1 Then


            ' Fix truncates, so the spacing is rounded down to the rounding step and then capped
            ' at _dist_int_max.
            _dist_int = Fix(_dist_int / _dist_int_Rounding) * _dist_int_Rounding
            If _dist_int > _dist_int_max Then
                _dist_int = _dist_int_max
            End If
            ' This overload passes Integer.MaxValue as the count, so only spacing and utilisation
            ' end the insertion loop.
            _BestSolution = CreateCalculationList(_dist_int)

        Else

            ' A single thorn has no spacing; a count of 1 places it at the middle of the joint.
            _dist_int = 0
            _BestSolution = CreateCalculationList(1, _dist_int)

        End If

        Return _BestSolution

    End Function

    Private Sub StaticCalulation(currentResult As Interfaces.ICalculationList)

        If Not _locPos Is Nothing Then

            _StaticCal.init(currentResult, _locPos.Loads)
            currentResult = _StaticCal.GetResult(currentResult)

        End If
    End Sub

    Private Sub SumLoadsFirstStatic()

        ' Two thorns at edge distance 0 sit at both ends of the joint, one full _UJ_length apart.
        _StartCalculationList = CreateStartCalculationList(0, 2)

        Dim Load_kN1 = _StartCalculationList.CalcList(0).V_existing.Value(kN)
        Dim Load_kN2 = _StartCalculationList.CalcList(1).V_existing.Value(kN)

        _SumLoads.Value(kN) = 0

        ' The total of the two reactions is the load that the final layout must carry.
        For i As Integer = 0 To _StartCalculationList.CalcList.Count - 1

            _SumLoads += _StartCalculationList.CalcList(i).V_existing

        Next

        ' Within 0.1 kN the ends count as equal and neither flag is set; otherwise the heavier end
        ' sets its flag, for example 12 kN left against 8 kN right sets CanMoveLeft.
        If Math.Abs(Load_kN1 - Load_kN2) < 0.1 Then

            _CanMoveLeft = False
            _CanMoveRight = False

        ElseIf Load_kN1 > Load_kN2 Then

            _CanMoveLeft = True

        Else
            _CanMoveRight = True

        End If

    End Sub

    ''' <summary>
    ''' Bisection on the shear of one central thorn between 0 and the upper bound, narrowing until
    ''' both bounds lie within 0.001 kN.
    ''' </summary>
    Private Function GetMaxVrdThorn() As Double


        Dim maxVrd As New DetCalcValue.BELNONIADet_Vrd_s_DB(_UJ.Width(mm), _th_name)


        Dim V_kN_0 As Double = 0
        ' The upper bound starts 5 % above det_vrd_s, for example 42 kN for 40 kN.
        Dim V_kN_1 As Double = maxVrd.det_vrd_s * 1.05


        Dim V_kN_mean As Double = (V_kN_0 + V_kN_1) / 2.0


        Dim newComponentList As Interfaces.ICalculationList = CreateMaxVrdTragCalculationList()
        Dim newComponentData As Interfaces.IComponentData

        Do

            newComponentData = New ComponentData(_Comp1, _Comp2, _UJ, newComponentList)

            Dim Proofing As New Proof

            Proofing.init(_locPos.GeneralStatements.DesignCode, newComponentList, newComponentData)

            newComponentList = Proofing.CalcList

            ' A failing proof lowers the upper bound to the tried shear and a passing one raises
            ' the lower bound; the first pass tests the shear from the static calculation, and
            ' later passes test the midpoint written at the end of the loop.
            If newComponentList.CalcList(0).V_existing > newComponentList.CalcList(0).Vrd_trag Then
                V_kN_1 = newComponentList.CalcList(0).V_existing.Value(kN)

            Else
                V_kN_0 = newComponentList.CalcList(0).V_existing.Value(kN)

            End If

            V_kN_mean = (V_kN_0 + V_kN_1) / 2.0

            newComponentList.CalcList(0).V_existing.Value(kN) = V_kN_mean

        Loop Until Math.Abs(V_kN_0 - V_kN_1) < 0.001

        ' The reinforcement the proof chose in its final step is copied into both clones, so later
        ' proofs in OnlyCalculation reuse it.
        For i As Integer = 0 To 1

            Dim locComp As Component = _cloneComp1
            Dim locCompValues As Interfaces.IComponentResult = newComponentList.CalcList(0).CompValues1

            If i = 1 Then
                locComp = _cloneComp2
                locCompValues = newComponentList.CalcList(0).CompValues2
            End If

            With locComp

                .Armouring.UserReinforcementchecked = True

                With .Armouring(0) 'stirrup

                    .Diameter(mm) = locCompValues.stirrupList(0).Diameter(mm)
                    .NumberOfItems = locCompValues.stirrupList.Count

                End With

                With .Armouring(1) 'longitudinal


                    .Diameter(mm) = locCompValues.barList(0).Diameter(mm)
                    .NumberOfItems = locCompValues.barList.Count

                End With

                With .Armouring(2) 'mesh

                    .Diameter(mm) = locCompValues.stirrupList(0).Diameter(mm)
                    ' A count of zero keeps the mesh out; its diameter is only taken from the
                    ' stirrups.
                    .NumberOfItems = 0 ' hide Grid

                End With


            End With

        Next

        ' The lower bound is the highest shear found to pass.
        Return V_kN_0

    End Function

    ''' <summary>
    ''' The start count is the larger of the load requirement and the spacing requirement.
    ''' </summary>
    Private Sub minThornCount()

        _maxVrd = GetMaxVrdThorn()

        If _maxVrd > 0 And _dist_int_max > 0.1 Then
            ' For example, 95 kN total over 30 kN per thorn gives 3.17, rounded up to 4.
            _StartThornCount = CInt(DetCalcValue.MathPlus.RoundUp(_SumLoads.Value(kN) / _maxVrd, 0))
        Else

            _StartThornCount = 1

        End If


        Dim minThornCountFromDistInt As Integer = 1
        If _dist_int_max > 0 Then
            ' For example, _l_int 2400 with _dist_int_max 500 gives 4.8, rounded up to 5, so 5
            ' wins over 4.
            minThornCountFromDistInt = RoundUp(Of Integer)(_l_int / _dist_int_max, 0)
        End If
        _StartThornCount = Math.Max(_StartThornCount, minThornCountFromDistInt)

    End Sub

    Private Function CreateCalculationList(thornDistance As Double) As Interfaces.ICalculationList

        Dim thornCountSolutionTmp As Integer = Integer.MaxValue

        Return CreateCalculationList(thornCountSolutionTmp, thornDistance)
    End Function


    Private Function CreateCalculationList(thornCount As Integer, thornDistance As Double) As Interfaces.ICalculationList

        Dim edgeDistanceLeft As Double

        ' Sets the first two thorn positions; for more than one thorn the passed thornDistance is
        ' replaced. With _UJ_StartX 0, _UJ_length 3000, _dist_int_0pt 200 and _dist_int_max 500:
        ' CanMoveLeft gives 100 and 2500, CanMoveRight gives 500 and 2900, and the default gives
        ' 100 and 2900.
        If thornCount = 1 Then

            edgeDistanceLeft = _UJ_length / 2 + _UJ_StartX

        ElseIf CanMoveEnabled AndAlso CanMoveLeft Then

            edgeDistanceLeft = _dist_int_0pt / 2 + _UJ_StartX
            thornDistance = _UJ_length - _dist_int_0pt / 2 - _dist_int_max

        ElseIf CanMoveEnabled AndAlso CanMoveRight Then

            edgeDistanceLeft = _dist_int_max + _UJ_StartX
            thornDistance = _UJ_length - _dist_int_0pt / 2 - _dist_int_max

        Else

            edgeDistanceLeft = _dist_int_0pt / 2 + _UJ_StartX
            thornDistance = _UJ_length - _dist_int_0pt

        End If

        Return CreateCalculationList(thornCount, edgeDistanceLeft, thornDistance)

    End Function

    Private Function CreateStartCalculationList(edgeDistanceLeft As Double, thornCount As Integer) As Interfaces.ICalculationList


        ' The spacing spreads at most three thorns over the joint minus both edges; with two
        ' thorns at edge 0 it is the full length.
        Dim startFields As Double = System.Math.Min(thornCount, 3)

        Dim thornDistance_OlofNormsThorns = (_UJ_length - 2 * edgeDistanceLeft) / (startFields - 1)

        Dim newCalculationList As Interfaces.ICalculationList = New CalculationList


        Dim i As Integer = 0

        For j As Integer = 0 To thornCount - 1

            Dim newCalcObject As Interfaces.ICalculationObject = New CalculationObject
            newCalcObject.th_pl_X_dir = _UJ_StartX + edgeDistanceLeft + j * thornDistance_OlofNormsThorns
            newCalcObject.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
            newCalcObject.th_name = _th_name
            newCalculationList.CalcList.Add(newCalcObject)

            i += 1

        Next

        OnlyCalculation(newCalculationList)

        Return newCalculationList

    End Function

    Private Function CreateCalculationList(edgeDistanceLeft As Double, thornCount As Integer) As Interfaces.ICalculationList


        ' The spacing spans the joint minus both edges with at most two thorns; for example,
        ' length 3000 and edge 100 give 2800.
        Dim startFields As Double = System.Math.Min(thornCount, 2)

        Dim thornDistance = (_UJ_length - 2 * edgeDistanceLeft) / (startFields - 1)

        Return CreateCalculationList(thornCount, edgeDistanceLeft, thornDistance)

    End Function

    ''' <summary>
    ''' One thorn at the joint centre with its component assignment serves as the base for the
    ''' capacity bisection.
    ''' </summary>
    Private Function CreateMaxVrdTragCalculationList() As Interfaces.ICalculationList

        Dim newCalculationList As Interfaces.ICalculationList = New CalculationList

        Dim newCalcObject As Interfaces.ICalculationObject = New CalculationObject

        newCalcObject.th_pl_X_dir = _UJ_StartX + _UJ_length / 2
        newCalcObject.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
        newCalcObject.th_name = _th_name

        newCalculationList.CalcList.Add(newCalcObject)


        For i As Integer = 0 To newCalculationList.CalcList.Count - 1
            getComp_iw(newCalculationList, i)
        Next

        OnlyCalculation(newCalculationList)

        Return newCalculationList

    End Function

    Private Function CreateCalculationList(thornCount As Integer, edgeDistanceLeft As Double, thornDistance As Double) As Interfaces.ICalculationList

        Dim newCalculationList As Interfaces.ICalculationList = New CalculationList

        Dim actThornIndice As Integer = 0

        Dim maxthroDist As Double

        Dim solution As Double

        Dim series As Integer = 0

        Dim actThornCount As Integer

        Dim actThijind As Integer = 0

        Dim maxThIndex As Integer = 0

        Do

            ' Thorns still missing to reach _StartThornCount, counted before this pass inserts
            ' any.
            Dim priorCount As Integer = _StartThornCount - newCalculationList.CalcList.Count

            ' The first pass places the first one or two thorns at edgeDistanceLeft plus multiples
            ' of thornDistance; later passes insert one or two thorns each.
            If newCalculationList.CalcList.Count < System.Math.Min(thornCount, 2) Then

                'in erster Reihe werden jetzt schon alle neuen dorne eingesetzt,
                'da sich die Positionen der anderen Dorne verändern
                For i As Integer = 0 To System.Math.Min(thornCount, 2) - 1

                    Dim newCalcObject As Interfaces.ICalculationObject = New CalculationObject
                    newCalcObject.th_pl_X_dir = edgeDistanceLeft + i * thornDistance
                    newCalcObject.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
                    newCalcObject.th_name = _th_name
                    newCalculationList.CalcList.Add(newCalcObject)

                    actThornIndice += 1

                Next
                series = 1
            Else
                ' A single dowel has no deflection line to place a further dowel by.
                If newCalculationList.CalcList.Count < 2 Then Exit Do

                ' actThornCount is refreshed as the remaining count divided by series once the
                ' insertions since the last refresh reach actThijind; CInt rounds half to even, so
                ' 5/2 gives 2.
                If actThijind <= maxThIndex Then
                    actThijind = series
                    maxThIndex = 0
                    actThornCount = CInt(priorCount / series)
                End If

                Dim actThornIndex As Integer
                Dim measurDist As Double

                'getAbsMax is only used for finding the position of the extreme value
                Dim maxwsk = System.Convert.ToDouble(_StaticCal.ContinousBeam.GetAbsMax_w(actThornIndex, measurDist))

                ' The distance is scaled by 1000 to the units of the X positions; a maximum closer
                ' than _dist_int_0pt to its thorn ends the loop.
                If measurDist * 1000 < _dist_int_0pt Then Exit Do

                ' For an even positive count, two thorns go symmetrically around the middle of a
                ' widest-gap span from the found thorn; for example, X 100, maxthroDist 1200 and
                ' _StartThornCount 5 give an offset of 150 and new thorns at 550 and 850.
                If CType(actThornCount, Integer) Mod 2 < 0.1 And actThornCount > 0 Then

                    maxwsk = newCalculationList.CalcList(actThornIndex).th_pl_X_dir + maxthroDist / 2 - maxthroDist / (_StartThornCount - 1) / 2
                    actThornIndice += 1
                    InsertNewDowel(maxwsk, newCalculationList, actThornIndice)

                    maxwsk = newCalculationList.CalcList(actThornIndex).th_pl_X_dir + maxthroDist / 2 + maxthroDist / (_StartThornCount - 1) / 2
                    actThornIndice += 1
                    InsertNewDowel(maxwsk, newCalculationList, actThornIndice)

                    series += 1
                    maxThIndex += 1
                Else

                    ' For an odd or zero count, one thorn goes at the deflection maximum.
                    maxwsk = newCalculationList.CalcList(actThornIndex).th_pl_X_dir + measurDist * 1000

                    actThornIndice += 1
                    InsertNewDowel(maxwsk, newCalculationList, actThornIndice)
                    series += 1
                    maxThIndex += 1
                End If

            End If

            ' Gap scans and the index from GetAbsMax_w work on neighbouring entries, so the list
            ' is re-sorted after each insertion.
            newCalculationList.CalcList.Sort()

            For i As Integer = 0 To newCalculationList.CalcList.Count - 1
                getComp_iw(newCalculationList, i)
            Next

            det_dist_int_min(newCalculationList)
            ' The widest gap of this pass feeds the next even insertion and the loop condition.
            maxthroDist = det_dist_int_max(newCalculationList)

            OnlyCalculation(newCalculationList)

            ' The loop stops once the widest gap is within _dist_int_max and either every thorn
            ' stays below utilisation 1 or more than thornCount thorns are placed.
            solution = solutioncheck(newCalculationList)

            If solution < _minLoadDegreeSolution Then
                _minLoadDegreeSolution = solution
            End If

        Loop Until maxthroDist <= _dist_int_max AndAlso (1 > solution OrElse actThornIndice > thornCount)


        Return newCalculationList

    End Function


    ''' <summary>
    ''' Adds the thorn at mid height; its place in the list is set by the following Sort.
    ''' </summary>
    Private Sub InsertNewDowel(Pl_new_Thorn As Double, newCalcList As Interfaces.ICalculationList, actThornCount As Integer)


        Dim NewTh As Interfaces.ICalculationObject = New CalculationObject
        NewTh.th_pl_X_dir = Pl_new_Thorn
        NewTh.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
        NewTh.th_name = _th_name
        newCalcList.CalcList.Add(NewTh)

    End Sub

    ''' <summary>
    ''' Distance from actTh to the point that splits the span by strec·next/(last+next); for
    ''' example, loads 30 and 10 over 1000 give 250, nearer the heavier thorn.
    ''' </summary>
    Private Function det_Difference(actTh As CalculationObject, actComparisionTh As CalculationObject) As Double

        Dim strec = Abs(actTh.th_pl_X_dir - actComparisionTh.th_pl_X_dir)
        Dim lastload = actTh.V_existing.Value(kN)
        Dim nextload = actComparisionTh.V_existing.Value(kN)

        Return strec - lastload / nextload * strec / (lastload / nextload + 1)

    End Function

    ''' <summary>
    ''' Returns the widest gap between consecutive thorns, or 0 for fewer than two; a new widest gap
    ''' above _dist_int_max records its more loaded thorn, the right one on a tie.
    ''' </summary>
    Private Function det_dist_int_max(newCalcList As Interfaces.ICalculationList) As Double

        Dim th_pl_dist_max As Double = 0

        For i As Integer = 0 To newCalcList.CalcList.Count - 2

            Dim thisTh = CType(newCalcList.CalcList(i), CalculationObject)
            Dim nextTh = CType(newCalcList.CalcList(i + 1), CalculationObject)

            Dim actDis As Double = nextTh.th_pl_X_dir - thisTh.th_pl_X_dir

            If actDis > th_pl_dist_max Then
                th_pl_dist_max = actDis

                If actDis > _dist_int_max Then

                    Dim lastload As Double = nextTh.V_existing.Value(kN)

                    If thisTh.V_existing.Value(kN) > lastload Then
                        _Thornindex = i
                    Else
                        _Thornindex = i + 1
                    End If

                End If
            End If
        Next

        Return th_pl_dist_max

    End Function

    ''' <summary>
    ''' Returns the narrowest gap, or Double.MaxValue for fewer than two thorns.
    ''' </summary>
    Private Function det_dist_int_min(newCalcList As Interfaces.ICalculationList) As Double

        Dim th_pl_dist_min As Double = Double.MaxValue

        For i As Integer = 0 To newCalcList.CalcList.Count - 2
            Dim thisTh = CType(newCalcList.CalcList(i), CalculationObject)
            Dim nextTh = CType(newCalcList.CalcList(i + 1), CalculationObject)

            Dim actDis As Double = nextTh.th_pl_X_dir - thisTh.th_pl_X_dir

            If actDis < th_pl_dist_min Then th_pl_dist_min = actDis

        Next

        Return th_pl_dist_min

    End Function


    ''' <summary>
    ''' Runs the static calculation, then the proof against the clones; callers read V_existing and
    ''' Vrd_trag from the same list entries afterwards.
    ''' </summary>
    Private Sub OnlyCalculation(newCalcList As Interfaces.ICalculationList)


        StaticCalulation(newCalcList)

        Dim newComponentData As Interfaces.IComponentData = New ComponentData(_cloneComp1, _cloneComp2, _UJ, newCalcList)

        Dim Proofing As New Proof

        Proofing.init(_locPos.GeneralStatements.DesignCode, newCalcList, newComponentData)

        newCalcList = Proofing.CalcList

    End Sub


    ''' <summary>
    ''' Returns the highest utilisation, not the lowest, and leaves its index in _Thornindex; for
    ''' example, 0.8, 1.1 and 0.9 give 1.1 at index 1, and an empty list gives 0.
    ''' </summary>
    Private Function solutioncheck(result As Interfaces.ICalculationList) As Double

        Dim MinSolution As Double = 0

        For c As Integer = 0 To result.CalcList.Count - 1

            Dim Vrd_trag = result.CalcList(c).Vrd_trag.Value(kN)
            Dim V_existing = result.CalcList(c).V_existing.Value(kN)
            Dim solution As Double

            If Vrd_trag > 0 Then
                solution = V_existing / Vrd_trag
            Else
                ' A zero or negative capacity counts as 100000, so that thorn fails the below-1
                ' test.
                solution = 100000
            End If

            If c = 0 Then
                MinSolution = solution
                _Thornindex = 0
            ElseIf MinSolution < solution Then
                MinSolution = solution
                _Thornindex = c
            End If

        Next

        Return MinSolution

    End Function

    ''' <summary>
    ''' Indicates, whether Str4_max_w can move the left UJ-boundary towards middle of UJ, i.e. left boundary moves to the right
    ''' </summary>
    ''' <remarks>set as well by calculation</remarks>
    Public ReadOnly Property CanMoveLeft As Boolean
        Get
            Return _CanMoveLeft
        End Get
    End Property
    ''' <summary>
    ''' Indicates, whether Str4_max_w can move the right UJ-boundary towards middle of UJ, i.e. right boundary moves to the left
    ''' </summary>
    ''' <remarks>set as well by calculation</remarks>
    Public ReadOnly Property CanMoveRight As Boolean
        Get
            Return _CanMoveRight
        End Get
    End Property
    ''' <summary>
    ''' Indicates, whether Str4_max_w may move the left boundary when setting new Calculationlist
    ''' </summary>
    Public Property CanMoveEnabled As Boolean
        Get
            Return _CanMoveEnabled
        End Get
        Set(value As Boolean)
            _CanMoveEnabled = value
        End Set
    End Property

    Public ReadOnly Property SumLoads As Pointload
        Get
            Return _SumLoads
        End Get
    End Property

    ''' <summary>
    ''' Single-thorn capacity from GetMaxVrdThorn; it stays 0 until minThornCount has run.
    ''' </summary>
    Public ReadOnly Property maxVrd As Double
        Get
            Return _maxVrd
        End Get
    End Property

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
End Class
