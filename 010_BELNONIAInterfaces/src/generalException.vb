''' <summary>
''' Error IDs of the calculation's strategies, used as the ID of a CalcException.
''' </summary>
Public Enum generalException
    PropertyOutOfRange_thornEdgeDistance = 116100
    PropertyOutOfRange_ThornNumberError = 116200
    PropertyOutOfRange_thornInterval = 114400
    PropertyOutOfRange_EmptyThornList
    PropertyOutOfRange_NoThornInformationExists
    PropertyOutOfRange_ThrustThornOutOfBoundery
    GeneralUnknownRunTimeError = 999999
End Enum
