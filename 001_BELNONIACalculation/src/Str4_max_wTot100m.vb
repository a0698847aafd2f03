' Lays out dowels along a joint between two components and returns the calculation list of the
' chosen layout. On the first call the components are cloned and a two-dowel start layout gives
' the total load. Unless the boundary conditions fix a count, a bisection finds the largest force
' one central dowel passes the proof with, and that capacity and the maximum spacing give a
' minimum count. A count above one starts an iterative layout: two dowels, then one more per pass
' at an offset read from the shared StaticCal beam. Each pass reruns the static calculation and
' the proof on the cloned components until the spacing and utilisation checks pass.
Imports SellaVia.Common
Imports SellaVia.Measurement
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports BELNONIA.DetCalcValue
Imports SellaVia.Math

Public Class Str4_max_wTot100m
    Inherits Str4_Optimize

    Private _dist_int_Rounding As Double = 50
    Private _CanMoveLeft As Boolean = False
    Private _CanMoveRight As Boolean = False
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

    Private _SumLoads As Pointload = Pointload.Create
    Public ReadOnly Property SumLoads As Pointload
        Get
            Return _SumLoads
        End Get
    End Property

    ''' <summary>
    ''' Holds the beam model of the latest static calculation. CreateCalculationList reads its
    ''' GetAbsMax_w only after OnlyCalculation has run on the same list, so the two must stay in
    ''' that order.
    ''' </summary>
    Private _StaticCal As StaticCal = New StaticCal
    ''' <summary>
    ''' Set to False once the clones and _SumLoads exist, so later CalcList calls reuse them instead
    ''' of repeating the start calculation.
    ''' </summary>
    Private _FirstHere As Boolean = True
    ''' <summary>
    ''' Comes from the boundary conditions or from minThornCount; CalcList only checks whether it
    ''' exceeds one.
    ''' </summary>
    Private _StartThornCount As Integer = 1
    Private _actThornCount As Integer = 0
    Private _Thornindex As Integer
    Private _IntervalCount As Integer = 5
    Private _LimitIntervalLength As Double = 2
    Private _NextCalculationList As ICalculationList
    Private _maxVrd As Double
    ''' <summary>
    ''' GetMaxVrdThorn writes the proof's stirrups and bars into these Clone results, and
    ''' OnlyCalculation proves every layout against them.
    ''' </summary>
    Private _cloneComp1 As Component
    Private _cloneComp2 As Component
    Private _StartCalculationList As ICalculationList = Nothing
    Private _BestSolution As ICalculationList = Nothing
    ''' <summary>
    ''' Smallest peak utilisation met in any pass of the latest layout search; CalcList resets it so
    ''' each call starts fresh.
    ''' </summary>
    Private _minLoadDegreeSolution As Double = Double.MaxValue
    ''' <summary>
    ''' Capacity found by the last minThornCount run; it stays 0 while the dowel count only ever
    ''' came from the boundary conditions.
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

    Protected Overrides Function CalcList() As ICalculationList

        ' An existing result ends the call at once with Nothing, before the reset below.
        If _locResult IsNot Nothing Then
            Return Nothing
        End If

        _minLoadDegreeSolution = Double.MaxValue

        If _FirstHere Then
            ' Without both components nothing can be cloned or summed, so the call returns Nothing
            ' and _FirstHere stays True for the next attempt.
            If _Comp1 Is Nothing Or _Comp2 Is Nothing Then
                Exit Function
            End If

            _cloneComp1 = CType(_Comp1.Clone, Component)
            _cloneComp2 = CType(_Comp2.Clone, Component)

            Call SumLoadsFirstStatic()
            _FirstHere = False
        End If

        ' A user-fixed dowel count skips minThornCount and with it the bisection on a single
        ' dowel.
        If _locPos.Geometry.BounderyConditions.NumberOfThornsChecked Then
            _StartThornCount = _locPos.Geometry.BounderyConditions.NumberOfThorns
        Else
            minThornCount()
        End If

        ' Above one, the search below grows the layout until its own checks pass, so the count
        ' itself is not handed on; at one or less, a single central dowel is built.
        If _StartThornCount > 1 Then

            ' Rounds down to a multiple of the step, then caps at the maximum; e.g. 1234 with a
            ' step of 50 becomes 1200, and with a maximum of 1000 it ends as 1000.
            _dist_int = Math.Truncate(_dist_int / _dist_int_Rounding) * _dist_int_Rounding
            If _dist_int > _dist_int_max Then
                _dist_int = _dist_int_max
            End If
            _BestSolution = CreateCalculationList(_dist_int)
        Else
            _dist_int = 0
            ' The Integer and Double arguments select the thornCount-and-thornDistance overload,
            ' so thornCount is 1 and the dowel goes to the joint centre.
            _BestSolution = CreateCalculationList(1, _dist_int)
        End If

        Return _BestSolution

    End Function

    ''' <summary>
    ''' Does nothing when _locPos is Nothing; otherwise _StaticCal keeps the state of this run for
    ''' the GetAbsMax_w call in the layout search.
    ''' </summary>
    Private Sub StaticCalulation(currentResult As ICalculationList)

        If _locPos IsNot Nothing Then
            _StaticCal.init(currentResult, _locPos.Loads)
            currentResult = _StaticCal.GetResult(currentResult)
        End If

    End Sub

    Private Sub SumLoadsFirstStatic()

        '*****************************************Dowel check *********************************************************

        _StartCalculationList = CreateStartCalculationList(0, 2)
        ' The start list has one dowel at each end of the joint, so these are the loads
        ' at the two ends.
        Dim w0 As Double = _StartCalculationList.CalcList.Item(0).V_existing.Value(Pointload.kN)
        Dim wL As Double = _StartCalculationList.CalcList.Item(1).V_existing.Value(Pointload.kN)

        ' Resets the total before adding each dowel's force, so _SumLoads is the sum over the
        ' start list; e.g. 80 kN and 50 kN at the two ends give 130 kN.
        _SumLoads.Value(Pointload.kN) = 0

        For i As Integer = 0 To _StartCalculationList.CalcList.Count - 1
            _SumLoads += _StartCalculationList.CalcList.Item(i).V_existing
        Next

        If Math.Abs(w0 - wL) < 0.1 Then
            _CanMoveLeft = False
            _CanMoveRight = False
        Else

            If w0 > wL Then
                _CanMoveLeft = True
            Else
                _CanMoveRight = True
            End If

        End If
        _CanMoveLeft = False
        _CanMoveRight = False

    End Sub

    ''' <summary>
    ''' Bisection for the largest force one central dowel passes the proof with; the lower bound
    ''' starts at 0 and the upper at 1.05 times the database value for this joint width in mm and
    ''' this dowel name.
    ''' </summary>
    Private Function GetMaxVrdThorn() As Double

        Dim Vrd_s As BELNONIADet_Vrd_s_DB = New BELNONIADet_Vrd_s_DB(_UJ.Width(Linear.mm), _th_name)
        Dim maxLoadFromDowelLoad0 As Double = 0
        Dim maxLoadFromDowelLoad As Double = 1.05 * Vrd_s.det_vrd_s
        Dim minVrdThorn As Double = ((maxLoadFromDowelLoad0 + maxLoadFromDowelLoad) / 2)

        'Calculation with maximum Load
        Dim MaxVrdTragCalculationList As ICalculationList = CreateMaxVrdTragCalculationList()

        ' Each pass proves the force set at the end of the previous pass; a force above Vrd_trag
        ' becomes the upper bound, any other the lower, and the midpoint is tested next. The first
        ' pass tests the force from the static calculation instead. From a 105 kN bracket about 17
        ' halvings bring the gap under 0.001 kN.
        Dim compData As IComponentData
        'same calculation with user thorn distance
        Do
            compData = New ComponentData(_Comp1, _Comp2, _UJ, MaxVrdTragCalculationList)
            Dim locProof As Proof = New Proof
            locProof.init(_locPos.GeneralStatements.DesignCode, MaxVrdTragCalculationList, compData)
            MaxVrdTragCalculationList = locProof.CalcList

            If MaxVrdTragCalculationList.CalcList(0).V_existing > MaxVrdTragCalculationList.CalcList(0).Vrd_trag Then
                maxLoadFromDowelLoad = MaxVrdTragCalculationList.CalcList(0).V_existing.Value(Pointload.kN)
            Else
                maxLoadFromDowelLoad0 = MaxVrdTragCalculationList.CalcList(0).V_existing.Value(Pointload.kN)
            End If
            minVrdThorn = (maxLoadFromDowelLoad0 + maxLoadFromDowelLoad) / 2
            MaxVrdTragCalculationList.CalcList(0).V_existing.Value(Pointload.kN) = minVrdThorn
        Loop Until Math.Abs(maxLoadFromDowelLoad0 - maxLoadFromDowelLoad) < 0.001

        ' Copies the proof's stirrup and bar diameters and counts into the two clones, with
        ' Armouring(2) given the stirrup diameter and no items; stirrupList and barList must each
        ' hold at least one entry.
        For i = 0 To 1
            Dim _locComp As Project.Component
            Dim _locComponentResult As IComponentResult
            _locComp = _cloneComp1
            _locComponentResult = MaxVrdTragCalculationList.CalcList(0).CompValues1
            If i = 1 Then
                _locComp = _cloneComp2
                _locComponentResult = MaxVrdTragCalculationList.CalcList(0).CompValues2
            End If
            'set actual thorn at cloned Components
            _locComp.Armouring.UserReinforcementchecked = True
            With _locComp.Armouring(0)
                .Diameter(Linear.mm) = _locComponentResult.stirrupList(0).Diameter(Linear.mm)
                .NumberOfItems = _locComponentResult.stirrupList.Count
            End With
            With _locComp.Armouring(1)
                .Diameter(Linear.mm) = _locComponentResult.barList(0).Diameter(Linear.mm)
                .NumberOfItems = _locComponentResult.barList.Count
            End With
            With _locComp.Armouring(2)
                .Diameter(Linear.mm) = _locComponentResult.stirrupList(0).Diameter(Linear.mm)
                .NumberOfItems = 0
            End With
        Next
        ' The lower bound is the highest tested force that did not exceed Vrd_trag, or 0 if none
        ' passed.
        Return maxLoadFromDowelLoad0
    End Function

    Private Sub minThornCount()
        _maxVrd = GetMaxVrdThorn()

        ' Load-based count: total start-list load over the single-dowel capacity, rounded up; e.g.
        ' 250 kN over 60 kN gives 4.17, so 5.
        If _maxVrd > 0 And _dist_int_max > 0.1 Then
            _StartThornCount = CType(DetCalcValue.MathPlus.RoundUp(_SumLoads.Value(Pointload.kN) / _maxVrd, 0), Integer)
        Else
            _StartThornCount = 1
        End If


        ' Spacing-based count: _l_int over _dist_int_max rounded up, e.g. 3000 over 800 gives 4;
        ' the larger of the two counts is kept, here 5.
        Dim countLocal2 As Integer = 1
        If _dist_int_max > 0 Then
            countLocal2 = SellaVia.Math.MathPlus.RoundUp(Of Integer)(_l_int / _dist_int_max, 0)
        End If
        _StartThornCount = Math.Max(_StartThornCount, countLocal2)
    End Sub

    Private Function CreateCalculationList(thornDistance As Double) As ICalculationList
        ' as many thorns in case of equal distance
        Dim thornCount As Integer = Integer.MaxValue
        ' With Integer.MaxValue the search loop's actThornCount <= thornCount test always holds,
        ' so only the spacing and utilisation checks end it.
        Return CreateCalculationList(thornCount, thornDistance)
    End Function

    Private Function CreateCalculationList(thornCount As Integer, thornDistance As Double) As ICalculationList

        ' The three-argument overload adds no _UJ_StartX, so this is an absolute X position.
        Dim edgeDistanceLeft As Double
        ' With a start of 500 and a length of 3000, the single dowel sits at 2000.
        If thornCount = 1 Then
            ' just one thorn in the center
            edgeDistanceLeft = _UJ_length / 2 + _UJ_StartX
        ElseIf _CanMoveLeft Then
            ' two or more thorn - move left
            edgeDistanceLeft = _dist_int_0pt / 2
            ' We had force in the left border
            thornDistance = (_UJ_length - _dist_edge_min - _dist_int_0pt / 2 - _dist_int_max / 2)
        ElseIf _CanMoveRight Then
            ' two or more thorn - move right
            edgeDistanceLeft = _dist_edge_min + _dist_int_max / 2
            thornDistance = (_UJ_length - _dist_edge_min - _dist_int_0pt / 2 - _dist_int_max / 2)
        Else
            edgeDistanceLeft = _UJ_StartX + _dist_int_0pt / 2
            ' For two or more dowels the divisor is 1, so the first two dowels sit half of
            ' _dist_int_0pt in from each end. A length of 3000 with _dist_int_0pt of 200 puts them
            ' at 100 and 2900 from the start of the joint.
            thornDistance = (_UJ_length - _dist_int_0pt) / (Math.Min(thornCount, 2) - 1)
        End If
        Return CreateCalculationList(thornCount, edgeDistanceLeft, thornDistance)

    End Function


    ''' <summary>
    ''' The divisor is thornCount minus one for two or three dowels, and positions are offset from
    ''' _UJ_StartX.
    ''' </summary>
    Private Function CreateStartCalculationList(edgeDistanceLeft As Double, thornCount As Integer) As ICalculationList

        ' Called with thornCount 2, this puts the dowels at both ends of the joint.
        Dim thornDistance As Double = (_UJ_length - 2 * edgeDistanceLeft) / (Math.Min(thornCount, 3) - 1)

        Dim newCalcList As ICalculationList = New CalculationList
        Dim actThornCount As Integer = 0
        For i As Integer = 0 To thornCount - 1
            Dim CalcObject As ICalculationObject = New CalculationObject
            CalcObject.th_pl_X_dir = _UJ_StartX + edgeDistanceLeft + i * thornDistance
            CalcObject.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
            CalcObject.th_name = _th_name
            newCalcList.CalcList.Add(CalcObject)
            actThornCount += 1
        Next

        ' The static calculation and the proof have run on the list before SumLoadsFirstStatic
        ' reads its V_existing.
        OnlyCalculation(newCalcList)

        Return newCalcList

    End Function

    ''' <summary>
    ''' For two or more dowels the divisor is 1, so the first two sit at edgeDistanceLeft and at
    ''' _UJ_length minus edgeDistanceLeft; e.g. a length of 3000 and an edge of 150 give 150 and
    ''' 2850.
    ''' </summary>
    Private Function CreateCalculationList(edgeDistanceLeft As Double, thornCount As Integer) As ICalculationList

        Dim thornDistance As Double = (_UJ_length - 2 * edgeDistanceLeft) / (Math.Min(thornCount, 2) - 1)
        Return CreateCalculationList(thornCount, edgeDistanceLeft, thornDistance)

    End Function

    Private Function CreateMaxVrdTragCalculationList() As ICalculationList

        'just one thorn in the center
        Dim newCalcList As ICalculationList = New CalculationList
        Dim CalcObject As ICalculationObject = New CalculationObject
        CalcObject.th_pl_X_dir = _UJ_StartX + _UJ_length / 2
        CalcObject.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
        CalcObject.th_name = _th_name
        newCalcList.CalcList.Add(CalcObject)

        ' getComp_iw runs for each entry before OnlyCalculation, the same order the layout search
        ' uses.
        For i As Integer = 0 To newCalcList.CalcList.Count - 1
            getComp_iw(newCalcList, i)
        Next
        OnlyCalculation(newCalcList)

        Return newCalcList

    End Function

    ' Create a calcualion list by given thorn count and edgeDistanceLeft and thornDistance
    Private Function CreateCalculationList(thornCount As Integer, edgeDistanceLeft As Double, thornDistance As Double) As ICalculationList

        Dim newCalcList As ICalculationList = New CalculationList
        Dim actThornCount As Integer = 0

        Dim w As Double
        Dim newDistance As Double

        Do
            ' The first pass places min(thornCount, 2) dowels, thornDistance apart from
            ' edgeDistanceLeft; with one dowel, the next pass stops at the count check.
            If actThornCount = 0 Then
                For i As Integer = 0 To Math.Min(thornCount, 2) - 1

                    Dim CalcObject As ICalculationObject = New CalculationObject
                    CalcObject.th_pl_X_dir = edgeDistanceLeft + i * thornDistance
                    CalcObject.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
                    CalcObject.th_name = _th_name
                    newCalcList.CalcList.Add(CalcObject)
                    actThornCount += 1
                Next
            Else
                ' A single dowel has no deflection line to place a further dowel by.
                If newCalcList.CalcList.Count < 2 Then Exit Do
                Dim pl As Double
                Dim thInd As Integer
                Dim wmax As Double
                ' thInd and pl come from the beam of the last static run on this list; the new
                ' dowel goes at dowel thInd's X plus pl*1000, and an offset under 100 ends the
                ' search. w here is the largest gap from the previous pass.
                wmax = CType(_StaticCal.ContinousBeam.GetAbsMax_w(thInd, pl), Double)
                If pl * 1000 < 100 Then
                    Exit Do
                End If
                If w < 3 * _dist_int_max Then
                    Dim newx_th1 As Double = newCalcList.CalcList(thInd).th_pl_X_dir + pl * 1000
                    actThornCount = actThornCount + 1
                    ' InsertNewDowel appends at the end; the Sort below puts the list back in
                    ' position order.
                    InsertNewDowel(newx_th1, newCalcList, actThornCount)
                ElseIf Not _CanMoveRight And Not _CanMoveLeft Then
                    Dim newx_th1 As Double = newCalcList.CalcList(thInd).th_pl_X_dir + pl * 1000
                    actThornCount = actThornCount + 1
                    InsertNewDowel(newx_th1, newCalcList, actThornCount)
                Else
                    Dim newx_th1 As Double = newCalcList.CalcList(thInd).th_pl_X_dir + pl * 1000
                    actThornCount = actThornCount + 1
                    InsertNewDowel(newx_th1, newCalcList, actThornCount)
                End If


            End If

            ' det_dist_int_max and det_dist_int_min take next minus current X, which gives the
            ' gaps only when the list is ordered by X.
            newCalcList.CalcList.Sort()

            For i As Integer = 0 To newCalcList.CalcList.Count - 1
                getComp_iw(newCalcList, i)
            Next
            Call det_dist_int_min(newCalcList)


            ' Measured before OnlyCalculation, so det_dist_int_max weighs gap ends with the
            ' previous pass's forces; solutioncheck then overwrites the _Thornindex it sets.
            w = det_dist_int_max(newCalcList)
            OnlyCalculation(newCalcList)

            ' Highest load ratio of this layout. The loop goes on while a gap exceeds
            ' _dist_int_max, or while this ratio is 1 or more and the count limit allows; e.g.
            ' with a limit of 800, gaps up to 750 and a peak of 0.95 end it.
            newDistance = solutioncheck(newCalcList)
            If newDistance < _minLoadDegreeSolution Then
                _minLoadDegreeSolution = newDistance
            End If

        Loop While w > _dist_int_max OrElse (Not (1 > newDistance) AndAlso actThornCount <= thornCount)

        Return newCalcList

    End Function

    ''' <summary>
    ''' Appends one dowel at mid-height of the joint at the given X.
    ''' </summary>
    Private Sub InsertNewDowel(Pl_new_Thorn As Double, newCalcList As ICalculationList, actThornCount As Integer)
        Dim CalcObject As ICalculationObject = New CalculationObject
        CalcObject.th_pl_X_dir = Pl_new_Thorn
        CalcObject.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
        CalcObject.th_name = _th_name
        newCalcList.CalcList.Add(CalcObject)
    End Sub

    ''' <summary>
    ''' Both loads are read in kN; with r their ratio, d - r*d/(r+1) equals d/(r+1), e.g. a distance
    ''' of 1000 with 30 and 10 kN gives r = 3 and 250.
    ''' </summary>
    Private Function det_Difference(actTh As CalculationObject, actComparisionTh As CalculationObject) As Double
        Dim d As Double = Math.Abs(actTh.th_pl_X_dir - actComparisionTh.th_pl_X_dir)
        Dim loadInNewton As Double = actTh.V_existing.Value(Pointload.kN)
        Dim loadComparisionInNewton As Double = actComparisionTh.V_existing.Value(Pointload.kN)
        Dim difference As Double = d - (loadInNewton / loadComparisionInNewton) * d / ((loadInNewton / loadComparisionInNewton) + 1)
        Return difference
    End Function

    ''' <summary>
    ''' Returns the largest neighbouring gap, or 0 with fewer than two dowels. When a gap is a new
    ''' largest and also above _dist_int_max, _Thornindex marks its end with the larger force, the
    ''' right one on a tie; e.g. X 0, 900, 1500 with a limit of 800 gives 900.
    ''' </summary>
    Private Function det_dist_int_max(newCalcList As ICalculationList) As Double

        Dim _dist_int_max_local As Double = 0
        For i As Integer = 0 To newCalcList.CalcList.Count - 2
            Dim actTh As CalculationObject = CType(newCalcList.CalcList.Item(i), CalculationObject)
            Dim nextTh As CalculationObject = CType(newCalcList.CalcList.Item(i + 1), CalculationObject)
            Dim _dPhiPl_int As Double = nextTh.th_pl_X_dir - actTh.th_pl_X_dir
            If _dPhiPl_int > _dist_int_max_local Then
                _dist_int_max_local = _dPhiPl_int
                If _dPhiPl_int > _dist_int_max Then
                    Dim ActLoadInkN As Double = nextTh.V_existing.Value(Pointload.kN)
                    Dim actLoadInkN0 As Double = actTh.V_existing.Value(Pointload.kN)

                    If actLoadInkN0 > ActLoadInkN Then
                        _Thornindex = i
                    Else
                        _Thornindex = i + 1
                    End If
                End If
            End If
        Next

        Return _dist_int_max_local
    End Function

    Private Function det_dist_int_min(newCalcList As ICalculationList) As Double
        ' Starts at Double.MaxValue, which is also the result for fewer than two dowels.
        Dim _dist_int_min_local As Double = Double.MaxValue
        For i As Integer = 0 To newCalcList.CalcList.Count - 2
            Dim actTh As CalculationObject = CType(newCalcList.CalcList.Item(i), CalculationObject)
            Dim nextTh As CalculationObject = CType(newCalcList.CalcList.Item(i + 1), CalculationObject)
            Dim _dPhiPl_int As Double = nextTh.th_pl_X_dir - actTh.th_pl_X_dir
            If _dPhiPl_int < _dist_int_min_local Then
                _dist_int_min_local = _dPhiPl_int
            End If
        Next

        Return _dist_int_min_local
    End Function
    ''' <summary>
    ''' The static calculation runs first, then the proof over the same list against the cloned
    ''' components' reinforcement.
    ''' </summary>
    Private Sub OnlyCalculation(newCalcList As ICalculationList)
        StaticCalulation(newCalcList)
        Dim compData As IComponentData = New ComponentData(_cloneComp1, _cloneComp2, _UJ, newCalcList)
        Dim locProof As Proof = New Proof
        locProof.init(_locPos.GeneralStatements.DesignCode, newCalcList, compData)
        newCalcList = locProof.CalcList
    End Sub

    ' Check if there is a dowel force larger then the calculated dowel force causes tragsicherheit greater then 1 for the normal thorn.
    Private Function solutioncheck(result As ICalculationList) As Double
        ' Returns the highest V_existing over Vrd_trag and sets _Thornindex to the first dowel
        ' reaching it; e.g. 40/50 and 55/50 give 1.1 at index 1. An empty list gives 0.
        Dim dist_int_local As Double = 0
        For i As Integer = 0 To result.CalcList.Count - 1
            Dim VRdInKN As Double = result.CalcList.Item(i).Vrd_trag.Value(Pointload.kN)
            Dim ActLoadInkN As Double = result.CalcList.Item(i).V_existing.Value(Pointload.kN)
            Dim dPhiPl_int_local As Double
            ' A resistance of zero or less counts as 100000, which outweighs any ordinary ratio
            ' and keeps the result at 1 or more.
            If VRdInKN > 0 Then
                dPhiPl_int_local = ActLoadInkN / VRdInKN
            Else
                dPhiPl_int_local = 100000
            End If
            If i = 0 Then
                dist_int_local = dPhiPl_int_local
                _Thornindex = 0
            Else
                If dist_int_local < dPhiPl_int_local Then
                    dist_int_local = dPhiPl_int_local
                    _Thornindex = i
                End If
            End If
        Next


        Return dist_int_local
    End Function


End Class
