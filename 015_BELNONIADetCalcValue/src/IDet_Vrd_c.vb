''' <summary>
''' Groups five read-only Double results that one implementer supplies together; nothing here
''' defines how they relate.
''' </summary>
Public Interface IDet_Vrd_c
    ReadOnly Property det_vrd_c As Double
    ReadOnly Property det_vrd_1 As Double
    ReadOnly Property det_vrd_2 As Double
    ReadOnly Property det_vrd_c0 As Double
    ReadOnly Property det_vrd_cBuegel As Double
End Interface
