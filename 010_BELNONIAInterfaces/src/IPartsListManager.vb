' Parts-list service: exposes the list data and shows or prints it.
Imports SellaVia.Common

Public Interface IPartsListManager
    Inherits IService

    ReadOnly Property PartsListy As IPartsListy
    Sub Show()

    Sub Print()
End Interface
