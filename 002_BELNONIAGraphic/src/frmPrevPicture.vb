' Shows a fixed reference picture of the reinforcement parts and chooses the image by the model's
' design code. The form attaches itself to the view controller to receive model property changes,
' and it listens to the calculation's Cleared event. Both paths end in Calculation_OnCleared,
' which rereads the model and swaps the image. The controller must already hold a model when the
' constructor runs, because the position is read there.
Imports System.ComponentModel
Imports BELNONIA.Calculation
Imports BELNONIA.Project
Imports BELNONIA.Interfaces
Imports SellaVia.Common
Public Class frmPrevPicture
    Implements IView

    Protected _locViewController As IViewController
    Private _Calculation As ICalculation
    Private _Pos As BELNONIAPosition

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie eine Initialisierung nach dem InitializeComponent()-Aufruf hinzu.
        Me.Dockabled = False

        ' View Controller einbinden
        _locViewController = ApplicationServices.GetInstance.GetService(GetType(IViewController))

        ' Mit Model verknüpfen
        _locViewController.Attach(Me)

        ' Am Modell anbinden
        _Pos = _locViewController.Model

        ' Bei Modellveränderung informiert werden (notwendig bei unsaved ....)
        _Calculation = ApplicationServices.GetInstance.GetService(GetType(ICalculation))
        ' The handler is removed again in Disposed, so the calculation service holds no reference
        ' to a closed form.
        AddHandler _Calculation.Cleared, AddressOf Calculation_OnCleared

    End Sub
    Private Sub frmPrevPicture_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        RemoveHandler _Calculation.Cleared, AddressOf Calculation_OnCleared
    End Sub

    Private Sub frmPrevPicture_Load(sender As Object, e As EventArgs) Handles Me.Load
        HeaderLabel.Text = My.Resources.BelnoniaGrafic2D.OverviewOfTheReinforcementParts
    End Sub

    Private Sub Calculation_OnCleared(sender As Object, e As EventArgs)
        ' Rereading the model picks up the controller's current position instead of the one
        ' captured in the constructor.
        _Pos = _locViewController.Model
        Select Case _Pos.GeneralStatements.DesignCode
            ' Codes PL, ITA, A and NL get BewehrungsDetails. Any other code, for example DE, falls
            ' to Case Else and gets Bild_HSD_Bewehrung. Zoom keeps the image's aspect ratio inside
            ' the box.
            Case "PL", "ITA", "A", "NL" ' Länder ohne Eurocode
                Me.PictureBox2.Image = My.Resources.Resources.BewehrungsDetails
                Me.PictureBox2.SizeMode = PictureBoxSizeMode.Zoom
            Case Else
                Me.PictureBox2.Image = My.Resources.Resources.Bild_HSD_Bewehrung
                Me.PictureBox2.SizeMode = PictureBoxSizeMode.Zoom
        End Select

    End Sub

#Region "Events"
    Public Sub ModelPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements IView.ModelPropertyChanged

        ' PropertyName can carry several names joined by '|'. For example,
        ' "X|GeneralStatements.DesignCode" splits into two entries, and the second one triggers
        ' the image refresh.
        For Each name As String In e.PropertyName.Split("|"c)
            Select Case name
                Case "IModel", "GeneralStatements.DesignCode"
                    Me.Calculation_OnCleared(sender, e)
            End Select
        Next name
    End Sub
#End Region ' Events

End Class
