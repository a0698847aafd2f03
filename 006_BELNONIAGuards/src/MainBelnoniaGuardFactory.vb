Imports SellaVia.Common

''' <summary>
''' Named in the "Services" configuration section for IGuardService.
''' </summary>
Public Class MainBelnoniaGuardFactory
    Implements IServiceFactory
    ''' <summary>
    ''' Every call returns the same shared guard, not a new service.
    ''' </summary>
    Public Function CreateService() As IService Implements IServiceFactory.CreateService
        Return MainBelnoniaGuard.GetInstance
    End Function
End Class
