' Splits the loads view into a line-load graphic and a point-load graphic and lets either one take
' over the whole form. Both child forms are docked into the two panels of splCt_Loads at load time
' and report docking changes to one shared handler. That handler moves the sending window between
' its dock control and this form. Notifications for the two loads window layouts turn the split
' vertical or horizontal and centre the splitter.
Imports SellaVia.Windows.Contracts
Imports SellaVia.Common
Imports SellaVia.HelpFunction
Imports BELNONIA.Interfaces
Imports BELNONIA.Graphic3D

Public Class frmLoads

#Region "private Member"
    Private _3DGraphic As IDockingMinMax = GraphicAdapter3D.GetInstance.GraphicWindow
    Private _Calculation As ICalculation
    Private _WorkPlaceManage As IWorkPlace = Nothing

    Private _DockWindow As IDockingMinMax = New frmGraphicCutAA

#End Region

#Region "public Member"
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        _Calculation = CType(Project.ApplicationServices.GetInstance().GetService(GetType(ICalculation)), ICalculation)

        _WorkPlaceManage = CType(Project.ApplicationServices.GetInstance.GetService(GetType(IViewController)), IViewController)

        If Not _WorkPlaceManage Is Nothing Then
            AddHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If


        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
#End Region

#Region "private Methods"

    Private Sub frmLoads_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The child forms are created on each load and are held only through their docking and
        ' event links, not in fields.
        Dim wLineLoadGraphic As New frmLineLoads()
        CType(wLineLoadGraphic, IDockingMinMax).DockInControl(splCt_Loads.Panel1)
        AddHandler CType(wLineLoadGraphic, IDockingMinMax).DockChanging, AddressOf DockWindow_DockChanging
        wLineLoadGraphic.Show()

        Dim wPointLoadGraphic As New frmPointLoads()
        CType(wPointLoadGraphic, IDockingMinMax).DockInControl(splCt_Loads.Panel2)
        AddHandler CType(wPointLoadGraphic, IDockingMinMax).DockChanging, AddressOf DockWindow_DockChanging
        wPointLoadGraphic.Show()

    End Sub

    Private Sub frmLoads_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        If Not _WorkPlaceManage Is Nothing Then
            RemoveHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If
    End Sub

    ''' <summary>
    ''' The sender is cast to IDockingMinMax, so only such windows can raise this event.
    ''' dck_ToControlUnFullScreen hides the split container and docks the window into this form
    ''' itself, so it fills the whole form. dck_ToControlFullScreen docks it back into its
    ''' DockControl and shows the split again. Any other value does nothing.
    ''' </summary>
    Private Sub DockWindow_DockChanging(ByVal sender As Object, ByVal e As DockingMinMaxEventArg)

        Dim dockingWindow As IDockingMinMax = CType(sender, IDockingMinMax)

        Select Case e.Docking
            Case DockingEvent.dck_ToControlUnFullScreen
                splCt_Loads.Visible = False
                dockingWindow.DockInControl(Me)
            Case DockingEvent.dck_ToControlFullScreen
                dockingWindow.DockInControl(dockingWindow.DockControl)
                splCt_Loads.Visible = True
        End Select

    End Sub

    Private Sub WorkPlace_WorkPlaceChanged(sender As Object, e As EventArgs)      '20150814
        Select Case _WorkPlaceManage.WorkPlace
            Case "GraphicLoadsWinVertical"
                splCt_Loads.Orientation = Orientation.Vertical
                ' Centres the splitter in the width left after the splitter bar: a width of 810
                ' with a 10-pixel bar gives 400. CInt rounds halves to even, so a result of 400.5
                ' becomes 400.
                splCt_Loads.SplitterDistance = CInt((splCt_Loads.Width - splCt_Loads.SplitterWidth) / 2)
            Case "GraphicLoadsWinHorizontal"
                splCt_Loads.Orientation = Orientation.Horizontal
                ' Same centring as above, measured over the height for the stacked layout.
                splCt_Loads.SplitterDistance = CInt((splCt_Loads.Height - splCt_Loads.SplitterWidth) / 2)
            Case Else
        End Select
    End Sub
#End Region

End Class
