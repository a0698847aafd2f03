' Computes the concrete tension resistance Vrd_ct of one component from its stirrup and bar lists:
' the upper component when CompIndex is 1, the lower one otherwise. The constructor gathers the
' geometry and then runs a fixed chain. det_U_crit finds the critical perimeter, detRhoX and
' detRhoY find the stirrup and bar ratios inside the breakout cone, detRho takes their capped
' geometric mean, detKappa finds the depth factor, and PS_detVrd_ct stores the result in N. Each
' step reads fields set by earlier ones, above all the effective depth _comp_d_m, so the order
' cannot change. det_vrd_ct returns the stored value in kN.
Option Explicit On
Option Infer Off
Imports System.ComponentModel
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Measurement

''' <summary> Klasse zur Berechnung von Vrd_ct</summary>
Public Class Det_Vrd_ct
    Implements IDet_Vrd_ct


#Region "privat"
    Dim _ConData As IConcreteData
    Dim _Vrd_ct As Double
    ''' <summary>
    ''' Stays -1 only until the constructor sets it. When the depth is not positive, detKappa skips
    ''' its formula, which leaves _Kappa at 0 and so Vrd_ct at 0.
    ''' </summary>
    Dim _comp_d_m As Double = -1
    Dim _comp_cnom_f As Double
    Dim _comp_cnom_d As Double
    Dim _Comp_iw_l As Double
    Dim _Comp_iw_r As Double
    Dim _Comp_id As Double
    Dim _comp_h As Double
    Dim _e1 As Double
    Dim _Kappa As Double
    Dim _l_outCone_l As Double
    Dim _l_outCone_r As Double
    Dim _U_crit As Double
    Dim _Rho As Double = 0
    Dim _RhoX As Double
    Dim _RhoY As Double
    Dim _stirrupList As IStirrupList
    Dim _barList As IBarList
    Dim _ds As Double
    Dim _As As Double
    Dim _dsl As Double
    Dim _Asl As Double
    Dim _neffds As Integer
    Dim _neffdsl As Integer
    ''' <summary>
    ''' These limits are shared: setting Maxneffds or Maxneffdsl on any instance changes the cap for
    ''' every later Det_Vrd_ct in the process.
    ''' </summary>
    Shared _Maxneffds As Integer = 9
    Shared _Maxneffdsl As Integer = 100

#End Region

#Region "public"

    <Description("Bewehrungsgrad")>
    Public ReadOnly Property Roh As Double
        Get
            Return _Rho
        End Get

    End Property

    <Description("Bewehrungsgrad der Längsstäbe")>
    Public ReadOnly Property RohX As Double
        Get
            Return _RhoX
        End Get

    End Property

    <Description("Bewehrungsgrad der Bügel")>
    Public ReadOnly Property RohY As Double
        Get
            Return _RhoY
        End Get

    End Property

    <Description("Anzahl der in der Berechnung berücksichtigten Bügel")>
    <DisplayName("n ds,eff")>
    Public ReadOnly Property neffds As Integer
        Get
            Return _neffds
        End Get

    End Property

    <Description("Anzahl der in der Berechnung berücksichtigten Längsstäbe")>
    <DisplayName("n dsl,eff")>
    Public ReadOnly Property neffdsl As Integer
        Get
            Return _neffdsl
        End Get

    End Property

    <Description("maximal zulässige Anzahl der in Ansatz gebrachten Bügel")>
    <DisplayName("max n ds,eff")>
    Public Property Maxneffds As Integer
        Get
            Return _Maxneffds
        End Get

        Set(value As Integer)
            _Maxneffds = value
        End Set
    End Property

    <Description("maximal zulässige Anzahl der in Ansatz gebrachten Längsstäbe")>
    <DisplayName("max n dsl,eff")>
    Public Property Maxneffdsl As Integer
        Get
            Return _Maxneffdsl
        End Get

        Set(value As Integer)
            _Maxneffdsl = value
        End Set
    End Property


#End Region

#Region "Konstruktor"

    ''' <summary> Konstruktor zur Berechnung von Vrd_ct </summary>
    ''' <param name="CalcObj">BerechnungObjekt</param>
    ''' <param name="comp">Bauteil</param>
    ''' <param name="ConData"> Betoneigenschaften</param>
    ''' <param name="CompIndex">1=oberes Bauteil, 2 = unteres Bauteil</param>
    ''' <param name="UJ_dy">Unterschied der Bauteil Grundhöhe</param>
    Public Sub New(ByVal CalcObj As ICalculationObject, ByVal comp As IComponentValues, ByVal ConData As IConcreteData, ByVal CompIndex As Integer, ByVal UJ_dy As Double)

        ' Only the lists and the edge distances are picked from CalcObj by index. Height, covers
        ' and width are read from the passed comp, whatever CompIndex says.
        If CompIndex = 1 Then
            _stirrupList = CalcObj.CompValues1.stirrupList
            _barList = CalcObj.CompValues1.barList
        Else
            _stirrupList = CalcObj.CompValues2.stirrupList
            _barList = CalcObj.CompValues2.barList

        End If
        ' The first stirrup and the first bar stand for all of them. Their diameters give one area
        ' per stirrup and one per bar, and the first stirrup's axle distance becomes e1. Both
        ' lists need at least one item.
        _e1 = _stirrupList.Item(0).AxleBase(Linear.mm)
        _ds = _stirrupList.Item(0).Diameter(Linear.mm)
        _As = (Math.PI * _ds ^ 2) / 4
        _dsl = _barList.Item(0).Diameter(Linear.mm)
        _Asl = (Math.PI * _dsl ^ 2) / 4

        _comp_h = comp.h
        _comp_cnom_d = comp.cnom_d


        ' By default d_m = h - cnom_d - ds, e.g. 300 - 30 - 10 = 260 mm. Otherwise the height
        ' comes from the load position through detH.
        If CType(ApplicationServices.GetInstance().GetService(GetType(IMainOptions)), MainOptions).DefaultHeightCalculation = True Then
            _comp_d_m = comp.h - _comp_cnom_d - _ds

        Else
            _comp_d_m = detH(comp, CompIndex, CalcObj, UJ_dy) - _comp_cnom_d - _ds
        End If

        _comp_cnom_f = comp.cnom_f

        If CompIndex = 1 Then
            _Comp_iw_l = CalcObj.CompValues1.iw_l
            _Comp_iw_r = CalcObj.CompValues1.iw_r
        Else
            _Comp_iw_l = CalcObj.CompValues2.iw_l
            _Comp_iw_r = CalcObj.CompValues2.iw_r
        End If

        _Comp_id = comp.id
        _ConData = ConData

        det_U_crit()

        detRhoX()
        detRhoY()
        detRho()

        detKappa()

        PS_detVrd_ct()
    End Sub

#End Region
#Region "private"

    Private Function detH(ByVal comp As IComponentValues, ByVal CompNo As Integer, ByVal CalcObj As ICalculationObject, ByVal UJ_dy As Double) As Double
        'Formel 49 bestimmung der Bauteilhöhe mit Lage der Last
        'Endversion
        Dim _isBotom As Boolean

        If CompNo = 1 Then
            _isBotom = False
        Else
            _isBotom = True
        End If

        ' Built only for its plate size: l_th_pl is the plate height / 2 + the plate width / 3.
        Dim ThData As New ThornData(_isBotom, comp.h, CalcObj)

        Dim dm As Double = 0

        Dim l_th_pl As Double = ThData.Th_h_platte / 2 + ThData.Th_b_platte / 3
        Dim th_pl_fromUpperSurface As Double
        Dim th_pl_fromLowerSurface As Double

        ' The depth is measured from a face chosen by the load sign. In the upper component a
        ' negative load measures from the upper surface and a positive one from the lower surface.
        ' The lower component reverses this and shifts the plate position by UJ_dy. Example: h
        ' 300, plate 100 below the top, positive load, upper part: 200 + l_th_pl.
        If CompNo = 1 Then           'Fall oberes Bauteil

            th_pl_fromUpperSurface = CalcObj.th_pl_Y_dir
            th_pl_fromLowerSurface = comp.h - th_pl_fromUpperSurface

            If CType(CalcObj.V_existing, MeasurementBase(Of Pointload, MeasurementUnit(Of Pointload))).Value(Pointload.kN) < 0 Then                  'negative Last
                dm = th_pl_fromUpperSurface + l_th_pl
            Else                                                                'positive Last
                dm = th_pl_fromLowerSurface + l_th_pl
            End If

        Else                        'Fall unteres Bauteil

            th_pl_fromUpperSurface = CalcObj.th_pl_Y_dir - UJ_dy
            th_pl_fromLowerSurface = comp.h - th_pl_fromUpperSurface

            If CType(CalcObj.V_existing, MeasurementBase(Of Pointload, MeasurementUnit(Of Pointload))).Value(Pointload.kN) < 0 Then
                dm = th_pl_fromLowerSurface + l_th_pl
            Else
                dm = th_pl_fromUpperSurface + l_th_pl
            End If

        End If

        Return dm

    End Function
#End Region

#Region "Prozeduren"

    Public Function det_vrd_ct() As Double Implements IDet_Vrd_ct.det_vrd_ct

        Return _Vrd_ct / 1000 'Umrechnung in kN
    End Function

    ''' <summary>
    ''' Computes 0.14 · Kappa · (100 · Rho · fck)^(1/3) · d_m · U_crit / 1.4. With d_m and U_crit in
    ''' mm the result is in N, which matches the division by 1000 in det_vrd_ct.
    ''' </summary>
    Private Sub PS_detVrd_ct()

        'Bestimmung Vrd_ct
        'GI 2.4.3.3.1
        _Vrd_ct = 0.14 * _Kappa * (100 * _Rho * _ConData.F_ck_cyl) ^ (1 / 3) * _comp_d_m * _U_crit / 1.4

    End Sub

    Private Sub detKappa()

        'GI 2.4.3.3.1
        If _comp_d_m > 0 Then
            ' Example: d_m 260 gives 1 + sqrt(0.769) = 1.877. Any d_m below 200 would give more
            ' than 2 and is capped.
            _Kappa = 1 + Math.Sqrt(200 / (_comp_d_m))

            'GI 2.4.3.3.1
            If _Kappa > 2 Then
                _Kappa = 2
            End If
        End If
    End Sub

    Private Sub det_U_crit()

        ' Half-width of the breakout cone, e1 + 1.5 · d_m, e.g. 100 + 390 = 490 mm.
        _l_outCone_l = _e1 + 1.5 * _comp_d_m
        _l_outCone_r = _l_outCone_l

        ' The edge-reduced perimeters apply only when both side distances are positive. If either
        ' one is zero or negative, the full perimeter is used even when the other side is close to
        ' its edge.
        If _Comp_iw_l > 0 And _Comp_iw_r > 0 Then
            If _Comp_iw_l < _l_outCone_l And _Comp_iw_r < _l_outCone_r Then       'Fall links und rechts zu nahe am Rand
                _U_crit = _Comp_iw_l + _Comp_iw_r
                _l_outCone_l = _Comp_iw_l
                _l_outCone_r = _Comp_iw_r

            ElseIf _Comp_iw_l < _l_outCone_l Then                                   'Fall links zu nahe am Rand
                ' One side is cut at the edge: e1 + cnom_f + the half arc 3/4 · π · d_m + that
                ' side's edge distance.
                _U_crit = _e1 + _comp_cnom_f + Math.PI * 3 / 2 * _comp_d_m / 2 + _Comp_iw_l
                _l_outCone_l = _Comp_iw_l
            ElseIf _Comp_iw_r < _l_outCone_r Then                                   'Fall rechts zu nahe am Rand
                _U_crit = _e1 + _comp_cnom_f + Math.PI * 3 / 2 * _comp_d_m / 2 + _Comp_iw_r
                _l_outCone_r = _Comp_iw_r

            Else                                                                    'Vollen Umfang ansetzen
                ' Full perimeter: 2 · e1 + 2 · cnom_f + 1.5 · π · d_m. With e1 100, cnom_f 40 and
                ' d_m 260 this is 200 + 80 + 1225.2 = 1505.2 mm.
                _U_crit = _e1 * 2 + 2 * _comp_cnom_f + Math.PI * 3 / 2 * _comp_d_m
            End If
        Else                                                                         'Vollen Umfang ansetzen
            _U_crit = _e1 * 2 + 2 * _comp_cnom_f + Math.PI * 3 / 2 * _comp_d_m
        End If

    End Sub

    ''' <summary>
    ''' Example: RhoX 0.004 and RhoY 0.009 give Rho = sqrt(0.000036) = 0.006. The cap is 0.4 · F_cd
    ''' over a fixed divisor and never above 0.02; F_cd 17 gives a cap of 0.0184.
    ''' </summary>
    Private Sub detRho()

        'Gl. 11
        Dim rho_max As Double = 0.4 * _ConData.F_cd / 369.5652173913044

        _Rho = Math.Sqrt(_RhoX * _RhoY)

        If rho_max > 0.02 Then
            rho_max = 0.02
        End If

        If _Rho > rho_max Then
            _Rho = rho_max
        End If

    End Sub

    ''' <summary>
    ''' Counts stirrups strictly between l1 and l2, at most Maxneffds. An edge distance is used only
    ''' when it is &gt; 0 and shorter than the cone. Example: iw_l 200, e1 100, d_m 260 gives l1 -200,
    ''' l2 490, width 690 mm. The count is stored in _neffds.
    ''' </summary>
    Private Sub detRhoX()
        Dim Ass As Double = 0        'Bügelquerschnitt Ass
        Dim l_outCone As Double = _e1 + 1.5 * _comp_d_m

        Dim l1 As Double
        Dim l2 As Double

        ' Unlike det_U_crit, this checks each side on its own.
        If _Comp_iw_l < l_outCone And _Comp_iw_l > 0 Then
            l1 = -_Comp_iw_l
        Else
            l1 = -l_outCone
        End If

        If _Comp_iw_r < l_outCone And _Comp_iw_r > 0 Then
            l2 = _Comp_iw_r
        Else
            l2 = l_outCone
        End If

        Dim myStirrup As IStirrup = _stirrupList.Item(0)

        'Zählen der Bügel von links aus
        Dim n As Integer = 0

        For i As Integer = 0 To _stirrupList.Count - 1

            myStirrup = _stirrupList.Item(i)

            ' The comparison is strict, so a stirrup lying exactly on l1 or l2 is not counted.
            ' Once the cap is reached, later stirrups are skipped.
            If myStirrup.AxleBase(Linear.mm) > l1 And myStirrup.AxleBase(Linear.mm) < l2 And n < _Maxneffds Then
                Ass += _As
                n += 1
                _neffds = n
            End If

        Next

        ' The ratio is taken over the strip width times d_m. With the summary's 690 mm, d_m 260
        ' and four 10 mm stirrups: 314.2 / 179400 = 0.00175.
        _RhoX = Ass / ((Math.Abs(l1) + l2) * _comp_d_m)

    End Sub


    ''' <summary>
    ''' A bar counts while cnom_f + ds + its corner distance stays under ymin + 10 mm, at most
    ''' Maxneffdsl bars. ymin is the smaller of cnom_f + 1.5*d_m and the component width. Example:
    ''' 40 + 390 = 430 against a width of 600 gives 430.
    ''' </summary>
    Private Sub detRhoY()

        Dim Asl As Double = 0
        Dim l_Spalt As Double
        Dim myBar As IBar
        Dim c_Beu As Double = _comp_cnom_f + _ds
        Dim l_Outcone As Double = _comp_cnom_f + (1.5 * _comp_d_m)
        Dim ymin As Double

        If l_Outcone < _Comp_id Then
            ymin = l_Outcone
        Else
            ymin = _Comp_id
        End If

        'Zählen der Längsstäbe von links aus
        Dim n As Integer = 0

        For i As Integer = 0 To _barList.Count - 1

            myBar = _barList.Item(i)

            ' Distance of the bar from the free edge: cover plus stirrup diameter plus the bar's
            ' distance from the stirrup corner.
            l_Spalt = c_Beu + myBar.StirrupCornerDistance(Linear.mm)

            If l_Spalt < ymin + 10 And n < _Maxneffdsl Then
                Asl += _Asl
                n += 1
                _neffdsl = n
            End If

        Next

        ' Example: ymin 430, d_m 260 and three 12 mm bars give 339.3 / 111800 = 0.0030.
        _RhoY = Asl / (ymin * _comp_d_m)
    End Sub

    ''' <summary>
    ''' Exposes the effective depth chosen by the height option, so other code can reuse the same
    ''' value.
    ''' </summary>
    Public ReadOnly Property d_m As Double Implements IDet_Vrd_ct.d_m
        Get
            Return _comp_d_m
        End Get
    End Property

#End Region


End Class
