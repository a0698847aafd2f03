' Implements IServiceFactory, and each call to CreateService returns a new PartsListManager.
Imports SellaVia.Common
Public Class PartsListManagerFactory
    Implements IServiceFactory

    Public Function CreateService() As IService Implements IServiceFactory.CreateService
        Return New PartsListManager()
    End Function
End Class
