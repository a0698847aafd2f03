' Gives the service framework a new Calculation instance on every CreateService call.
Imports BELNONIA.Interfaces
Imports ContinuousBeam = SellaVia.ContinuousBeam


Public Class CalculationFactory
    Implements SellaVia.Common.IServiceFactory


    Public Function CreateService() As SellaVia.Common.IService Implements SellaVia.Common.IServiceFactory.CreateService
        Return New Calculation

    End Function


End Class
