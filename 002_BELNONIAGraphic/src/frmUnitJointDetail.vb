' Hosts the unit joint detail graphic in a dockable form and keeps its view fitted. Load binds the
' graphic's viewport to the picture box and sets its margin, size and font. Docking changes and
' certain workplace changes then call ZoomAll. The workplace handler is attached in the
' constructor and detached on dispose, so the service keeps no reference to a closed form.
Imports SellaVia.Common
Imports SellaVia.Windows.Contracts

''' <summary>
''' Graphics-Form for the unit joint detail
''' </summary>
''' <remarks></remarks>
Public Class frmUnitJointDetail
    Inherits FormBaseDockMinMax

    'Graphic
    Private locGraphic As UnitJointDetail = UnitJointDetail.GetInstance
    Private Koordsyst As New CoordinateSystem _
        (New Point(10, 30), New Point(50, 50), 3, "y", "z")
    'END Graphic

    Private _WorkPlaceManage As IWorkPlace = Nothing

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()
        Me._WorkPlaceManage = CType(BELNONIA.Project.ApplicationServices.GetInstance.GetService(GetType(IViewController)), IViewController)
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        If Not Me._WorkPlaceManage Is Nothing Then
            ' Subscribe only when the service was found; without it, workplace changes are not
            ' followed.
            AddHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If
    End Sub

    Private Sub frmUnitJointDetail_DockChanging(ByVal sender As System.Object, ByVal e As SellaVia.Windows.Contracts.DockingMinMaxEventArg) Handles MyBase.DockChanging
        ' Refit the whole drawing, since docking changes the area it has to fill.
        locGraphic.Picture.Viewport.ZoomAll()
    End Sub

    Private Sub frmUnitJointDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Graphic
        Me.locGraphic.Picture.Viewport.SetPictureControls(Me.PictureBox1, Nothing)
        Me.locGraphic.Picture.Viewport.SetMargin(20, 20)
        ' The viewport covers the whole picture box from its top-left corner, sized as it was at
        ' load.
        Me.locGraphic.Picture.Viewport.Size(0, 0, Me.PictureBox1.Width, Me.PictureBox1.Height, False)
        Me.locGraphic.Picture.Viewport.Font = New Font("Arial", 7)
        'End Graphic
        Me.HeaderLabel.Text = My.Resources.BelnoniaGrafic2D.JointDetail
    End Sub

    Private Sub paint_koordinatsyst(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Me.Koordsyst.Draw(e.Graphics)
    End Sub

    Private Sub frmUnitJointDetail_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        If Not Me._WorkPlaceManage Is Nothing Then
            RemoveHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If
    End Sub

    Private Sub WorkPlace_WorkPlaceChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Only these two workplace names cause a refit; any other name leaves the view as it is.
        Select Case Me._WorkPlaceManage.WorkPlace
            Case "GraphicResultsWinHorizontal"
                Me.locGraphic.Picture.Viewport.ZoomAll()
            Case "GraphicResultssWinVertical"
                Me.locGraphic.Picture.Viewport.ZoomAll()
        End Select
    End Sub

End Class
