''' <summary>
''' Requires each implementer to provide one Double-returning function and one read-only Double
''' property.
''' </summary>
Public Interface IDet_Vrd_ct
   Function det_vrd_ct() As Double
    ReadOnly Property d_m As Double
End Interface
