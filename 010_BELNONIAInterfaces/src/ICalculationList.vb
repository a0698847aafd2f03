' A cloneable holder whose CalcList returns a list of calculation objects.
Imports System
Imports System.Collections.Generic

Public Interface ICalculationList
    Inherits ICloneable

    Function CalcList() As List(Of ICalculationObject)
End Interface
