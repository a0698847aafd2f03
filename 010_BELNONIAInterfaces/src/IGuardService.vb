Imports System.ComponentModel
Imports SellaVia.Common

''' <summary>
''' Checks the model's input; GuardInfo is raised when GuardInfoList changes.
''' </summary>
Public Interface IGuardService
    Inherits IService

    Event GuardInfo(sender As Object, e As EventArgs)

    Property Model As IModel

    ''' <summary>
    ''' True when the model passes every check.
    ''' </summary>
    Function GuardCheck(e As PropertyChangedEventArgs) As Boolean

    ReadOnly Property GuardInfoList As List(Of IGuardInfo)
End Interface
