' Shows line loads in a picture box through the LineLoadGraphic object returned by GetInstance,
' and re-fits the view whenever the form's space changes. The Load handler binds that graphic's
' viewport to PictureBox1 and sizes it to the box. After that, both a docking change and a switch
' to one of the two loads window layouts call ZoomAll so the drawing fills the new area. The
' workplace subscription made in the constructor is removed again in the Disposed handler.
Imports SellaVia.Common
Imports SellaVia.Windows.Contracts

Public Class frmLineLoads

#Region "private Member"
    ''' <summary>
    ''' Taken from GetInstance rather than constructed here; its viewport is only bound to this
    ''' form's picture box in the Load handler, so it must not be drawn through before Load runs.
    ''' </summary>
    Private locGraphic As LineLoadGraphic = LineLoadGraphic.GetInstance
    Private Koordsyst As New CoordinateSystem(New Point(10, 30), New Point(50, 50), 4, "y", "x")
    Private _WorkPlaceManage As IWorkPlace = Nothing

#End Region

#Region "Construktor"
    Public Sub New()


        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()


        ' The service result is cast to IViewController; if it yields Nothing, the form still
        ' works but never reacts to workplace changes.
        _WorkPlaceManage = CType(Project.ApplicationServices.GetInstance.GetService(GetType(IViewController)), IViewController)
        If Not _WorkPlaceManage Is Nothing Then
            AddHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
#End Region

#Region "public Methods"

#End Region

#Region "private Methods"

    Private Sub frmGraphicCutAA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        locGraphic.Picture.Viewport.SetPictureControls(PictureBox1, Nothing)
        locGraphic.Picture.Viewport.SetMargin(20, 20)
        ' Sizes the viewport from the origin to the picture box's size at load time, after the
        ' 20-pixel margins above are set.
        locGraphic.Picture.Viewport.Size(0, 0, PictureBox1.Width, PictureBox1.Height, False)
        locGraphic.Picture.Viewport.font = New System.Drawing.Font("Arial", 7)

        HeaderLabel.Text = My.Resources.BelnoniaGrafic2D.LineLoads

    End Sub

    Private Sub frmGraphicCutAA_DockChanging(sender As Object, e As DockingMinMaxEventArg) Handles Me.DockChanging
        locGraphic.Picture.Viewport.ZoomAll()
    End Sub

    Private Sub paint_koordinatsyst(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        Koordsyst.Draw(e.Graphics)

    End Sub

    Private Sub WorkPlace_WorkPlaceChanged(sender As Object, e As EventArgs)      '20150814

        ' Only the two loads layouts re-fit the drawing, because those are the names that change
        ' this form's share of the split; other workplace names are ignored.
        Select Case _WorkPlaceManage.WorkPlace
            Case "GraphicLoadsWinVertical", "GraphicLoadsWinHorizontal"
                locGraphic.Picture.Viewport.ZoomAll()
            Case Else
        End Select

    End Sub

    Private Sub frmLineLoads_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Unsubscribing stops the longer-lived service from keeping this form alive and calling
        ' into it after disposal.
        If Not _WorkPlaceManage Is Nothing Then
            RemoveHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If
    End Sub
#End Region

End Class
