' Defines a contract with one function, det_vrd_s, that returns a Double.
Imports BELNONIA.Interfaces

Public Interface ICRETDet_Vrd_s
    Function det_vrd_s() As Double
End Interface
