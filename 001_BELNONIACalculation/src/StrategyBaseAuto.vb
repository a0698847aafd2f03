' Lays out a row of thorns along a unit joint and looks for a placement with the lowest peak load
' degree. init first records the V-type passage ranges of the joint. CalcList and makeCalcList
' then build a centred row from the thorn count and the spacing limits, and GetResult runs
' getComp_iw on each thorn and tags with " V" those that lie inside a passage. MoveThorns clones
' _locResult and shifts the whole row left and then right in steps of _stepDistance, recomputes
' statics through CheckLoad at every step and writes the best clone back into _locResult.
' checkList, CheckForward and CheckBack clamp positions to the same edge and spacing limits around
' one fixed thorn, using the shared _Th* fields as scratch.
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Measurement

Public MustInherit Class StrategyBaseAuto
    Inherits StrategyBaseComp

#Region "Fields"
    ''' <summary>
    ''' Passage ranges in millimetres, filled by WriteThornPassageList during init and read by
    ''' CheckV_Type for every thorn.
    ''' </summary>
    Protected _ThornPassageList As New ThornPassagesList
    Protected _ThornPassage As ThornPassages
    ''' <summary>
    ''' Scratch positions overwritten by CheckForward and CheckBack on every pair they compare.
    ''' </summary>
    Protected _ThPlace As Double
    Protected _ThPlaceBefore As Double
    Protected _ThnextPlace As Double
    ''' <summary>
    ''' Scratch first and last thorn positions shared by MoveLeft, MoveRight and checkList; each
    ''' call overwrites them.
    ''' </summary>
    Protected _ThFirstPlace As Double
    Protected _ThLaststPlace As Double
    ''' <summary>
    ''' Sweep direction flags: CalcList resets both to True and MoveThorns clears each one when its
    ''' direction is exhausted.
    ''' </summary>
    Protected _moveLeft As Boolean = True
    Protected _moveRight As Boolean = True
    Protected _hasSetNewThorn As Boolean = False
    ''' <summary>
    ''' Starts at 1e11 in init, so the first load degree seen by getSet always replaces it.
    ''' </summary>
    Protected _lowestLoadDegreeSolution As Double
    Protected _locLoads As Loads
    Protected _currentStatic As IStatic
    Protected _newCalcObj As ICalculationObject
    Protected _dl As Double
    ''' <summary>
    ''' Index within the list most recently passed to findHighestLoadDegree; on ties it keeps the
    ''' first index.
    ''' </summary>
    Private _MostLoadetThorn As Integer
    Private _maxVrd_trag As Double
    ''' <summary>
    ''' Lowest peak load degree found so far in the current MoveThorns sweep; a step only counts as
    ''' better if it falls strictly below this.
    ''' </summary>
    Protected _highestLoadDegree As Double
    ''' <summary>
    ''' Working layout that MoveThorns shifts in place, while _bestResult holds a clone of the best
    ''' step and is Nothing until some step improves.
    ''' </summary>
    Protected _actResult As ICalculationList
    Protected _bestResult As ICalculationList
    Private _lastLoadDegree As Double
    ''' <summary>
    ''' Shift per sweep step, on the same X axis that CheckV_Type compares against millimetre
    ''' passage bounds.
    ''' </summary>
    Private _stepDistance As Integer = 10
#End Region

