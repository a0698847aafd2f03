''' <summary>
''' Exposes one read-only Double, Vrd_1, that implementing types must supply.
''' </summary>
Public Interface IDet_Vrd_1
	ReadOnly Property Vrd_1 As Double
End Interface
