' Provides a results toolbar that switches the application's workplace layout by assigning string
' keys to the view controller's WorkPlace property. The constructor fetches the view controller
' and the calculation service from the application service locator, then subscribes to the
' calculation's IsCalculated and Cleared events. Those events show or hide the result buttons.
' Buttons start hidden on Load, appear once a calculation finishes, and hide again when it is
' cleared, and the handlers are detached on Disposed.
Imports SellaVia
Imports SellaVia.Common

Public Class frmResultsControlThorn
#Region "Membervariable"
    Private _ViewContr As IViewController
    Private _WorkPlaceManage As IWorkPlace = Nothing
    ''' <summary>
    ''' Holds the layout key of the last result view picked with the thorns, reinforcement or
    ''' details button.
    ''' </summary>
    Private _showelement As String = String.Empty
    Private locDockState As SellaVia.Windows.Contracts.DockingEvent = SellaVia.Windows.Contracts.DockingEvent.Docked
#End Region 'Membervariable

#Region "Constructors"
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _ViewContr = CType(Project.ApplicationServices.GetInstance.GetService(GetType(IViewController)), IViewController)
        ' The view controller also serves as the IWorkPlace, so every button writes its layout key
        ' through this same object.
        _WorkPlaceManage = _ViewContr
        Dim HCContr As Interfaces.ICalculation = CType(Project.ApplicationServices.GetInstance.GetService(GetType(Interfaces.ICalculation)), Interfaces.ICalculation)
        Dim calculation As Interfaces.ICalculation = CType(Project.ApplicationServices.GetInstance.GetService(GetType(Interfaces.ICalculation)), Interfaces.ICalculation)
        ' These subscriptions keep the form reachable from the calculation service. The Disposed
        ' handler removes them using the same AddressOf targets so they match.
        AddHandler calculation.Cleared, AddressOf Calculation_OnCleared
        AddHandler calculation.IsCalculated, AddressOf Calculation_IsCalculated
    End Sub
#End Region 'Constructors

#Region "Events"

    Private Sub WindowsHorizontalToolStripButton_Click(sender As Object, e As EventArgs) Handles WindowsHorizontalToolStripButton.Click
        ' Clicking an already checked orientation button does nothing, so the workplace is not
        ' reassigned, and the two buttons behave as a radio pair.
        If Not WindowsHorizontalToolStripButton.Checked Then
            WindowsHorizontalToolStripButton.Checked = True
            WindowsVerticalToolStripButton.Checked = False
            _WorkPlaceManage.WorkPlace = "GraphicResultsWinHorizontal"
        End If
    End Sub

    Private Sub WindowsVerticalToolStripButton_Click(sender As Object, e As EventArgs) Handles WindowsVerticalToolStripButton.Click
        If Not WindowsVerticalToolStripButton.Checked Then
            WindowsHorizontalToolStripButton.Checked = False
            WindowsVerticalToolStripButton.Checked = True
            _WorkPlaceManage.WorkPlace = "GraphicResultssWinVertical"
        End If
    End Sub

    Private Sub btn_thorns_Click(sender As Object, e As EventArgs) Handles btn_thorns.Click
        _showelement = "ResultGraphic"
        _WorkPlaceManage.WorkPlace = "ResultGraphic"
        ' Only the thorns result view offers the horizontal or vertical choice, so the orientation
        ' strip is shown here and hidden for the reinforcement and details views.
        WindowOrientationToolStrip.Visible = True
    End Sub

    Private Sub btn_reinforcement_Click(sender As Object, e As EventArgs) Handles btn_reinforcement.Click
        _showelement = "ReinforcementGraphic"
        _WorkPlaceManage.WorkPlace = "ReinforcementGraphic"
        WindowOrientationToolStrip.Visible = False
    End Sub

    Private Sub btn_Details_Click(sender As Object, e As EventArgs) Handles btn_Details.Click
        _showelement = "ResultDetailGraphic"
        _WorkPlaceManage.WorkPlace = "ResultDetailGraphic"
        WindowOrientationToolStrip.Visible = False
    End Sub

    ''' <summary>
    ''' Runs when a calculation completes and reveals all six result buttons and the orientation
    ''' strip, regardless of which view was last active.
    ''' </summary>
    Private Sub Calculation_IsCalculated(sender As Object, e As EventArgs)
        btn_thorns.Visible = True
        btn_reinforcement.Visible = True
        btn_Details.Visible = True
        btn_bearingComp.Visible = True
        btn_carryComp.Visible = True
        btn_Cut.Visible = True

        WindowOrientationToolStrip.Visible = True
    End Sub
    Private Sub Calculation_OnCleared(sender As Object, e As EventArgs)
        HideButtons()
    End Sub

    Private Sub frmResultsControlThorn_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' The service is resolved again rather than kept in a field, so the handlers come off only
        ' if the locator returns the instance the constructor subscribed to.
        Dim calculation As Interfaces.ICalculation = CType(Project.ApplicationServices.GetInstance.GetService(GetType(Interfaces.ICalculation)), Interfaces.ICalculation)
        RemoveHandler calculation.Cleared, AddressOf Calculation_OnCleared
        RemoveHandler calculation.IsCalculated, AddressOf Calculation_IsCalculated
    End Sub

    ''' <summary>
    ''' All result buttons, including the component and section buttons, and the orientation
    ''' strip are hidden.
    ''' </summary>
    Private Sub HideButtons()

        btn_thorns.Visible = False
        btn_reinforcement.Visible = False
        btn_Details.Visible = False
        btn_bearingComp.Visible = False
        btn_carryComp.Visible = False
        btn_Cut.Visible = False
        WindowOrientationToolStrip.Visible = False

    End Sub


    ''' <summary>
    ''' Hiding the buttons at load means no result buttons show before the first IsCalculated event.
    ''' </summary>
    Private Sub frmResultsControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        HideButtons()
    End Sub


#End Region 'Events

#Region "EventsButtons"

    Private Sub btn_bearingComp_Click(sender As Object, e As EventArgs) Handles btn_bearingComp.Click
        ' The component and section buttons switch to a maximized layout key and leave the
        ' orientation strip and _showelement unchanged.
        _WorkPlaceManage.WorkPlace = "BearingCompMaximize"
    End Sub

    Private Sub btn_carryComp_Click(sender As Object, e As EventArgs) Handles btn_carryComp.Click
        _WorkPlaceManage.WorkPlace = "CarryCompMaximize"
    End Sub

    Private Sub btn_Cut_Click(sender As Object, e As EventArgs) Handles btn_Cut.Click
        _WorkPlaceManage.WorkPlace = "CutMaximize"
    End Sub

#End Region 'EventsButtons

    ''' <summary>
    ''' Paints a 28-pixel band from y=0 to 27 in the inactive border color and the button-face area
    ''' from y=28 to 97. A shadow line at y=27 and a highlight line at y=28 form the edge between
    ''' them.
    ''' </summary>
    Private Sub frmResultsControlThorn_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        e.Graphics.FillRectangle(SystemBrushes.InactiveBorder, 0, 0, Me.ClientSize.Width, 28)
        e.Graphics.FillRectangle(SystemBrushes.ButtonFace, 0, 28, Me.ClientSize.Width, 70)
        e.Graphics.DrawLine(SystemPens.ButtonShadow, 0, 27, Me.ClientSize.Width, 27)
        e.Graphics.DrawLine(SystemPens.ButtonHighlight, 0, 28, Me.ClientSize.Width, 28)
    End Sub
End Class
