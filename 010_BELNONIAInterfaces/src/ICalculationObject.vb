' One dowel: its name, its X and Y place, its load and resistance, and a result for each
' component.
Imports SellaVia.Measurement

Public Interface ICalculationObject
    Property th_name As String
    Property th_pl_Y_dir As Double
    Property th_pl_X_dir As Double
    ''' <summary>
    ''' Pointload values carry their unit; readers ask for a unit such as kN.
    ''' </summary>
    Property V_existing As Pointload
    ReadOnly Property Vrd_trag As Pointload
    Property CompValues1 As IComponentResult
    Property CompValues2 As IComponentResult
    ReadOnly Property detLoadCarryingCapacities As IResultValues
End Interface
