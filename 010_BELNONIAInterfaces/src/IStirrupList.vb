''' <summary>
''' Interface für die Liste der Bügel-Bewehrungselemente.
''' </summary>
Public Interface IStirrupList
    ''' <summary>
    ''' Read-only indexer; edit only through Add, RemoveAt or Clear.
    ''' </summary>
    Default ReadOnly Property Item(index As Integer) As IStirrup
    ReadOnly Property Count As Integer

    Sub Clear()

    ''' <summary>
    ''' Hinzufügen der Bewehrungelemente.
    ''' </summary>
    Sub Add(newStirrup As IStirrup)

    ''' <summary>
    ''' Löschen der Bewehrungelemente.
    ''' </summary>
    Sub RemoveAt(index As Integer)

    ''' <summary>
    ''' Independent copy so result sets do not share one stirrup list.
    ''' </summary>
    Function Clone() As IStirrupList
End Interface
