''' <summary>
''' Requires implementers to expose one read-only Double value and performs no calculation itself.
''' </summary>
Public Interface IDet_Vrd_s_Bügel
    ReadOnly Property get_Vrd_s_Bügel As Double
End Interface
