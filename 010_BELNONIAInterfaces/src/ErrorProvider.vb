' Contracts for a service that lists calculation errors, and for ID-and-message records listed by
' IGuardService.GuardInfoList.
Imports System.Collections.Generic
Imports SellaVia.Common

Public Interface IErrorProvider
    Inherits IService

    ReadOnly Property ErrorList As List(Of CalcException)
End Interface

Public Interface IGuardInfo
    ReadOnly Property ID As Integer
    ReadOnly Property Message As String
End Interface
