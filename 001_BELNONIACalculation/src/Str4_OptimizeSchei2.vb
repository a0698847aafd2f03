''' <summary>
''' Optimisation strategy that runs in phases over repeated calls: it pulls the dowels together
''' once, inserts one extra dowel next to the most loaded one, then moves the dowels, and repeats
''' until a layout passes or no further dowel fits.
''' </summary>
Public Class Str4_OptimizeSchei2
    Inherits Str4_Optimize


    ''' <summary>
    ''' Each call advances one phase and returns the current layout. It returns Nothing when the
    ''' component kinds fail the check or when no new dowel can be placed.
    ''' </summary>
    Protected Overrides Function CalcList() As Interfaces.ICalculationList
        ' Before any local result exists, the base strategy produces the first layout.
        If _locResult Is Nothing Then
            Return MyBase.CalcList
        End If

        If Not checkConstrUnitKind(_Comp1, _Comp2) Then
            Return Nothing
        End If

        ' An empty dowel list is returned unchanged, since there is nothing to move or insert.
        If Not _locResult.CalcList.Count > 0 Then
            Return _locResult
        End If

        ' Takes effect on the call after a dowel was inserted, so that call goes to MoveThorns.
        If _hasSetNewThorn Then
            _hasSetNewThorn = False
            _MiddleReached = True
            _Method1End = True
            _PullTogetherStartetd = False
        End If

        If _Method1End Then
            MoveThorns()
            ' One sweep tries every offset; the next call pulls together and inserts again.
            _Method1End = False
            Return _locResult
        End If
        ' The pull-together runs only once per cycle. The flag is cleared after a dowel insertion,
        ' so the next cycle repeats it.
        If Not _PullTogetherStartetd Then

            _PullTogetherStartetd = True
            pullDowelTogether()


            Return _locResult
        End If
        ' A failed insertion ends the strategy. On success, the flag routes the next call to
        ' MoveThorns, and the load is recalculated on the new layout before returning.
        If Not SetNewThorn() Then Return Nothing
        _hasSetNewThorn = True
        CheckLoad(_locResult)
        Return _locResult
    End Function

    ''' <summary>
    ''' Works on _actResult, which getSet fills, and copies it into _locResult only when checkList
    ''' accepts the new layout. A rejected layout leaves _locResult as it was.
    ''' </summary>
    Private Function SetNewThorn() As Boolean
        Dim inipos As Double
        Dim inistart As Double
        If Not getSet() Then Return False

        'temp set start position
        _ThPlace = _actResult.CalcList(MostLoadetThorn).th_pl_X_dir
        ' Neighbour positions are read only when that neighbour exists, so at either end the
        ' fields keep their earlier values.
        If MostLoadetThorn > 0 Then _ThPlaceBefore = _actResult.CalcList(MostLoadetThorn - 1).th_pl_X_dir
        If MostLoadetThorn < _actResult.CalcList.Count - 1 Then _ThnextPlace = _actResult.CalcList(MostLoadetThorn + 1).th_pl_X_dir

        ' The insertion rule depends on where the most loaded dowel sits: first, last, not found
        ' (negative index) or in between. With a single dowel, index 0 matches the first case
        ' before the last-dowel case.
        Select Case MostLoadetThorn
            Case 0
                _newCalcObj = New CalculationObject
                _newCalcObj.th_name = _actResult.CalcList(MostLoadetThorn).th_name
                _newCalcObj.th_pl_Y_dir = _actResult.CalcList(MostLoadetThorn).th_pl_Y_dir
                ' The new dowel goes at the minimum edge distance from the start, and each
                ' following dowel is placed at the maximum spacing from its predecessor. For
                ' example, start 0, edge 50 and spacing 200 give 50, 250, 450.
                inistart = _UJ_StartX + _dist_edge_min
                _newCalcObj.th_pl_X_dir = inistart

                _actResult.CalcList.Insert(MostLoadetThorn, _newCalcObj)
                For i = 0 To _actResult.CalcList.Count - 2
                    inipos = _actResult.CalcList(i).th_pl_X_dir
                    _actResult.CalcList(i + 1).th_pl_X_dir = inipos + _dist_int_max
                Next

                ' checkList validates the layout around the inserted index. Only then is a clone
                ' of it stored as the local result.
                If checkList(_actResult, MostLoadetThorn) Then
                    _locResult = DirectCast(_actResult.Clone, Interfaces.ICalculationList)
                    Return True
                Else : Return False
                End If
            Case _actResult.CalcList.Count - 1
                _newCalcObj = New CalculationObject
                _newCalcObj.th_name = _actResult.CalcList(MostLoadetThorn).th_name
                _newCalcObj.th_pl_Y_dir = _actResult.CalcList(MostLoadetThorn).th_pl_Y_dir
                ' This mirrors the first case. The new dowel goes at the minimum edge distance
                ' before the end of the length, and the dowels before it step back by the maximum
                ' spacing. For example, start 0, length 1000, edge 50 and spacing 200 give 950,
                ' 750, 550 counting backwards.
                inistart = _UJ_length - _dist_edge_min + _UJ_StartX
                _newCalcObj.th_pl_X_dir = inistart

                _actResult.CalcList.Add(_newCalcObj)
                For i = _actResult.CalcList.Count - 2 To 0 Step -1
                    inipos = _actResult.CalcList(i + 1).th_pl_X_dir
                    _actResult.CalcList(i).th_pl_X_dir = inipos - _dist_int_max
                Next
                If checkList(_actResult, MostLoadetThorn) Then
                    _locResult = DirectCast(_actResult.Clone, Interfaces.ICalculationList)
                    Return True
                Else : Return False
                End If
            ' A negative index means no most loaded dowel was found, so nothing is inserted.
            Case Is < 0
                Return False
            Case Else
                _dl = _ThnextPlace - _ThPlaceBefore
                _newCalcObj = New CalculationObject
                _newCalcObj.th_name = _actResult.CalcList(MostLoadetThorn).th_name
                _newCalcObj.th_pl_Y_dir = _actResult.CalcList(MostLoadetThorn).th_pl_Y_dir
                ' The loaded dowel and the new one sit half the minimum spacing either side of the
                ' old position, so they end up exactly the minimum spacing apart. For example,
                ' position 500 and spacing 100 give 450 and 550.
                inistart = _ThPlace - _dist_int_min / 2
                inipos = _ThPlace + _dist_int_min / 2
                _newCalcObj.th_pl_X_dir = inipos
                _actResult.CalcList(MostLoadetThorn).th_pl_X_dir = inistart

                ' The new dowel is inserted at the loaded dowel's index, which shifts the loaded
                ' dowel one place later in the list.
                _actResult.CalcList.Insert(MostLoadetThorn, _newCalcObj)
                If checkList(_actResult, MostLoadetThorn) Then
                    _locResult = DirectCast(_actResult.Clone, Interfaces.ICalculationList)
                    Return True
                Else : Return False
                End If
        End Select
    End Function

End Class
