' Shows the detail cut AA graphic in PictureBox1 and keeps it fitted when the reinforcement window
' layout changes. The constructor gets the view controller service and subscribes to its
' WorkPlaceChanged event. Load binds the DetailCutAA viewport to the picture box, and Disposed
' removes the subscription again.
Imports SellaVia.ViewGraphic
Imports SellaVia.Windows

Public Class frmDetailCutAA

    Private locGraphic As DetailCutAA = DetailCutAA.GetInstance
    ''' <summary>
    ''' Axis marker labelled y and z, drawn by paint_koordinatsyst.
    ''' </summary>
    Private Koordsyst As New CoordinateSystem(New Drawing.Point(10, 30), New Drawing.Point(50, 50), 3, "y", "z")
    Private _WorkPlaceManage As SellaVia.Common.IWorkPlace = Nothing

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' The service is requested as IViewController and kept as IWorkPlace. If it is missing,
        ' the field stays Nothing and no workplace events arrive.
        _WorkPlaceManage = DirectCast(BELNONIA.Project.ApplicationServices.getInstance().GetService(GetType(SellaVia.Common.IViewController)), SellaVia.Common.IViewController)

        If Not _WorkPlaceManage Is Nothing Then
            AddHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If

    End Sub


    Private Sub frmDetailCutAA_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If Not _WorkPlaceManage Is Nothing Then
            ' The service holds a reference to this handler, so it must be removed or the disposed
            ' form would stay reachable and still be called.
            RemoveHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If
    End Sub

    Private Sub paint_koordinatsyst(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Koordsyst.Draw(e.Graphics)
    End Sub

    Private Sub frmDetailCutAA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        locGraphic.Picture.Viewport.SetPictureControls(PictureBox1, Nothing)
        locGraphic.Picture.Viewport.SetMargin(20, 20)

        locGraphic.Picture.Viewport.Size(0, 0, PictureBox1.Width, PictureBox1.Height, False)
        locGraphic.Picture.Viewport.Font = New Font("Arial", 7)

        Me.HeaderLabel.Text = My.Resources.BelnoniaGrafic2D.DetailCutAA

    End Sub

    Private Sub WorkPlace_WorkPlaceChanged(sender As Object, e As EventArgs)

        Dim locWorkPlace As String = _WorkPlaceManage.WorkPlace
        Select Case locWorkPlace
            Case "GraphicReinfWinVertical"
                ' Both reinforcement window layouts change the space available, so the drawing is
                ' refitted. Any other workplace value is ignored.
                locGraphic.Picture.Viewport.ZoomAll()
            Case "GraphicReinfWinHorizontal"
                locGraphic.Picture.Viewport.ZoomAll()
            Case Else
                Return
        End Select

    End Sub

End Class
