''' <summary>
''' Navigation contract for a wizard: callers move between pages with SetContinue, SetBack or
''' Cancel, and listen for index changes and Finished. WizardForms holds the pages in order and
''' Index points at the current one.
''' </summary>
Public Interface IWizardController
    Sub SetContinue()
    Sub SetBack()
    Sub Cancel()
    Sub Run()
    Event BeforeIndexChanged As BeforeIndexChangedEventHandler
    Delegate Sub BeforeIndexChangedEventHandler(sender As Object, e As EventArgs)
    Event AfterIndexChanged As AfterIndexChangedEventHandler
    Delegate Sub AfterIndexChangedEventHandler(sender As Object, e As EventArgs)
    Event Finished As FinishedEventHandler
    Delegate Sub FinishedEventHandler(sender As Object, e As EventArgs)
    ReadOnly Property WizardForms As List(Of IWizard)
    ReadOnly Property Index As Integer
End Interface
