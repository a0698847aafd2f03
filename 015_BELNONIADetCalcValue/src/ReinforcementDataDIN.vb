Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports BELNONIA.Interfaces.IExceptionX
Imports SellaVia.Measurement
Imports BELNONIA.DetCalcValue.MathPlus
Imports System.Math

''' <summary>
''' Berechnung der erforderlichen Längsbewehrung nach DIN
''' </summary>
Public Class ReinforcementDataDIN
    Inherits ReinforcementDataBase
    ''' <summary>Die erforderliche Längsbewehrung je Meter(X-Richtung)</summary>
    Dim _erfRho As Double
    ''' <summary>Die erforderliche Längsbewehrung je Meter(X-Richtung)</summary>
    Dim _erfRhoX As Double
    ''' <summary>Die erforderliche Querbewehrung je Meter(Y-Richtung)</summary>
    Dim _erfRhoY As Double
    ''' <summary>Der Umfang</summary>
    Dim _U_crit As Double
    Private _l_outCone_l As Double
    Private _l_outCone_r As Double
    Private _d_outCone As Double
    Private _IndexGoodSolList As New List(Of Integer)
    Private _IndexMax_Vrd_c As Integer
    Private _det_vrd_c As IDet_Vrd_c
    Sub New(CountryID As String, comp As Component)
        MyBase.New(CountryID, comp)
    End Sub
    Protected Overrides Function detResults(c_1 As Double, CountryID As String, comp As Component, CompIndex As Integer) As Boolean
        detResults = False
        If Not detLists(CompIndex) Then
            onExpectedError(999999, My.Resources.BELNONIADetCalcValueResx.CouldnTDetemineReinforcementLists)
            Return False
        End If
        If Not CheckLists() Then Return False
        Return True
    End Function
    ''' <summary>Festlegung der Bewehrungsdurchmesser für die Tabellenverfahren und Voutenplatten</summary>
    ''' <remarks>Bei Deckenträger wird die Längsbewehrung vernachlässigt</remarks>
    Protected Overrides Function det_reinf_dsList() As Boolean
        MyBase.det_reinf_dsList()
        ' Names with and without the "HSD " prefix share one case. An unknown name returns False.
        Select Case _th_name.Replace("HSD ", "")
            Case "BELNONIA 122", "BELNONIA 122 V"
                _reinf_dsList.Add(8) : _reinf_dsList.Add(10) : _reinf_dsList.Add(12) : _reinf_dsList.Add(14) : _reinf_dsList.Add(16)
                ' Diameters 20 and 25 are only offered above component heights of 300 and 400, so
                ' the list stays ascending.
                If _comp_h > 300 Then _reinf_dsList.Add(20)
                If _comp_h > 400 Then _reinf_dsList.Add(25)
            Case "BELNONIA 124", "BELNONIA 124 V", "BELNONIA 126", "BELNONIA 126 V"
                _reinf_dsList.Add(10) : _reinf_dsList.Add(12) : _reinf_dsList.Add(14) : _reinf_dsList.Add(16)
                If _comp_h > 300 Then _reinf_dsList.Add(20)
                If _comp_h > 400 Then _reinf_dsList.Add(25)
            Case "BELNONIA 128", "BELNONIA 128 V", "BELNONIA 130", "BELNONIA 130 V", "BELNONIA 132", "BELNONIA 132 V"
                _reinf_dsList.Add(12) : _reinf_dsList.Add(14) : _reinf_dsList.Add(16)
                If _comp_h > 300 Then _reinf_dsList.Add(20)
                If _comp_h > 400 Then _reinf_dsList.Add(25)
            Case "BELNONIA 134", "BELNONIA 134 V", "BELNONIA 136", "BELNONIA 136 V", "BELNONIA 138", "BELNONIA 138 V"
                _reinf_dsList.Add(14) : _reinf_dsList.Add(16)
                If _comp_h > 300 Then _reinf_dsList.Add(20)
                If _comp_h > 400 Then _reinf_dsList.Add(25)
            Case "BELNONIA 140", "BELNONIA 140 V"
                _reinf_dsList.Add(16)
                If _comp_h > 300 Then _reinf_dsList.Add(20)
                If _comp_h > 400 Then _reinf_dsList.Add(25)
            Case Else
                Return False
        End Select
        Return True
    End Function
    ''' <summary>Berechnung der erforderlichen und der strukturbedingten Bewehrung für die Bügel und der Durchstanzbewehrung</summary>
    ''' <param name="ds">Durchmesser einzelner Stabe der Durchstanzbewehrung</param>
    ''' <remarks>Der erforderliche Anteil der Durchstanzbewehrung wurde zum Durchstanznachweis hier geprüft</remarks>
    Private Sub detErfStirrupBarCount(ds As Double, _d_b As Double)
        _comp_d_m = _comp_h - _comp_cnom_d - ds
        ' Rounds up to a multiple of 5. For example, _th_b_Platte = 100 and ds = 12 give (50 +
        ' 11.5 + 6) / 5 = 13.5, so _e1 = 70.
        _e1 = RoundUp((_th_b_Platte / 2 + 11.5 + ds / 2) / 5, 0) * 5
        If _comp_h > 300 Then _e1 += 20
        'Berechnung erforderliche Längsbewehrung
        det_U_crit()
        detKappa()
        det_erfRho()
        ' Outer distribution width, capped at _comp_id.
        _d_outCone = _comp_cnom_f + 1.5 * _comp_d_m
        If _d_outCone > _comp_id Then _d_outCone = _comp_id

        ' Uses the cone lengths that det_U_crit may have cut back to the inner wall widths. It
        ' must therefore follow det_U_crit.
        det_n_stirrup(_l_outCone_l, _l_outCone_r, ds)
        det_n_bar(_d_outCone, ds)

        ' Bei minimaler Längsbewehrung wird die Bewehrung so eingestellt, dass alle Bügelschenkel damit be
        ' wehrt werden können. Dabei wird der Abzählwert passend zur Anzahl der Durchstanzbügel eingestellt
        ' (3 Bügelpaare sind für eine Bewehrungsreihe ausreichend)
        If _n_bar < CInt(RoundUp(_n_stirrup / 1.5, 0)) Then
            _n_bar = CInt(RoundUp(_n_stirrup / 1.5, 0))
        End If
    End Sub
    Private Function detLists(CompIndex As Integer) As Boolean
        Dim Vrd_c_max As Double
        Dim Vrd_c As Double
        Dim l_eff As Double

        Dim reinfFact As ReinfFactBase = _ReinfFactorySwitch.GetActFactory
        _IndexGoodSolList.Clear()
        _reinfFact = reinfFact
        'Abzählwert immer auf 0 setzen, sonst übereinander stapeln fehlerhaft!
        _n_bar = 0 : _n_stirrup = 0
        _Vrd_c_List.Clear()
        _barList.Clear()
        _stirrupList.Clear()
        _Vrd_c_List = New List(Of Double)

        'Schleife über alle möglichen Bügeldurchmesser
        For i_dsList = 0 To _reinf_dsList.Count - 1
            Dim ds As Double = _reinf_dsList(i_dsList)
            ' A diameter of exactly 20 falls into the first branch, giving 60. Above 28, l_eff
            ' keeps the value from the previous diameter.
            If ds <= 20 Then
                l_eff = 3 * ds
            ElseIf ds >= 20 And ds <= 28 Then
                l_eff = 4.5 * ds
            End If
            'Berechnung der Anzahl Längs- und Querbewehrungsstäbe, um den geforderten Flächenanteil nachweisen zu können
            Select Case _comp.ConstrUnitKind
                Case 0
                    detErfStirrupBarCount(ds, l_eff)
                Case Else
                    _n_bar = 1 : _n_stirrup = 2
            End Select
            ' Lever arm. For example, c1 = 100, plate height 200, l_eff = 36 and cover 30 give z =
            ' 134.
            Dim z As Double = _c1 + _th_h_platte / 2 - l_eff - _comp_cnom_d 'Momentanhebelarm (rechnerisch)
            Do
                reinfFact.init(CompIndex, ds, _CalcObj, _comp, _n_bar, _n_stirrup)
                ' A diameter the factory cannot build skips the rest of this iteration. It adds
                ' nothing to _Vrd_c_List and does not take part in the maximum.
                If Not reinfFact.status.IsOK Then Continue For

                _barList = reinfFact.getBarlist
                _stirrupList = reinfFact.getStiorrupList
                _infl_depth = reinfFact.infl_depht

                ' Each pass rebuilds the resistance from the lists the factory has just produced.
                ' The bar and stirrup counts must be current before init is called.
                _det_vrd_c = New Det_Vrd_c(_stirrupList, _barList, _thorn, _Con_data, z / 0.6494075, z, _c1)
                Vrd_c = _det_vrd_c.det_vrd_c
                ' A diameter passes only when _V_ex is strictly below Vrd_c. Its position in
                ' the list-of-lists is then kept as a candidate.
                If _V_ex < Vrd_c Then
                    _IndexGoodSolList.Add(_stirrupListList.Count)
                    _barListList.Add(_barList)
                    _stirrupListList.Add(_stirrupList)
                    For iE1 = 0 To reinfFact.status.ErrorList.Count - 1
                        _ReinfDataErrorList.Add(reinfFact.status.ErrorList(iE1))
                    Next
                    Exit Do
                ElseIf _n_stirrup >= 8 Then
                    _barListList.Add(_barList)
                    _stirrupListList.Add(_stirrupList)
                    For iE1 = 0 To reinfFact.status.ErrorList.Count - 1
                        _ReinfDataErrorList.Add(reinfFact.status.ErrorList(iE1))
                    Next
                    _ErrStr = String.Format(My.Resources.BELNONIADetCalcValueResx.Diameter0VrdCIs1000ShouldBe2000, _reinf_dsList(i_dsList), Vrd_c, _V_ex)
                    _ReinfDataErrorList.Add(New CalcException(999999, _ErrStr))
                    Exit Do
                Else
                    _n_stirrup += 2
                End If
                ' After every step the bars follow the stirrups, but never drop below the
                ' required count. For example, 4 stirrups give at least RoundUp(2.67) = 3 bars.
                If _n_bar < RoundUp(_n_stirrup / 1.5, 0) Then _n_bar = RoundUp(_n_stirrup / 1.5, 0)
            Loop

            ' Remembers the diameter with the highest Vrd_c. CheckLists falls back to it when no
            ' diameter passes.
            If i_dsList = 0 Then
                Vrd_c_max = Vrd_c
                _IndexMax_Vrd_c = _stirrupListList.Count - 1
            Else
                If Vrd_c_max < Vrd_c Then
                    Vrd_c_max = Vrd_c
                    _IndexMax_Vrd_c = _stirrupListList.Count - 1
                End If
            End If
            _Vrd_c_List.Add(Vrd_c)
        Next
        ' Returns False only when no diameter produced any lists at all.
        If _stirrupListList.Count < 1 Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Function CheckLists() As Boolean
        'Prüfung ob das Lösungspaar mit dem geringsten erforderliche Bewehrungsanteil nachgewiesen werden kann
        'alle stehen in _indexGoodList
        Dim _Reinfpercent As New List(Of Double)
        Dim min_percent As Double
        Dim min_opti_vrd_c As Integer
        ' Even when nothing passes this still returns True. The failure is reported only through
        ' _ReinfDataErrorList.
        If _IndexGoodSolList.Count > 0 Then
            Dim x0 As Integer = 0
            For i_stirrupList = 0 To _stirrupListList.Count - 1
                For i = 0 To _IndexGoodSolList.Count - 1
                    If i_stirrupList = _IndexGoodSolList(i) Then
                        Dim ReinfPercent As Double = 0
                        Dim stirrupList = _stirrupListList(i_stirrupList)
                        'Kontrolle welche Lösung bezogen auf die erforderliche Bewehrungsfläche am geringsten ist.
                        Dim A_sw As Double = 0
                        For i_stirrup = 0 To stirrupList.Count - 1
                            Dim A_sw_i = stirrupList(i_stirrup).Diameter(Linear.mm) ^ 2 * PI / 4
                            A_sw = A_sw + A_sw_i
                        Next
                        _Reinfpercent.Add(A_sw)
                        If x0 = 0 Then
                            min_percent = A_sw
                            min_opti_vrd_c = _IndexGoodSolList(i)
                        Else
                            ' The strict comparison keeps the earlier, smaller diameter on a tie.
                            ' For example, 4 × 10 mm give 314.2 mm², so 2 × 14 mm at 307.9 mm²
                            ' would win.
                            If min_percent > A_sw Then
                                min_percent = A_sw
                                min_opti_vrd_c = _IndexGoodSolList(i)
                            End If
                        End If
                        x0 += 1
                    End If
                Next
            Next
            _barList = _barListList(min_opti_vrd_c)
            _stirrupList = _stirrupListList(min_opti_vrd_c)
            Return True
        Else
            _barList = _barListList(_IndexMax_Vrd_c)
            _stirrupList = _stirrupListList(_IndexMax_Vrd_c)
            _ReinfDataErrorList.Add(New CalcException(999999, My.Resources.BELNONIADetCalcValueResx.CouldnTFindBearableSolutionReinforcementData))
            Return True
        End If
    End Function
    Private Sub det_U_crit()
        'linke seite
        _l_outCone_l = _e1 + 1.5 * _comp_d_m
        _l_outCone_r = _l_outCone_l
        If _comp_iw_l > 0 And _comp_iw_r > 0 Then
            'mit Innenstütze
            If _comp_iw_l < _l_outCone_l And _comp_iw_r < _l_outCone_r Then
                _U_crit = _comp_iw_l + _comp_iw_r
                _l_outCone_l = _comp_iw_l
                _l_outCone_r = _comp_iw_r
                Exit Sub
            ElseIf _comp_iw_l < _l_outCone_l Then
                ' One side is limited by its wall, the other keeps the free cone.
                _U_crit = _e1 + _comp_cnom_f + PI * 3 / 2 * _comp_d_m / 2 + _comp_iw_l
                _l_outCone_l = _comp_iw_l
                Exit Sub
            ElseIf _comp_iw_r < _l_outCone_r Then
                _U_crit = _e1 + _comp_cnom_f + PI * 3 / 2 * _comp_d_m / 2 + _comp_iw_r
                _l_outCone_r = _comp_iw_r
                Exit Sub
            Else
                ' Free perimeter. For example, e1 = 70, cnom_f = 30 and d_m = 200 give 140 + 60 +
                ' 942.5 = 1142.5.
                _U_crit = _e1 * 2 + 2 * _comp_cnom_f + PI * 3 / 2 * _comp_d_m
                Exit Sub
            End If
        Else
            _U_crit = _e1 * 2 + 2 * _comp_cnom_f + PI * 3 / 2 * _comp_d_m
            Exit Sub
        End If
    End Sub
    ''' <summary>Berechnung der erforderlichen Längsbewehrung je Meter</summary>
    ''' <remarks>DIN Fachbericht 101 Pkt. 12.5.5. (4) Auf der sicheren Seite liegende Abschätzung(Betoneckstein(z.B. 40mm) Außenseite und gerades Biegemoment)</remarks>
    Private Function det_erfRho() As Boolean
        Try
            'Die erforderliche Längsbewehrungsgrad je Var.
            _erfRho = (1.4 * Abs(_V_ex * 1000) / (0.14 * _Kappa * _comp_d_m * _U_crit)) ^ 3 * (1 / (100 * _Con_data.F_ck_cyl))
            Select Case _th_name.Replace("HSD ", "")
                Case "BELNONIA 122", "BELNONIA 122 V", "BELNONIA 124", "BELNONIA 124 V", "BELNONIA 126", "BELNONIA 126 V", "BELNONIA 128", "BELNONIA 128 V"
                    ' Splits _erfRho so that X is 3.5 times Y while the geometric mean stays
                    ' _erfRho: X·Y = 3.5·Y² = _erfRho².
                    _erfRhoY = _erfRho / Math.Sqrt((7 / 2))
                    _erfRhoX = _erfRhoY * (7 / 2)
                Case "BELNONIA 130", "BELNONIA 130 V", "BELNONIA 132", "BELNONIA 132 V", "BELNONIA 134", "BELNONIA 134 V", "BELNONIA 136", "BELNONIA 136 V", "BELNONIA 138", "BELNONIA 138 V", "BELNONIA 140", "BELNONIA 140 V"
                    ' Same split with a ratio of 2 for the larger types. X = 2·Y and sqrt(X·Y) =
                    ' _erfRho.
                    _erfRhoY = _erfRho / Math.Sqrt(2)
                    _erfRhoX = _erfRhoY * 2
                Case Else
                    Return False
            End Select
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>Berechnung der erforderlichen Anzahl der Bügelstäbe um den Rechenwert erfRho aufnehmen zu können</summary>
    ''' <param name="XSector_l">Definierter Bereich</param>
    ''' <param name="XSector_r">Definierter Bereich</param>
    Private Sub det_n_stirrup(ByVal XSector_l As Double, ByVal XSector_r As Double, ByVal ds As Double)
        Dim A_sw As Double = PI * ds ^ 2 / 4
        Dim erfBw As Double
        ' Required area is rho times the width (l + r) times (d_m + ds/2). For example, 0.005 ·
        ' 600 · 206 = 618 mm², and with ds = 12 (113.1 mm²) that makes 6 stirrups.
        erfBw = _erfRhoX * ((Abs(XSector_l) + XSector_r) * (_comp_d_m + ds / 2))
        _n_stirrup = RoundUp(erfBw / A_sw, 0)
    End Sub
    'Input auf die äußere Verteilungsbreite umstellen.
    ''' <summary>Berechnung der erforderlichen Anzahl der Querbewehrungsstäbe um den Rechenwert erfRho aufnehmen zu können</summary>
    ''' <param name="YSector">Früher BreiteNStL (in DIN Sector_x_theory) Definierter Bereich</param>
    Private Sub det_n_bar(ByVal YSector As Double, ByVal dsl As Double)
        Dim A_sl As Double = PI * dsl ^ 2 / 4
        Dim erfBl As Double
        ' Bars use the depth reduced by half a diameter, whereas stirrups add half a diameter.
        erfBl = _erfRhoY * (YSector * (_comp_d_m - dsl / 2))
        _n_bar = RoundUp(erfBl / A_sl, 0)
    End Sub
End Class
