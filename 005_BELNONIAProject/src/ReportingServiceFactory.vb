' Returns one shared reporting service, looked up from the application services on first use and
' then cached, with DebugReportingService as the fallback when none is registered.
Imports SellaVia.TestWriter.Contracts
Public Class ReportingServiceFactory
    Shared m_ReportingService As IReportingService = Nothing
    Public Shared Function GetReportingService() As IReportingService
        If m_ReportingService Is Nothing Then
            m_ReportingService = ApplicationServices.GetInstance().GetService(GetType(IReportingService))
            If m_ReportingService Is Nothing Then m_ReportingService = New DebugReportingService
        End If
        Return m_ReportingService
    End Function
End Class
