' Declares a factory contract that returns a bar list and a stirrup list, along with a calculation
' status and a read-only Double depth value.
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Public Interface IReinforcementListFactory1
    Function getBarlist() As BarList
    Function getStiorrupList() As StirrupList
    ReadOnly Property status As ICalculationStatus
    ReadOnly Property infl_depht As Double

End Interface
