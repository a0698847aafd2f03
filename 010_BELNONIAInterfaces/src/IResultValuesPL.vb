' PL check results: resistances as forces (Pointload), lengths as Linear, two plain ratios, the
' calculation status and a flag for an undercut a_d_min.
Imports SellaVia.Measurement

Public Interface IResultValuesPL
    Inherits IResultValues

    ''' <summary>
    ''' The tests expect at most the least of F_Rd_1, F_Rd_2, F_Rd_c and F_Rd_s.
    ''' </summary>
    ReadOnly Property Resul_F_Rd As Pointload
    ReadOnly Property V_Rd_c As Pointload
    ReadOnly Property F_Rd_s As Pointload
    ReadOnly Property F_Rd_c As Pointload
    ReadOnly Property F_Rd_2 As Pointload
    ReadOnly Property F_Rd_1 As Pointload
    ReadOnly Property comp_d_m As Linear
    ReadOnly Property comp_minHeight As Linear
    ReadOnly Property b_max As Linear
    ReadOnly Property bw As Linear
    ReadOnly Property bw_left As Linear
    ReadOnly Property bw_right As Linear
    ReadOnly Property a_d_min As Linear
    ReadOnly Property Factor_a_D_min As Double
    ReadOnly Property roh_l As Double

    ReadOnly Property status As ICalculationStatus

    ''' <summary>
    ''' True wenn strukturell in a_d_min eingegriffen wird
    ''' </summary>
    ReadOnly Property Is_aDminUndercut As Boolean
End Interface
