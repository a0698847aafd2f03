' Places dowels along a joint between two components and returns the calculation list of the
' chosen layout. On the first call it clones both components and runs a static calculation with
' one dowel at each end of the joint, to total the shear load. It then sets a start dowel count,
' either from the boundary conditions or from a bisection search for the capacity of a single
' dowel. The main builder starts with one or two dowels and keeps inserting a dowel where the
' deflection of the shared StaticCal beam is largest. After each insertion it reruns the static
' calculation and the proof, until the spacing and utilisation criteria are met or the minimum
' spacing is undercut. Each insertion reads the beam left by the previous OnlyCalculation call, so
' that order must be kept.
Imports BELNONIA.Project
Imports BELNONIA.Interfaces
Imports BELNONIA.DetCalcValue
Imports SellaVia.Measurement
Imports SellaVia.Measurement.Pointload
Imports SellaVia.Measurement.Linear

Public Class Str4_max_wTot1_2maximum
    Inherits Str4_Optimize
#Region "Fields"
    ''' <summary>
    ''' Step to which CalcList rounds _dist_int down; with 50, a spacing of 437 becomes 400.
    ''' </summary>
    Private _dist_int_Rounding As Double = 50
    Private _CanMoveLeft As Boolean = False
    Private _CanMoveRight As Boolean = False
    Private _CanMoveEnabled As Boolean = True
    ''' <summary>
    ''' Sum of the dowel shears from the two-end start calculation, built once in
    ''' SumLoadsFirstStatic and divided by _maxVrd in minThornCount.
    ''' </summary>
    Private _SumLoads As Pointload = Pointload.Create()
    ''' <summary>
    ''' Shared by OnlyCalculation and the placement loop: GetAbsMax_w reads the deflection line from
    ''' the most recent static run, so a list must be calculated before its next dowel is placed.
    ''' </summary>
    Private _StaticCal As New StaticCal
    ''' <summary>
    ''' Cleared after the first CalcList call that finds both components, so cloning and load
    ''' summation run once per instance.
    ''' </summary>
    Private _FirstHere As Boolean = True
    Private _StartThornCount As Integer = 1
    Private _actThornCount As Integer = 0
    ''' <summary>
    ''' Index of the governing dowel, written by det_dist_int_max and afterwards overwritten by
    ''' solutioncheck in the same placement step.
    ''' </summary>
    Private _Thornindex As Integer
    Private _IntervalCount As Integer = 5
    Private _LimitIntervalLength As Double = 2
    Private _NextCalculationList As ICalculationList
    Private _maxVrd As Double
    ''' <summary>
    ''' Copies of _Comp1 and _Comp2 used by OnlyCalculation; GetMaxVrdThorn writes its fixed
    ''' reinforcement into these copies, not into _Comp1 and _Comp2.
    ''' </summary>
    Private _cloneComp1 As Component
    Private _cloneComp2 As Component
    Private _StartCalculationList As ICalculationList = Nothing
    Private _BestSolution As ICalculationList = Nothing

    ''' <summary>
    ''' Lowest worst-case utilisation seen over all steps of the placement loop; reset at the start
    ''' of every CalcList call.
    ''' </summary>
    Private _minLoadDegreeSolution As Double = Double.MaxValue

#End Region 'Fields

#Region "Methods"
    ''' <summary>
    ''' Returns Nothing if a result already exists, or if either component is missing on the first
    ''' call. The clones must exist before minThornCount runs, because GetMaxVrdThorn writes
    ''' reinforcement into them.
    ''' </summary>
    Protected Overrides Function CalcList() As ICalculationList
        If Not _locResult Is Nothing Then Return Nothing
        _minLoadDegreeSolution = Double.MaxValue
        'Bei erstem Aufruf Prooping-Punkte beider Componenten in _value gespeichert

        If _FirstHere Then
            'Clones:
            If _Comp1 Is Nothing Or _Comp2 Is Nothing Then Return Nothing
            _cloneComp1 = _Comp1.Clone
            _cloneComp2 = _Comp2.Clone
            SumLoadsFirstStatic()

            _FirstHere = False
        End If
        ' A user-fixed dowel count skips the capacity search entirely, so _maxVrd keeps its
        ' previous value in that case.
        If _locPos.Geometry.BounderyConditions.NumberOfThornsChecked Then
            _StartThornCount = _locPos.Geometry.BounderyConditions.NumberOfThorns
        Else
            minThornCount()
        End If

        ' With more than one dowel, _dist_int is first rounded down to the rounding step and
        ' capped at _dist_int_max. The count passed on is Int32.MaxValue, so _StartThornCount only
        ' chooses this branch and does not limit the loop.
        If _StartThornCount > 1 Then
            'Ermitteln des Grenzabstandes zur Detaillierung mit variablen Anzahl an Stäben
            _dist_int = Math.Truncate(_dist_int / _dist_int_Rounding) * _dist_int_Rounding
            If _dist_int > _dist_int_max Then
                _dist_int = _dist_int_max
            End If
            _BestSolution = CreateCalculationList(_dist_int)
        Else
            _dist_int = 0
            ' The arguments (1, Double) select the (thornCount, thornDistance) overload, giving a
            ' single dowel at mid-joint.
            _BestSolution = CreateCalculationList(1, _dist_int)

        End If
        Return _BestSolution

    End Function
    ''' <summary>
    ''' Loads come from _locPos. The beam result stays inside _StaticCal for later deflection
    ''' queries.
    ''' </summary>
    Private Sub StaticCalulation(ByVal currentResult As ICalculationList)
        If (_locPos Is Nothing) Then
            Return
        End If
        _StaticCal.init(currentResult, _locPos.Loads)
        currentResult = _StaticCal.GetResult(currentResult)
    End Sub
    'Statische Berechnung für den Start durchgeführt, um Lastsumme zu ermitteln 
    'Durchbiegungsrichtung abgeprüft, für spätere Starwert- und Positionsveränderung (Wenn maxVrd versagt)
    Private Sub SumLoadsFirstStatic()
        ' Two dowels, one at each end of the joint. Their V_existing
        ' values are summed into _SumLoads.
        _StartCalculationList = CreateStartCalculationList(0, 2)
        Dim startC As Double = _StartCalculationList.CalcList(0).V_existing.Value(kN)
        Dim endC As Double = _StartCalculationList.CalcList(1).V_existing.Value(kN)
        ' Zeroed first so the total holds only the shears of this start run.
        _SumLoads.Value(kN) = 0
        For n As Integer = 0 To _StartCalculationList.CalcList.Count - 1
            _SumLoads += _StartCalculationList.CalcList(n).V_existing
        Next
        'Providing that the 1st static calculation is not erased
        If Math.Abs(startC - endC) < 0.1 Then
            _CanMoveLeft = False
            _CanMoveRight = False
        ElseIf startC > endC Then
            _CanMoveLeft = True
        Else
            _CanMoveRight = True
        End If
        _CanMoveLeft = False
        _CanMoveRight = False
    End Sub
    'Componentenwerte auf _value zum Ermitteln von _Vmaxrd_trag gesetzt
    'prooping mit _Vmaxrd_trag als Ansteuerungswert
    'proof, wenn Ansteuerungswert <= Vmaxrd_trag, dann "vergrößerung", ansonsten "verkleinerung"
    Private Function GetMaxVrdThorn() As Double
        ' Bisection bounds in kN: 0, and 5 % above the tabulated capacity for the joint width and
        ' dowel name.
        Dim tDB As New BELNONIADet_Vrd_s_DB(_UJ.Width(mm), _th_name)
        Dim Vlow As Double = 0
        Dim Vhigh As Double = 1.05 * tDB.det_vrd_s()
        Dim Vneu As Double = (Vlow + Vhigh) / 2
        ' The first pass tests the shear from this list's own static run; every later pass tests
        ' the midpoint Vneu written at the bottom of the loop.
        Dim tCalclist As ICalculationList = CreateMaxVrdTragCalculationList()
        Dim tComponentData As IComponentData
        ' A failed proof lowers the upper bound and a passed one raises the lower bound. For
        ' example, with bounds 0 and 105 and a pass at 52.5, the next test is 78.75.
        Do
            tComponentData = New ComponentData(_Comp1, _Comp2, _UJ, tCalclist)
            Dim tProof As New Proof
            tProof.init(_locPos.GeneralStatements.DesignCode, tCalclist, tComponentData)
            tCalclist = tProof.CalcList
            If tCalclist.CalcList(0).V_existing > tCalclist.CalcList(0).Vrd_trag Then
                Vhigh = tCalclist.CalcList(0).V_existing.Value(kN)
            Else
                Vlow = tCalclist.CalcList(0).V_existing.Value(kN)
            End If
            Vneu = (Vlow + Vhigh) / 2
            tCalclist.CalcList(0).V_existing.Value(kN) = Vneu
        Loop Until Math.Abs(Vlow - Vhigh) < 0.001
        ' Copies the proof's reinforcement into both clones: slot 0 takes the stirrup diameter and
        ' count, slot 1 the bar diameter and count, and slot 2 the stirrup diameter with count 0.
        ' Both lists must have at least one entry.
        For u = 0 To 1
            Dim tClonecomp As Component = _cloneComp1
            Dim tCompResult As IComponentResult = tCalclist.CalcList(0).CompValues1
            If u = 1 Then
                tClonecomp = _cloneComp2
                tCompResult = tCalclist.CalcList(0).CompValues2
            End If
            tClonecomp.Armouring.UserReinforcementchecked = True
            Dim tReinforcement As ReinforcementPosition = tClonecomp.Armouring(0)
            tReinforcement.Diameter(mm) = tCompResult.stirrupList(0).Diameter(mm)
            tReinforcement.NumberOfItems = tCompResult.stirrupList.Count
            tReinforcement = tClonecomp.Armouring(1)
            tReinforcement.Diameter(mm) = tCompResult.barList(0).Diameter(mm)
            tReinforcement.NumberOfItems = tCompResult.barList.Count
            tReinforcement = tClonecomp.Armouring(2)
            tReinforcement.Diameter(mm) = tCompResult.stirrupList(0).Diameter(mm)
            tReinforcement.NumberOfItems = 0
        Next

        ' The highest tested shear that passed the proof, or 0 if none passed.
        Return Vlow
    End Function
    'berechnung mit variabler Anzahl an möglichen 
    'Piromian* bis eintritt der Summation zum Ansteuerungswert
    Private Sub minThornCount()
        _maxVrd = GetMaxVrdThorn()
        If _maxVrd > 0 And _dist_int_max > 0.1 Then
            ' Example: a total of 130 kN with _maxVrd 50 gives 2.6, rounded up to 3 dowels.
            _StartThornCount = MathPlus.RoundUp(_SumLoads.Value(kN) / _maxVrd, 0)
        Else
            _StartThornCount = 1
        End If
        Dim startThornCount_MaxInt As Integer = 1

        ' Spacing also bounds the count: _l_int 2000 with _dist_int_max 600 gives 3.33, rounded up
        ' to 4. The larger of the two counts, here 4, is kept.
        If _dist_int_max > 0 Then startThornCount_MaxInt = SellaVia.Math.MathPlus.RoundUp(Of Integer)(_l_int / _dist_int_max, 0)
        _StartThornCount = Math.Max(_StartThornCount, startThornCount_MaxInt)
    End Sub
    ''' <summary>
    ''' Int32.MaxValue makes the count limit of the placement loop always hold, so only spacing and
    ''' utilisation end it.
    ''' </summary>
    Private Function CreateCalculationList(ByVal thornDistance As Double) As ICalculationList
        CreateCalculationList = CreateCalculationList(Int32.MaxValue, thornDistance)
    End Function
    Private Function CreateCalculationList(ByVal thornCount As Integer, ByVal thornDistance As Double) As ICalculationList
        Dim tEdgeDistanceLeft As Double

        ' A single dowel goes to the absolute middle of the joint, so any passed spacing is unused
        ' there.
        If thornCount = 1 Then
            tEdgeDistanceLeft = _UJ_length / 2 + _UJ_StartX
        Else
            ' The move branches shorten the span to one end dowel. With _CanMoveRight, the second
            ' dowel lands at _UJ_length − _dist_int_0pt/2. With _CanMoveLeft, it lands at
            ' _UJ_length − _dist_edge_min − _dist_int_max/2.
            If _CanMoveLeft Then
                tEdgeDistanceLeft = _dist_int_0pt / 2
                thornDistance = _UJ_length - _dist_edge_min - _dist_int_0pt / 2 - _dist_int_max / 2
            ElseIf _CanMoveRight Then
                tEdgeDistanceLeft = _dist_edge_min + _dist_int_max / 2
                thornDistance = _UJ_length - _dist_edge_min - _dist_int_0pt / 2 - _dist_int_max / 2
            Else
                tEdgeDistanceLeft = _UJ_StartX + _dist_int_0pt / 2
                ' For two or more dowels the divisor is 1. The first pair goes to both ends,
                ' for example length 2000 with _dist_int_0pt 200 gives dowels at 100 and 1900
                ' from the start of the joint.
                thornDistance = (_UJ_length - _dist_int_0pt) / (Math.Min(thornCount, 2) - 1)
            End If
        End If
        CreateCalculationList = CreateCalculationList(thornCount, tEdgeDistanceLeft, thornDistance)
    End Function
    ''' <summary>
    ''' Builds evenly spaced dowels at the joint's mid-height, in absolute X, and calculates them at
    ''' once. With 2 dowels the divisor is 1, so they sit at both edge distances. Above 3 dowels the
    ''' divisor stays 2.
    ''' </summary>
    Private Function CreateStartCalculationList(ByVal edgeDistanceLeft As Double, ByVal thornCount As Integer) As ICalculationList
        Dim tThornDistance As Double = (_UJ_length - 2 * edgeDistanceLeft) / (Math.Min(thornCount, 3) - 1)
        Dim tCalclist As ICalculationList = New CalculationList
        Dim tindex As Integer = 0
        For t = 0 To thornCount - 1
            Dim tCalculationObject As ICalculationObject = New CalculationObject
            tCalculationObject.th_pl_X_dir = _UJ_StartX + edgeDistanceLeft + t * tThornDistance
            tCalculationObject.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
            tCalculationObject.th_name = _th_name
            tCalclist.CalcList.Add(tCalculationObject)
            tindex += 1
        Next
        OnlyCalculation(tCalclist)
        Return tCalclist
    End Function
    ''' <summary>
    ''' Spreads the first pair symmetrically: length 2000 with edge 150 gives spacing 1700, so
    ''' dowels at 150 and 1850.
    ''' </summary>
    Private Function CreateCalculationList(ByVal edgeDistanceLeft As Double, ByVal thornCount As Integer) As ICalculationList
        Dim tThornDistance As Double = (_UJ_length - 2 * edgeDistanceLeft) / (Math.Min(thornCount, 2) - 1)
        CreateCalculationList = CreateCalculationList(thornCount, edgeDistanceLeft, tThornDistance)
    End Function
    ''' <summary>
    ''' A single dowel at mid-joint, calculated once, as the starting list for the capacity
    ''' bisection.
    ''' </summary>
    Private Function CreateMaxVrdTragCalculationList() As ICalculationList
        Dim tCalclist As ICalculationList = New CalculationList
        Dim tCalculationObject As ICalculationObject = New CalculationObject
        tCalculationObject.th_pl_X_dir = _UJ_StartX + _UJ_length / 2
        tCalculationObject.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
        tCalculationObject.th_name = _th_name
        tCalclist.CalcList.Add(tCalculationObject)
        For i = 0 To tCalclist.CalcList.Count - 1
            getComp_iw(tCalclist, i)
        Next

        OnlyCalculation(tCalclist)
        Return tCalclist
    End Function
    'Neues Szenario für statische Berechnung wird in die der neuen _CalcList hinzugefügt.
    'Abbruch, wenn thornCount erreicht und *Kriterium* erfüllt ist
    'Abbruch, wenn thornCount erreicht und Summe größer Lastverfall ist 
    Private Function CreateCalculationList(ByVal thornCount As Integer, ByVal edgeDistanceLeft As Double, ByVal thornDistance As Double) As ICalculationList
        'Erstes Szenario als Startwert in erste Liste hinzufügen
        Dim tCalclist As ICalculationList = New CalculationList
        ' Counts the dowels placed so far, the initial ones included, for the loop's count limit.
        Dim tActThornCount As Integer = 0
        Dim distIntMin As Double
        Dim distIntMax As Double
        Dim slope As Double
        Do
            'in tCalclist wird eine Schleife nachgebildet bis folgendes erreicht ist:
            'Aufzählermaß kleiner mindest Eintrittsabstand
            'Zu 1.: Anzahl der Stäbe (Thornount erreicht wird)
            'Zu 2.: Durchbiegungslinie bei Prooping schreitet aufwärts mit jedem Schritt
            If tCalclist.CalcList.Count = 0 Then
                ' First pass only: places one dowel, or two when thornCount is 2 or more, at
                ' edgeDistanceLeft and edgeDistanceLeft + thornDistance.
                For t = 0 To Math.Min(thornCount, 2) - 1
                    Dim tCalculationObject As ICalculationObject = New CalculationObject
                    tCalculationObject.th_pl_X_dir = edgeDistanceLeft + t * thornDistance
                    tCalculationObject.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
                    tCalculationObject.th_name = _th_name
                    tCalclist.CalcList.Add(tCalculationObject)
                    tActThornCount += 1
                Next
            Else
                ' A single dowel has no deflection line to place a further dowel by.
                If tCalclist.CalcList.Count < 2 Then Exit Do
                Dim tieflageOfMaxMomentIndex As Integer
                Dim tieflageOfMaxMomentDistance As Double
                ' Returns the index of the dowel that starts the span with the largest deflection
                ' and the distance from it. That distance is scaled by 1000 before it is compared
                ' with the joint's spacings.
                Dim Pl_new_Thorn As Double = _StaticCal.ContinousBeam.GetAbsMax_w(tieflageOfMaxMomentIndex, tieflageOfMaxMomentDistance)
                ' Stops once the largest deflection lies within half the maximum spacing of its
                ' left dowel, since a dowel there would crowd it.
                If tieflageOfMaxMomentDistance * 1000 < _dist_int_max / 2 Then Exit Do
                ' Whichever branch runs, the new dowel goes at the point of largest deflection.
                If distIntMax < 3 * _dist_int_max Then
                    'bedingung erfüllt und vierter Stab wird hinzugefügt 
                    'vierter Stab wird interpoliert (X und Y werden übernommen, da geader Balken gerechnet wird.)
                    Pl_new_Thorn = tCalclist.CalcList(tieflageOfMaxMomentIndex).th_pl_X_dir + tieflageOfMaxMomentDistance * 1000
                    tActThornCount += 1
                    InsertNewDowel(Pl_new_Thorn, tCalclist, tActThornCount)
                ElseIf Not _CanMoveRight And Not _CanMoveLeft Then
                    Pl_new_Thorn = tCalclist.CalcList(tieflageOfMaxMomentIndex).th_pl_X_dir + tieflageOfMaxMomentDistance * 1000
                    tActThornCount += 1
                    InsertNewDowel(Pl_new_Thorn, tCalclist, tActThornCount)
                Else
                    Pl_new_Thorn = tCalclist.CalcList(tieflageOfMaxMomentIndex).th_pl_X_dir + tieflageOfMaxMomentDistance * 1000
                    tActThornCount += 1
                    InsertNewDowel(Pl_new_Thorn, tCalclist, tActThornCount)
                End If
            End If

            ' InsertNewDowel appends, so before sorting the last entry is the dowel added in this
            ' step; on the first pass it is the second start dowel.
            Dim tNewThorn As ICalculationObject = tCalclist.CalcList(tCalclist.CalcList.Count - 1)
            ' The spacing helpers take differences of neighbours, so they need the list in X order
            ' after this sort.
            tCalclist.CalcList.Sort()
            For i = 0 To tCalclist.CalcList.Count - 1
                getComp_iw(tCalclist, i)
            Next
            distIntMin = det_dist_int_min(tCalclist)
            distIntMax = det_dist_int_max(tCalclist)

            'Abprüfung, ob Mindestbeginnabmessung erreicht ist
            If _dist_int_min > distIntMin + 0.01 Then
                ' A dowel that would undercut the minimum spacing is taken out again, but the
                ' initial pair is never removed.
                If tCalclist.CalcList.Count > 2 Then tCalclist.CalcList.Remove(tNewThorn)
                Exit Do
            End If
            ' Calculated only after the spacing check passes, so _StaticCal always holds the beam
            ' of the list that is kept.
            OnlyCalculation(tCalclist)
            'Überprüfung ob es sich um die beste Lösung handelt
            slope = solutioncheck(tCalclist)
            'Kriterium Minimum Ausnutzungsgrad
            If slope < _minLoadDegreeSolution Then
                _minLoadDegreeSolution = slope
            End If
        Loop While distIntMax > _dist_int_max OrElse Not (1 > slope) AndAlso tActThornCount <= thornCount
        Return tCalclist
    End Function
    Private Sub InsertNewDowel(ByVal Pl_new_Thorn As Double, ByVal newCalcList As ICalculationList, ByVal actThornCount As Integer)
        Dim tCalculationObject As ICalculationObject = New CalculationObject
        tCalculationObject.th_pl_X_dir = Pl_new_Thorn
        tCalculationObject.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
        tCalculationObject.th_name = _th_name
        newCalcList.CalcList.Add(tCalculationObject)
    End Sub
    'Differenzmaß zwischen Punkten abhängig der unterschiedlichen Lastverfallintensität
    Private Function det_Difference(ByVal actTh As CalculationObject, ByVal actComparisionTh As CalculationObject) As Double
        Dim xDelta As Double = Math.Abs(actTh.th_pl_X_dir - actComparisionTh.th_pl_X_dir)
        Dim vActTh As Double = actTh.V_existing.Value(kN)
        Dim vComparisionTh As Double = actComparisionTh.V_existing.Value(kN)
        Return xDelta - vActTh / vComparisionTh * xDelta / (vActTh / vComparisionTh + 1)
    End Function
    'Festgelegte Abhängigkeit (Maß zwischen 2.Punkt und 3.Punkt ist größer als alle anderen - welcher von diesen hat größeren Verlust?)
    Private Function det_dist_int_max(ByVal newCalcList As ICalculationList) As Double
        Dim tdist_int_max As Double = 0
        For i = 0 To newCalcList.CalcList.Count - 2
            Dim tThorn As CalculationObject = newCalcList.CalcList(i)
            Dim tnextThorn As CalculationObject = newCalcList.CalcList(i + 1)
            Dim distIntNew As Double = tnextThorn.th_pl_X_dir - tThorn.th_pl_X_dir
            If distIntNew > tdist_int_max Then
                tdist_int_max = distIntNew
                If distIntNew > _dist_int_max Then
                    Dim vtnexT As Double = tnextThorn.V_existing.Value(kN)
                    If tThorn.V_existing.Value(kN) > vtnexT Then
                        _Thornindex = i
                    Else
                        _Thornindex = i + 1
                    End If
                End If
            End If
        Next
        Return tdist_int_max
    End Function
    'Aufzählermaß soll gleich oder kleiner _dist_int_min sein
    Private Function det_dist_int_min(ByVal newCalcList As ICalculationList) As Double
        Dim tdist_int_min As Double = Double.MaxValue
        For i = 0 To newCalcList.CalcList.Count - 2
            Dim tThorn As CalculationObject = newCalcList.CalcList(i)
            Dim tnextThorn As CalculationObject = newCalcList.CalcList(i + 1)
            Dim distIntNew As Double = tnextThorn.th_pl_X_dir - tThorn.th_pl_X_dir
            If distIntNew < tdist_int_min Then
                tdist_int_min = distIntNew
            End If
        Next
        Return tdist_int_min
    End Function
    'Berechnung wird für neu entstandene Punkte in der Liste aufgerufen (maximum Kriterium)
    Private Sub OnlyCalculation(ByVal newCalcList As ICalculationList)
        StaticCalulation(newCalcList)
        Dim tComponentData As IComponentData = New ComponentData(_cloneComp1, _cloneComp2, _UJ, newCalcList)
        Dim tProof As New Proof
        tProof.init(_locPos.GeneralStatements.DesignCode, newCalcList, tComponentData)
        newCalcList = tProof.CalcList
    End Sub
    'Ausnutzungsgrad hergestellt 
    'schlechtesten Lastfalls
    'index für schlechtesten Lastfall
    Private Function solutioncheck(ByVal result As ICalculationList) As Double
        Dim tsolutioncheck As Double = 0
        Dim vrdcheck As Double
        Dim vexcheck As Double
        Dim loaddegree As Double
        For v = 0 To result.CalcList.Count - 1
            vrdcheck = result.CalcList(v).Vrd_trag.Value(kN)
            vexcheck = result.CalcList(v).V_existing.Value(kN)
            If vrdcheck > 0 Then
                loaddegree = vexcheck / vrdcheck
            Else
                loaddegree = 100000
            End If
            If v = 0 Then
                tsolutioncheck = loaddegree
                _Thornindex = 0
            ElseIf tsolutioncheck < loaddegree Then
                tsolutioncheck = loaddegree
                _Thornindex = v
            End If
        Next
        Return tsolutioncheck
    End Function
#End Region 'Methods
#Region "Properties"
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
#End Region 'Properties
End Class
