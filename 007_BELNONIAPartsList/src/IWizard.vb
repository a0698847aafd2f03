''' <summary>
''' Page hooks, in event-handler form, run before and after the current page index changes.
''' </summary>
Public Interface IWizard
    Sub BeforeIndexChanged(sender As Object, e As EventArgs)
    Sub AfterIndexChanged(sender As Object, e As EventArgs)
End Interface
