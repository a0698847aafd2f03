Imports SellaVia.Common

''' <summary>
''' Prints or previews a subject ("Results", "PartList"); PageSettings opens the page setup.
''' </summary>
Public Interface IPrinting
    Inherits IService

    ReadOnly Property Options As IPrintOption
    Sub PreView(subject As String)
    Sub Print(subject As String)
    Sub PageSettings()
End Interface
