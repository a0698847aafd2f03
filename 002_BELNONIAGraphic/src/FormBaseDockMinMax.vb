' Hosts a form in a parent control and switches it between a minimized and a maximized docking
' state. The current state lives in locDockState and starts as Minimized. Clicking
' DockMinMaxControl1, left-double-clicking HeaderLabel or Panel1, or calling DoMaximize or
' DoMinimize all change it. Each change goes through OnDockChanging, which first copies the state
' onto DockMinMaxControl1 and then raises DockChanging so that host code can react.
Imports SellaVia.Windows.Contracts

Public Class FormBaseDockMinMax
    Implements SellaVia.Windows.Contracts.IDockingMinMax

    Private locDockControl As Control = Nothing

    ''' <summary>
    ''' The Load handler copies this initial value into DockMinMaxControl1, so the control matches
    ''' the state when the form is first shown.
    ''' </summary>
    Private locDockState As DockingEvent = DockingEvent.Minimized


    Private locDockabled As Boolean = True

    Public Event DockChanging(ByVal sender As Object, ByVal e As SellaVia.Windows.Contracts.DockingMinMaxEventArg) Implements SellaVia.Windows.Contracts.IDockingMinMax.DockChanging


    Public ReadOnly Property DockControl() As System.Windows.Forms.Control Implements SellaVia.Windows.Contracts.IDockingMinMax.DockControl
        Get
            Return Me.locDockControl
        End Get
    End Property
    Public Property Dockabled() As Boolean Implements SellaVia.Windows.Contracts.IDockingMinMax.Dockabled
        Get
            Return Me.locDockabled
        End Get
        Set(ByVal value As Boolean)
            Me.locDockabled = value
            ' Hiding the control removes only the click path for toggling. A double-click on the
            ' header and the Friend methods still change the state.
            Me.DockMinMaxControl1.Visible = Me.locDockabled
        End Set
    End Property
    Public Sub DockInControl(ByVal con As System.Windows.Forms.Control) Implements SellaVia.Windows.Contracts.IDockingMinMax.DockInControl

        ' Only the first call records con, so DockControl keeps reporting that first container.
        ' Later calls detach the form from its current parent before HelpFunction docks it into
        ' con.
        If Me.locDockControl Is Nothing Then

            Me.locDockControl = con
        Else
            If TypeOf Me.Parent Is Control Then
                Me.Parent.Controls.Remove(Me)
            End If

        End If
        SellaVia.HelpFunction.DockWinInControl(Me, con)
    End Sub
    Protected Sub OnDockChanging()

        ' The control is updated before the event is raised, so handlers already see a matching
        ' visual state.
        Me.DockMinMaxControl1.DockState = Me.locDockState
        RaiseEvent DockChanging(Me, New SellaVia.Windows.Contracts.DockingMinMaxEventArg(Me.locDockState))

    End Sub

    Private Sub FormBaseDockMinMax_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.DockMinMaxControl1.DockState = Me.locDockState
    End Sub

    Private Sub DockMinMaxControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DockMinMaxControl1.Click
        ' Flips between the two states. Any other value is left as it is, yet the event below is
        ' still raised.
        Select Case Me.locDockState
            Case DockingEvent.Minimized
                Me.locDockState = DockingEvent.Maximized
            Case DockingEvent.Maximized
                Me.locDockState = DockingEvent.Minimized
        End Select
        Me.OnDockChanging()
    End Sub
    Friend Sub DoMaximize()
        ' Nothing is raised when the form is already maximized, so repeated calls do not
        ' re-trigger the handlers.
        If Me.locDockState <> DockingEvent.Maximized Then
            Me.locDockState = DockingEvent.Maximized
            Me.OnDockChanging()

        End If
    End Sub
    Friend Sub DoMinimize()
        If Me.locDockState <> DockingEvent.Minimized Then
            Me.locDockState = DockingEvent.Minimized
            Me.OnDockChanging()
        End If
    End Sub
    Private Sub Panel1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles HeaderLabel.MouseDoubleClick, Panel1.MouseDoubleClick
        ' Only the left button toggles. Other buttons are ignored and raise no event.
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Select Case Me.locDockState
                Case DockingEvent.Minimized
                    Me.locDockState = DockingEvent.Maximized
                Case DockingEvent.Maximized
                    Me.locDockState = DockingEvent.Minimized
            End Select
            Me.OnDockChanging()
        End If
    End Sub


End Class
