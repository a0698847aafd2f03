Imports SellaVia.Common

''' <summary>
''' The calculation of the edited position: start fills ResultList and EvaluationList and raises
''' IsCalculated; selectedIndex chooses the solution.
''' </summary>
Public Interface ICalculation
    Inherits IService

    Event Started(sender As Object, e As EventArgs)
    ''' <summary>
    ''' The results table rebuilds its rows on IsCalculated, Cleared and selectedIndexChanged, while
    ''' selectedThornChanged only moves its row selection.
    ''' </summary>
    Event IsCalculated(sender As Object, e As EventArgs)
    Event Cleared(sender As Object, e As EventArgs)
    Event selectedIndexChanged(sender As Object, e As EventArgs)
    Event selectedThornChanged(sender As Object, e As EventArgs)

    Sub Init()
    Sub initResultValues()
    Sub clear()
    Sub start()

    ReadOnly Property EvaluationList As List(Of IDataComposition)
    ReadOnly Property ResultList As List(Of ICalculationList)
    ''' <summary>
    ''' Index into ResultList; the results table treats any value outside 0 to Count - 1 as no
    ''' selection and stays empty.
    ''' </summary>
    Property selectedIndex As Integer
    ''' <summary>
    ''' Index of a dowel in the selected solution's CalcList; the results table sets it from a
    ''' clicked row and selects that row in turn.
    ''' </summary>
    Property selectedThorn As Integer
    ReadOnly Property status As ICalculationStatus
    ReadOnly Property ThornWihtHighestLoadDegree As Integer
    ReadOnly Property ThornWihtHighestLoad As Integer
    ReadOnly Property mostReinforcedThorn_Bt1 As Integer
    ReadOnly Property mostReinforcedThorn_Bt2 As Integer
    ReadOnly Property IsSuccessful As Boolean
End Interface
