Imports BELNONIA.Interfaces
Imports SellaVia.Measurement

''' <summary>
''' Minimum width a_D,min of the slab that carries a dowel's load V with the shear resistance of a
''' member without shear reinforcement (EN 1992-1-1, 6.2.2 (1)):
''' V_Rd,c = C_Rd,c k (100 rho_l f_ck)^(1/3) b_w d, at least v_min b_w d, with C_Rd,c = 0.18 / gamma_c,
''' k = 1 + sqrt(200 / d) &lt;= 2, rho_l &lt;= 0.02 and v_min = 0.035 k^(3/2) f_ck^(1/2).
''' The longitudinal reinforcement A_sl is the dowel's stirrups; d is the component height less
''' cover and stirrup diameter.
''' </summary>
Public Class a_D_min
    Inherits F_RdBase
    Implements I_a_D_min

    Private _calcObj As ICalculationObject
    Private _V_Rd_c As Double
    Private _roh_L As Double
    Private _bw As Double
    Private _bw_left As Double
    Private _bw_right As Double
    Private _d_m As Double

    ''' <summary>comp is taken for the callers' signature; the widths come from calcObj.</summary>
    Public Sub New(ByVal countryID As String, ByVal comp As IComponentData, ByVal calcObj As ICalculationObject)
        MyBase.New(countryID)
        _calcObj = calcObj
    End Sub

    ''' <summary>
    ''' Returns a_D,min in mm for the load V in kN. bw_left and bw_right are its halves, each limited
    ''' to the influence width on that side of the dowel (of the component whose stirrup list is
    ''' passed); V_Rd_c is the resistance over these two widths in kN.
    ''' </summary>
    Public Function det_a_D_min(ByVal thorn As IThornData, ByVal V As Double, ByVal compValues As IComponentValues, ByVal stirrupList As IStirrupList) As Double Implements I_a_D_min.det_a_D_min
        detF_RBaseValues(thorn, compValues)

        Dim A_sl As Double = 0
        Dim d_s As Double = 0
        For i As Integer = 0 To stirrupList.Count - 1
            d_s = stirrupList(i).Diameter(Linear.mm)
            A_sl += Math.PI * d_s ^ 2 / 4
        Next
        If stirrupList.Count > 0 Then d_s = stirrupList(0).Diameter(Linear.mm)
        _d_m = _h - _c_nom - d_s

        Dim k As Double = Math.Min(1 + Math.Sqrt(200 / _d_m), 2)
        Dim C_Rd_c As Double = 0.18 / _gamma_c
        Dim v_min As Double = 0.035 * k ^ 1.5 * _f_ck ^ 0.5
        Dim V_N As Double = Math.Abs(V) * 1000

        ' V = C k (100 A_sl f_ck)^(1/3) (b_w d)^(2/3) solved for b_w d; then the limits.
        Dim bwd As Double = 0
        If A_sl > 0 Then
            bwd = (V_N / (C_Rd_c * k * (100 * A_sl * _f_ck) ^ (1 / 3))) ^ 1.5
            _roh_L = A_sl / bwd
            If _roh_L > 0.02 Then _roh_L = 0.02
        Else
            _roh_L = 0
        End If
        Dim v_Rd_c As Double = C_Rd_c * k * (100 * _roh_L * _f_ck) ^ (1 / 3)
        If v_Rd_c < v_min Then v_Rd_c = v_min
        bwd = V_N / v_Rd_c
        _bw = bwd / _d_m

        Dim iw_l As Double = Double.MaxValue
        Dim iw_r As Double = Double.MaxValue
        If _calcObj IsNot Nothing Then
            If _calcObj.CompValues1 IsNot Nothing AndAlso _calcObj.CompValues1.stirrupList Is stirrupList Then
                iw_l = _calcObj.CompValues1.iw_l : iw_r = _calcObj.CompValues1.iw_r
            ElseIf _calcObj.CompValues2 IsNot Nothing AndAlso _calcObj.CompValues2.stirrupList Is stirrupList Then
                iw_l = _calcObj.CompValues2.iw_l : iw_r = _calcObj.CompValues2.iw_r
            End If
        End If
        _bw_left = Math.Min(_bw / 2, iw_l)
        _bw_right = Math.Min(_bw / 2, iw_r)
        _V_Rd_c = v_Rd_c * (_bw_left + _bw_right) * _d_m / 1000

        Return _bw
    End Function

    Public ReadOnly Property V_Rd_c As Double Implements I_a_D_min.V_Rd_c
        Get
            Return _V_Rd_c
        End Get
    End Property

    Public ReadOnly Property roh_L As Double Implements I_a_D_min.roh_L
        Get
            Return _roh_L
        End Get
    End Property

    Public ReadOnly Property bw As Double Implements I_a_D_min.bw
        Get
            Return _bw
        End Get
    End Property

    Public ReadOnly Property bw_left As Double Implements I_a_D_min.bw_left
        Get
            Return _bw_left
        End Get
    End Property

    Public ReadOnly Property bw_right As Double Implements I_a_D_min.bw_right
        Get
            Return _bw_right
        End Get
    End Property

    Public ReadOnly Property d_m As Double Implements I_a_D_min.d_m
        Get
            Return _d_m
        End Get
    End Property
End Class
