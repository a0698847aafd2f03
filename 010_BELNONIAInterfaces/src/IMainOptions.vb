Imports SellaVia.Common

''' <summary>
''' The program's main options; OptionChanged is raised when one of them changes.
''' </summary>
Public Interface IMainOptions
    Inherits IService

    Event OptionChanged(sender As Object, e As EventArgs)

    Property DefaultHeightCalculation As Boolean
    Property ShowCalcButton As Boolean
    Property RegularStrategyName As String
    Property OptimizeStrategyName As String
End Interface
