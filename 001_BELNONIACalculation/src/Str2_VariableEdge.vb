''' <summary>
''' Schnittgrössen, Verteilung der Dorne anfangs alle gleicher Abstand
''' in Mitte und der ersten und letzten Pos Übergang zu lineraren Verlauf*20mm/m (Spritzapfen)
''' </summary>
Public Class Str2_VariableEdge

    Inherits Str2_EvenDist

    ''' <summary>
    ''' Each call after the first narrows the spacing by 50 and rebuilds the list. Nothing ends the
    ''' search once spacing is below _dist_int_min or there are no sections.
    ''' </summary>
    Protected Overrides Function CalcList() As Interfaces.ICalculationList

        If _locResult Is Nothing Then

            Return makeCalcList()

        ElseIf _Numb_OfSections > 0 Then

            _dist_int -= 50

            ' Array mit Laststellen mit planmässigem Abstand füllen

            _Numb_OfSections = CInt(Fix((_l_int) / _dist_int))
            If _dist_int >= _dist_int_min Then
                Return makeCalcList()
            Else
                Return Nothing
            End If

        Else
            Return Nothing
        End If
    End Function
End Class
