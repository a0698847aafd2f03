''' <summary>
''' Requires implementers to expose one read-only Double value and performs no calculation itself.
''' </summary>
Public Interface IDet_Vrd_2
    ReadOnly Property get_Vrd_2 As Double
End Interface
