' DIN check results: design resistances as forces (Pointload), plus the lengths comp_d_m and
' b_max.
Imports SellaVia.Measurement

''' <summary>
''' The design resistances of the DIN check.
''' </summary>
Public Interface IDesignValue
    ''' <summary>
    ''' The tests expect the least of Vrd_c, Vrd_ct and Vrd_s; beside a wall face, Vrd_ct is 0.
    ''' </summary>
    ReadOnly Property Vrd_trag As Pointload
    ReadOnly Property Vrd_s As Pointload
    ReadOnly Property Vrd_ct As Pointload
    ReadOnly Property Vrd_c As Pointload
    ReadOnly Property Vrd_c0 As Pointload
    ReadOnly Property Vrd_1 As Pointload
    ReadOnly Property Vrd_2 As Pointload
    ReadOnly Property Vrd_s_bügel As Pointload
End Interface

Public Interface IResultValuesDIN
    Inherits IResultValues, IDesignValue

    ReadOnly Property comp_d_m As Linear
    ReadOnly Property b_max As Linear
End Interface
