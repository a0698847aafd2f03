' Picks punching-shear reinforcement for each candidate bar diameter. detResults runs detLists and
' then CheckLists, and both work on the shared list-of-lists fields. detLists caps the load at the
' smallest of several resistances and the acting force, then adds stirrup legs until their summed
' capacity covers that cap. It asks the active factory to build bar and stirrup lists for the leg
' count, and remembers which positions were bearable. CheckLists then selects, among those
' bearable positions, the one with the least total stirrup cross-section area.
Imports BELNONIA.Project
Imports BELNONIA.Interfaces.IExceptionX
Imports SellaVia.Measurement
Imports BELNONIA.DetCalcValue.MathPlus
Imports System.Math
Imports BELNONIA.DetCalcValuePL
Imports BELNONIA.Interfaces

Public Class ReinforcementDataPL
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
    Private _F_Rd_1 As IF_Rd_1
    Private _F_Rd_2 As IF_Rd_2
    Private _F_Rd_c As IF_Rd_c
    Private _Z_Rd_s As IZ_Rd_s
    Private _V_Z_Rd_s As Double
    Private _UnitJointWhite As Double

    ''' <summary>
    ''' UnitJointWhite is kept for the F_Rd_1 and F_Rd_2 resistance calls in detLists.
    ''' </summary>
    Sub New(CountryID As String, comp As Component, UnitJointWhite As Double)
        MyBase.New(CountryID, comp)
        _UnitJointWhite = UnitJointWhite
    End Sub
    Protected Overrides Function detResults(c_1 As Double, CountryID As String, comp As Component, CompIndex As Integer) As Boolean
        detResults = False
        ' c_1 reaches the leg loop, where it scales the capacity reduction with radius.
        If Not detLists(c_1, CountryID, CompIndex) Then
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
        ' The base list is discarded, so only 8 to 16 mm are ever tried here, whatever the base
        ' added.
        _reinf_dsList.Clear()
        _reinf_dsList.Add(8) : _reinf_dsList.Add(10) : _reinf_dsList.Add(12) : _reinf_dsList.Add(14) : _reinf_dsList.Add(16)
        Return True
    End Function

    'Gesamter Bewehrungsanteil ist Punkt 9.4.2 (1)
    Private Function detLists(c_1 As Double, CountryID As String, CompIndex As Integer) As Boolean
        _IndexGoodSolList.Clear()

        'Berechnung der max. Durchstanztragfähigkeit

        _F_Rd_1 = New F_Rd_1(CountryID)
        _F_Rd_2 = New F_Rd_2(CountryID)
        _F_Rd_c = New F_Rd_c(16, CountryID)
        _Z_Rd_s = New Z_Rd_s(CountryID)
        Dim _V_SummerBursting As Boolean = False
        Dim maxV_1 As Double = _F_Rd_1.detF_Rd_1(_compVal, _thorn, _UnitJointWhite)
        Dim maxV_2 As Double = _F_Rd_2.detF_Rd_2(_compVal, _thorn, _UnitJointWhite)
        ' After these lines maxV_1 is the minimum of F_Rd_1, F_Rd_2, F_Rd_c and the existing load
        ' in kN.
        If maxV_1 > maxV_2 Then maxV_1 = maxV_2
        Dim maxV_c As Double = _F_Rd_c.detF_Rd_c(_thorn, _compVal)
        If maxV_1 > maxV_c Then maxV_1 = maxV_c : _V_SummerBursting = True
        Dim maxV_ex As Double = _CalcObj.V_existing.Value(Pointload.kN)
        If maxV_1 > maxV_ex Then maxV_1 = maxV_ex
        Dim maxV_rds As Double
        For i_dsList = 0 To _reinf_dsList.Count - 1

            Dim V_rds_res As Double = maxV_1
            Dim bearable As Boolean = True

            Dim ds = _reinf_dsList(i_dsList)
            _V_Z_Rd_s = _Z_Rd_s.det_Z_Rd_s(_compVal, _thorn, ds)
            ' The leg count restarts for every diameter, so one diameter's result does not leak
            ' into the next.
            _n_stirrup = 0
            'Ermituttlung Anzahl der Bügelschenkel
            Dim R_s As Double
            ' Each pass places one pair of legs at radius R_s: the first at half the plate width +
            ' 5 + ds/2, the second 20 further, each later pair 50 further. Example: width 100 and
            ' ds 10 give R_s 60, then 80, then 130.
            Do
                If _n_stirrup = 0 Then
                    R_s = _thorn.Th_b_platte / 2 + 5 + ds / 2
                ElseIf _n_stirrup = 2 Then
                    R_s += 20
                Else
                    R_s += 50
                End If
                _n_stirrup += 2
                ' The capacity drops linearly with radius. With c_1 = 300 and R_s = 60 the factor
                ' is 1 - 0.2*60/300 = 0.96, and it turns negative once R_s exceeds 5*c_1.
                maxV_rds = _V_Z_Rd_s * (1 - 0.2 * R_s / c_1)
                If maxV_rds < 0 Then
                    'nicht zulässig
                    bearable = False
                    Exit Do
                End If
                ' Two legs per pass, so twice the per-leg capacity is removed from the remaining
                ' load.
                V_rds_res -= 2 * maxV_rds
                If V_rds_res <= 0 Then Exit Do
            Loop

            Dim f_rd_s = New F_Rd_s(CountryID)
            ' The larger of the loop count and the F_Rd_s count is used, so either check can raise
            ' the number of legs.
            _n_stirrup = Max(_n_stirrup, f_rd_s.Get_n_stirrup(maxV_ex, _compVal, _thorn, ds))
            If bearable Then
                ' The function result becomes True once any diameter is bearable, even if the
                ' factory later rejects that diameter.
                detLists = True ' wird hier nicht weitergerechnet
            End If

            Dim reinfFact As ReinfFactBase = _ReinfFactorySwitch.GetActFactory
            _reinfFact = reinfFact

            ' Bars are half the legs, for example 6 legs give 3 bars.
            _n_bar = _n_stirrup / 2
            reinfFact.init(CompIndex, ds, _CalcObj, _comp, _n_bar, _n_stirrup)
            ' A diameter the factory cannot build adds no lists. Its index is not added to
            ' _IndexGoodSolList.
            If Not reinfFact.status.IsOK Then Continue For

            _barList = reinfFact.getBarlist
            _stirrupList = reinfFact.getStiorrupList
            _infl_depth = reinfFact.infl_depht

            _barListList.Add(_barList)
            _stirrupListList.Add(_stirrupList)
            ' The index recorded is the position just appended, so it matches the list-of-lists
            ' entries that CheckLists reads.
            If bearable Then _IndexGoodSolList.Add(_stirrupListList.Count - 1)

        Next
    End Function
    'Die Kontrolle ob sinnvoll bewehrt ist kann in STAN nicht hergestellt werden.
    'STAN verwendet maximalen vorhandenen Radius und verschneidet mit dem Bemessungsschnitt für die max. >Durchmesser Zulage.
    Private Function CheckLists() As Boolean
        'Prüfung ob das Lösungspaar mit dem geringsten erforderliche Bewehrungsanteil nachgewiesen werden kann
        'alle stehen in _indexGoodList
        Dim _Reinfpercent As New List(Of Double)
        Dim min_percent As Double
        Dim min_opti_vrd_c As Integer
        ' Nested loops visit only positions listed as bearable. For each one the areas of all
        ' stirrups are summed as pi*d^2/4, so four 10 mm stirrups give about 314 mm².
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
                            ' A strict comparison keeps the earlier position when totals tie.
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
            ' With no bearable position, the entry at _IndexMax_Vrd_c is used and a notice is
            ' recorded. True is still returned, so detResults does not fail.
            _barList = _barListList(_IndexMax_Vrd_c)
            _stirrupList = _stirrupListList(_IndexMax_Vrd_c)
            _ReinfDataErrorList.Add(New CalcException(999999, My.Resources.BELNONIADetCalcValueResx.CouldnTFindBearableSolutionReinforcementData))
            Return True
        End If
    End Function


End Class
