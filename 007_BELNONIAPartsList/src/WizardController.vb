' Steps through a list of IWizard pages by index, and only the current page's handlers are
' attached to the controller's BeforeIndexChanged and AfterIndexChanged events. Callers fill
' WizardForms and then call Run to start at page 0. SetContinue and SetBack each move one page,
' detaching the old page's handlers and attaching the new page's. Continuing from the last page
' raises Finished instead of moving, and Cancel detaches the current page and empties the list.
Imports BELNONIA.Interfaces

Public Class WizardController(Of T As Form)
    Implements IWizardController

    ''' <summary>
    ''' Names the page whose handlers are currently attached; only Run resets it to 0.
    ''' </summary>
    Private _Index As Integer = 0
    Private _WizardForms As New List(Of IWizard)

    Public Event AfterIndexChanged(sender As Object, e As EventArgs) Implements IWizardController.AfterIndexChanged
    Public Event BeforeIndexChanged(sender As Object, e As EventArgs) Implements IWizardController.BeforeIndexChanged
    Public Event Finished(sender As Object, e As EventArgs) Implements IWizardController.Finished
    Protected Sub OnAfterIndexChanged()
        RaiseEvent AfterIndexChanged(Me, EventArgs.Empty)
    End Sub
    Protected Sub OnBeforeIndexChanged()
        RaiseEvent BeforeIndexChanged(Me, EventArgs.Empty)
    End Sub
    Protected Sub OnFinished()
        RaiseEvent Finished(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' The current page's handlers are removed and the page list is emptied; _Index stays.
    ''' </summary>
    Public Sub Cancel() Implements IWizardController.Cancel
        ' The guard covers an index left past the end of the list, for example after pages are
        ' removed through WizardForms.
        If _Index < _WizardForms.Count Then
            RemoveHandler BeforeIndexChanged, AddressOf _WizardForms(_Index).BeforeIndexChanged
            RemoveHandler AfterIndexChanged, AddressOf _WizardForms(_Index).AfterIndexChanged
        End If
        _WizardForms.Clear()
    End Sub
    Public ReadOnly Property Index As Integer Implements IWizardController.Index
        Get
            Return _Index
        End Get
    End Property
    Public Sub SetBack() Implements IWizardController.SetBack
        OnBeforeIndexChanged()
        If _Index > 0 Then
            RemoveHandler BeforeIndexChanged, AddressOf _WizardForms(_Index).BeforeIndexChanged
            RemoveHandler AfterIndexChanged, AddressOf _WizardForms(_Index).AfterIndexChanged

            _Index -= 1

            ' The incoming page's AfterIndexChanged is attached before the event is raised, so
            ' that page alone receives it; its BeforeIndexChanged is attached only afterwards.
            AddHandler AfterIndexChanged, AddressOf _WizardForms(_Index).AfterIndexChanged
            OnAfterIndexChanged()
            AddHandler BeforeIndexChanged, AddressOf _WizardForms(_Index).BeforeIndexChanged
        End If
    End Sub
    Public Sub SetContinue() Implements IWizardController.SetContinue
        ' With three pages, continuing from index 1 moves to 2, and continuing from index 2 raises
        ' Finished while the index stays at 2.
        If _Index < _WizardForms.Count - 1 Then
            ' The event is raised before detaching, so the outgoing page still receives
            ' BeforeIndexChanged.
            OnBeforeIndexChanged()
            RemoveHandler BeforeIndexChanged, AddressOf _WizardForms(_Index).BeforeIndexChanged
            RemoveHandler AfterIndexChanged, AddressOf _WizardForms(_Index).AfterIndexChanged

            _Index += 1

            AddHandler AfterIndexChanged, AddressOf _WizardForms(_Index).AfterIndexChanged
            OnAfterIndexChanged()
            AddHandler BeforeIndexChanged, AddressOf _WizardForms(_Index).BeforeIndexChanged
        Else
            OnFinished()
        End If
    End Sub
    Public ReadOnly Property WizardForms As List(Of IWizard) Implements IWizardController.WizardForms
        Get
            Return _WizardForms
        End Get
    End Property
    Public Sub Run() Implements IWizardController.Run
        If _WizardForms.Count > 0 Then
            ' Detaching first keeps a repeated Run from leaving the previous page subscribed
            ' alongside page 0.
            If _Index < _WizardForms.Count Then
                RemoveHandler BeforeIndexChanged, AddressOf _WizardForms(_Index).BeforeIndexChanged
                RemoveHandler AfterIndexChanged, AddressOf _WizardForms(_Index).AfterIndexChanged
            End If
            _Index = 0
            AddHandler AfterIndexChanged, AddressOf _WizardForms(0).AfterIndexChanged
            OnAfterIndexChanged()
            AddHandler BeforeIndexChanged, AddressOf _WizardForms(0).BeforeIndexChanged
        End If
    End Sub
End Class
