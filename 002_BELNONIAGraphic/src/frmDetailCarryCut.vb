' Shows the detail cut of the carrying component in PictureBox1, with an axis glyph labelled y and
' x, using the instance returned by DetailCarryCut.GetInstance. The constructor hooks the view
' controller's WorkPlaceChanged event when that service exists, and the Disposed handler unhooks
' it. These two steps must stay paired, or the service keeps a reference to a disposed form. Load
' binds the viewport to the picture box size at that moment with 20 by 20 margins, and sets the
' header text from resources.
Imports BELNONIA.Project

Public Class frmDetailCarryCut
    Private locGraphic As BELNONIA.Graphic.DetailCarryCut = BELNONIA.Graphic.DetailCarryCut.GetInstance
    Private Koordsyst As New CoordinateSystem(New System.Drawing.Point(10, 30), _
                                          New System.Drawing.Point(50, 50), _
                                          4, "y", "x")
    Private _WorkPlaceManage As SellaVia.Common.IWorkPlace = Nothing
    Public Sub New()

        InitializeComponent()
        ' When the lookup yields Nothing, both this subscription and the later removal are
        ' skipped.
        _WorkPlaceManage = CType(ApplicationServices.GetInstance.GetService(GetType(SellaVia.Common.IViewController)), SellaVia.Common.IViewController)
        If Not _WorkPlaceManage Is Nothing Then
            AddHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If
    End Sub

    Private Sub frmDetailCarryCut_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With locGraphic.Picture

            .Viewport.SetPictureControls(Me.PictureBox1, Nothing)
            .Viewport.SetMargin(20, 20)
            .Viewport.Size(0, 0, Me.PictureBox1.Width, Me.PictureBox1.Height, False)
            .Viewport.Font = New System.Drawing.Font("Arial", 7)
        End With

        Me.HeaderLabel.Text = My.Resources.BelnoniaGrafic2D.DetailCutCarryingComponent
    End Sub

    Private Sub frmDetailCarryCut_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        If Not _WorkPlaceManage Is Nothing Then
            RemoveHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If
    End Sub

    Private Sub paint_koordinatsyst(ByVal sender As Object, _
             ByVal e As System.Windows.Forms.PaintEventArgs)

        Me.Koordsyst.Draw(e.Graphics)

    End Sub
    Private Sub WorkPlace_WorkPlaceChanged(sender As Object, e As System.EventArgs)
        ' Re-fits the drawing only when the workplace switches to one of the two reinforcement
        ' layouts.
        Select Case _WorkPlaceManage.WorkPlace
            Case "GraphicReinfWinVertical"
                Me.locGraphic.Picture.Viewport.ZoomAll()
            Case "GraphicReinfWinHorizontal"
                Me.locGraphic.Picture.Viewport.ZoomAll()
        End Select

    End Sub
End Class