#Region "Properties"
    Public ReadOnly Property MostLoadetThorn As Integer
        Get
            Return _MostLoadetThorn
        End Get
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' The base init has to run first, because WriteThornPassageList reads _locPos and _UJ_StartX.
    ''' </summary>
    Public Overrides Sub init(locPos As BELNONIAPosition, th_name As String)
        MyBase.init(locPos, th_name)
        WriteThornPassageList()
        _lowestLoadDegreeSolution = 100000000000.0
    End Sub

    ''' <summary>
    ''' Builds a fresh layout rather than adjusting currentResult, then reports it and completes
    ''' each thorn; returns Nothing if no valid layout exists or if an exception occurs.
    ''' </summary>
    Public Overrides Function GetResult(currentResult As ICalculationList) As ICalculationList
        Try
            ' Kept in _locResult so that getSet and MoveThorns can later clone it and replace it.
            _locResult = currentResult

            Dim locList As ICalculationList = New CalculationList
            ' Returns Nothing when makeCalcList rejects the thorn count or spacing, and the
            ' reasons are then in _stratExList.
            locList = CalcList()         ' Die Durchlasspositionen sollen Überschrieben werden 
            If locList IsNot Nothing Then

                Reporting.WriteLine("-----------------------------------------")
                Reporting.WriteLine(String.Format("{0} {1}", "Einflussbreitenermittlung für Dorn", _th_name))
                Reporting.WriteLine("(GetResult in StrategyBaseAuto)")
                Reporting.WriteLine("-----------------------------------------")

                ' getComp_iw runs before CheckV_Type, so any name set while computing the
                ' influence width gets the " V" suffix appended after it.
                For i = 0 To locList.CalcList.Count - 1
                    getComp_iw(locList, i)
                    CheckV_Type(CType(locList.CalcList(i), CalculationObject))
                Next

                Reporting.WriteLine("-----------------------------------------")
                Reporting.WriteLine(String.Format("{0} {1}", "Ende Einflussbreitenermittlung für Dorn", _th_name))
                Reporting.WriteLine("-----------------------------------------")


            End If

            Return locList
        Catch ex As Exception
            ' Reports the error and returns Nothing, so callers see the same result as when no
            ' layout is possible.
            OnUnexpectedError(ex, NameOf(GetResult))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Bounds are inclusive, and every passage that contains the thorn's X position appends its tag
    ''' again to the name.
    ''' </summary>
    Private Sub CheckV_Type(ByVal th_obj As CalculationObject)

        Dim locPos As Double = th_obj.th_pl_X_dir
        With _ThornPassageList
            For i As Integer = 0 To .Count - 1
                Dim locStartPoint As Double = .Item(i).StartPoint(Linear.mm)
                Dim locEndPoint As Double = .Item(i).EndPoint(Linear.mm)
                If locPos >= locStartPoint AndAlso locPos <= locEndPoint Then
                    th_obj.th_name = String.Format("{0}{1}", th_obj.th_name, .Item(i).th_string)
                End If
            Next
        End With


    End Sub

    ''' <summary>
    ''' Builds at most one left and one right passage, or a single passage over the full joint when
    ''' the two overlap or overall is already checked; in both of those cases the joint's flags are
    ''' switched to overall only.
    ''' </summary>
    Private Sub WriteThornPassageList()
        ' !!! Achtung !!!  Diese Werte dürfen nur hier innerhalb der Funktion und nicht in den Properties ermittelt werden
        '                  Zuerst Loopen über die Criteria und wenn diese abgearbeitet sind, dann kann in der
        '                  GetComp_ix Sub der Wert für Threl_Vertrag ermittelt werden
        Dim locJoint As UnitJoint = _locPos.Geometry.UnitJoint
        Dim V_lenghtLeft_mm As Linear = Linear.Create(locJoint.VTypLeftLength(Linear.mm), Linear.mm)
        Dim V_lenghtRight_mm As Linear = Linear.Create(locJoint.VTypRightLength(Linear.mm), Linear.mm)
        Dim UJ_lenght_mm As Linear = Linear.Create(locJoint.Length(Linear.mm), Linear.mm)

        ' Cleared first so that repeated init calls do not pile up passages.
        _ThornPassageList.Clear()
        'Den linken Überlappungsbereich
        If locJoint.VTypLeftChecked = True Then
            ' The left passage runs from the joint start for the left V length.
            Dim a As Linear = Linear.Create(_UJ_StartX, Linear.mm)
            _ThornPassage = New ThornPassages(a, V_lenghtLeft_mm + a)
            _ThornPassage.th_string = " V"
            _ThornPassageList.Add(_ThornPassage)
        End If

        ' Den rechten Überlappungsbereich
        If locJoint.VTypRightChecked Then
            ' Here a is measured from the joint start, not as an absolute X, so it can be compared
            ' directly with the left length.
            Dim a As Linear = UJ_lenght_mm - V_lenghtRight_mm
            ' Example: a joint length of 1000 with left 400 and right 700 gives a = 300 < 400, so
            ' the two ranges overlap and are replaced by one passage over the whole joint.
            If locJoint.VTypLeftChecked AndAlso a < V_lenghtLeft_mm Then
                a.Value(Linear.mm) = _UJ_StartX
                _ThornPassageList.Clear()
                _ThornPassage = New ThornPassages(a, UJ_lenght_mm + a)
                _ThornPassage.th_string = " V"
                _ThornPassageList.Add(_ThornPassage)
                ' The joint is switched to overall, so later reads of these flags see one
                ' full-length passage.
                locJoint.VTypLeftChecked = False
                locJoint.VTypRightChecked = False
                locJoint.VTypOverallChecked = True
                V_lenghtLeft_mm.Value(Linear.mm) = 0
                V_lenghtRight_mm.Value(Linear.mm) = 0
                Exit Sub
            Else
                ' Absolute start of the right passage, so the passage ends exactly at _UJ_StartX +
                ' joint length.
                a.Value(Linear.mm) = _UJ_StartX + UJ_lenght_mm.Value(Linear.mm) - V_lenghtRight_mm.Value(Linear.mm)
                _ThornPassage = New ThornPassages(a, a + V_lenghtRight_mm)
                _ThornPassage.th_string = " V"
                _ThornPassageList.Add(_ThornPassage)
            End If

        End If
        ' Den gesamten Überlappungsbereich
        If locJoint.VTypOverallChecked Then
            ' Overall replaces any left or right passage that was added above.
            _ThornPassageList.Clear()
            Dim a As Linear = Linear.Create(_UJ_StartX, Linear.mm)
            _ThornPassage = New ThornPassages(a, UJ_lenght_mm + a)
            _ThornPassage.th_string = " V"
            _ThornPassageList.Add(_ThornPassage)
            locJoint.VTypLeftChecked = False
            locJoint.VTypRightChecked = False
            locJoint.VTypOverallChecked = True
            ' This length is cleared only in the local value, like the right one.
            V_lenghtLeft_mm.Value(Linear.mm) = 0
            V_lenghtRight_mm.Value(Linear.mm) = 0
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Returns True and shifts every thorn by -_stepDistance only if the row still meets both
    ''' limits after the shift; otherwise it changes no position.
    ''' </summary>
    Protected Function MoveLeft(actResult As ICalculationList) As Boolean
        ' This local hides the field of the same name, so only the caller's use of the return
        ' value changes the field.
        Dim _moveLeft As Boolean = True
        _ThFirstPlace = actResult.CalcList(0).th_pl_X_dir
        _ThFirstPlace -= _stepDistance
        _ThLaststPlace = actResult.CalcList(actResult.CalcList.Count - 1).th_pl_X_dir
        _ThLaststPlace -= _stepDistance
        ' Two rules: the first thorn must stay at least _dist_edge_min from the joint start, and
        ' the last must stay within _dist_int_max of the joint end.
        If _ThFirstPlace < _UJ_StartX + _dist_edge_min Then
            _moveLeft = False
        ElseIf _ThLaststPlace < _UJ_StartX + _UJ_length - _dist_int_max Then
            _moveLeft = False
        Else
            ' The whole row moves together, so the gaps between thorns stay the same.
            For k As Integer = 0 To actResult.CalcList.Count - 1
                actResult.CalcList(k).th_pl_X_dir -= _stepDistance
            Next

        End If
        Return _moveLeft
    End Function

    ''' <summary>
    ''' Mirror of MoveLeft: the first thorn may not move more than _dist_int_max from the start, and
    ''' the last may not come closer than _dist_edge_min to the end.
    ''' </summary>
    Protected Function MoveRight(actResult As ICalculationList) As Boolean
        Dim r As Boolean = True
        _ThFirstPlace = actResult.CalcList(0).th_pl_X_dir
        _ThFirstPlace += _stepDistance
        _ThLaststPlace = actResult.CalcList(actResult.CalcList.Count - 1).th_pl_X_dir
        _ThLaststPlace += _stepDistance
        If _ThFirstPlace > _UJ_StartX + _dist_int_max Then
            r = False
        ElseIf _ThLaststPlace > _UJ_StartX + _UJ_length - _dist_edge_min Then
            r = False
        Else
            For k As Integer = 0 To actResult.CalcList.Count - 1
                actResult.CalcList(k).th_pl_X_dir += _stepDistance
            Next

        End If
        Return r
    End Function

    ''' <summary>
    ''' Clamps the end thorns into the edge window, re-running itself after each clamp, then fixes
    ''' the gaps outward from fixedThornIndex; it needs a non-empty list and 0 &lt;= fixedThornIndex
    ''' &lt; Count.
    ''' </summary>
    Protected Function checkList(actResult As ICalculationList, fixedThornIndex As Integer) As Boolean
        ' The sort comes first so that index 0 and the last index are the end thorns that the
        ' clamps below adjust.
        actResult.CalcList.Sort()
        _ThFirstPlace = actResult.CalcList(0).th_pl_X_dir
        _ThLaststPlace = actResult.CalcList(actResult.CalcList.Count - 1).th_pl_X_dir
        ' Example: with start 0, length 1000 and edge minimum 50, a last thorn at 980 is set to
        ' 950; the recursive call then reloads the _Th* fields, so the later checks here see the
        ' clamped values.
        If _ThLaststPlace > _UJ_StartX + _UJ_length - _dist_edge_min Then
            actResult.CalcList(actResult.CalcList.Count - 1).th_pl_X_dir = _UJ_StartX + _UJ_length - _dist_edge_min
            If Not checkList(actResult, fixedThornIndex) Then Return False
        End If

        If _ThFirstPlace < _UJ_StartX + _dist_edge_min Then
            actResult.CalcList(0).th_pl_X_dir = _UJ_StartX + _dist_edge_min
            If Not checkList(actResult, fixedThornIndex) Then Return False
        End If


        ' The first thorn may lie at most _dist_int_max from the joint start, just as the last may
        ' from the end in the next check.
        If _ThFirstPlace > (_dist_int_max + _UJ_StartX) Then
            actResult.CalcList(0).th_pl_X_dir = _dist_int_max + _UJ_StartX
            If Not checkList(actResult, fixedThornIndex) Then Return False
        End If


        If _ThLaststPlace < (_UJ_length - _dist_int_max + _UJ_StartX) Then
            actResult.CalcList(actResult.CalcList.Count - 1).th_pl_X_dir = _UJ_length - _dist_int_max + _UJ_StartX
            If Not checkList(actResult, fixedThornIndex) Then Return False
        End If
        ' And, not AndAlso, so CheckBack still adjusts positions even when CheckForward fails.
        Return (CheckForward(actResult, fixedThornIndex) And CheckBack(actResult, fixedThornIndex))
    End Function

    ''' <summary>
    ''' Largest Vrd_trag in kN over all thorns; an empty list returns 0.
    ''' </summary>
    Protected Function findLargestLoadCarryingCapacity(actResult As ICalculationList) As Double

        Dim maxCarringCapacity As Double


        For i = 0 To actResult.CalcList.Count - 1

            '                               Vrd_trag = 52 N                           ' Nennwert des Tragvermögens  für Dorn
            '                               V_existing = 69,5 N                       ' Einwirkende Last aus externer Lastkonfiguration

            Dim thLoadCarryingCapacity As Double = actResult.CalcList(i).Vrd_trag.Value(Pointload.kN)
            Dim thLoadFromLoadFile As Double = actResult.CalcList(i).V_existing.Value(Pointload.kN)
            If i = 0 Then
                maxCarringCapacity = thLoadCarryingCapacity
            ElseIf maxCarringCapacity < thLoadCarryingCapacity Then
                maxCarringCapacity = thLoadCarryingCapacity
            End If

        Next
        Return maxCarringCapacity
    End Function

    ''' <summary>
    ''' The load degree is V_existing / Vrd_trag per thorn, and the maximum is returned while its
    ''' index goes to _MostLoadetThorn; for example 69.5 / 52 gives about 1.34, which means
    ''' overloaded.
    ''' </summary>
    Protected Function findHighestLoadDegree(actResult As ICalculationList) As Double

        Dim highestLoadDegree As Double

        For i = 0 To actResult.CalcList.Count - 1

            '                               Vrd_trag = 52 N                           ' Nennwert des Tragvermögens  für Dorn
            '                               V_existing = 69,5 N                       ' Einwirkende Last aus externer Lastkonfiguration

            Dim loadDegree As Double
            Dim thLoadCarryingCapacity As Double = actResult.CalcList(i).Vrd_trag.Value(Pointload.kN)
            Dim thLoadFromLoadFile As Double = actResult.CalcList(i).V_existing.Value(Pointload.kN)
            ' A thorn with zero capacity gets 1e6, so it always dominates the maximum without a
            ' division by zero.
            If Math.Abs(thLoadCarryingCapacity) > 0 Then
                loadDegree = thLoadFromLoadFile / thLoadCarryingCapacity
            Else
                loadDegree = 1000000.0
            End If


            ' The strict comparison keeps the earliest thorn when two have equal load degrees.
            If i = 0 Then
                _MostLoadetThorn = i
                highestLoadDegree = loadDegree
            ElseIf highestLoadDegree < loadDegree Then
                _MostLoadetThorn = i
                highestLoadDegree = loadDegree
            End If

        Next
        Return highestLoadDegree
    End Function


    ''' <summary>
    ''' Walks upward from the fixed thorn and moves each later thorn so that its gap to the one
    ''' before lies within [_dist_int_min, _dist_int_max]; it fails only if the last thorn ends up
    ''' past the right edge limit.
    ''' </summary>
    Private Function CheckForward(ByVal actResult As ICalculationList, ByVal fixedThornIndex As Integer) As Boolean
        For step_int = fixedThornIndex + 1 To actResult.CalcList.Count - 1

            _ThPlace = actResult.CalcList(step_int).th_pl_X_dir
            _ThPlaceBefore = actResult.CalcList(step_int - 1).th_pl_X_dir
            ' Abstand von diesem Dorn zum vorgehenden dorn
            Dim distance As Double = _ThPlace - _ThPlaceBefore
            ' Abstand kleiner als Maximum
            If distance > _dist_int_max Then
                ' Example: with a maximum of 300, a predecessor at 200 and this thorn at 650, the
                ' gap is 450, so the thorn moves to 500; the next iteration measures from 500.
                actResult.CalcList(step_int).th_pl_X_dir = _ThPlaceBefore + _dist_int_max
            End If
            ' Abstand größer als Minimum
            If distance < _dist_int_min Then
                actResult.CalcList(step_int).th_pl_X_dir = _ThPlaceBefore + _dist_int_min
            End If

        Next

        ' The fixed thorn itself never moves here, so a tight row can push the last thorn past the
        ' edge window.
        _ThPlace = actResult.CalcList(actResult.CalcList.Count - 1).th_pl_X_dir
        If _ThPlace > (_UJ_StartX + _UJ_length - _dist_edge_min) Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Mirror of CheckForward: it walks down from the fixed thorn and moves the earlier thorn of
    ''' each pair, failing only if the first thorn ends up before the left edge limit.
    ''' </summary>
    Private Function CheckBack(ByVal actResult As ICalculationList, ByVal fixedThornIndex As Integer) As Boolean
        For brack_int = fixedThornIndex To 1 Step -1

            _ThPlace = actResult.CalcList(brack_int).th_pl_X_dir
            _ThPlaceBefore = actResult.CalcList(brack_int - 1).th_pl_X_dir
            ' Abstand von diesem Dorn zum vorgehenden dorn
            Dim distance As Double = _ThPlace - _ThPlaceBefore
            ' Abstand kleiner als Maximum
            If distance > _dist_int_max Then
                ' The earlier thorn is placed relative to the later one, which is already final,
                ' so the corrections spread outward from fixedThornIndex.
                actResult.CalcList(brack_int - 1).th_pl_X_dir = _ThPlace - _dist_int_max
            End If
            ' Abstand größer als Minimum
            If distance < _dist_int_min Then
                actResult.CalcList(brack_int - 1).th_pl_X_dir = _ThPlace - _dist_int_min
            End If

        Next


        _ThPlaceBefore = actResult.CalcList(0).th_pl_X_dir
        If _ThPlaceBefore < _UJ_StartX + _dist_edge_min Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' With a thorn count set, it checks the count against the spacing limits, reducing _dist_int
    ''' in steps of 100 if needed, and then centres the row on the joint; without a count it uses
    ''' the inherited _Numb_OfSections and _dist_int as they are. Errors are added to _stratExList
    ''' and Nothing is returned.
    ''' </summary>
    Protected Function makeCalcList() As ICalculationList
        Dim a As Double

        Dim b As Double
        Dim locCalcList As ICalculationList = New CalculationList
        ' Wenn Anzahl der Dorne Checked ist
        If _locPos.Geometry.BounderyConditions.NumberOfThornsChecked Then
            ' wird aus der Anzahl der Dorne a ermittelt
            ' Dorn-Position von (UJ_lenght / 2) - A      in 100mm - Schritten  
            Dim numbOfThorn As Integer = _locPos.Geometry.BounderyConditions.NumberOfThorns
            ' With two or more thorns, the spacing may shrink until the outer edge distance a
            ' reaches _dist_edge_min; the shrunk _dist_int stays in the field afterwards.
            If numbOfThorn > 1 Then

                Do
                    ' Example: with _l_int 1000, _dist_edge 0 and 4 thorns, spacing 400 gives a =
                    ' -100, and after one step spacing 300 gives a = 50, which exits if
                    ' _dist_edge_min is 50.
                    a = (_l_int - (numbOfThorn - 1) * _dist_int) / 2 + _dist_edge
                    If a > _dist_int_max OrElse a >= _dist_edge_min Then Exit Do
                    ' Reducing the spacing can only increase a, so an a that already exceeds
                    ' _dist_int_max cannot be corrected and leads to the error below.
                    _dist_int -= 100        ' Mindestgröße von 100 wird niemals unterschritten, deshalb momentan kein Übertrag einer Fehlermeldung 
                    If _dist_int <= _dist_int_min Then
                        _dist_int = _dist_int_min
                        a = (_l_int - (numbOfThorn - 1) * _dist_int) / 2 + _dist_edge
                    End If
                Loop Until _dist_int <= _dist_int_min

                ' a is validated here only, because the placement below recomputes its own centred
                ' offset.
                If Not (a <= _dist_int_max And a >= _dist_edge_min) Then
                    ' Counts that fit at the minimum and the maximum spacing; for example _l_int
                    ' 1000 with limits 100 and 300 gives 11 and 4, passed as the range 4 to 11.
                    Dim minThorn As Integer = CInt(Math.Truncate(_l_int / _dist_int_min) + 1)
                    Dim maxThorn As Integer = CInt(Math.Truncate(_l_int / _dist_int_max) + 1)
                    Dim errmsg As String = String.Format(My.Resources.BelnoniaCalculationRessources.TheNumberOfThornSpecifiedByYouCanBeBetween1And2, _th_name, maxThorn, minThorn)
                    _StratEx = New CalcException(116200, errmsg)
                    _stratExList.Add(_StratEx)
                    errmsg = String.Format(My.Resources.BelnoniaCalculationRessources.DistanceBetweenThorns0Is10CanBeBetween20And30, _th_name, _dist_int, _dist_int_min, _dist_int_max)
                    _StratEx = New CalcException(116200, errmsg)
                    _stratExList.Add(_StratEx)
                    Return Nothing
                End If
                ' n thorns make n - 1 sections for the common placement loop.
                _Numb_OfSections = numbOfThorn - 1
            ElseIf numbOfThorn > 0 Then
                ' Problem bei nur 1 Dorn
                ' auch bei mehr als annadhernder Mitte
                ' Grenzen prüfen
                _dist_int = _l_int / 2
                ' A single thorn sits at the centre, so its distance from the edge is _dist_edge +
                ' _l_int / 2, and this must not exceed _dist_int_max.
                If Not (_dist_edge + _dist_int <= _dist_int_max) Then
                    Dim minThorn As Integer = CInt(Math.Truncate(_l_int / _dist_int_min) + 1)
                    Dim maxThorn As Integer = CInt(Math.Truncate(_l_int / _dist_int_max) + 1)
                    Dim errmsg As String = String.Format(My.Resources.BelnoniaCalculationRessources.TheNumberOfThornSpecifiedByYouCanBeBetween1And2, _th_name, maxThorn, minThorn)
                    _StratEx = New CalcException(116200, errmsg)
                    _stratExList.Add(_StratEx)
                    errmsg = String.Format(My.Resources.BelnoniaCalculationRessources.EdgeDistanceForTheOnlyThorn0Is10CanOnlyBe20, _th_name, _dist_edge + _dist_int, _dist_int_max)
                    _StratEx = New CalcException(116200, errmsg)
                    _stratExList.Add(_StratEx)
                    Return Nothing
                End If

                _Numb_OfSections = 0
                ' dessen x-Postion muss in der positiven Mitte liegen
                Dim iCalcOb As ICalculationObject = New CalculationObject
                ' The single dowel sits at _UJ_StartX + _dist_edge + _l_int / 2, as the
                ' limit check above assumes.
                iCalcOb.th_pl_X_dir = _UJ_StartX + _dist_edge + _dist_int
                iCalcOb.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
                iCalcOb.th_name = _th_name
                ' Returns at once, without the common centred placement below.
                locCalcList.CalcList.Add(iCalcOb)
                Return locCalcList
            Else
                ' A count of zero or a negative count is rejected.
                Dim errmsg As String = My.Resources.BelnoniaCalculationRessources.ItMustBePresentAtLeast1Thorn
                _StratEx = New CalcException(116200, errmsg)
                _stratExList.Add(_StratEx)
                Return Nothing
            End If


        End If

        ' Centres the row: a joint length of 1000 with 3 sections at 250 gives b = 750 and a =
        ' 125, so the thorns sit at 125, 375, 625 and 875 from _UJ_StartX, all at half the joint
        ' height.
        b = _Numb_OfSections * _dist_int
        a = (_UJ_length - b) / 2

        For i = 0 To _Numb_OfSections
            Dim Calc_Obj As ICalculationObject = New CalculationObject
            Calc_Obj.th_pl_X_dir = _UJ_StartX + a + i * _dist_int
            Calc_Obj.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
            Calc_Obj.th_name = _th_name
            locCalcList.CalcList.Add(Calc_Obj)
        Next

        Return locCalcList

    End Function

    ''' <summary>
    ''' Resets the sweep state so that a following MoveThorns starts with both directions open, then
    ''' builds the initial layout; the result is Nothing when makeCalcList rejects it.
    ''' </summary>
    Protected Overrides Function CalcList() As ICalculationList
        _actResult = New CalculationList
        _maxVrd_trag = 0

        _moveLeft = True
        _moveRight = True
        _hasSetNewThorn = False

        _actResult = makeCalcList()

        Return _actResult

    End Function

    ''' <summary>
    ''' Sets the baseline for a sweep: it works on a clone so that _locResult stays untouched until
    ''' MoveThorns commits, and it records the starting peak load degree and the largest capacity.
    ''' </summary>
    Protected Function getSet() As Boolean
        _actResult = New CalculationList
        ' _locResult must implement ICloneable, otherwise DirectCast throws.
        _actResult = CType(DirectCast(_locResult, ICloneable).Clone(), ICalculationList)
        _bestResult = Nothing


        _highestLoadDegree = findHighestLoadDegree(_actResult)
        ' The overall lowest value is updated only when it is lower or equal, so across repeated
        ' sweeps it never rises.
        If _highestLoadDegree <= _lowestLoadDegreeSolution Then
            _lowestLoadDegreeSolution = _highestLoadDegree
        End If
        _maxVrd_trag = findLargestLoadCarryingCapacity(_actResult)

        ' Always True, so the failure branch in MoveThorns is never taken.
        Return True


    End Function


    ''' <summary>
    ''' Each iteration recomputes statics, keeps a clone if the peak load degree dropped, then takes
    ''' one step left; once the left step is refused it takes one step right per iteration until
    ''' that is refused too. _locResult changes only if some step improved.
    ''' </summary>
    Protected Function MoveThorns() As Boolean

        If Not getSet() Then
            _moveLeft = False
            _moveRight = False
            Return False
        End If

        Do

            ' Loads are recomputed before the load degree is read, so each comparison uses the
            ' position of the current step.
            CheckLoad(_actResult)

            Dim resultLoadDegree As Double = findHighestLoadDegree(_actResult)

            ' The starting layout sets _highestLoadDegree in getSet, so only layouts strictly
            ' better than the start are kept.
            If _highestLoadDegree > resultLoadDegree Then
                _bestResult = CType(DirectCast(_actResult, ICloneable).Clone(), ICalculationList)
                _highestLoadDegree = findHighestLoadDegree(_actResult)
            End If

            ' A refused step changes no position, so the right sweep starts from the leftmost
            ' accepted layout and passes back over the starting position; the loop ends only when
            ' _moveRight becomes False.
            If _moveLeft Then
                If Not MoveLeft(_actResult) Then
                    _moveLeft = False
                End If
            ElseIf _moveRight Then
                If Not MoveRight(_actResult) Then
                    _moveRight = False
                End If
            End If

        Loop While _moveRight

        If _bestResult IsNot Nothing Then
            _locResult = CType(DirectCast(_bestResult, ICloneable).Clone(), ICalculationList)
        End If
        ' Called for its side effect, so that MostLoadetThorn refers to the layout now held in
        ' _locResult.
        findHighestLoadDegree(_locResult)

        ' Always False; the improved layout is returned through _locResult, not through this
        ' value.
        Return False
    End Function

    ''' <summary>
    ''' Creates a new StaticCal for each call with the position's loads and runs it on the given
    ''' list.
    ''' </summary>
    Protected Sub CheckLoad(actResult As ICalculationList)
        _locLoads = _locPos.Loads
        Dim st As New StaticCal
        _currentStatic = st
        st.init(actResult, _locLoads)
        ' Assigning to actResult replaces only the local reference, so the caller sees new loads
        ' only through changes StaticCal makes to the objects it was given.
        actResult = _currentStatic.GetResult(actResult)
    End Sub
#End Region

End Class
