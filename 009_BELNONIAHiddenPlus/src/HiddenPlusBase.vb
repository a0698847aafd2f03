' Raises ListChanged with empty event arguments through a protected helper for subclasses.
Imports SellaVia.Common

Public Class HiddenPlusBase

    Public Event ListChanged(sender As Object, e As EventArgs)
    Protected Sub OnListChanged()
        RaiseEvent ListChanged(Me, EventArgs.Empty)
    End Sub

End Class
