''' <summary>
''' Reinforcement result: stirrup and bar lists, calculation status and infl_depht.
''' </summary>
Public Interface IReinforcementData
    ReadOnly Property stirrupList As IStirrupList
    ReadOnly Property barList As IBarList
    ReadOnly Property status As ICalculationStatus
    ReadOnly Property infl_depht As Double
End Interface
