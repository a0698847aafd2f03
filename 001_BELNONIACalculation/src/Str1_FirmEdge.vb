' Generates evenly spaced thorn positions along a joint from the base values _l_int, _dist_edge
' and the spacing limits. CalcList builds the first list through makeCalcList. On later calls,
' when the boundary conditions do not fix the thorn count, it adds one section and rebuilds; with
' a fixed count it returns Nothing. makeCalcList places a single middle thorn for short intervals,
' u thorns for a fixed count, or _Numb_OfSections + 2 thorns otherwise. It reports spacings
' outside _dist_int_min.._dist_int_max and returns Nothing.
Imports BELNONIA.Interfaces
Imports BELNONIA.Interfaces.generalException
Imports SellaVia.Measurement

Public Class Str1_FirmEdge
    Inherits StrategyBaseAuto

    ''' <summary>
    ''' Spacing between neighbouring thorns, as last chosen by makeCalcList.
    ''' </summary>
    Private loc_dist_int As Double


    Protected Overrides Function CalcList() As BELNONIA.Interfaces.ICalculationList
        ' No earlier result exists, so this is the first attempt.
        If _locResult Is Nothing Then
            Return makeCalcList()

        Else
            If _Numb_OfSections > 0 Then

                If _locPos.Geometry.BounderyConditions.NumberOfThornsChecked Then
                    Return Nothing
                Else
                    ' Each retry adds one section, so the rebuilt list has one more thorn and a
                    ' smaller spacing.
                    _Numb_OfSections += 1
                    Return makeCalcList()
                End If

            Else
                'Der Komponente ist nicht ganzes Vielfache der erwünschte Intervalllänge, kein Berechnung
                Return Nothing
            End If
        End If

    End Function

    Private Function makeCalcList() As BELNONIA.Interfaces.ICalculationList
        Dim RetList As BELNONIA.Interfaces.ICalculationList = New CalculationList

        ' The interval is too short for two thorns, so only a single thorn at its middle is
        ' possible.
        If _l_int <= _dist_int_min Then
            If _locPos.Geometry.BounderyConditions.NumberOfThornsChecked AndAlso _locPos.Geometry.BounderyConditions.NumberOfThorns <> 1 Then

                Dim errString As String = String.Format(My.Resources.BelnoniaCalculationRessources.Only1ThornUseable, _th_name)
                '116200	"Es dürfen bei Punkt[0] nur 1 Dorn eingesetzt werden. 
                _StratEx = New CalcException(generalException.PropertyOutOfRange_ThornNumberError, errString)
                _stratExList.Add(_StratEx)

                Return Nothing
            Else
                'korrekte Thornnumber


                loc_dist_int = _l_int / 2

                Dim NewPointValue As BELNONIA.Interfaces.ICalculationObject = New CalculationObject
                ' Middle of the interval: start, plus edge distance, plus half of _l_int.
                NewPointValue.th_pl_X_dir = _UJ_StartX + _dist_edge + loc_dist_int
                NewPointValue.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2

                NewPointValue.th_name = _th_name
                RetList.CalcList.Add(NewPointValue)
                Return RetList
            End If
        Else

            If _locPos.Geometry.BounderyConditions.NumberOfThornsChecked Then
                Dim u As Int32
                u = _locPos.Geometry.BounderyConditions.NumberOfThorns

                If u > 1 Then
                    ' u thorns span the whole interval in u − 1 gaps. Example: _l_int 600 and u 4
                    ' give spacing 200, at offsets 0, 200, 400 and 600 after the edge.
                    loc_dist_int = _l_int / (u - 1)
                Else
                    If u > 0 Then
                        loc_dist_int = _l_int / 2
                        ' A single thorn's distance from the start, edge included, must stay
                        ' within _dist_int_max.
                        If loc_dist_int + _dist_edge <= _dist_int_max Then
                            'OK

                            Dim NewPointValue As BELNONIA.Interfaces.ICalculationObject = New CalculationObject
                            NewPointValue.th_pl_X_dir = _UJ_StartX + _dist_edge + loc_dist_int
                            NewPointValue.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2

                            NewPointValue.th_name = _th_name
                            RetList.CalcList.Add(NewPointValue)
                            Return RetList

                        Else

                            'Nicht ok, to big
                            Dim MessThorn As Integer
                            Dim MinThorns As Integer
                            ' The message gives the allowed thorn range: at most trunc(l/min)+1
                            ' and at least trunc(l/max)+2. Example: l 1000, min 150 and max 300
                            ' give 5 to 7.
                            MessThorn = Math.Truncate(_l_int / _dist_int_min) + 1
                            MinThorns = Math.Truncate(_l_int / _dist_int_max) + 2
                            OnError(PropertyOutOfRange_thornEdgeDistance, String.Format(My.Resources.BelnoniaCalculationRessources.TheNumberOfThornSpecifiedByYouCanBeBetween1And2, _th_name, MinThorns, MessThorn), NameOf(makeCalcList))

                            Return Nothing


                        End If
                    Else
                        'geht Gar nicht

                        OnError(PropertyOutOfRange_ThornNumberError, My.Resources.BelnoniaCalculationRessources.ItMustBePresentAtLeast1Thorn, NameOf(makeCalcList))

                        Return Nothing
                    End If
                End If

                ' The spacing must lie within the limits; otherwise an error is reported and the
                ' code falls through to the final Return Nothing.
                If loc_dist_int >= _dist_int_min And loc_dist_int <= _dist_int_max Then
                    For i = 0 To u - 1

                        Dim NewPointValue As BELNONIA.Interfaces.ICalculationObject = New CalculationObject

                        NewPointValue.th_pl_X_dir = _UJ_StartX + _dist_edge + i * loc_dist_int
                        NewPointValue.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2

                        NewPointValue.th_name = _th_name

                        RetList.CalcList.Add(NewPointValue)

                    Next
                    Return RetList
                Else
                    Dim MessThorn As Integer
                    Dim MinThorns As Integer
                    MessThorn = Math.Truncate(_l_int / _dist_int_min) + 1
                    MinThorns = Math.Truncate(_l_int / _dist_int_max) + 2
                    OnError(PropertyOutOfRange_ThornNumberError, String.Format(My.Resources.BelnoniaCalculationRessources.TheNumberOfThornSpecifiedByYouCanBeBetween1And2, _th_name, MinThorns, MessThorn), NameOf(makeCalcList))

                End If

            Else

                If _Numb_OfSections >= 0 Then

                    ' n sections give n + 1 gaps and n + 2 thorns. Example: n 2 and _l_int 900
                    ' give spacing 300 and four thorns.
                    loc_dist_int = _l_int / (_Numb_OfSections + 1)
                Else 'Muss Feld too small
                    OnError(PropertyOutOfRange_ThornNumberError, My.Resources.BelnoniaCalculationRessources.ComponentIsTooSmall, NameOf(makeCalcList))
                    Return Nothing
                End If

                If loc_dist_int >= _dist_int_min And loc_dist_int <= _dist_int_max Then


                    For i = 0 To _Numb_OfSections + 1

                        Dim NewPointValue As BELNONIA.Interfaces.ICalculationObject = New CalculationObject

                        NewPointValue.th_pl_X_dir = _UJ_StartX + _dist_edge + i * loc_dist_int
                        NewPointValue.th_pl_Y_dir = _UJ_StartY + _UJ_hight / 2

                        NewPointValue.th_name = _th_name

                        RetList.CalcList.Add(NewPointValue)
                    Next

                    Return RetList
                Else
                    Dim MessThorn As Integer
                    Dim MinThorns As Integer
                    MessThorn = Math.Truncate(_l_int / _dist_int_min) + 1
                    MinThorns = Math.Truncate(_l_int / _dist_int_max) + 2
                    OnError(PropertyOutOfRange_ThornNumberError, String.Format(My.Resources.BelnoniaCalculationRessources.TheNumberOfThornSpecifiedByYouCanBeBetween1And2, _th_name, MinThorns, MessThorn), NameOf(makeCalcList))
                End If
            End If
        End If

        ' Reached only after a spacing error has been reported.
        Return Nothing

    End Function



End Class
