' Takes thorn positions entered by hand, checks them against the joint geometry and builds the
' calculation list from those that fit. init picks the thorn with the highest number in its
' designation for the base initialisation. It then adds each thorn lying between the two edge
' limits, sorts the list, and reports spacings and edge distances outside their limits. Every
' violation is reported, but processing continues. CalcList hands back the list init built, and
' GetResult delegates to the base only when no current result is passed.
Imports BELNONIA.Interfaces
Imports BELNONIA.Interfaces.generalException
Imports BELNONIA.Project

Imports SellaVia.Measurement


Public Class str3_ThornManual

    Inherits StrategyBaseComp

#Region "Attributes"


    Private dc As CalcListComparer = New CalcListComparer(CalcListComparer.zuVergleichen.th_pl_X_dir)
    ''' <summary>
    ''' List built in init and returned by CalcList.
    ''' </summary>
    Private locResult As BELNONIA.Interfaces.ICalculationList
#End Region

#Region "Methods"

    ''' <summary>
    ''' die "Cheking" kann stattfinden, erst wenn alle Dornen Zugewiesen wird.
    ''' </summary>
    Public Sub init(ByVal ThornList As BELNONIA.Project.ThrustThornList, ByVal locpos As BELNONIAPosition)

        'Checking
        Try
            If ThornList Is Nothing Then
                Me.OnError(PropertyOutOfRange_NoThornInformationExists, My.Resources.BelnoniaCalculationRessources.ThrustThornListIsNothing, NameOf(init))
                Exit Sub
            ElseIf ThornList.Count < 1 Then
                'Die Thornliste ist zwar im Geometrie.Thornlist.count vorhanden aber ist leer
                Me.OnError(PropertyOutOfRange_EmptyThornList, My.Resources.BelnoniaCalculationRessources.ThrustThornListIsEmpty, NameOf(init))
                Exit Sub

            Else
                _ThornList = ThornList

            End If
            'Name des ersten Dorns, die als normale Dorn ist
            Dim nrThornString As Int32 = 0
            Dim nrThorn As Integer
            For i As Integer = 0 To _ThornList.Count - 1
                If nrThornString < CInt(_ThornList(i).Designation.Replace(" V", "").Replace("HSD BELNONIA", "")) Then
                    nrThornString = CInt(_ThornList(i).Designation.Replace(" V", "").Replace("HSD BELNONIA", ""))
                    nrThorn = i
                End If
            Next

            _th_name = _ThornList(nrThorn).Designation
            MyBase.init(locpos, _th_name)
            locResult = New CalculationList

            Dim LinearValueMM As Double
            For i = 0 To _ThornList.Count - 1
                LinearValueMM = _ThornList(i).PlaceXDirection(Linear.mm)

                ' A tolerance of 0.0001 mm accepts a thorn lying exactly on the left limit despite
                ' rounding; the right limit is compared exactly.
                If LinearValueMM > _UJ_StartX + _dist_edge - 0.0001 Then

                    If LinearValueMM <= _UJ_StartX + _UJ_length - _dist_edge Then

                        Dim NewPointValue As BELNONIA.Interfaces.ICalculationObject = New CalculationObject
                        NewPointValue.th_pl_X_dir = LinearValueMM

                        ' Y is half the joint height, shifted by the joint disalignment only when
                        ' that value is not negative.
                        If _UJ.JointDisalignmentY(Linear.mm) < 0 Then
                            NewPointValue.th_pl_Y_dir = _UJ_hight / 2
                        Else
                            NewPointValue.th_pl_Y_dir = _UJ_hight / 2 + _UJ.JointDisalignmentY(Linear.mm)
                        End If
                        NewPointValue.th_name = _ThornList(i).Designation
                        locResult.CalcList.Add(NewPointValue)
                    Else
                        ' Thorn numbers in messages are 1-based, and the limits are divided by 10,
                        ' turning mm into cm.
                        OnError(PropertyOutOfRange_ThrustThornOutOfBoundery, String.Format(My.Resources.BelnoniaCalculationRessources.Thorn0MustLieInTheRangeBefore10, i + 1, (_UJ_StartX + _UJ_length - _dist_edge) / 10), NameOf(init))
                    End If
                Else
                    OnError(PropertyOutOfRange_ThrustThornOutOfBoundery, String.Format(My.Resources.BelnoniaCalculationRessources.Thorn0MustLieInTheRangeAfter10, i + 1, (_UJ_StartX + _dist_edge) / 10), NameOf(init))
                End If

            Next
            'Sortieren, weil manne die nicht eingabe nach X=0 .....in dieser Ordnung
            locResult.CalcList.Sort()
            ' Neighbour gaps are checked on the sorted list, so the numbers in these messages
            ' refer to sorted order, not input order.
            For i As Integer = 0 To locResult.CalcList.Count - 2
                Dim Interval As Double
                Interval = locResult.CalcList(i + 1).th_pl_X_dir - locResult.CalcList(i).th_pl_X_dir
                If Interval > _dist_int_max Then

                    '114400	"Abstand zwischen[0] - [1] ist zu groß, Ist[2], ≤ [3] möglich!"
                    OnError(PropertyOutOfRange_thornInterval, String.Format(My.Resources.BelnoniaCalculationRessources.DistanceBetween0And1IsTooBigIs20CanOnlyBe30, i + 1, i + 2, Interval / 10, _dist_int_max / 10), NameOf(init))

                End If
                If Interval < _dist_int_min Then
                    '114300	"Abstand zwischen[0] - [1] ist zu klein, Ist[2], ≥ [3] muss sein!"

                    OnError(PropertyOutOfRange_thornInterval, String.Format(My.Resources.BelnoniaCalculationRessources.DistanceBetween0And1IsTooSmallIs20MustBe30, i + 1, i + 2, Interval / 10, _dist_int_min / 10), NameOf(init))
                End If

            Next


            ' Both edges stay 0 when no thorn fit, so an empty list raises no edge error.
            Dim left_Edge As Double
            Dim right_Edge As Double
            If locResult.CalcList.Count > 0 Then
                left_Edge = locResult.CalcList(0).th_pl_X_dir - _UJ_StartX
                right_Edge = _UJ_length - locResult.CalcList(locResult.CalcList.Count - 1).th_pl_X_dir + _UJ_StartX
            End If
            Dim maxEda As Double
            ' The allowed edge distance is the smaller of half the joint length and
            ' _distFact·0.5·height + _dist_edge_min. Example: length 1000, height 200, _distFact 1
            ' and _dist_edge_min 50 give 150.
            maxEda = Math.Min(_UJ_length / 2, _distFact * 0.5 * _UJ_hight + _dist_edge_min)

            If left_Edge > maxEda Then
                'Reine Randbedinggengeschichte,aber da die Dornliste mehr als 1 Dorn hat, trifft nich, also kann nicht andersweise berechnet werden.
                '116100	"Der Randabstand[0] ist zu groß. 
                '(er darf ≤ [1] sein)"
                OnError(PropertyOutOfRange_thornEdgeDistance, String.Format(My.Resources.BelnoniaCalculationRessources.TheEdgeDistance00IsTooBigCanOnlyBe10, left_Edge / 10, maxEda / 10), NameOf(init))


            End If
            If right_Edge > maxEda Then
                'Reine Randbedinggengeschichte,aber da die Dornliste mehr als 1 Dorn hat, trifft nich, also kann nicht andersweise berechnet werden.
                '116100	"Der Randabstand[0] ist zu groß. 
                '(er darf ≤ [1] sein)"
                OnError(PropertyOutOfRange_thornEdgeDistance, String.Format(My.Resources.BelnoniaCalculationRessources.TheEdgeDistance00IsTooBigCanOnlyBe10, right_Edge / 10, maxEda / 10), NameOf(init))


            End If


        Catch ex As Exception
            ' Any exception, including a failed designation parse, is reported instead of
            ' propagating.
            OnUnexpectedError(ex, NameOf(init))
        End Try


    End Sub

    Protected Overrides Function CalcList() As BELNONIA.Interfaces.ICalculationList
        Return locResult
    End Function

    'perform work
    Public Overrides Function GetResult(ByVal currentResult As BELNONIA.Interfaces.ICalculationList) As BELNONIA.Interfaces.ICalculationList
        ' A result comes only when currentResult is Nothing; an existing result makes this return
        ' Nothing.
        If currentResult Is Nothing Then
            Return MyBase.GetResult(currentResult)
        Else
            Return Nothing
        End If


    End Function


#End Region

End Class
