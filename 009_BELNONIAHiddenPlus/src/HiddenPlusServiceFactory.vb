' Supplies the shared HiddenPlusService, so every CreateService call returns the same object.
Imports SellaVia.Common

Public Class HiddenPlusServiceFactory
    Implements IServiceFactory
    Public Function CreateService() As IService Implements IServiceFactory.CreateService
        Return HiddenPlusService.GetInstance
    End Function
End Class
