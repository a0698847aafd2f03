' Computes design resistances of a dowel joint from dowel (thorn) data, component values and joint
' geometry: two dowel cases, a concrete strut case and stirrup tension, plus a search for the
' number of stirrups. Each class inherits F_RdBase, and its public property first calls
' detF_RBaseValues to fill the inherited fields (such as _d, _f_yD_d, _h, _Pos) before its
' determine function reads them. A determine function called on its own therefore depends on an
' earlier property call having loaded those fields. Every result is divided by 1000 on return.
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Measurement

Public Class F_Rd_1
    Inherits F_RdBase
    Implements IF_Rd_1

    Private _F_Rd_1 As Double

    Public Sub New(ByVal CountryID As String)
        MyBase.New(CountryID)
    End Sub

    ''' <summary>
    ''' Returns 0 for a dowel diameter below 1 and otherwise overwrites the inherited _d with it;
    ''' the factors _f_yD_d, _f_mue and _f_mueV must already be loaded by detF_RBaseValues.
    ''' </summary>
    Public Function determineF_Rd_1(ByVal thorn As IThornData, ByVal e As Double) As Double
        If thorn.Th_d_dorn < 1 Then
            Return 0
        End If
        _d = thorn.Th_d_dorn

        ' Plastic shear resistance of the round section, area πd²/4 times yield strength over √3,
        ' and W_pl = d³/6 as the plastic section modulus of a circle.
        _V_pl_Rd = Math.PI * _d ^ 2 / 4 * _f_yD_d / Math.Sqrt(3)
        _W_pl = _d ^ 3 / 6
        ' Shear is reduced by the bending from lever arm e; the pure bending formula takes over
        ' once V·e/(8·f·W) reaches 0.5. With e = 0 the reduction is zero, the result stays
        ' V_pl_Rd, and the division by e is not reached.
        _F_Rd_1 = _V_pl_Rd * (1 - _V_pl_Rd * e / (8 * _f_yD_d * _W_pl))
        If _F_Rd_1 <= _V_pl_Rd / 2 Then _F_Rd_1 = 2 * _f_yD_d * _W_pl / e

        ' The match is case-sensitive, so only an upper-case "V" in the name selects _f_mueV.
        If thorn.Th_name.Contains("V") Then
            _F_Rd_1 = _F_Rd_1 * _f_mueV
        Else
            _F_Rd_1 = _F_Rd_1 * _f_mue
        End If

        Return _F_Rd_1 / 1000
    End Function

    'Widerstand Dübel eines Mehrreiher-Dübelanschlusses (Querzug) mit d<=w
    Public ReadOnly Property detF_Rd_1(ByVal thorn As IThornData, ByVal e As Double) As Double Implements IF_Rd_1.detF_Rd_1
        Get
            ' Loads base values from the dowel only, without component values.
            detF_RBaseValues(thorn)
            Return determineF_Rd_1(thorn, e)
        End Get
    End Property


    Public ReadOnly Property detF_Rd_1(ByVal compValues As IComponentValues, ByVal thorn As IThornData, ByVal e As Double) As Double Implements IF_Rd_1.detF_Rd_1
        Get
            detF_RBaseValues(thorn, compValues)
            Return determineF_Rd_1(thorn, e)
        End Get
    End Property


    Public ReadOnly Property detF_Rd_1(ByVal compValues As IComponentValues, ByVal thorn As IThornData) As Double Implements IF_Rd_1.detF_Rd_1
        Get
            detF_RBaseValues(thorn, compValues)
            ' Here e is the joint width in mm, read from _Pos, which detF_RBaseValues fills.
            Dim e As Double = _Pos.Geometry.UnitJoint.Width(Linear.mm)
            Return determineF_Rd_1(thorn, e)
        End Get
    End Property
End Class

