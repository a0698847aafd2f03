' Shows cut BB, headed as the sketch cut, in PictureBox1 through the viewport of the GraphicCutBB
' instance. Setup and refitting follow the same pattern as cut AA: Load configures the viewport,
' and both DockChanging and the geometry layout workplace values call ZoomAll. Its axis marker is
' labelled x and z.
Imports SellaVia.ViewGraphic
Imports SellaVia.Windows.Contracts

Public Class frmGraphicCutBB

    Private locGraphic As GraphicCutBB = GraphicCutBB.GetInstance
    ''' <summary>
    ''' Axis labels are x and z, where cut AA uses y and z.
    ''' </summary>
    Private Koordsyst As New CoordinateSystem(New Drawing.Point(10, 30), New Drawing.Point(50, 50), 3, "x", "z")
    Private _WorkPlaceManage As SellaVia.Common.IWorkPlace = Nothing

    Public Sub New()

        MyBase.New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        _WorkPlaceManage = DirectCast(BELNONIA.Project.ApplicationServices.getInstance().GetService(GetType(SellaVia.Common.IViewController)), SellaVia.Common.IViewController)

        If Not _WorkPlaceManage Is Nothing Then
            AddHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If
    End Sub

    Private Sub frmGraphicCutBB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The picture box is attached first, and the viewport is then sized to the box's
        ' dimensions at load time.
        locGraphic.Picture.Viewport.SetPictureControls(PictureBox1, Nothing)
        locGraphic.Picture.Viewport.SetMargin(50, 50)
        locGraphic.Picture.Viewport.TextPortrayal = SellaVia.ViewGraphic.vp_Viewport.eTextPortrayal.Raster
        locGraphic.Picture.Viewport.Size(0, 0, PictureBox1.Width, PictureBox1.Height, False)
        locGraphic.Picture.Viewport.Font = New Font("Arial", 7)

        Me.HeaderLabel.Text = My.Resources.BelnoniaGrafic2D.ScetchCut

    End Sub

    Private Sub frmGraphicCutBB_DockChanging(sender As Object, e As DockingMinMaxEventArg) Handles Me.DockChanging

        ' After docking or undocking, the picture box sits in a different container, so the
        ' drawing is fitted again.
        locGraphic.Picture.Viewport.ZoomAll()

    End Sub

    Private Sub paint_koordinatsyst(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Koordsyst.Draw(e.Graphics)
    End Sub

    Private Sub WorkPlace_WorkPlaceChanged(sender As Object, e As EventArgs)

        Dim locWorkPlace As String = _WorkPlaceManage.WorkPlace
        Select Case locWorkPlace
            Case "GraphicGeometryWinHorizontal"
                ' Horizontal and vertical split layouts both change this panel's size. Any other
                ' value returns without changing the view.
                locGraphic.Picture.Viewport.ZoomAll()
            Case "GraphicGeometryWinVertical"
                locGraphic.Picture.Viewport.ZoomAll()
            Case Else
                Return
        End Select

    End Sub
End Class
