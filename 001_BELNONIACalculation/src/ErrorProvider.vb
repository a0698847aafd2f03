' Gives a provider an error list. When an ICalculation service is registered, the list is that
' calculation's status list, so entries added here show up there; otherwise a new empty list is
' used.
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Public Class ErrorProvider
    Implements IErrorProvider
    Private _errorList As List(Of CalcException)

    Public ReadOnly Property Name As String Implements IErrorProvider.Name
        Get
            ' Uses the runtime type's name, so a subclass reports its own name.
            Return Me.GetType().Name
        End Get
    End Property
    Public ReadOnly Property ErrorList As List(Of CalcException) Implements IErrorProvider.ErrorList
        Get
            Return _errorList
        End Get
    End Property

    Public Sub New()
        _errorList = Nothing
        Dim classname As ICalculation = ApplicationServices.GetInstance.GetService(GetType(BELNONIA.Interfaces.ICalculation))
        If Not classname Is Nothing Then
            _errorList = classname.status.ErrorList
        Else
            _errorList = New List(Of CalcException)()
        End If
    End Sub
End Class
