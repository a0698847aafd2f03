Imports BELNONIA.Interfaces
Imports BELNONIA.Project

Public Class GuardBase
#Region " Eventdefinitionen, -deklarierungen und Delegaten"
    Public Delegate Sub ListChangedEventHandler(sender As Object, e As EventArgs)

    Public Event ListChanged As ListChangedEventHandler
#End Region

    Protected Sub OnListChanged()
        RaiseEvent ListChanged(Me, EventArgs.Empty)
    End Sub
End Class
