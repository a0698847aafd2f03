' Hosts the geometry graphics: cut AA and cut BB share a split container, and the 3D graphic
' window is docked behind them. Load docks the three child windows. A child that raises
' DockChanging is moved into SplittContainerPanel on its own or back to its place.
' WorkPlaceChanged switches the split orientation or brings the 2D or 3D view to the front. The
' constructor subscribes to the view controller's event, and Disposed unsubscribes.
Imports BELNONIA.Interfaces
Imports SellaVia.Windows.Contracts
Imports SellaVia.Common

Public Class frmGeometryGraphic2D

    Private _3DGraphic As IDockingMinMax = BELNONIA.Graphic3D.GraphicAdapter3D.GetInstance.GraphicWindow
    Private _Calculation As ICalculation

    Private _WorkPlaceManage As IWorkPlace = Nothing
    ''' <summary>
    ''' Starts as the cut AA window. Load then reuses the field for cut BB, and DockChanging
    ''' overwrites it with whichever window raised the event.
    ''' </summary>
    Private _DockWindow As IDockingMinMax = New frmGraphicCutAA

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _Calculation = DirectCast(BELNONIA.Project.ApplicationServices.getInstance().GetService(GetType(BELNONIA.Interfaces.ICalculation)), BELNONIA.Interfaces.ICalculation)
        _WorkPlaceManage = DirectCast(BELNONIA.Project.ApplicationServices.getInstance().GetService(GetType(SellaVia.Common.IViewController)), SellaVia.Common.IViewController)

        If Not _WorkPlaceManage Is Nothing Then
            AddHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If

    End Sub


    Private Sub frmGeometryGraphic2D_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        If Not _WorkPlaceManage Is Nothing Then
            RemoveHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If
    End Sub

    Private Sub frmGeometryGraphic2D_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        _DockWindow.DockInControl(sc_graphicGeometry.Panel1)
        AddHandler _DockWindow.DockChanging, AddressOf DockWindow_DockChanging
        DirectCast(_DockWindow, Form).Show()

        _DockWindow = New frmGraphicCutBB
        _DockWindow.DockInControl(sc_graphicGeometry.Panel2)
        AddHandler _DockWindow.DockChanging, AddressOf DockWindow_DockChanging
        DirectCast(_DockWindow, Form).Show()

        ' The 3D window fills this form but is sent to the back, so the 2D split view is what
        ' shows first.
        _3DGraphic.DockInControl(Me)
        DirectCast(_3DGraphic, Form).SendToBack()
        DirectCast(_3DGraphic, Form).Show()

    End Sub

    Private Sub DockWindow_DockChanging(sender As Object, e As DockingMinMaxEventArg)

        _DockWindow = DirectCast(sender, IDockingMinMax)
        Select Case e.Docking
            Case DockingEvent.Docked
                sc_graphicGeometry.Hide()
                ' Docked means the sender takes the whole area: the split container is hidden and
                ' the child goes into SplittContainerPanel. UnDocked puts it back into its
                ' DockControl and shows the split view again.
                _DockWindow.DockInControl(SplittContainerPanel)
            Case DockingEvent.UnDocked
                _DockWindow.DockInControl(_DockWindow.DockControl)
                sc_graphicGeometry.Show()
        End Select

    End Sub


    Private Sub WorkPlace_WorkPlaceChanged(sender As Object, e As EventArgs)

        Dim locWorkPlace As String = _WorkPlaceManage.WorkPlace
        Select Case locWorkPlace
            Case "GraphicGeometryWinVertical"
                sc_graphicGeometry.Orientation = Orientation.Vertical
                ' Centres the splitter. For example, width 805 and splitter width 4 give 400.5,
                ' which CInt rounds to the even value 400.
                sc_graphicGeometry.SplitterDistance = CInt((sc_graphicGeometry.Width - sc_graphicGeometry.SplitterWidth) / 2)
            Case "GraphicGeometryWinHorizontal"
                sc_graphicGeometry.Orientation = Orientation.Horizontal
                sc_graphicGeometry.SplitterDistance = CInt((sc_graphicGeometry.Height - sc_graphicGeometry.SplitterWidth) / 2)
            Case "GraphicGeometry2D_Click"
                SplittContainerPanel.BringToFront()
                Return
            Case "GraphicGeometry3D_Click"
                DirectCast(Me._3DGraphic, Form).BringToFront()
                Return
            Case Else
                Return
        End Select

    End Sub

End Class
