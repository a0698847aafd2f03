' Grows a layout by insertion. The first call evens the spacing when edge distances are fixed and
' builds the base layout. Each later call finds the first dowel whose V_existing / Vrd_trag
' exceeds 1 and inserts one dowel beside it in _locResult. Nothing is returned when the new
' spacing would fall below _dist_int_min or _Numb_OfSections is not positive. If no dowel is
' overloaded, _locResult comes back unchanged.
Option Explicit On
Option Strict On

Imports SellaVia.Measurement
Imports SellaVia.Math
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports BELNONIA.DetCalcValue

Public Class Str4_Optimize01
    Inherits Str4_Optimize

    Protected Overrides Function CalcList() As ICalculationList
        If _locResult Is Nothing Then
            If _locPos.Geometry.BounderyConditions.EdgeDistanceChecked Then
                ' Evens the spacing over whole sections, e.g. 1000 / 300 = 3.33 becomes 4 sections
                ' and _dist_int becomes 250.
                _Numb_OfSections = SellaVia.Math.MathPlus.RoundUp(Of Int32)(_l_int / _dist_int)
                _dist_int = _l_int / _Numb_OfSections
            End If
            Return makeCalcList()
        Else
            If _Numb_OfSections > 0 Then
                'Prüfung, ob V > Vrd
                For i As Int32 = 0 To _locResult.CalcList.Count - 1
                    If _locResult.CalcList(i).V_existing / _locResult.CalcList(i).Vrd_trag > 1.0 Then
                        Dim actTh As ICalculationObject = New CalculationObject
                        With actTh
                            .th_name = _locResult.CalcList(i).th_name
                            .th_pl_Y_dir = _locResult.CalcList(i).th_pl_Y_dir
                        End With
                        ' Case 0 is tested first, so a one-dowel list takes it and has no next
                        ' dowel; the new one then mirrors the first about the joint centre.
                        Select Case i
                            Case 0
                                ' Without fixed edge distances, a first dowel more than
                                ' _dist_edge_min from the joint start (JointDisalignmentX) is
                                ' pulled in to exactly that distance before inserting.
                                If (Not _locPos.Geometry.BounderyConditions.EdgeDistanceChecked And _
                                    (_locResult.CalcList(i).th_pl_X_dir - _UJ.JointDisalignmentX(Linear.mm)) > _dist_edge_min) Then
                                    _locResult.CalcList(i).th_pl_X_dir = _UJ.JointDisalignmentX(Linear.mm) + _dist_edge_min
                                End If
                                Dim interval As Double
                                ' With a next dowel, the new one goes halfway between, e.g. dowels
                                ' at 100 and 500 give 300.
                                If _locResult.CalcList.Count > 1 Then
                                    interval = (_locResult.CalcList(i + 1).th_pl_X_dir - _
                                        _locResult.CalcList(i).th_pl_X_dir) / 2.0
                                Else
                                    interval = 2.0 * _UJ.JointDisalignmentX(Linear.mm) + _UJ_length - _
                                        2.0 * _locResult.CalcList(i).th_pl_X_dir
                                End If
                                If interval < _dist_int_min Then
                                    Return Nothing
                                Else
                                    actTh.th_pl_X_dir = _locResult.CalcList(i).th_pl_X_dir + interval
                                    _locResult.CalcList.Insert(i + 1, actTh)
                                End If
                            Case _locResult.CalcList.Count - 1
                                ' Mirror of Case 0: a last dowel too far from the joint end is
                                ' pulled in to _dist_edge_min from it.
                                If (Not _locPos.Geometry.BounderyConditions.EdgeDistanceChecked And _
                                    (_UJ_length - _locResult.CalcList(i).th_pl_X_dir + _UJ.JointDisalignmentX(Linear.mm)) > _dist_edge_min) Then
                                    _locResult.CalcList(i).th_pl_X_dir = _UJ.JointDisalignmentX(Linear.mm) + _UJ_length - _dist_edge_min
                                End If
                                ' The new dowel sits halfway to the previous dowel and is inserted
                                ' before the last, which keeps the order along the joint.
                                Dim interval As Double = (_locResult.CalcList(i).th_pl_X_dir - _
                                    _locResult.CalcList(i - 1).th_pl_X_dir) / 2.0
                                If interval < _dist_int_min Then
                                    Return Nothing
                                Else
                                    actTh.th_pl_X_dir = _locResult.CalcList(i - 1).th_pl_X_dir + interval
                                    _locResult.CalcList.Insert(i, actTh)
                                End If
                            Case Else
                                ' A middle dowel's neighbour span is split in thirds, e.g.
                                ' neighbours at 0 and 900 move the dowel to 300 and add one at
                                ' 600.
                                Dim interval As Double = (_locResult.CalcList(i + 1).th_pl_X_dir - _
                                        _locResult.CalcList(i - 1).th_pl_X_dir) / 3.0
                                If interval < _dist_int_min Then
                                    Return Nothing
                                Else
                                    _locResult.CalcList(i).th_pl_X_dir = _locResult.CalcList(i - 1).th_pl_X_dir + interval
                                    actTh.th_pl_X_dir = _locResult.CalcList(i).th_pl_X_dir + interval
                                    _locResult.CalcList.Insert(i + 1, actTh)
                                End If
                        End Select
                        ' Only the first overloaded dowel gets a new neighbour per call.
                        Exit For
                    End If
                Next i
                Return _locResult
            Else
                Return Nothing
            End If
        End If
    End Function


End Class
