''' <summary>
''' Print settings: address text and flags for sections, fax optimisation and black-and-white.
''' </summary>
Public Interface IPrintOption
    Property Address As String
    Property Input As Boolean
    Property loads As Boolean
    Property Reinforcement As Boolean
    Property CalcResults As Boolean
    Property OptimizedForFax As Boolean
    Property ColorBlackWhite As Boolean
End Interface
