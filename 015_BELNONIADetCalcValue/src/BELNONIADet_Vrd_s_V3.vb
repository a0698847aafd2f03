''' <summary>
''' Same formula as BELNONIADet_Vrd_s, but the diameter comes from the name and the result is scaled
''' by f_mue.
''' </summary>
Public Class BELNONIADet_Vrd_s_V3
    Implements ICRETDet_Vrd_s

    Private _UJ_width As Double
    Private _d_dorn As Double
    Private _W_pl As Double
    '''<summary>
    '''Streckgrenze Dorn in N/mm²
    '''</summary>
    Private _f_yd As Double = 681.82
    Private _th_name As String
    '''<summary>
    '''gesamte Schubdorn-Scherwiderstand des UJ in Kn (Bemessungswert)
    '''</summary>
    Private _V_rd_s_Schubdorn As Double


    '''<summary>
    '''Reduktionsfaktor
    '''</summary>
    Private _f_mue As Double


    Public Sub New(ByVal UJ_width As Double, ByVal Thorn As String)
        _th_name = Thorn
        ' A trailing "v" in either case selects 0.81.
        If Right(Thorn, 1) = "v" Or Right(Thorn, 1) = "V" Then
            _f_mue = 0.81
        Else
            _f_mue = 0.9
        End If
        ' Same rule as V2: the diameter comes from characters 7–8 of the name.
        Dim str = Left(Thorn, 8)
        _d_dorn = CType(Right(str, 2), Double)    'Durchmesser Schubdorn
        _UJ_width = UJ_width
        Dim x As Double
        x = _UJ_width ^ 2
        Det_W_pl()
        Dim y As Double
        y = _W_pl ^ 2
        Dim z As Double
        z = x / (4 * y)
        Dim z2 As Double
        z2 = 3.63 / (Det_A_s() ^ 2)
        Dim Wurzel As Double
        Wurzel = Math.Sqrt(z + z2)
        ' With w = 10, d = 20 and no "v" suffix: 95,627·0.9 ≈ 86,064 N, so det_vrd_s returns ≈
        ' 86.1 kN.
        _V_rd_s_Schubdorn = (_f_yd / Wurzel) * _f_mue
    End Sub

    Private Function Det_A_s() As Double
        Return (Math.PI * _d_dorn ^ 2) / 4  '[mm2]

    End Function
    Private Sub Det_W_pl()
        _W_pl = (_d_dorn ^ 3) / 6  '[mm3]

    End Sub

    Public Function det_vrd_s() As Double Implements ICRETDet_Vrd_s.det_vrd_s  ' in kN
        Return _V_rd_s_Schubdorn / 1000   'in kN


    End Function


End Class
