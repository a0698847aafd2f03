' Hosts the reinforcement graphics view. On load it docks a results window, four detail cut
' windows and a preview window into this form. Events from the calculation service decide whether
' the graphics split panel or the preview sits in front. Workplace changes switch the layout
' orientation and the foremost view. Every handler the constructor registers is removed again when
' the form is disposed.
Imports BELNONIA.Interfaces
Imports BELNONIA.Project.ApplicationServices
Imports SellaVia.Common
Imports SellaVia
Imports SellaVia.Windows.Contracts

Public Class frmReinforcementGraphics

    Private _Calculation As ICalculation
    Private _WorkPlaceManage As IWorkPlace = Nothing
    ''' <summary>
    ''' Used in Load as a scratch reference while each detail window is docked. The field
    ''' initializer's instance is replaced there, and afterwards it refers only to the last window
    ''' created.
    ''' </summary>
    Private _DockWindow As IDockingMinMax = New BELNONIA.Graphic.frmDetailBearingCut()

    Private _PrevWindow As New frmPrevPicture
    ''' <summary>
    ''' True only when the last IsCalculated event found a non-empty result list. setWindow reads it
    ''' to choose the front view.
    ''' </summary>
    Private _IsCalculated As Boolean = False
    Private _wReinforcementResults As New frmResultsReinforcement

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _Calculation = BELNONIA.Project.ApplicationServices.GetInstance.GetService(GetType(ICalculation))
        ' Unlike the workplace service, the calculation service is subscribed here and in Disposed
        ' without a Nothing check.
        AddHandler _Calculation.Cleared, AddressOf Calculation_OnCleared
        AddHandler _Calculation.IsCalculated, AddressOf Calculation_IsCalculated

        ' The service is requested as IViewController but stored as IWorkPlace. It can be Nothing,
        ' so the subscription is guarded.
        _WorkPlaceManage = BELNONIA.Project.ApplicationServices.GetInstance.GetService(GetType(IViewController))
        If Not _WorkPlaceManage Is Nothing Then
            AddHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If

    End Sub

  
    ''' <summary>
    ''' Unsubscribing stops the long-lived services from holding and calling into this form after it
    ''' is disposed.
    ''' </summary>
    Private Sub frmReinforcementGraphics_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        RemoveHandler _Calculation.Cleared, AddressOf Calculation_OnCleared
        RemoveHandler _Calculation.IsCalculated, AddressOf Calculation_IsCalculated
        If Not _WorkPlaceManage Is Nothing Then
            RemoveHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If
    End Sub

    Private Sub frmReinforcementGraphics_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        HelpFunction.DockWinInControl(_wReinforcementResults, Me)
        _wReinforcementResults.Show()

        ' Each detail window goes into its own split panel, and every one routes DockChanging to
        ' the same handler.
        _DockWindow = New frmDetailBearingCut
        _DockWindow.DockInControl(sc_Comp1ReinfGraph.Panel1)
        AddHandler _DockWindow.DockChanging, AddressOf DockWindow_DockChanging
        DirectCast(_DockWindow, Form).Show()

        _DockWindow = New frmDetailCutAA
        _DockWindow.DockInControl(sc_Comp1ReinfGraph.Panel2)
        AddHandler _DockWindow.DockChanging, AddressOf DockWindow_DockChanging
        DirectCast(_DockWindow, Form).Show()

        _DockWindow = New frmDeatilScetchCut
        _DockWindow.DockInControl(sc_comp2ReinfGraph.Panel2)
        AddHandler _DockWindow.DockChanging, AddressOf DockWindow_DockChanging
        DirectCast(_DockWindow, Form).Show()

        _DockWindow = New frmDetailCarryCut
        _DockWindow.DockInControl(sc_comp2ReinfGraph.Panel1)
        AddHandler _DockWindow.DockChanging, AddressOf DockWindow_DockChanging
        DirectCast(_DockWindow, Form).Show()

        ' The preview is docked last and brought to front, so it covers the graphics until a
        ' calculation yields results.
        _PrevWindow.DockInControl(Me)
        _PrevWindow.BringToFront()
        _PrevWindow.Show()

    End Sub

    ''' <summary>
    ''' On Undock the window returns to its own DockControl panel and the split layout is shown
    ''' again. On Dock the split layout is hidden and the sender moves into SplittContainerPanel,
    ''' where it fills the area alone. The sender must implement IDockingMinMax.
    ''' </summary>
    Private Sub DockWindow_DockChanging(ByVal sender As Object, ByVal e As SellaVia.Windows.Contracts.DockingMinMaxEventArg)
        With CType(sender, IDockingMinMax)
            Select Case e.Docking
                Case DockingEvent.Undock
                    .DockInControl(.DockControl)
                    sc_reinfGraphic.Visible = True

                Case DockingEvent.Dock
                    sc_reinfGraphic.Visible = False
                    .DockInControl(SplittContainerPanel)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' If ResultList is Nothing or its Count is 0, the flag is False and the preview shows. A Count
    ''' of 3, for example, sets it True and brings the graphics panel forward.
    ''' </summary>
    Private Sub Calculation_IsCalculated(ByVal sender As Object, ByVal e As EventArgs)
        If _Calculation.ResultList Is Nothing Then
            _IsCalculated = False
        ElseIf _Calculation.ResultList.Count > 0 Then
            _IsCalculated = True
        Else
            _IsCalculated = False
        End If

        setWindow()

    End Sub

    Private Sub Calculation_OnCleared(ByVal sender As Object, ByVal e As EventArgs)
        _IsCalculated = False
        setWindow()
    End Sub

    Private Sub setWindow()
        If _IsCalculated Then
            SplittContainerPanel.BringToFront()
        Else
            _PrevWindow.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Workplace names not listed here are ignored.
    ''' </summary>
    Private Sub WorkPlace_WorkPlaceChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Select Case _WorkPlaceManage.WorkPlace
            Case "GraphicReinfWinVertical"
                sc_reinfGraphic.Orientation = Orientation.Vertical

            Case "GraphicReinfWinHorizontal"
                sc_reinfGraphic.Orientation = Orientation.Horizontal

            Case "ReinfGraphic_Click"
                SplittContainerPanel.BringToFront()

            Case "ReinfTable_Click"
                _wReinforcementResults.BringToFront()

        End Select

    End Sub

    ''' <summary>
    ''' Copies the splitter distance across, so both containers keep their split at the same
    ''' position.
    ''' </summary>
    Private Sub sc_comp2ReinfGraph_Panel1_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sc_comp2ReinfGraph.Panel1.SizeChanged
        sc_Comp1ReinfGraph.SplitterDistance = sc_comp2ReinfGraph.SplitterDistance
    End Sub
    Private Sub sc_Comp1ReinfGraph_Panel1_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sc_Comp1ReinfGraph.Panel1.SizeChanged
        sc_comp2ReinfGraph.SplitterDistance = sc_Comp1ReinfGraph.SplitterDistance

    End Sub


End Class
