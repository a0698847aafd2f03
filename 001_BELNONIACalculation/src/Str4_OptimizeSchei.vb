''' <summary>
''' Continues a thorn layout search one stage per call: the first call uses the base result, and
''' each later call moves thorns, pulls them together, or restarts with a spacing 50 smaller. The
''' stage lives in _hasSetNewThorn, LastMoveThornsTrue and _PullTogetherStartetd, which persist
''' between calls. The search returns Nothing once the spacing falls below _dist_int_min or
''' checkConstrUnitKind rejects the components. SetNewThorn adds a thorn next to the most loaded
''' one, which it finds via getSet and MostLoadetThorn. It keeps a clone of the result only when
''' checkList accepts it.
''' </summary>
Public Class Str4_OptimizeSchei : Inherits Str4_Optimize

    Protected Overrides Function CalcList() As Interfaces.ICalculationList
        If _locResult Is Nothing Then
            Return MyBase.CalcList()
        Else
            If checkConstrUnitKind(_Comp1, _Comp2) Then
                If _locResult.CalcList.Count > 0 Then
                    ' A restart has just happened, so the cycle re-enters the moving stage with
                    ' pull-together reset.
                    If _hasSetNewThorn Then
                        _hasSetNewThorn = False
                        _MoveThorns = True
                        LastMoveThornsTrue = True
                        _PullTogetherStartetd = False
                    End If

                    ' While this flag stays True each call only moves thorns.
                    If LastMoveThornsTrue Then
                        Call MoveThorns()
                        Return _locResult
                    Else

                        ' Pull-together runs once per cycle, and the following call restarts.
                        If _PullTogetherStartetd = False Then
                            _PullTogetherStartetd = True
                            Call pullDowelTogether()
                            Return _locResult
                        End If

                        _hasSetNewThorn = True
                        ' Restart with a spacing 50 smaller; Fix truncates, e.g. 1400/350 and
                        ' 1400/330 both give 4 sections.
                        _dist_int -= 50
                        _Numb_OfSections = CInt(Fix(_l_int / _dist_int))
                        If _dist_int >= _dist_int_min Then
                            Return makeCalcList()

                        Else
                            Return Nothing
                        End If

                    End If
                Else
                    Return Me._locResult
                End If
            Else
                Return Nothing
            End If
        End If

    End Function

    Private Function SetNewThorn() As Boolean
        If Not getSet() Then Return False
        ' Records the most loaded thorn and its neighbours; a neighbour value keeps its old
        ' content when the thorn is first or last.
        _ThPlace = _actResult.CalcList(MostLoadetThorn).th_pl_X_dir
        If MostLoadetThorn > 0 Then _ThPlaceBefore = _actResult.CalcList(MostLoadetThorn - 1).th_pl_X_dir
        If MostLoadetThorn < _actResult.CalcList.Count - 1 Then _ThnextPlace = _actResult.CalcList(MostLoadetThorn + 1).th_pl_X_dir

        Dim newThPlace As Double
        Dim oldThPlace As Double


        Select Case MostLoadetThorn
            Case 0
                _newCalcObj = New CalculationObject

                _newCalcObj.th_name = _actResult.CalcList(MostLoadetThorn).th_name
                _newCalcObj.th_pl_Y_dir = _actResult.CalcList(MostLoadetThorn).th_pl_Y_dir
                ' The new first thorn sits at the edge distance, shifted by _UJ_DX only when that
                ' is positive; after sorting, each following thorn is set _dist_int_max after its
                ' predecessor.
                _newCalcObj.th_pl_X_dir = Math.Max(_dist_edge_min + _UJ_DX, _dist_edge_min)
                _actResult.CalcList.Add(_newCalcObj)
                _actResult.CalcList.Sort()
                'here I have to shift all thorns except th_nr one by one to the right
                For i As Integer = 0 To _actResult.CalcList.Count - 2
                    Dim th_pl_X_dir As Double = _actResult.CalcList(i).th_pl_X_dir
                    _actResult.CalcList(i + 1).th_pl_X_dir = th_pl_X_dir + _dist_int_max

                Next
                If checkList(_actResult, MostLoadetThorn) Then
                    _locResult = CType(_actResult, ICloneable).Clone()
                    Return True
                Else
                    Return False
                End If

            Case _actResult.CalcList.Count - 1
                _newCalcObj = New CalculationObject

                _newCalcObj.th_name = _actResult.CalcList(MostLoadetThorn).th_name
                _newCalcObj.th_pl_Y_dir = _actResult.CalcList(MostLoadetThorn).th_pl_Y_dir
                ' Mirror case: the new thorn sits at the right edge distance and each earlier
                ' thorn is set _dist_int_max before its successor.
                oldThPlace = Math.Max(_UJ_length - _dist_edge_min + _UJ_DX, _UJ_length - _dist_edge_min)
                _newCalcObj.th_pl_X_dir = oldThPlace
                _actResult.CalcList.Add(_newCalcObj)
                _actResult.CalcList.Sort()
                'here I have to shift all Thorns except th_nr one by one to the left
                For i As Integer = _actResult.CalcList.Count - 2 To 0 Step -1
                    Dim th_pl_X_dir As Double = _actResult.CalcList(i + 1).th_pl_X_dir
                    _actResult.CalcList(i).th_pl_X_dir = th_pl_X_dir - _dist_int_max

                Next
                If checkList(_actResult, MostLoadetThorn) Then
                    _locResult = CType(_actResult, ICloneable).Clone()
                    Return True
                Else
                    Return False
                End If

            ' A negative index means no most loaded thorn exists.
            Case Is < 0
                Return False
            Case Else
                _dl = _ThnextPlace - _ThPlaceBefore
                _newCalcObj = New CalculationObject

                _newCalcObj.th_name = _actResult.CalcList(MostLoadetThorn).th_name
                _newCalcObj.th_pl_Y_dir = _actResult.CalcList(MostLoadetThorn).th_pl_Y_dir
                ' An inner thorn is split into two _dist_int_min apart, centred on its old place,
                ' e.g. 1200 with a minimum of 150 gives 1125 and 1275.
                oldThPlace = _ThPlace - _dist_int_min / 2
                newThPlace = _ThPlace + _dist_int_min / 2
                _newCalcObj.th_pl_X_dir = newThPlace
                _actResult.CalcList(MostLoadetThorn).th_pl_X_dir = oldThPlace
                _actResult.CalcList.Add(_newCalcObj)
                _actResult.CalcList.Sort()

                If checkList(_actResult, MostLoadetThorn) Then
                    _locResult = CType(_actResult, ICloneable).Clone()
                    Return True
                Else
                    Return False
                End If
        End Select
    End Function

End Class
