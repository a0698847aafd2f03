Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Measurement

''' <summary>
''' Base of the Eurocode resistances of one dowel (F_Rd_1, F_Rd_2, F_Rd_c, F_Rd_s, Z_Rd_s, a_D_min).
''' The constructor sets the material values and partial factors for the country; detF_RBaseValues
''' loads the dowel's and the component's geometry. Lengths in mm, strengths in N/mm².
''' </summary>
Public MustInherit Class F_RdBase

    ''' <summary>The position being calculated (the view controller's model).</summary>
    Protected _Pos As BELNONIAPosition

    'Dowel values (detF_RBaseValues(thorn))
    Protected _d As Double
    Protected _t As Double
    Protected _t_l As Double
    Protected _h_c As Double
    Protected _W_pl As Double
    Protected _V_pl_Rd As Double

    'Component values (detF_RBaseValues(compValues))
    Protected _h As Double
    Protected _b_w As Double
    Protected _c_1 As Double
    Protected _c_nom As Double
    Protected _f_ck As Double
    Protected _f_cd As Double

    'Materials and partial factors (constructor)
    ''' <summary>Coefficient for long-term effects on f_cd (national annex).</summary>
    Protected _alpha_cc As Double
    ''' <summary>Yield and tensile strength of the dowel plate, S355 (EN 1993-1-1 table 3.1).</summary>
    Protected _f_y As Double = 355
    Protected _f_u As Double = 510
    ''' <summary>Yield strength of stirrups and anchor bars, B500.</summary>
    Protected _f_yk As Double = 500
    Protected _f_ys As Double = 500
    ''' <summary>Yield strength of the dowel steel and its design value (750 / 1.1).</summary>
    Protected _f_yD As Double = 750
    Protected _f_yD_d As Double = 750 / 1.1
    ''' <summary>Reduction factors of the dowel resistance: plain dowels and "V" dowels.</summary>
    Protected _f_mue As Double = 0.9
    Protected _f_mueV As Double = 0.81
    Protected _gamma_c As Double = 1.5
    Protected _gamma_s As Double = 1.15
    Protected _gamma_s_BST500 As Double = 1.15
    Protected _gamma_v As Double = 1.25
    Protected _gamma_Mv As Double = 1.25
    Protected _gamma_M_2 As Double = 1.25

    ''' <summary>
    ''' CountryID is the design code's ID ("PL", "ITA", "A", "NL"); it sets alpha_cc of the national
    ''' annex: 0.85 for ITA, 1.0 for the others.
    ''' </summary>
    Public Sub New(ByVal CountryID As String)
        If CountryID = "ITA" Then
            _alpha_cc = 0.85
        Else
            _alpha_cc = 1.0
        End If
        Dim controller As SellaVia.Common.IViewController = CType(ApplicationServices.GetInstance().GetService(GetType(SellaVia.Common.IViewController)), SellaVia.Common.IViewController)
        If controller IsNot Nothing Then _Pos = TryCast(controller.Model, BELNONIAPosition)
    End Sub

    ''' <summary>Loads the dowel's values: diameter, plate thicknesses and height, W_pl and V_pl,Rd.</summary>
    Protected Sub detF_RBaseValues(ByVal thorn As IThornData)
        _d = thorn.Th_d_dorn
        _t = thorn.Th_t
        _t_l = thorn.Th_t_l
        _h_c = thorn.Th_h_platte
        _W_pl = _d ^ 3 / 6
        _V_pl_Rd = Math.PI * _d ^ 2 / 4 * _f_yD_d / Math.Sqrt(3)
    End Sub

    ''' <summary>
    ''' Loads the component's values: height, thickness, cover, edge distance c_1 (side of a
    ''' positive load) and the concrete strengths from the class name ("C20/25": f_ck = 20).
    ''' </summary>
    Protected Sub detF_RBaseValues(ByVal compValues As IComponentValues)
        _h = compValues.h
        _b_w = compValues.id
        _c_nom = compValues.cnom_d
        _c_1 = compValues.C1(Pointload.Create())
        Dim name As String = compValues.Concrete
        Dim slash As Integer = name.IndexOf("/"c)
        _f_ck = CDbl(name.Substring(slash - 2, 2).Trim())
        _f_cd = _alpha_cc * _f_ck / _gamma_c
    End Sub

    Protected Sub detF_RBaseValues(ByVal thorn As IThornData, ByVal compValues As IComponentValues)
        detF_RBaseValues(thorn)
        detF_RBaseValues(compValues)
    End Sub

End Class

''' <summary>Resistance of the dowel itself (shear and bending over the lever arm e), kN.</summary>
Public Interface IF_Rd_1
    ReadOnly Property detF_Rd_1(ByVal thorn As IThornData, ByVal e As Double) As Double
    ReadOnly Property detF_Rd_1(ByVal compValues As IComponentValues, ByVal thorn As IThornData, ByVal e As Double) As Double
    ReadOnly Property detF_Rd_1(ByVal compValues As IComponentValues, ByVal thorn As IThornData) As Double
End Interface

''' <summary>Resistance of the dowel plate (bearing, tension and concrete contact), kN.</summary>
Public Interface IF_Rd_2
    ReadOnly Property detF_Rd_2(ByVal compValues As IComponentValues, ByVal thorn As IThornData, ByVal e As Double) As Double
    ReadOnly Property detF_Rd_2(ByVal compValues As IComponentValues, ByVal thorn As IThornData) As Double
End Interface

''' <summary>Resistance of the concrete struts, kN.</summary>
Public Interface IF_Rd_c
    ReadOnly Property detF_Rd_c(ByVal thorn As IThornData, ByVal compValues As IComponentValues) As Double
End Interface

''' <summary>Resistance of the stirrups of the list, kN.</summary>
Public Interface IF_Rd_s
    ReadOnly Property detF_Rd_s(ByVal compValues As IComponentValues, ByVal thorn As IThornData, ByVal stirrupList As IStirrupList) As Double
End Interface

''' <summary>Tension resistance of one stirrup leg of diameter d_s, kN.</summary>
Public Interface IZ_Rd_s
    ReadOnly Property det_Z_Rd_s(ByVal compValues As IComponentValues, ByVal thorn As IThornData, ByVal d_s As Double) As Double
End Interface
