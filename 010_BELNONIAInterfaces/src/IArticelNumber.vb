''' <summary>
''' Contract that returns an article number string for a given description.
''' </summary>
Public Interface IArticelNumber
    Function getArticelNumber(Descripion As String) As String
End Interface
