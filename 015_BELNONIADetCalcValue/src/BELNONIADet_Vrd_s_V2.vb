''' <summary>
''' Everything is computed in the constructor. det_vrd_s only converts N to kN.
''' </summary>
Public Class BELNONIADet_Vrd_s_V2
    Implements ICRETDet_Vrd_s

    Private _UJ_width As Double
    Private _th_name As String
    Private _th_d_dorn As Double
    Private _As As Double
    Private _W_pl As Double
    Private _f_yd As Double
    ''' <summary>
    ''' Streckgrenze Z-Stahl in N/mm²
    ''' </summary>
    Private _f_yk As Double = 750.0
    ''' <summary>
    ''' gesamte Schubdorn-Scherwiderstand des UJ in Kn (Bemessungswert)
    ''' </summary>
    Private _V_rd_s_Schubdorn As Double
    Private _Vpl_Rd As Double
    ''' <summary>
    ''' Reduktionsfaktor
    ''' </summary>
    Private _f_mue As Double
    Private _Vsd As Double
    ''' <summary>
    ''' Bemessungswert des Schubwiderstandes bei Schub und Biegung in N
    ''' </summary>
    Private _Vv_Rd As Double
    Private _gamma_Ms_dorn As Double = 1.1
    Private _I As Double


    Public Sub New(ByVal UJ_width As Double, ByVal Thorn As String, ByVal Vsd As Double)
        _UJ_width = UJ_width
        _th_name = Thorn
        _f_yd = _f_yk / _gamma_Ms_dorn

        ' Only a lowercase "v" selects 0.81 here.
        If Right(Thorn, 1) = "v" Then                                           ' hamerschlagblank
            _f_mue = 0.81
        Else
            _f_mue = 0.9
        End If
        ' The diameter is characters 7–8 of the name. Shorter names use their last two characters,
        ' and non-numeric text makes CType throw.
        Dim str = Left(Thorn, 8)
        _th_d_dorn = CType(Right(str, 2), Double)                              'Durchmesser Schubdorn
        _As = (Math.PI * _th_d_dorn ^ 2) / 4                                                               '[mm2]
        _W_pl = (_th_d_dorn ^ 3) / 6                                                                       '[mm3]
        ' With d = 20, Vpl_Rd = 314.16·(750/√3)/1.1 ≈ 123,668 N.
        _Vpl_Rd = _As * (_f_yk / Math.Sqrt(3)) / _gamma_Ms_dorn                                     ' Bemessungswert in N
        _Vsd = Vsd * 1000 'Umrechnung vom Kn auf N  (im Debugging in "Kn" anzeigen)
        ' Interative bestimmung des Bemessungswertes
        Dim x As Double = (2 * _Vsd / _Vpl_Rd) - 1
        Dim x2 As Double = x * x                                                                                    '(p * p)
        Dim y As Double = (1 - x2) * _f_yk                                                                   'f_yd_red
        Dim z As Double = _W_pl * y / _gamma_Ms_dorn
        ' The lever arm is the gap width plus half the diameter: w = 10 and d = 20 give 20 mm.
        _I = _UJ_width + 0.5 * _th_d_dorn                                                  'Hebelarm der Abschertugkraft
        _Vv_Rd = z / _I                                                                                                 '(in N übergabe)
        ' Up to half of Vpl_Rd the plastic shear value governs; above that, the bending-reduced
        ' value does. Both are scaled by f_mue.
        If _Vsd <= 0.5 * _Vpl_Rd Then _V_rd_s_Schubdorn = _f_mue * _Vpl_Rd Else _
            _V_rd_s_Schubdorn = _f_mue * _Vv_Rd
        'Ziel dieser Entscheidung ist es, dass grösstmögliche charkteristischen Wert des Vrd,s in N (sych Vright) zu bekommen !!!
    End Sub

    Public Function det_vrd_s() As Double Implements ICRETDet_Vrd_s.det_vrd_s
        ' Returns vrds in kN
        Return _V_rd_s_Schubdorn / 1000
    End Function

End Class
