' Lays out dowels along a joint on a fixed grid and thins them out, rating each dowel only against
' the single-dowel capacity found by bisection. On its first call it clones the components and
' sums the total load once. Each CalcList call bisects that capacity and rounds the edge distance
' up to a multiple of 100. It then places dowels 100 or less apart, runs only the static
' calculation, and removes dowels while no static shear exceeds the capacity. Reinforcement is
' assigned to the dowels only in the list that is returned.
Imports BELNONIA.DetCalcValue
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Measurement

Public Class Str4_OptimizeKleine2maxVrd
    Inherits Str4_Optimize
    ''' <summary>
    ''' Grid step for edge distance and start spacing; _dist_edge_min is rounded up to a multiple of
    ''' it and the start spacing is set to it.
    ''' </summary>
    Private _dist_int_Rounding As Double = 100
    ''' <summary>
    ''' Guards the one-time cloning and load summation on the first CalcList call.
    ''' </summary>
    Private _FirstHere As Boolean = True
    Private _StartThornCount As Integer = 1
    Private _CalculationLists As New List(Of ICalculationList)
    ''' <summary>
    ''' Clones that receive the bisected reinforcement and feed SetReinforcement, so the original
    ''' components keep their armouring.
    ''' </summary>
    Private _cloneComp1 As Component
    Private _cloneComp2 As Component
    Private _SumLoads As Pointload = Pointload.Create()
    Private _StaticCal As StaticCal = New StaticCal
    ''' <summary>
    ''' Single-dowel capacity from GetMaxVrdThorn; solutioncheck uses it as every dowel's
    ''' resistance.
    ''' </summary>
    Private _maxVrd As Double
    ''' <summary>
    ''' Set by GetMaxVrdThorn but overwritten with _dist_int_Rounding before CalcList uses it.
    ''' </summary>
    Private _StartDistance As Double = 0
    ''' <summary>
    ''' Lowest worst-dowel utilisation of the initial layout across calls; it starts at
    ''' Double.MaxValue and is never reset.
    ''' </summary>
    Private _minLoadDegreeSolution As Double = Double.MaxValue
    Private _StartWith_dist_int_min As Boolean = False


    Public Property StartWith_dist_int_min As Boolean
        Get
            Return _StartWith_dist_int_min
        End Get
        Set(value As Boolean)
            _StartWith_dist_int_min = value
        End Set
    End Property

    Private _MaxDistance_Ignoring As Boolean = False
    ''' <summary>
    ''' When True, removals skip the edge and gap limits and depend only on the static shear staying
    ''' within _maxVrd.
    ''' </summary>
    Public Property MaxDistance_Ignoring As Boolean
        Get
            Return _MaxDistance_Ignoring
        End Get
        Set(value As Boolean)
            _MaxDistance_Ignoring = value
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing when a result already exists or a component is missing; otherwise it returns
    ''' a reinforced dowel list.
    ''' </summary>
    Protected Overrides Function CalcList() As ICalculationList
        If _locResult Is Nothing Then
            If _FirstHere Then
                If _Comp1 Is Nothing Or _Comp2 Is Nothing Then
                    Return Nothing
                End If
                _cloneComp1 = _Comp1.Clone
                _cloneComp2 = _Comp2.Clone
                SumLoadsAndCheckMoveAble()
                _FirstHere = False
            End If

            ' Runs first because GetMaxVrdThorn fills _maxVrd and the clones' armouring, which
            ' solutioncheck and SetReinforcement need.
            minThornCount()

            ' Rounds the edge distance up to the grid; e.g. 130 / 100 = 1.3 becomes 2, so the edge
            ' distance is 200. A value already on the grid is unchanged on later calls.
            _dist_edge_min = SellaVia.Math.MathPlus.RoundUp(Of Integer)(_dist_edge_min / _dist_int_Rounding) * _dist_int_Rounding
            '-------------------------------------------------------------
            'Hier werden die einzelnen Anzahlen der Einschraubungen ermittelt
            '-------------------------------------------------------------

            _l_int = _UJ_length - 2 * _dist_edge_min

            ' The spacing always starts at the 100 grid step; e.g. _l_int 600 gives 6 sections of
            ' 100 and 7 dowels.
            _StartDistance = _dist_int_Rounding
            _Numb_OfSections = SellaVia.Math.MathPlus.RoundUp(Of Integer)(_l_int / _StartDistance)
            _dist_int = _l_int / _Numb_OfSections

            _CalculationLists.Clear()

            NewCalculation(_Numb_OfSections + 1, _UJ_StartX + _dist_edge_min, _dist_int)
            Dim solution As Double = solutioncheck(_CalculationLists(0))
            If solution < _minLoadDegreeSolution Then _minLoadDegreeSolution = solution
            Dim Schraubennummer As Integer = 0
            ' If the full grid already puts a dowel over _maxVrd, it is reinforced and returned
            ' without thinning.
            If solution > 1 Then
                SetReinforcement(_CalculationLists(0))
                Return _CalculationLists(0)
            Else
                'Entfernung der letzten Schraube 
                'Ist Lösung klein 1? dann nächste Schraube entfernen
                'oder
                'Sollbding größer eins? Dann Schraube zurück.  

                Dim Me_ThornDel As ICalculationObject = Nothing

                Dim Me_CalcList As ICalculationList = _CalculationLists(0)
                ' Same removal walk as the proof-based variant, but each step costs only a static
                ' calculation.
                Do
                    If _MaxDistance_Ignoring Then
                        Me_ThornDel = Me_CalcList.CalcList(Schraubennummer)
                        Me_CalcList.CalcList.RemoveAt(Schraubennummer)
                    Else
                        'Beginn der Schraubenabminurung um den größten Abstand zu eliminieren
                        'dist_int_max, dist_edge_min

                        'Wenn noch mindestens 2 Schrauben vorhanden sind, auf gewünschten abstand abfragen!
                        If Me_CalcList.CalcList.Count > 1 Then
                            Select Case Schraubennummer
                                Case 0 'Linke Randschraube
                                    ' The left dowel may go if the next one is within
                                    ' _dist_edge_min + _dist_int_max / 2 of the joint start.
                                    If Me_CalcList.CalcList(1).th_pl_X_dir - _UJ_StartX <= _dist_edge_min + _dist_int_max / 2 Then
                                        Me_ThornDel = Me_CalcList.CalcList(Schraubennummer)
                                        Me_CalcList.CalcList.RemoveAt(Schraubennummer)
                                    Else
                                        Schraubennummer += 1
                                        Continue Do
                                    End If

                                Case Me_CalcList.CalcList.Count - 1 'rechte Randschraube
                                    ' Checks the right edge from the second-to-last dowel to the
                                    ' joint end against the same limit.
                                    If _UJ_length - (Me_CalcList.CalcList(Me_CalcList.CalcList.Count - 2).th_pl_X_dir - _UJ_StartX) <= _dist_edge_min + _dist_int_max / 2 Then
                                        Me_ThornDel = Me_CalcList.CalcList(Schraubennummer)
                                        Me_CalcList.CalcList.RemoveAt(Schraubennummer)
                                    Else
                                        Schraubennummer += 1
                                        Continue Do
                                    End If

                                Case Else
                                    'Mittelschraube
                                    If Me_CalcList.CalcList(Schraubennummer + 1).th_pl_X_dir - Me_CalcList.CalcList(Schraubennummer - 1).th_pl_X_dir <= _dist_int_max Then
                                        Me_ThornDel = Me_CalcList.CalcList(Schraubennummer)
                                        Me_CalcList.CalcList.RemoveAt(Schraubennummer)
                                    Else
                                        'machweiter mit Schraubennummer
                                        Schraubennummer += 1
                                        Continue Do
                                    End If
                            End Select
                        Else
                            ' Stops removing once a single dowel remains.
                            Exit Do
                        End If
                    End If
                    Calculation(Me_CalcList)

                    solution = solutioncheck(Me_CalcList)
                    'wurde noch eine Schraube entfernt aber die Schraubenanzahl ist wieder zu klein, dann Schraube wieder hinzufügen und Eckwert ändern
                    If solution > 1 OrElse Me_CalcList.CalcList.Count = 0 Then
                        ' The removal overloaded a dowel or left none, so the same object goes back at its
                        ' old index and the search moves on. After a kept removal the index
                        ' stays put, because the next dowel has shifted into this slot.
                        Me_CalcList.CalcList.Insert(Schraubennummer, Me_ThornDel)
                        Schraubennummer += 1
                    End If

                Loop While Schraubennummer <= Me_CalcList.CalcList.Count - 1
                ' Reinforcement is set only on the final list, after all removals.
                SetReinforcement(Me_CalcList)
                Return Me_CalcList
                'Ende der Schraubenabminurung um den größten Abstand zu eliminieren

            End If 'weitere Schraube entfernen, oder vorherige wieder hinzufügen
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' For every dowel, builds stirrup and bar lists for direction lx from clone 1 and for
    ''' direction ly from clone 2, using the diameters and counts written by GetMaxVrdThorn.
    ''' </summary>
    Private Sub SetReinforcement(ByVal CalList As ICalculationList)
        Dim react As IReinforcementListFactory1 = New ReinforcementFactoryStandard
        '------------------------------------------------
        'alle Armierungen setzen, falls nur eine gerechnet wird
        '------------------------------------------------
        For i = 0 To CalList.CalcList.Count - 1
            ' The shared factory is re-initialised per dowel and direction, so each result is read
            ' immediately after its init.
            CType(react, ReinforcementFactoryStandard).init(Direction.lx, _cloneComp1.Armouring(0).Diameter(Linear.mm), CalList.CalcList(i), _cloneComp1, _cloneComp1.Armouring(0).NumberOfItems, _cloneComp1.Armouring(1).NumberOfItems)
            CalList.CalcList(i).CompValues1.stirrupList = react.getStiorrupList
            CalList.CalcList(i).CompValues1.barList = react.getBarlist

            CType(react, ReinforcementFactoryStandard).init(Direction.ly, _cloneComp2.Armouring(0).Diameter(Linear.mm), CalList.CalcList(i), _cloneComp2, _cloneComp2.Armouring(0).NumberOfItems, _cloneComp2.Armouring(1).NumberOfItems)
            CalList.CalcList(i).CompValues2.stirrupList = react.getStiorrupList
            CalList.CalcList(i).CompValues2.barList = react.getBarlist

        Next
    End Sub
    ''' <summary>
    ''' Runs StaticCal on the list and position loads, and does nothing without a position;
    ''' reassigning the ByVal parameter does not change the caller's reference.
    ''' </summary>
    Private Sub StaticCalulation(ByVal currentResult As ICalculationList)
        If _locPos Is Nothing Then Exit Sub
        _StaticCal.init(currentResult, _locPos.Loads)
        currentResult = _StaticCal.GetResult(currentResult)
    End Sub

    ''' <summary>
    ''' Places thornCount dowels at edgeDistanceLeft + i·thornDistance at mid-height; no per-dowel
    ''' component call follows here.
    ''' </summary>
    Private Function CreateCalculationList(ByVal thornCount As Integer, ByVal edgeDistanceLeft As Double, ByVal thornDistance As Double) As ICalculationList
        Dim Me_Calclist As ICalculationList = New CalculationList
        For i = 0 To thornCount - 1
            Dim Me_ThornList As ICalculationObject = New CalculationObject
            Me_ThornList.th_pl_X_dir = edgeDistanceLeft + i * thornDistance
            Me_ThornList.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2
            Me_ThornList.th_name = _th_name
            Me_Calclist.CalcList.Add(Me_ThornList)
        Next
        Return Me_Calclist
    End Function

    ''' <summary>
    ''' Takes the larger of load-based and spacing-based counts; e.g. 90 kN / 25 kN gives 4, and 800
    ''' / 250 also gives 4.
    ''' </summary>
    Private Sub minThornCount()
        _maxVrd = GetMaxVrdThorn()
        If _maxVrd > 0 Then
            _StartThornCount = BELNONIA.DetCalcValue.MathPlus.RoundUp(_SumLoads.Value(Pointload.kN) / _maxVrd, 0)
        Else
            _StartThornCount = 1
        End If
        Dim MinThornCountWithDistInt As Integer = 1
        If _dist_int_max > 0 Then MinThornCountWithDistInt = SellaVia.Math.MathPlus.RoundUp(Of Integer)(_l_int / _dist_int_max, 0)
        _StartThornCount = Math.Max(_StartThornCount, MinThornCountWithDistInt)
    End Sub

    ''' <summary>
    ''' Two end dowels take the full position load; their summed V_existing is the total shear.
    ''' </summary>
    Private Sub SumLoadsAndCheckMoveAble()
        Dim Me_CalcList As ICalculationList = CreateCalculationList(2, _UJ_StartX, _UJ_length)
        StaticCalulation(Me_CalcList)
        _SumLoads.Value(Pointload.kN) = 0
        For i = 0 To Me_CalcList.CalcList.Count - 1
            _SumLoads += Me_CalcList.CalcList(i).V_existing
        Next
    End Sub

    ''' <summary>
    ''' Bisects the proof-passing shear of one centred dowel between 0 and 1.05·det_vrd_s until the
    ''' bounds differ by under 0.001 kN.
    ''' </summary>
    Private Function GetMaxVrdThorn() As Double
        Dim Vrd_s As BELNONIADet_Vrd_s_DB = New BELNONIADet_Vrd_s_DB(_UJ.Width(Linear.mm), _th_name)
        Dim fail As Double = 0
        Dim success As Double = 1.05 * Vrd_s.det_vrd_s
        Dim MiddleValue As Double = (fail + success) / 2

        Dim Me_CalcList As ICalculationList = CreateCalculationList(1, _UJ_length / 2 + _UJ_StartX, 0)
        Dim Me_CompData As IComponentData

        Do
            Me_CompData = New ComponentData(_Comp1, _Comp2, _UJ, Me_CalcList)
            Dim Me_Prooof As Proof = New Proof
            Me_Prooof.init(_locPos.GeneralStatements.DesignCode, Me_CalcList, Me_CompData)
            Me_CalcList = Me_Prooof.CalcList
            ' An overloaded trial lowers the upper bound, and a passing one raises the lower
            ' bound.
            If Me_CalcList.CalcList(0).V_existing > Me_CalcList.CalcList(0).Vrd_trag Then
                success = Me_CalcList.CalcList(0).V_existing.Value(Pointload.kN)
            Else
                fail = Me_CalcList.CalcList(0).V_existing.Value(Pointload.kN)
            End If

            MiddleValue = (fail + success) / 2
            Me_CalcList.CalcList(0).V_existing.Value(Pointload.kN) = MiddleValue

        Loop Until Math.Abs(fail - success) < 0.001

        ' Transfers the last proof's stirrup and bar sizes and counts into both clones; the third
        ' armouring entry gets the stirrup diameter with count 0.
        For cnt = 0 To 1

            Dim Me_comp As Component = _cloneComp1
            Dim Me_compValue As IComponentResult = Me_CalcList.CalcList(0).CompValues1
            If cnt = 1 Then
                Me_comp = _cloneComp2
                Me_compValue = Me_CalcList.CalcList(0).CompValues2
            End If
            With Me_comp.Armouring(0)
                Me_comp.Armouring.UserReinforcementchecked = True
                .Diameter(Linear.mm) = Me_compValue.stirrupList(0).Diameter(Linear.mm)
                .NumberOfItems = Me_compValue.stirrupList.Count
            End With
            With Me_comp.Armouring(1)
                .Diameter(Linear.mm) = Me_compValue.barList(0).Diameter(Linear.mm)
                .NumberOfItems = Me_compValue.barList.Count
            End With
            With Me_comp.Armouring(2)
                .Diameter(Linear.mm) = Me_compValue.stirrupList(0).Diameter(Linear.mm)
                .NumberOfItems = 0
            End With
        Next

        ' Twice (1.5·d_m + axle base), the larger of both components; CalcList replaces it with
        ' the grid step.
        _StartDistance = 2 * (1.5 * CType(Me_CalcList.CalcList(0).CompValues1.resultvalues, IResultValuesDIN).comp_d_m.Value(Linear.mm) + Me_CalcList.CalcList(0).CompValues1.stirrupList(0).AxleBase(Linear.mm))
        _StartDistance = Math.Max(_StartDistance, 2 * (1.5 * CType(Me_CalcList.CalcList(0).CompValues2.resultvalues, IResultValuesDIN).comp_d_m.Value(Linear.mm) + Me_CalcList.CalcList(0).CompValues2.stirrupList(0).AxleBase(Linear.mm)))

        ' Returns the highest tested load that passed.
        Return fail

    End Function

    ''' <summary>
    ''' Builds the layout and only runs the static calculation on it; no reinforcement or proof is
    ''' applied at this stage.
    ''' </summary>
    Private Sub NewCalculation(ByVal thornCount As Integer, ByVal edgeDistanceLeft As Double, ByVal thornDistance As Double)

        Dim sw As Stopwatch = New Stopwatch
        'initializing calculation list
        Dim Me_CalcList As ICalculationList = CreateCalculationList(thornCount, edgeDistanceLeft, thornDistance)

        sw.Start()

        sw.Stop()
        sw.Start()
        StaticCalulation(Me_CalcList)
        sw.Stop()


        _CalculationLists.Add(Me_CalcList)
    End Sub

    ''' <summary>
    ''' Only the static calculation is rerun, since removals are judged by shear against _maxVrd.
    ''' </summary>
    Private Sub Calculation(ByVal calList As ICalculationList)


        StaticCalulation(calList)
    End Sub

    ''' <summary>
    ''' Every dowel is rated against the same capacity _maxVrd; e.g. a largest shear of 15 kN over
    ''' 20 kN gives 0.75, while a non-positive capacity gives 100000 and an empty list gives 0.
    ''' </summary>
    Private Function solutioncheck(ByVal result As ICalculationList) As Double
        Dim MaxResult As Double = 0
        For i = 0 To result.CalcList.Count - 1
            Dim VRD As Double = _maxVrd
            Dim V As Double = result.CalcList(i).V_existing.Value(Pointload.kN)
            Dim RelValue As Double
            If VRD > 0 Then RelValue = V / VRD Else RelValue = 100000

            If i = 0 Then
                MaxResult = RelValue
            Else
                If MaxResult < RelValue Then MaxResult = RelValue
            End If
        Next
        Return MaxResult
    End Function


End Class
