''' <summary>
''' Computes a design shear resistance for one dowel from the joint width and the dowel diameter
''' given to the constructor. det_vrd_s first fills _W_pl through Det_W_pl (d³/6), takes the
''' circular area from Det_A_s, and divides the fixed yield value 681.82 by √(w²/(4·W²) + 3.63/A²).
''' For example, d = 20 and w = 10 give W ≈ 1333.3 and A ≈ 314.16, so the root is about 0.0071348
''' and the result is about 95,563, returned as 95.56. Each call overwrites V_rd_s_Schubdorn, so a
''' value set through the property is lost.
''' </summary>
Public Class BELNONIADet_Vrd_s
    Implements ICRETDet_Vrd_s

    Private _UJ_width As Double
    Private _d_dorn As Double
    Private _W_pl As Double
    ''' <summary>
    ''' Streckgrenze Dorn in N/mm²
    ''' </summary>
    Private _f_yd As Double = 681.82
    ''' <summary>
    ''' gesamte Schubdorn-Scherwiderstand des UJ in Kn (Bemessungswert)
    ''' </summary>
    Private _V_rd_s_Schubdorn As Double

    Public Sub New(ByVal UJ_width As Double, ByVal Thorn_d As Double)
        _UJ_width = UJ_width
        _d_dorn = Thorn_d
    End Sub

    Public Property V_rd_s_Schubdorn() As Double
        Get

            Return _V_rd_s_Schubdorn
        End Get
        Set(ByVal value As Double)
            _V_rd_s_Schubdorn = value
        End Set
    End Property

    Private Function Det_A_s() As Double
        Return (Math.PI * _d_dorn ^ 2) / 4  '[mm2]

    End Function
    Private Sub Det_W_pl()
        _W_pl = (_d_dorn ^ 3) / 6  '[mm3]

    End Sub

    Public Function det_vrd_s() As Double Implements ICRETDet_Vrd_s.det_vrd_s   ' in kN
        Dim Nenner As Double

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
        Nenner = Wurzel
        V_rd_s_Schubdorn = _f_yd / Nenner
        Return V_rd_s_Schubdorn / 1000  'in kn


    End Function


End Class
