' Chooses dowel positions along a joint so that no dowel carries more than its resistance allows.
' On the first CalcList call, both components are cloned and a two-dowel end layout is calculated
' to get the total joint load. The dowel count then comes either from the boundary conditions or
' from two limits: a bisection for the largest load one mid-joint dowel can carry, and a maximum
' spacing. A count of one gives a single mid-length dowel. Otherwise two dowels near the ends are
' placed, and more are added one per pass at the point reported by the continuous beam that the
' last static calculation left in _StaticCal, until the highest load ratio falls below 1 or the
' loop exits.
Imports BELNONIA.DetCalcValue
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Math
Imports SellaVia.Measurement

Public Class Str4_max_wTot100om
    Inherits Str4_Optimize

    ''' <summary>
    ''' Step to which CalcList rounds _dist_int down: with 50, a distance of 437 becomes 400, which
    ''' is then capped at _dist_int_max.
    ''' </summary>
    Dim _dist_int_Rounding As Double = 50

    ''' <summary>
    ''' Direction flags that CreateCalculationList reads to pick an asymmetric start layout;
    ''' SumLoadsFirstStatic sets them.
    ''' </summary>
    Dim _CanMoveLeft As Boolean = False
    Dim _CanMoveRight As Boolean = False
    Dim _CanMoveEnabled As Boolean = True

    ''' <summary>
    ''' Total joint load, summed over the two-dowel start layout; minThornCount divides it by
    ''' _maxVrd.
    ''' </summary>
    Dim _SumLoads As Pointload = Pointload.Create()
    ''' <summary>
    ''' Shared calculator: every OnlyCalculation call re-initialises it, and the insertion step of
    ''' the three-argument CreateCalculationList reads its ContinousBeam, so that beam always
    ''' belongs to the most recently calculated list.
    ''' </summary>
    Dim _StaticCal As New StaticCal

    ''' <summary>
    ''' Makes the cloning and total-load calculation in CalcList run once per instance.
    ''' </summary>
    Dim _FirstHere As Boolean = True
    Dim _StartThornCount As Integer = 1

    Dim _actThornCount As Integer = 0

    ''' <summary>
    ''' Written by det_dist_int_max and then by solutioncheck; solutioncheck runs last in each pass,
    ''' so its index is the one that remains.
    ''' </summary>
    Dim _Thornindex As Integer
    Dim _IntervalCount As Integer = 5
    Dim _LimitIntervalLength As Double = 2
    Dim _NextCalculationList As ICalculationList

    Dim _maxVrd As Double
    Dim _cloneComp1 As Component, _cloneComp2 As Component
    Dim _StartCalculationList As ICalculationList = Nothing
    Dim _BestSolution As ICalculationList = Nothing
    ''' <summary>
    ''' Lowest maximum load ratio reached in any pass since CalcList last reset it.
    ''' </summary>
    Dim _minLoadDegreeSolution As Double = Double.MaxValue
    Protected Overrides Function CalcList() As ICalculationList

        ' Once the base class holds a result, no new layout is built.
        If Not _locResult Is Nothing Then
            Return Nothing
        End If

        _minLoadDegreeSolution = Double.MaxValue
        ' The clones later receive reinforcement from GetMaxVrdThorn while _Comp1 and _Comp2 stay
        ' untouched; the total load must exist before minThornCount divides it.
        If (_FirstHere) Then
            If _Comp1 Is Nothing Or _Comp2 Is Nothing Then
                Return Nothing
            End If
            _cloneComp1 = _Comp1.Clone()
            _cloneComp2 = _Comp2.Clone()
            SumLoadsFirstStatic()
            _FirstHere = False
        End If
        ' A user-fixed dowel count skips the load and spacing estimate.
        If (_locPos.Geometry.BounderyConditions.NumberOfThornsChecked) Then
            _StartThornCount = _locPos.Geometry.BounderyConditions.NumberOfThorns
        Else
            minThornCount()
        End If

        ' _StartThornCount only selects the single- or multi-dowel path; the multi-dowel path
        ' passes Integer.MaxValue, so the load ratio decides how many dowels are placed.
        If _StartThornCount > 1 Then
            _dist_int = Math.Truncate(_dist_int / _dist_int_Rounding) * _dist_int_Rounding
            If _dist_int > _dist_int_max Then
                _dist_int = _dist_int_max
            End If
            _BestSolution = CreateCalculationList(_dist_int)
        Else
            ' Resolves to the (thornCount, thornDistance) overload with a count of 1, which places
            ' one dowel at mid-length.
            _dist_int = 0
            _BestSolution = CreateCalculationList(1, _dist_int)
        End If

        Return _BestSolution

    End Function
    ''' <summary>
    ''' Without a position the list is left as it was.
    ''' </summary>
    Private Sub StaticCalulation(ByVal currentResult As ICalculationList)
        If _locPos IsNot Nothing Then
            _StaticCal.init(currentResult, _locPos.Loads)
            currentResult = _StaticCal.GetResult(currentResult)
        End If
    End Sub
    Private Sub SumLoadsFirstStatic()
        Dim dow1Load As Double, dow2Load As Double
        ' Two dowels at edge distance 0 sit at both ends of the joint. Their statically computed
        ' loads give the total joint load.
        _StartCalculationList = CreateStartCalculationList(0, 2)
        dow1Load = _StartCalculationList.CalcList(0).V_existing.Value(Pointload.kN)
        dow2Load = _StartCalculationList.CalcList(1).V_existing.Value(Pointload.kN)
        _SumLoads.Value(Pointload.kN) = 0
        For i As Integer = 0 To _StartCalculationList.CalcList.Count - 1
            _SumLoads += _StartCalculationList.CalcList(i).V_existing
        Next i

        ' End loads within 0.1 kN of each other count as equal; otherwise the more heavily loaded
        ' end sets one flag.
        If Math.Abs(dow1Load - dow2Load) < 0.1 Then
            _CanMoveLeft = False
            _CanMoveRight = False
        Else
            If (dow1Load > dow2Load) Then
                _CanMoveLeft = True
            Else
                _CanMoveRight = True
            End If
        End If

        ' Both flags end up False whatever the comparison gave, so CreateCalculationList takes its
        ' symmetric branch.
        _CanMoveLeft = False
        _CanMoveRight = False
    End Sub
    ''' <summary>
    ''' Bisects the load on a single mid-joint dowel to find the largest load its proof still
    ''' accepts, then copies the reinforcement chosen in the last proof into both clones.
    ''' </summary>
    Private Function GetMaxVrdThorn() As Double
        Dim th1 As New BELNONIADet_Vrd_s_DB(_UJ.Width(SellaVia.Measurement.Linear.mm), _th_name)
        ' The upper bound starts at 5 % above the value from BELNONIADet_Vrd_s_DB for the joint
        ' width in mm.
        Dim minW As Double = 0.0, maxW As Double = 1.05 * th1.det_vrd_s(), locW As Double
        Dim CalcList As ICalculationList, CompData As IComponentData
        locW = (minW + maxW) / 2
        CalcList = CreateMaxVrdTragCalculationList()
        Do
            'Berechnung der Beanspruchungen
            'Ergebnisliste
            CompData = New ComponentData(_Comp1, _Comp2, _UJ, CalcList)

            'Berechnung der Widerstände
            Dim Proof As New Proof

            Proof.init(_locPos.GeneralStatements.DesignCode, CalcList, CompData)
            CalcList = Proof.CalcList
            ' A load above Vrd_trag lowers the upper bound, any other raises the lower one. The
            ' first probe is the static load; later probes are midpoints. Example: bounds 0 and
            ' 42, a first load of 10 passes, so the next probe is 26; if that fails, the next is
            ' 18, and so on until the bounds are within 0.001 kN.
            If CalcList.CalcList(0).V_existing > CalcList.CalcList(0).Vrd_trag Then
                'w ist bereits zu groß
                maxW = CalcList.CalcList(0).V_existing.Value(Pointload.kN)
            Else
                minW = CalcList.CalcList(0).V_existing.Value(Pointload.kN)
            End If
            locW = (minW + maxW) / 2
            CalcList.CalcList(0).V_existing.Value(Pointload.kN) = locW
        Loop Until Math.Abs(minW - maxW) < 0.001
        ' Index 0 of stirrupList and barList must exist in both component results; item 2 gets the
        ' stirrup diameter but zero pieces.
        For i As Integer = 0 To 1
            Dim locComp As Component = _cloneComp1, CompRes As IComponentResult = CalcList.CalcList(0).CompValues1
            If i = 1 Then
                locComp = _cloneComp2 : CompRes = CalcList.CalcList(0).CompValues2
            End If
            locComp.Armouring.UserReinforcementchecked = True
            With locComp.Armouring.Item(0)
                .Diameter(Linear.mm) = CompRes.stirrupList(0).Diameter(Linear.mm)
                .NumberOfItems = CompRes.stirrupList.Count
            End With
            With locComp.Armouring.Item(1)
                .Diameter(Linear.mm) = CompRes.barList(0).Diameter(Linear.mm)
                .NumberOfItems = CompRes.barList.Count
            End With
            With locComp.Armouring.Item(2)
                .Diameter(Linear.mm) = CompRes.stirrupList(0).Diameter(Linear.mm)
                .NumberOfItems = 0
            End With
        Next

        ' The highest probed load that did not exceed Vrd_trag.
        Return minW
    End Function

    Private Sub minThornCount()
        Dim MinDowelsDistanceCount As Integer = 1
        _maxVrd = GetMaxVrdThorn()

        ' Example: a total of 95 kN and 40 kN per dowel gives 2.375, rounded up to 3.
        If _maxVrd > 0 And _dist_int_max > 0.1 Then
            _StartThornCount = CInt(BELNONIA.DetCalcValue.MathPlus.RoundUp((_SumLoads.Value(Pointload.kN) / _maxVrd), 0))
        Else
            _StartThornCount = 1
        End If
        ' Spacing limit: with _l_int 2000 and _dist_int_max 600, 3.33 rounds up to 4, and the
        ' larger of the two counts wins.
        If _dist_int_max > 0 Then
            MinDowelsDistanceCount = SellaVia.Math.MathPlus.RoundUp(Of Integer)((_l_int / _dist_int_max), 0)
        End If
        _StartThornCount = Math.Max(_StartThornCount, MinDowelsDistanceCount)

    End Sub
    ''' <summary>
    ''' With Integer.MaxValue as the count, the growth loop ends only on the load ratio or its exit
    ''' checks.
    ''' </summary>
    Private Function CreateCalculationList(ByVal thornDistance As Double) As ICalculationList
        Dim thornCount As Integer = Integer.MaxValue
        Return CreateCalculationList(thornCount, thornDistance)
    End Function
    ''' <summary>
    ''' In every branch except the single-dowel one, thornDistance is recomputed, so the caller's
    ''' value only reaches the list when thornCount is 1.
    ''' </summary>
    Private Function CreateCalculationList(ByVal thornCount As Integer, ByVal thornDistance As Double) As ICalculationList
        Dim edgeDistanceLeft As Double
        If thornCount = 1 Then
            edgeDistanceLeft = _UJ_length / 2 + _UJ_StartX
        ElseIf _CanMoveLeft Then
            edgeDistanceLeft = _dist_int_0pt / 2
            thornDistance = _UJ_length - _dist_edge_min - _dist_int_0pt / 2 - _dist_int_max / 2
        ElseIf _CanMoveRight Then
            edgeDistanceLeft = _dist_edge_min + _dist_int_max / 2
            thornDistance = _UJ_length - _dist_edge_min - _dist_int_0pt / 2 - _dist_int_max / 2
        Else
            edgeDistanceLeft = _UJ_StartX + _dist_int_0pt / 2
            ' Symmetric start: with _UJ_StartX 0, _UJ_length 2000 and _dist_int_0pt 200, the
            ' dowels go to 100 and 1900.
            thornDistance = (_UJ_length - _dist_int_0pt) / (Math.Min(thornCount, 2) - 1)
        End If
        Return CreateCalculationList(thornCount, edgeDistanceLeft, thornDistance)
    End Function

    ''' <summary>
    ''' Positions are offset by _UJ_StartX here. With edge distance 0 and two dowels, the spacing
    ''' equals the joint length, so the dowels sit at both ends; the divisor stops growing at three
    ''' dowels.
    ''' </summary>
    Private Function CreateStartCalculationList(ByVal edgeDistanceLeft As Double, ByVal thornCount As Integer) As ICalculationList
        Dim thornDistance = (_UJ_length - 2 * edgeDistanceLeft) / (Math.Min(thornCount, 3) - 1)
        Dim calcList As ICalculationList
        calcList = New CalculationList
        Dim count As Integer = 0

        For i As Integer = 0 To thornCount - 1
            Dim th1 As ICalculationObject = New CalculationObject()
            th1.th_pl_X_dir = _UJ_StartX + edgeDistanceLeft + i * thornDistance
            th1.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
            th1.th_name = _th_name
            calcList.CalcList.Add(th1)
            count += 1
        Next i
        OnlyCalculation(calcList)
        Return calcList
    End Function
    ''' <summary>
    ''' Evenly spaced start: joint length 2000 with edge distance 150 gives a spacing of 1700. The
    ''' three-argument overload uses edgeDistanceLeft directly as the first x, without adding
    ''' _UJ_StartX.
    ''' </summary>
    Private Function CreateCalculationList(ByVal edgeDistanceLeft As Double, ByVal thornCount As Integer) As ICalculationList
        Dim thornDistance = (_UJ_length - 2 * edgeDistanceLeft) / (Math.Min(thornCount, 2) - 1)
        Return CreateCalculationList(thornCount, edgeDistanceLeft, thornDistance)
    End Function

    ''' <summary>
    ''' One dowel at mid-length and half height, calculated once, provides the first load probe for
    ''' GetMaxVrdThorn.
    ''' </summary>
    Private Function CreateMaxVrdTragCalculationList() As ICalculationList

        Dim calcList As ICalculationList

        calcList = New CalculationList
        Dim th1 As ICalculationObject = New CalculationObject()
        th1.th_pl_X_dir = _UJ_StartX + _UJ_length / 2
        th1.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
        th1.th_name = _th_name
        calcList.CalcList.Add(th1)
        For i As Integer = 0 To calcList.CalcList.Count - 1
            getComp_iw(calcList, i)
        Next i
        OnlyCalculation(calcList)

        Return calcList
    End Function
    ''' <summary>
    ''' The first pass places at most two dowels. Each later pass adds one dowel, re-sorts the list,
    ''' recalculates and rates it, until the highest load ratio is below 1, count exceeds
    ''' thornCount, or an exit check fires.
    ''' </summary>
    Private Function CreateCalculationList(ByVal thornCount As Integer, ByVal edgeDistanceLeft As Double, ByVal thornDistance As Double) As ICalculationList

        Dim calcList As ICalculationList, count As Integer = 0
        Dim limitIntervalLength As Double, cval As Double

        calcList = New CalculationList
        Do
            If calcList.CalcList.Count = 0 Then
                For i As Integer = 0 To Math.Min(thornCount, 2) - 1
                    Dim th1 As ICalculationObject = New CalculationObject()
                    th1.th_pl_X_dir = edgeDistanceLeft + i * thornDistance
                    th1.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
                    th1.th_name = _th_name
                    calcList.CalcList.Add(th1)
                    count += 1
                Next i
            Else
                ' A single dowel has no deflection line to place a further dowel by.
                If calcList.CalcList.Count < 2 Then Exit Do
                Dim idxMaxW As Integer
                Dim Pl_new_Thorn As Double
                Dim X_FL_new_Thorn As Double
                ' Reads the beam from the previous pass's OnlyCalculation on this same list,
                ' giving the dowel index and offset of the largest deflection.
                Dim wMax As Double = _StaticCal.ContinousBeam.GetAbsMax_w(idxMaxW, X_FL_new_Thorn)
                ' The offset is scaled by 1000 before use; an offset under 100 after scaling ends
                ' the loop.
                If X_FL_new_Thorn * 1000 < 100 Then
                    'Angleichung an gerechnetem Fließgelenk nicht mehr möglich, der Wert ist zu klein
                    Exit Do
                End If
                ' All three branches place the new dowel the same way, at dowel idxMaxW's x plus
                ' the scaled offset; limitIntervalLength is the largest gap from the previous
                ' pass.
                If limitIntervalLength < 3 * _dist_int_max Then
                    'wenn ich kleiner als 3*dist_int_max bin, setze ich im maximum ein Fließgelenk ein
                    Pl_new_Thorn = calcList.CalcList(idxMaxW).th_pl_X_dir + X_FL_new_Thorn * 1000

                    count += 1
                    InsertNewDowel(Pl_new_Thorn, calcList, count)
                ElseIf Not _CanMoveRight And Not _CanMoveLeft Then
                    Pl_new_Thorn = calcList.CalcList(idxMaxW).th_pl_X_dir + X_FL_new_Thorn * 1000
                    count += 1
                    InsertNewDowel(Pl_new_Thorn, calcList, count)
                Else
                    Pl_new_Thorn = calcList.CalcList(idxMaxW).th_pl_X_dir + X_FL_new_Thorn * 1000
                    count += 1
                    InsertNewDowel(Pl_new_Thorn, calcList, count)
                End If
            End If
            ' The new dowel was appended at the end; the gap functions below take differences of
            ' neighbours and expect x order.
            calcList.CalcList.Sort()
            For i As Integer = 0 To calcList.CalcList.Count - 1
                getComp_iw(calcList, i)
            Next i
            det_dist_int_min(calcList)
            limitIntervalLength = det_dist_int_max(calcList)
            OnlyCalculation(calcList)

            ' Because the loop test uses this ratio, a dowel with no resistance keeps the loop
            ' running.
            cval = solutioncheck(calcList)
            If cval < _minLoadDegreeSolution Then
                _minLoadDegreeSolution = cval
            End If
        Loop Until 1 > cval OrElse count > thornCount

        Return calcList


    End Function
    ''' <summary>
    ''' The dowel is appended unsorted; the caller sorts afterwards.
    ''' </summary>
    Private Sub InsertNewDowel(ByVal Pl_new_Thorn As Double, ByVal newCalcList As ICalculationList, ByVal actThornCount As Integer)
        Dim th1 As ICalculationObject = New CalculationObject()
        th1.th_pl_X_dir = Pl_new_Thorn
        th1.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
        th1.th_name = _th_name
        newCalcList.CalcList.Add(th1)
    End Sub
    ''' <summary>
    ''' Returns dist / (r + 1), with r the ratio of the two loads; example: a gap of 600 with loads
    ''' of 20 and 10 kN gives r = 2 and a result of 200.
    ''' </summary>
    Private Function det_Difference(ByVal actTh As CalculationObject, ByVal actComparisionTh As CalculationObject) As Double
        Dim dist As Double = Math.Abs(actTh.th_pl_X_dir - actComparisionTh.th_pl_X_dir)
        Dim actThLoad As Double = actTh.V_existing.Value(Pointload.kN)
        Dim actComparisionThLoad As Double = actComparisionTh.V_existing.Value(Pointload.kN)
        Return dist - actThLoad / actComparisionThLoad * dist / (actThLoad / actComparisionThLoad + 1)
    End Function
    ''' <summary>
    ''' Largest gap between neighbours. Once that gap exceeds _dist_int_max, the more loaded dowel
    ''' of the pair is marked, with ties going to the right-hand one.
    ''' </summary>
    Private Function det_dist_int_max(ByVal newCalcList As ICalculationList) As Double
        Dim max_dist As Double = 0, actdis As Double
        For i As Integer = 0 To newCalcList.CalcList.Count - 2
            Dim actTh As CalculationObject = newCalcList.CalcList(i), actComparisionTh As CalculationObject = newCalcList.CalcList(i + 1)
            actdis = actComparisionTh.th_pl_X_dir - actTh.th_pl_X_dir
            If actdis > max_dist Then
                max_dist = actdis
                If max_dist > _dist_int_max Then
                    Dim actThLoad As Double = actComparisionTh.V_existing.Value(Pointload.kN)
                    If actTh.V_existing.Value(Pointload.kN) > actThLoad Then
                        _Thornindex = i
                    Else
                        _Thornindex = i + 1
                    End If
                End If
            End If
        Next i
        Return max_dist
    End Function
    ''' <summary>
    ''' Returns Double.MaxValue when the list has fewer than two dowels.
    ''' </summary>
    Private Function det_dist_int_min(ByVal newCalcList As ICalculationList) As Double
        Dim min_dist As Double = Double.MaxValue, actdis As Double
        For i As Integer = 0 To newCalcList.CalcList.Count - 2
            Dim actTh As CalculationObject = newCalcList.CalcList(i), actComparisionTh As CalculationObject = newCalcList.CalcList(i + 1)
            actdis = actComparisionTh.th_pl_X_dir - actTh.th_pl_X_dir
            If actdis < min_dist Then
                min_dist = actdis
            End If
        Next i
        Return min_dist
    End Function
    ''' <summary>
    ''' The static loads come first so the proof rates the current layout; the clones carry any
    ''' reinforcement GetMaxVrdThorn wrote.
    ''' </summary>
    Private Sub OnlyCalculation(ByVal newCalcList As ICalculationList)
        StaticCalulation(newCalcList)
        Dim compData As IComponentData = New ComponentData(_cloneComp1, _cloneComp2, _UJ, newCalcList)
        Dim Proof As New Proof
        Proof.init(_locPos.GeneralStatements.DesignCode, newCalcList, compData)
        newCalcList = Proof.CalcList

    End Sub
    ''' <summary>
    ''' Highest V_existing/Vrd_trag over all dowels, with _Thornindex set to the first dowel
    ''' reaching it. Example: 30/40 and 45/50 give 0.75 and 0.9, so the result is 0.9 at index 1. An
    ''' empty list gives 0.
    ''' </summary>
    Private Function solutioncheck(ByVal result As ICalculationList) As Double
        Dim loaddegree As Double = 0, lddt As Double
        For i As Integer = 0 To result.CalcList.Count - 1

            Dim actVdt = result.CalcList(i).Vrd_trag.Value(Pointload.kN), actV = result.CalcList(i).V_existing.Value(Pointload.kN)
            If actVdt > 0 Then
                lddt = actV / actVdt
            Else
                ' A missing resistance gets a large ratio so that dowel governs.
                lddt = 100000.0
            End If
            If i = 0 Then
                loaddegree = lddt
                _Thornindex = 0
            ElseIf loaddegree < lddt Then
                loaddegree = lddt
                _Thornindex = i
            End If
        Next i
        Return loaddegree
    End Function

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
        Set(ByVal value As Boolean)
            _CanMoveEnabled = value
        End Set
    End Property
    Public ReadOnly Property SumLoads As Pointload
        Get
            Return _SumLoads
        End Get
    End Property
    ''' <summary>
    ''' Stays 0 unless minThornCount has run.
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
    ''' <summary>
    ''' A larger step gives coarser spacings in CalcList's multi-dowel path.
    ''' </summary>
    Public Property Dist_int_Rounding As Double
        Get
            Return _dist_int_Rounding
        End Get
        Set(value As Double)
            _dist_int_Rounding = value
        End Set
    End Property
End Class
