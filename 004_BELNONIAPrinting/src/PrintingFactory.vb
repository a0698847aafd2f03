' Creates the printing service, returning a new Printing instance on every call.
Imports SellaVia.Common

Public Class PrintingFactory
	Implements IServiceFactory

	Public Function CreateService() As IService Implements IServiceFactory.CreateService
		Return New Printing
	End Function
End Class
