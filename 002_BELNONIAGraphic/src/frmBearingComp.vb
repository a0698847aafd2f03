' Shows the bearing component graphic in PictureBox1 and keeps it fitted. The constructor
' subscribes to the view controller's WorkPlaceChanged event. The Disposed handler removes that
' subscription, so the service stops holding a reference to a disposed form. Load binds the
' viewport of the instance from GetInstance to the picture box. Both a dock state change and the
' two listed workplace layouts call ZoomAll.
Imports BELNONIA.Project

Public Class frmBearingComp

    Private locGraphic As BELNONIA.Graphic.BearingCompGraphic = BELNONIA.Graphic.BearingCompGraphic.GetInstance
    Private _WorkPlaceManage As SellaVia.Common.IWorkPlace = Nothing
    Public Sub New()

        InitializeComponent()
        _WorkPlaceManage = CType(ApplicationServices.GetInstance.GetService(GetType(SellaVia.Common.IViewController)), SellaVia.Common.IViewController)
        If Not _WorkPlaceManage Is Nothing Then
            AddHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If
    End Sub

    Private Sub frmGraphicCutAA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With locGraphic.Picture

            .Viewport.SetPictureControls(Me.PictureBox1, Nothing)
            .Viewport.SetMargin(20, 20)
            ' The viewport takes the picture box size as it is when the form loads.
            .Viewport.Size(0, 0, Me.PictureBox1.Width, Me.PictureBox1.Height, False)
            .Viewport.Font = New System.Drawing.Font("Arial", 7)
        End With
        ' The header repeats the form caption, while the sibling forms read their header from
        ' resource strings.
        Me.HeaderLabel.Text = Me.Text
    End Sub

    Private Sub frmGraphicCutAA_DockChanging(ByVal sender As Object, ByVal e As SellaVia.Windows.Contracts.DockingMinMaxEventArg) Handles Me.DockChanging
        locGraphic.Picture.Viewport.ZoomAll()
    End Sub
    Private Sub frmBearingComp_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If Not _WorkPlaceManage Is Nothing Then
            RemoveHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If
    End Sub
    Private Sub WorkPlace_WorkPlaceChanged(sender As Object, e As System.EventArgs)
        ' Any other workplace name leaves the view unchanged.
        Select Case _WorkPlaceManage.WorkPlace
            Case "GraphicResultsWinHorizontal"
                locGraphic.Picture.Viewport.ZoomAll()
            Case "GraphicResultssWinVertical"
                locGraphic.Picture.Viewport.ZoomAll()
        End Select
    End Sub
End Class
