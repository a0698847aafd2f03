' Hosts the picture box for individual point loads and binds the viewport of the PointLoadGraphic
' instance to it on load. The form subscribes to workplace changes in the constructor and
' unsubscribes on dispose. When the workplace switches to the horizontal or vertical loads
' arrangement, or when the form is docked, the viewport runs ZoomAll to fit the drawing to the new
' picture box size.
Imports BELNONIA.Interfaces
Imports BELNONIA.DetCalcValue
Imports SellaVia.Common
Imports SellaVia.Windows.Contracts
Imports BELNONIA.Project


Public Class frmPointLoads

    Dim locGraphic As PointLoadGraphic = PointLoadGraphic.GetInstance()
    Dim Koordsyst As CoordinateSystem = New CoordinateSystem(New Point(10, 30), New Point(50, 50), 4, "y", "x")
    Dim _WorkPlaceManage As IWorkPlace = Nothing

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie eine Initialisierung nach dem InitializeComponent()-Aufruf hinzu.
        _WorkPlaceManage = ApplicationServices.GetInstance.GetService(GetType(IViewController))
        ' The handler is attached only if the service was found, and the same check guards its
        ' removal in Disposed.
        If _WorkPlaceManage IsNot Nothing Then AddHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
    End Sub
    Private Sub frmGraphicCutAA_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        locGraphic.Picture.Viewport.SetPictureControls(PictureBox1, Nothing)
        ' The margins are set before the viewport is sized to the picture box's full width and
        ' height, starting at 0,0.
        locGraphic.Picture.Viewport.SetMargin(20, 20)
        locGraphic.Picture.Viewport.Size(0, 0, PictureBox1.Width, PictureBox1.Height, False)
        locGraphic.Picture.Viewport.Font = New System.Drawing.Font("Arial", 7)

        HeaderLabel.Text = My.Resources.BelnoniaGrafic2D.IndividualLoads
    End Sub
    Private Sub frmGraphicCutAA_DockChanging(sender As Object, e As DockingMinMaxEventArg) Handles Me.DockChanging
        ' nur sinnvoll beim Docking
        locGraphic.Picture.Viewport.ZoomAll()
    End Sub

    Private Sub frmPointLoads_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If _WorkPlaceManage IsNot Nothing Then RemoveHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
    End Sub

    Private Sub paint_koordinatsyst(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Me.Koordsyst.Draw(e.Graphics)
    End Sub

#Region "IWorkPlace"
    Private Sub WorkPlace_WorkPlaceChanged(sender As Object, e As EventArgs)
        Dim w As String = _WorkPlaceManage.WorkPlace
        ' Only the two loads layout names written by the loads toolbar trigger a ZoomAll. Any
        ' other workplace name is ignored.
        Select Case w
            Case "GraphicLoadsWinVertical"
                locGraphic.Picture.Viewport.ZoomAll()
            Case "GraphicLoadsWinHorizontal"
                locGraphic.Picture.Viewport.ZoomAll()
        End Select
    End Sub
#End Region

End Class
