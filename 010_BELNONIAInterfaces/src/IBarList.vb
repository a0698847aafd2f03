''' <summary>
''' Interface für die Liste der Längseisen.
''' </summary>
Public Interface IBarList
    ''' <summary>
    ''' Read-only indexer; bars are replaced only through Add, RemoveAt or Clear.
    ''' </summary>
    Default ReadOnly Property Item(index As Integer) As IBar
    ReadOnly Property Count As Integer

    Sub Clear()

    ''' <summary>
    ''' Hinzufügen des Längseisens.
    ''' </summary>
    Sub Add(newBar As IBar)

    ''' <summary>
    ''' Löschen des Längseisens.
    ''' </summary>
    Sub RemoveAt(index As Integer)

    ''' <summary>
    ''' Returns a separate list so a calculation can change bars without touching the source.
    ''' </summary>
    Function Clone() As IBarList
End Interface
