' Shows cut AA in PictureBox1 through the viewport of the GraphicCutAA instance and refits it
' whenever its size may have changed. Load sets up the viewport. The form's own DockChanging event
' and the two geometry layout workplace values each trigger ZoomAll. The constructor subscribes to
' the view controller's WorkPlaceChanged event.
Imports SellaVia.ViewGraphic
Imports SellaVia.Windows.Contracts

Public Class frmGraphicCutAA

    Private locGraphic As GraphicCutAA = GraphicCutAA.GetInstance
    Private Koordsyst As New CoordinateSystem(New Drawing.Point(10, 30), New Drawing.Point(50, 50), 3, "y", "z")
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

    Private Sub frmGraphicCutAA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        locGraphic.Picture.Viewport.SetPictureControls(PictureBox1, Nothing)
        ' Sets a 50-pixel margin and raster text, then sizes the viewport to the picture box as it
        ' is at load time.
        locGraphic.Picture.Viewport.SetMargin(50, 50)
        locGraphic.Picture.Viewport.TextPortrayal = SellaVia.ViewGraphic.vp_Viewport.eTextPortrayal.Raster
        locGraphic.Picture.Viewport.Size(0, 0, PictureBox1.Width, PictureBox1.Height, False)
        locGraphic.Picture.Viewport.Font = New Font("Arial", 7)

        Me.HeaderLabel.Text = My.Resources.BelnoniaGrafic2D.CutAA

    End Sub

    Private Sub frmGraphicCutAA_DockChanging(sender As Object, e As DockingMinMaxEventArg) Handles Me.DockChanging

        ' Docking moves the form into a container of another size, so the drawing is fitted to the
        ' new area.
        locGraphic.Picture.Viewport.ZoomAll()

    End Sub

    Private Sub paint_koordinatsyst(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Koordsyst.Draw(e.Graphics)
    End Sub

    Private Sub WorkPlace_WorkPlaceChanged(sender As Object, e As EventArgs)

        Dim locWorkPlace As String = _WorkPlaceManage.WorkPlace
        Select Case locWorkPlace
            Case "GraphicGeometryWinVertical"
                ' Both split orientations resize the panel holding this form. Other workplace
                ' values leave the view unchanged.
                locGraphic.Picture.Viewport.ZoomAll()
            Case "GraphicGeometryWinHorizontal"
                locGraphic.Picture.Viewport.ZoomAll()
            Case Else
                Return
        End Select

    End Sub

End Class
