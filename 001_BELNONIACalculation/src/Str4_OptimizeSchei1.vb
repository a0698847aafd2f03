''' <summary>
''' Drives a thorn layout search in which each call moves thorns, pulls them together if moving
''' fails, and adds a thorn next to the most loaded one when both fail. The first call resets
''' _lowestLoadDegreeSolution and uses the base result. Later calls edit _locResult in place and run
''' CheckLoad on it. When neither step succeeds the call returns _bestResult and sets
''' _hasSetNewThorn, so the next call adds a thorn first; a rejected addition returns Nothing.
''' ShiftToLeft and ShiftToRight move neighbours of the most loaded thorn within the spacing limits
''' and confirm with checkList.
''' </summary>
Public Class Str4_OptimizeSchei1 : Inherits Str4_Optimize

    Protected Overrides Function CalcList() As Interfaces.ICalculationList
        If _locResult Is Nothing Then
            ' Any real load degree is lower than this start value.
            _lowestLoadDegreeSolution = 1000000
            Return MyBase.CalcList()
        Else

            If checkConstrUnitKind(_Comp1, _Comp2) Then
                If _locResult.CalcList.Count > 0 Then
                    If _hasSetNewThorn Then
                        ' Unlike moving, adding a thorn that checkList rejects ends the search.
                        If Not SetNewThorn() Then Return Nothing

                        _hasSetNewThorn = False
                        _MoveThorns = True
                        LastMoveThornsTrue = True
                    Else
                        _MoveThorns = True
                        LastMoveThornsTrue = True
                    End If

                    If Not MoveThorns() Then
                        ' Neither moving nor pulling together found anything, so the best layout
                        ' so far is returned and the next call adds a thorn.
                        If Not pullDowelTogether() Then
                            _hasSetNewThorn = True
                            Return _bestResult
                        End If
                    End If

                    CheckLoad(_locResult)
                End If

                Return _locResult
            Else
                Return Nothing
            End If
        End If
    End Function


    Private Function SetNewThorn() As Boolean

        ' THIS TO SHIFT EVERY THORN FROM MIDDLE TO ONE SIDE

        _ThPlace = _locResult.CalcList(MostLoadetThorn).th_pl_X_dir
        If MostLoadetThorn > 0 Then _ThPlaceBefore = _locResult.CalcList(MostLoadetThorn - 1).th_pl_X_dir
        If MostLoadetThorn < _locResult.CalcList.Count - 1 Then _ThnextPlace = _locResult.CalcList(MostLoadetThorn + 1).th_pl_X_dir


        Dim newThPlace As Double
        Dim oldThPlace As Double

        Select Case MostLoadetThorn
            Case 0
                _newCalcObj = New CalculationObject

                _newCalcObj.th_name = _locResult.CalcList(MostLoadetThorn).th_name
                _newCalcObj.th_pl_Y_dir = _locResult.CalcList(MostLoadetThorn).th_pl_Y_dir
                ' The new thorn goes at the left edge distance and the whole row is respaced at
                ' _dist_int_max from it; the changes stay in _locResult even when checkList
                ' rejects them.
                oldThPlace = _dist_edge_min
                _newCalcObj.th_pl_X_dir = oldThPlace
                _locResult.CalcList.Add(_newCalcObj)
                _locResult.CalcList.Sort()
                'here I have to shift all thorns except th_nr one by one to the right
                For i As Integer = 0 To _locResult.CalcList.Count - 2
                    Dim th_pl_X_dir As Double = _locResult.CalcList(i).th_pl_X_dir
                    _locResult.CalcList(i + 1).th_pl_X_dir = th_pl_X_dir + _dist_int_max

                Next
                If checkList(_locResult, MostLoadetThorn) = True Then
                    Return True
                Else
                    Return False
                End If

            Case _locResult.CalcList.Count - 1
                _newCalcObj = New CalculationObject

                _newCalcObj.th_name = _locResult.CalcList(MostLoadetThorn).th_name
                _newCalcObj.th_pl_Y_dir = _locResult.CalcList(MostLoadetThorn).th_pl_Y_dir
                ' Mirror case from the right edge: each earlier thorn is placed _dist_int_max
                ' before its successor.
                oldThPlace = _UJ_length - _dist_edge_min
                _newCalcObj.th_pl_X_dir = oldThPlace
                _locResult.CalcList.Add(_newCalcObj)
                _locResult.CalcList.Sort()
                'here I have to shift all Thorns except th_nr one by one to the left
                For i As Integer = _locResult.CalcList.Count - 2 To 0 Step -1
                    Dim th_pl_X_dir As Double = _locResult.CalcList(i + 1).th_pl_X_dir
                    _locResult.CalcList(i).th_pl_X_dir = th_pl_X_dir - _dist_int_max

                Next
                If checkList(_locResult, MostLoadetThorn) = True Then
                    Return True
                Else
                    Return False
                End If

            Case Is < 0
                Return False
            Case Else
                'he I have to split the thorn into two thorns
                _dl = _ThnextPlace - _ThPlaceBefore
                _newCalcObj = New CalculationObject

                _newCalcObj.th_name = _locResult.CalcList(MostLoadetThorn).th_name
                _newCalcObj.th_pl_Y_dir = _locResult.CalcList(MostLoadetThorn).th_pl_Y_dir

                ' The split pair is centred between the neighbours: with neighbours at 1000 and
                ' 1600 and a maximum of 400 it lands at 1100 and 1500; with a maximum of 800 the
                ' gap is smaller, so each thorn sits 10 inside its neighbour, at 1010 and 1590.
                _ThPlace = _ThPlaceBefore + _dl / 2
                If _dl > _dist_int_max Then
                    oldThPlace = _ThPlace - _dist_int_max / 2
                    newThPlace = _ThPlace + _dist_int_max / 2
                Else
                    oldThPlace = _ThPlace - _dl / 2 + 10
                    newThPlace = _ThPlace + _dl / 2 - 10
                End If

                _newCalcObj.th_pl_X_dir = newThPlace
                _locResult.CalcList(MostLoadetThorn).th_pl_X_dir = oldThPlace
                _locResult.CalcList.Add(_newCalcObj)
                _locResult.CalcList.Sort()


                ' Indexes MostLoadetThorn and MostLoadetThorn+1 keep the placed pair, while thorns
                ' on either side are respaced outward at _dist_int_max.
                For i As Integer = MostLoadetThorn - 1 To 0 Step -1
                    Dim th_pl_X_dir As Double = _locResult.CalcList(i + 1).th_pl_X_dir
                    _locResult.CalcList(i).th_pl_X_dir = th_pl_X_dir - _dist_int_max

                Next

                For i As Integer = MostLoadetThorn + 2 To _locResult.CalcList.Count - 1
                    Dim th_pl_X_dir As Double = _locResult.CalcList(i - 1).th_pl_X_dir
                    _locResult.CalcList(i).th_pl_X_dir = th_pl_X_dir + _dist_int_max

                Next


                If checkList(_locResult, MostLoadetThorn) Then
                    Return True
                Else
                    Return False
                End If
        End Select

    End Function

    ''' <summary>
    ''' Moves the thorn after the most loaded one left by shift. It fails if the gap is already at
    ''' or below _dist_int_min, or if the last thorn ends up more than _dist_edge_min +
    ''' _dist_int_max/2 from the joint end. The new position stays written even on failure, and a
    ''' thorn must follow MostLoadetThorn.
    ''' </summary>
    Private Function ShiftToLeft(ByVal shift As Double) As Boolean
        _ThnextPlace = _locResult.CalcList(MostLoadetThorn + 1).th_pl_X_dir
        _ThPlace = _locResult.CalcList(MostLoadetThorn).th_pl_X_dir
        _dl = _ThnextPlace - _ThPlace
        If _dl <= _dist_int_min Then Return False
        _ThnextPlace -= shift
        _locResult.CalcList(MostLoadetThorn + 1).th_pl_X_dir = _ThnextPlace

        If MostLoadetThorn = _locResult.CalcList.Count - 2 AndAlso (_UJ_length - _ThnextPlace) > (_dist_edge_min + _dist_int_max / 2) Then Return False
        If checkList(_locResult, MostLoadetThorn) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Moves each thorn left of the most loaded one right by shift, walking toward the start. It
    ''' stops with False when a gap is at or below _dist_int_min or the first thorn would pass
    ''' _dist_edge_min + _dist_int_max/2, and moves already made remain.
    ''' </summary>
    Private Function ShiftToRight(ByVal shift As Double) As Boolean
        For i As Integer = MostLoadetThorn To 1 Step -1
            _ThPlace = _locResult.CalcList(i).th_pl_X_dir
            _ThPlaceBefore = _locResult.CalcList(i - 1).th_pl_X_dir
            _dl = _ThPlace - _ThPlaceBefore
            If _dl <= _dist_int_min Then Return False
            _ThPlaceBefore += shift
            If i = 1 AndAlso _ThPlaceBefore > (_dist_edge_min + _dist_int_max / 2) Then Return False
            _locResult.CalcList(i - 1).th_pl_X_dir = _ThPlaceBefore
        Next

        If checkList(_locResult, MostLoadetThorn) Then
            Return True
        Else
            Return False
        End If

    End Function
End Class