''' <summary>
''' Second dowel case: the plate tension capacity t_Rd plus concrete bearing q_cd over a length v_c
''' found from a quadratic.
''' </summary>
Public Class F_Rd_2
    Inherits F_RdBase
    Implements IF_Rd_2

    Private _f_y_d As Double
    Private _f_ys_d As Double
    Private _f_gamma_Mv As Double
    Private _F_Rd_2 As Double
    Private _A_s As Double
    Private _t_Rd_1 As Double
    Private _t_Rd_2 As Double
    Private _t_Rd As Double
    Private _b_c As Double
    Private _d_0 As Double
    Private _v_c As Double
    Private _M_pl_Rd As Double
    Private _q_cd As Double
    Private _f_cd_sup As Double

    Private _E_cm As Double
    Private _e_1 As Double
    Private _e_2 As Double
    Private _k_1 As Double
    Private _alpha_d As Double
    Private _a_d As Double


    Public Sub New(ByVal CountryID As String)
        MyBase.New(CountryID)
        ' Design strengths are fixed in the constructor from inherited characteristic values, so
        ' they depend only on CountryID and not on later base-value loading.
        _f_ys_d = _f_ys / _gamma_s
        _f_gamma_Mv = 2.17 / _gamma_Mv
        _f_y_d = _f_y / _gamma_s
    End Sub

    Public Function determineF_Rd_2(ByVal thorn As IThornData, ByVal e As Double) As Double
        _A_s = thorn.Th_A_s
        _e_1 = thorn.Th_h_platte / 2 + thorn.Th_L_c 'Randabstand


        ' Standard dowel diameters map to fixed widths b_c; any other diameter uses the plate
        ' width. Example: a 28 mm dowel gives b_c = 88 and e_2 = 44.
        Select Case thorn.Th_d_dorn
            Case 22
                _b_c = 70
            Case 24
                _b_c = 76
            Case 28
                _b_c = 88
            Case 34
                _b_c = 106
            Case 40
                _b_c = 124
            Case Else
                _b_c = thorn.Th_b_platte
        End Select
        _e_2 = _b_c / 2

        _d_0 = thorn.Th_b_L

        ' k_1 is capped at 2.5 and a_d at 1. Example: e_2 = 44 and d_0 = 30 give 2.8·44/30 − 1.7 ≈
        ' 2.41.
        _k_1 = Math.Min(2.8 * _e_2 / _d_0 - 1.7, 2.5)
        _alpha_d = _e_1 / (3 * _d_0)
        _a_d = Math.Min(_f_yD / _f_u, _alpha_d)
        _a_d = Math.Min(_a_d, 1)

        ' Bearing resistance of the plate; _d and _t_l come from the base class.
        _t_Rd_1 = _k_1 * _a_d * _f_u * _d * _t_l / _gamma_M_2
        'Linienbruch (Fall 1)

        _E_cm = 9500 * (_f_ck + 8) ^ (1 / 3)
        'fcd          char. Wert der Druckfestigkeit des Betons
        _f_cd_sup = 0.29 * (_f_ck * _E_cm) ^ 0.5 / (4 * _gamma_v) ' Versagen auf Grund von Rissbildung
        'qcd=fcd*d
        _q_cd = _f_cd_sup * _d

        ' Net plate width times yield plus twice the bar area. The smaller of t_Rd_1 and t_Rd_2
        ' becomes t_Rd.
        _t_Rd_2 = _f_y_d * (_b_c - _d_0) * _t + 2 * _f_ys_d * _A_s
        If _t_Rd_2 < _t_Rd_1 Then
            _t_Rd = _t_Rd_2
        Else : _t_Rd = _t_Rd_1
        End If

        If thorn.Th_name.Contains("V") Then
            _M_pl_Rd = _f_mueV * _f_yD_d * _W_pl
        Else
            _M_pl_Rd = _f_mue * _f_yD_d * _W_pl
        End If

        ' Positive root of the bearing-length quadratic. Example: with e/2 + t = 20 and the
        ' expression equal to 900, v_c = −20 + 30 = 10. A negative expression or root gives v_c =
        ' 0, so F_Rd_2 reduces to t_Rd.
        _v_c = (e / 2 + _t) ^ 2 + 2 * _M_pl_Rd / _q_cd - _t_Rd * (e + _t) / _q_cd
        If _v_c > 0 Then
            _v_c = -(e / 2 + _t) + _v_c ^ 0.5
            If _v_c < 0 Then _v_c = 0
        Else
            _v_c = 0
        End If

        _F_Rd_2 = _t_Rd + _q_cd * _v_c


        Return _F_Rd_2 / 1000


    End Function

    'Widerstand Dübel eines Mehrreiher-Dübelanschlusses (Querzug) mit d>w
    Public ReadOnly Property detF_Rd_2(ByVal compValues As IComponentValues, ByVal thorn As IThornData, ByVal e As Double) As Double Implements IF_Rd_2.detF_Rd_2
        Get
            detF_RBaseValues(thorn, compValues)
            Return determineF_Rd_2(thorn, e)
        End Get
    End Property

    'Widerstand Dübel eines Mehrreiher-Dübelanschlusses (Querzug) mit d>w
    Public ReadOnly Property detF_Rd_2(ByVal compValues As IComponentValues, ByVal thorn As IThornData) As Double Implements IF_Rd_2.detF_Rd_2
        Get
            detF_RBaseValues(thorn, compValues)
            Dim e As Double = _Pos.Geometry.UnitJoint.Width(Linear.mm)
            Return determineF_Rd_2(thorn, e)
        End Get
    End Property
End Class

