''' <summary>
''' Schnittgrössen, Verteilung der Dorne anfangs alle gleicher Abstand
''' in Mitte und der ersten und letzten Pos Übergang zu linearen Verlauf*20mm/m (Spritzapfen)
''' </summary>
Public Class Str2_OptimizeSchei

    Inherits Str2_EvenDist


    Protected Overrides Function CalcList() As Interfaces.ICalculationList

        If _locResult Is Nothing Then

            ' Without a previous result, the base class builds the first list.
            Return MyBase.CalcList

        ElseIf checkConstrUnitKind(_Comp1, _Comp2) Then

            If _locResult.CalcList.Count > 0 Then
                ' A spacing cut on the previous call is confirmed by setting both flags before
                ' MoveThorns runs again.
                If _hasSetNewThorn Then
                    MoveDone = True
                    No_Error = True
                    _hasSetNewThorn = False
                End If

                If MoveThorns() = False AndAlso No_Error = False Then
                    _hasSetNewThorn = True

                    _dist_int -= 50.0

                    ' For example, _l_int 2000 at spacing 450 gives Fix(4.44) = 4 sections.
                    _Numb_OfSections = CInt(Fix((_l_int) / _dist_int))

                    If _dist_int >= _dist_int_min Then
                        Return makeCalcList()
                    Else
                        ' Below _dist_int_min the search gives up and returns Nothing.
                        Return Nothing
                    End If
                Else
                    ' Otherwise the current result is kept and its loads are checked.
                    CheckLoad(_locResult)
                End If

            End If
            Return _locResult

        End If
        Return Nothing

    End Function
End Class
