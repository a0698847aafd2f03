' Declares the contracts for calculation kernels and strategies. A kernel holds lists of results
' and strategies and is run through Start. Each strategy or static step takes the current
' calculation list and returns a new one, and exposes its status or its collected errors.
Imports BELNONIA.Interfaces
Imports SellaVia.ContinuousBeam

Public Interface IProof
    ReadOnly Property CalcList As ICalculationList
    ReadOnly Property status As Interfaces.ICalculationStatus
End Interface
Public Interface ICalcKernel

    ReadOnly Property ResultList As List(Of ICalculationList)
    ReadOnly Property StrategyList As List(Of IStrategy)
    Sub Start()



    ReadOnly Property status As ICalculationStatus
End Interface
 
Public Interface IStatic
    Function GetResult(ByVal currentResult As ICalculationList) As ICalculationList
    ReadOnly Property status As Interfaces.ICalculationStatus
    ReadOnly Property ContinousBeam As ContinuousBeam
End Interface

Public Interface IStrategy
    Property useable As Boolean
    Function GetResult(ByVal currentResult As ICalculationList) As ICalculationList
    ReadOnly Property StrategyErrorList As List(Of CalcException)
    ReadOnly Property Name As String
End Interface