''' <summary>
''' Concrete strut resistance from an effective depth measured to the reinforcement layers.
''' </summary>
Public Class F_Rd_c
    Inherits F_RdBase
    Implements IF_Rd_c

    Private _F_Rd_c As Double
    Private _V_Rd As Double
    Private _nue As Double
    Private _d_0 As Double
    Private _d_stroke As Double
    Private _d_s_L As Double
    Private _d_s_Asx As Double
    Private _z As Double

    Public Sub New(d_s_Asx As Double, ByVal CountryID As String)
        MyBase.New(CountryID)
        ' iniciate: Annahme die Durchmesser von die Querbewehrung und Längsbewehrung sind fix
        _d_s_L = 20
        ' The default of 16 is always replaced by the argument, while _d_s_L stays fixed at 20.
        _d_s_Asx = 16

        _d_s_Asx = d_s_Asx

    End Sub

    Private Function determineF_Rd_c() As Double

        ' Distance to the bar axis: cover plus transverse bar plus half the longitudinal bar, e.g.
        ' 30 + 16 + 10 = 56.
        _d_stroke = _c_nom + _d_s_Asx + _d_s_L / 2
        Dim plate_offset As Double

        ' Half the difference between member height and joint height; a non-negative Y
        ' misalignment makes the offset negative and reduces d_0.
        plate_offset = (_h - _Pos.Geometry.UnitJoint.Hight(Linear.mm)) / 2
        If _Pos.Geometry.UnitJoint.JointDisalignmentY(Linear.mm) >= 0 Then plate_offset = -plate_offset

        'd_bezug                                                            Bezugslinie aus bearbeitung des Bauteils
        _d_0 = _h / 2 + plate_offset + _h_c / 2 - _t - _d_stroke   ' Bezug zu beachten

        _z = 0.9 * _d_0
        ' Example: f_ck = 30 gives 0.55, while f_ck = 45 gives 0.475, which the floor raises to
        ' 0.5.
        _nue = 0.7 - _f_ck / 200 'Linienbruch (Fall 2)
        If _nue < 0.5 Then _nue = 0.5


        ' The divisor 1.5 + 1/1.5 is about 2.167, and the result is doubled for F_Rd_c.
        _V_Rd = _nue * _f_cd * _b_w * 0.9 * _d_0 / (1.5 + 1 / 1.5)
        _F_Rd_c = 2 * _V_Rd

        Return _F_Rd_c / 1000
    End Function

    Public ReadOnly Property detF_Rd_c(ByVal thorn As IThornData, ByVal compValues As IComponentValues) As Double Implements IF_Rd_c.detF_Rd_c
        Get
            detF_RBaseValues(thorn, compValues)
            Return determineF_Rd_c()
        End Get
    End Property
End Class

''' <summary>
''' Stirrup tension resistance: a hook part plus a bond part per bar, reduced for each stirrup by
''' its distance from the dowel axis relative to _c_1.
''' </summary>
Public Class F_Rd_s
    Inherits F_RdBase
    Implements IF_Rd_s

    Private _F_Rd_s As Double
    Private _stirrupList As IStirrupList
    Private _Z_Rd As Double
    Private _Z_Rd_h As Double
    Private _Z_Rd_b As Double
    Private _d_s As Double
    Private _l_bd As Double
    Private _f_bd As Double
    Private _A_sx As Double
    Private _f_sd As Double

    Public Sub New(ByVal CountryID As String)
        MyBase.New(CountryID)
    End Sub

    Private Function determineF_Rd_s() As Double

        _f_sd = _f_yk / _gamma_s_BST500
        _f_bd = 0.4725 * _f_ck ^ (2 / 3) / _gamma_c

        ' The first stirrup's diameter is used for all of them, so the list must not be empty.
        _d_s = _stirrupList.Item(0).Diameter(Linear.mm)
        _A_sx = Math.PI * _d_s ^ 2 / 4
        Dim plate_offset As Double

        plate_offset = (_h - _Pos.Geometry.UnitJoint.Hight(Linear.mm)) / 2
        If _Pos.Geometry.UnitJoint.JointDisalignmentY(Linear.mm) >= 0 Then plate_offset = -plate_offset

        ' Bond length is the member half-height, with the plate offset applied, minus cover and
        ' three bar diameters.
        _l_bd = _h / 2 + plate_offset - _c_nom - 3 * _d_s
        _Z_Rd_h = 0.72 * (_d_s / 16) * (_f_ck / 30) ^ 0.5 * _A_sx * _f_sd
        _Z_Rd_b = _d_s * Math.PI * _l_bd * _f_bd

        _Z_Rd = _Z_Rd_h + _Z_Rd_b
        ' Each stirrup adds Z_Rd·(1 − 0.2·|a|/c_1), e.g. 0.8·Z_Rd at a = c_1. The sum adds onto
        ' _F_Rd_s, so callers reset it first.
        For f As Integer = 0 To _stirrupList.Count - 1
            _F_Rd_s = _F_Rd_s + _Z_Rd * (1 - 0.2 * Math.Abs(_stirrupList(f).AxleBase(Linear.mm)) / _c_1)
        Next

        Return _F_Rd_s / 1000
    End Function

    ''' <summary>
    ''' Adds stirrups one at a time on alternating sides until the resistance reaches V_Ed or n
    ''' exceeds 10. The result is at least 2, and at most 11.
    ''' </summary>
    Public Function Get_n_stirrup(V_Ed As Double, _
                                  compValues As IComponentValues, _
                                  thorn As IThornData, _
                                  d_s As Double) As Integer

        detF_RBaseValues(compValues)
        detF_RBaseValues(thorn)
        _stirrupList = New StirrupList()
        Dim n As Integer = 0
        Dim AxleBase As Double

        ' The first axis distance a0 sits beside the plate; positions run +a0, −a0, +(a0+20),
        ' −(a0+20), +(a0+70), −(a0+70), and so on.
        AxleBase = thorn.Th_b_platte / 2 + 5 + d_s / 2   'Achsabstand vom Halbdübel
        Do
            n = n + 1
            If n = 3 Then
                AxleBase = AxleBase + 20   'zusatzlicher Abstand wenn Querbügel entfernt werden
            ElseIf n > 3 Then
                If n Mod 2 = 1 Then AxleBase = AxleBase + 50
            End If

            Dim stirrup As New Stirrup
            stirrup.Diameter(Linear.mm) = d_s
            If n Mod 2 = 0 Then
                stirrup.AxleBase(Linear.mm) = -AxleBase
            Else
                stirrup.AxleBase(Linear.mm) = AxleBase
            End If
            _stirrupList.Add(CType(stirrup, IStirrup))
            ' Reset before each evaluation, because determineF_Rd_s accumulates.
            _F_Rd_s = 0

        Loop Until n > 10 Or determineF_Rd_s() >= V_Ed
        Return Math.Max(2, n)

    End Function

    Public ReadOnly Property detF_Rd_s(compValues As IComponentValues, _
                                       ByVal thorn As IThornData, _
                                       stirrupList As IStirrupList) As Double Implements IF_Rd_s.detF_Rd_s
        Get
            detF_RBaseValues(thorn, compValues)
            _stirrupList = stirrupList
            ' An empty list returns 0 before Item(0) would be read.
            If _stirrupList.Count < 1 Then Return 0
            _F_Rd_s = 0
            Return determineF_Rd_s()
        End Get
    End Property
End Class

''' <summary>
''' A single bar's tension resistance with the same hook and bond formulas, but with no plate offset
''' and no position reduction.
''' </summary>
Public Class Z_Rd_s
    Inherits F_RdBase
    Implements IZ_Rd_s

    Private _Z_Rd As Double
    Private _Z_Rd_h As Double
    Private _Z_Rd_b As Double
    Private _d_s As Double
    Private _l_bd As Double
    Private _f_bd As Double
    Private _A_sx As Double
    Private _f_sd As Double

    Public Sub New(ByVal CountryID As String)
        MyBase.New(CountryID)
    End Sub

    Private Function determineZ_Rd_s() As Double

        _f_sd = _f_yk / _gamma_s_BST500
        _f_bd = 0.4725 * _f_ck ^ (2 / 3) / _gamma_c

        _A_sx = Math.PI * _d_s ^ 2 / 4

        _l_bd = _h / 2 - _c_nom - 3 * _d_s
        _Z_Rd_h = 0.72 * (_d_s / 16) * (_f_ck / 30) ^ 0.5 * _A_sx * _f_sd
        _Z_Rd_b = _d_s * Math.PI * _l_bd * _f_bd

        _Z_Rd = _Z_Rd_h + _Z_Rd_b

        Return _Z_Rd / 1000
    End Function

    Public ReadOnly Property detF_Rd_s(ByVal compValues As IComponentValues, _
                                       ByVal thorn As IThornData, _
                                       d_s As Double) As Double Implements IZ_Rd_s.det_Z_Rd_s
        Get
            detF_RBaseValues(thorn, compValues)
            ' _d_s must be set before determineZ_Rd_s reads it.
            _d_s = d_s
            Return determineZ_Rd_s()
        End Get
    End Property
End Class


''' <summary>
''' Contract for a minimum-distance calculation that also exposes intermediate values such as V_Rd_c
''' and widths.
''' </summary>
Public Interface I_a_D_min
    Function det_a_D_min(ByVal thorn As IThornData, ByVal V As Double, ByVal compValues As IComponentValues, ByVal stirrupList As IStirrupList) As Double
    ReadOnly Property V_Rd_c As Double
    ReadOnly Property roh_L As Double
    ReadOnly Property bw As Double
    ReadOnly Property bw_left As Double
    ReadOnly Property bw_right As Double
    ReadOnly Property d_m As Double
End Interface
