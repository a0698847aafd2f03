''' <summary>
''' Requires implementers to expose one read-only Double value, get_Vrd_c_0.
''' </summary>
Public Interface IDet_Vrd_c_0
    ReadOnly Property get_Vrd_c_0 As Double

End Interface
