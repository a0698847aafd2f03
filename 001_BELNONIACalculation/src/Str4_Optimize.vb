' Base for optimising strategies that draw dowels toward the most loaded one. pullDowelTogether
' repeatedly checks the layout in _actResult and keeps the layout with the lowest peak utilisation
' seen. It then moves a neighbour of the most loaded dowel by 10 in each still-allowed direction.
' A direction is dropped once its move fails, and the loop ends when utilisation falls below 1 or
' both directions are dropped. ShiftToLeft and ShiftToRight share the base class's position fields
' and restore a clone of the layout whenever a move breaks a spacing, edge or checkList rule.
Option Explicit On
Option Strict On

Imports SellaVia.Measurement
Imports SellaVia.Math
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports BELNONIA.DetCalcValue

Public MustInherit Class Str4_Optimize
    Inherits StrategyBaseAuto

    Protected _PullTogetherStartetd As Boolean = False
    ''' <summary>State of the moving phase of the optimising variants (Str4_OptimizeSchei, …Schei1).</summary>
    Protected _MoveThorns As Boolean = False
    Protected LastMoveThornsTrue As Boolean = False
    ''' <summary>Set once Str4_OptimizeSchei2 has inserted its extra dowel; from then on it only moves dowels.</summary>
    Protected _MiddleReached As Boolean = False
    Protected _Method1End As Boolean = False

    Protected Overrides Function CalcList() As ICalculationList
        Return MyBase.CalcList()
    End Function

    ''' <summary>
    ''' Returns True with _locResult set once the highest utilisation is below 1. Otherwise it
    ''' returns False and leaves the best layout found in _locResult. Nothing moves when getSet
    ''' fails.
    ''' </summary>
    Public Function pullDowelTogether() As Boolean
        Dim shiftLeft As Boolean = True
        Dim shiftRight As Boolean = True
        If Not getSet() Then
            shiftLeft = False
            shiftRight = False
            Return False
        End If
        Dim _JointDisalignmentX As Double = _UJ.JointDisalignmentX(Linear.mm)
        Dim _UJlength As Double = _UJ.Length(Linear.mm)
        If Not _locPos.Geometry.BounderyConditions.EdgeDistanceChecked Then
        End If

        _ThPlace = _actResult.CalcList(MostLoadetThorn).th_pl_X_dir

        Do
            CheckLoad(_actResult)
            Dim actHightestLoadDegree As Double = findHighestLoadDegree(_actResult)
            If actHightestLoadDegree < 1.0# Then
                _locResult = CType(_actResult.Clone, ICalculationList)
                Return True
            Else
                ' Keeps the layout whose highest utilisation is no worse than the best so far; on
                ' a tie the later layout wins.
                If _highestLoadDegree >= actHightestLoadDegree Then
                    _bestResult = CType(_actResult.Clone, ICalculationList)
                    _highestLoadDegree = findHighestLoadDegree(_actResult)
                End If

                ' Case 0 is matched before Count − 1, so a one-dowel list takes Case 0 and stops.
                ' An end dowel can only draw in its single neighbour, and a negative index returns
                ' False.
                Select Case MostLoadetThorn
                    Case 0
                        If _actResult.CalcList.Count < MostLoadetThorn + 2 Then
                            Exit Do
                        End If
                        shiftRight = False
                        If shiftLeft Then
                            If Not ShiftToLeft(10) Then
                                shiftLeft = False

                            End If
                        End If
                    Case _actResult.CalcList.Count - 1
                        shiftLeft = False
                        If shiftRight Then
                            If Not ShiftToRight(10) Then
                                shiftRight = False
                            End If
                        End If
                    Case Is < 0
                        Return False
                    Case Else

                        If shiftLeft Then
                            If Not ShiftToLeft(10) Then shiftLeft = False
                        End If
                        If shiftRight Then
                            If Not ShiftToRight(10) Then shiftRight = False
                        End If
                End Select
            End If
            If Not shiftLeft And Not shiftRight Then
                Exit Do
            End If
        Loop
        ' If no best layout was recorded, _locResult is left as it was.
        If Not _bestResult Is Nothing Then
            _locResult = CType(_bestResult.Clone, ICalculationList)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Moves the right neighbour 10 toward the most loaded dowel. The layout before the move is put
    ''' back when False is returned.
    ''' </summary>
    Private Function ShiftToLeft(ByVal shift As Double) As Boolean

        _ThnextPlace = _actResult.CalcList(MostLoadetThorn + 1).th_pl_X_dir
        _ThPlace = _actResult.CalcList(MostLoadetThorn).th_pl_X_dir
        _dl = _ThnextPlace - _ThPlace
        ' Refuses when the gap to the right neighbour is already at most _dist_int_min.
        If _dl <= _dist_int_min Then Return False
        Dim oldResult As ICalculationList = CType(_actResult.Clone, ICalculationList)
        _ThnextPlace -= shift
        _actResult.CalcList(MostLoadetThorn + 1).th_pl_X_dir = _ThnextPlace
        ' When the neighbour is the last dowel, its distance to the joint end may not exceed
        ' _dist_edge_min + _dist_int_max/2. With a joint from 0 to 2000 and values 100 and 600 the
        ' limit is 400, so a move to 1590 (410 from the end) is undone.
        If MostLoadetThorn = _actResult.CalcList.Count - 2 Then
            If _UJ_StartX + _UJ_length - _ThnextPlace > _dist_edge_min + _dist_int_max / 2.0 Then
                _actResult = oldResult
                Return False
            End If
        End If
        If Not checkList(_actResult, MostLoadetThorn) Then
            _actResult = oldResult
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Mirror of ShiftToLeft: moves the left neighbour 10 toward the most loaded dowel. When that
    ''' neighbour is the first dowel, it may not sit beyond _UJ_StartX + _dist_edge_min +
    ''' _dist_int_max/2. It needs MostLoadetThorn of at least 1.
    ''' </summary>
    Private Function ShiftToRight(ByVal shift As Double) As Boolean
        _ThPlace = _actResult.CalcList(MostLoadetThorn).th_pl_X_dir
        _ThPlaceBefore = _actResult.CalcList(MostLoadetThorn - 1).th_pl_X_dir
        _dl = _ThPlace - _ThPlaceBefore
        If _dl <= _dist_int_min Then Return False
        Dim oldResult As ICalculationList = CType(_actResult.Clone, ICalculationList)
        _ThPlaceBefore += shift
        _actResult.CalcList(MostLoadetThorn - 1).th_pl_X_dir = _ThPlaceBefore
        If MostLoadetThorn = 1 Then
            If _ThPlaceBefore > _UJ_StartX + _dist_edge_min + _dist_int_max / 2.0 Then
                _actResult = oldResult
                Return False
            End If
        End If
        If Not checkList(_actResult, MostLoadetThorn) Then
            _actResult = oldResult
            Return False
        End If
        Return True
    End Function

End Class
