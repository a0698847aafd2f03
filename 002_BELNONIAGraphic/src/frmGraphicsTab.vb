' Hosts every graphic window and its matching control panel in one split container, and changes
' which pair is visible as the application's workplace changes. At load, each graphic window is
' docked into Panel2 and each control panel into Panel1. A switch then only brings one graphic and
' one control form to the front instead of showing or hiding anything. After each switch the
' splitter is moved so Panel1 just fits the control form now in front. The handler registered in
' the constructor is removed again on disposal.
Imports SellaVia
Imports SellaVia.Common

Public Class frmGraphicsTab

#Region "private Member"
    Private _WorkPlaceManage As IWorkPlace = Nothing
    Private _wGeometryWindow As New frmGeometryGraphic2D
    Private _wLoadsWindow As New frmLoads
    Private _wResultWindow As New frmResults
    Private _wResultDetailsWindow As New frmResultDetails
    Private _wReinforcementWindow As New frmReinforcementGraphics
    Private _wGeometryWindowControl As New frmGeometryControl
    Private _wLoadsControl As New frmLoadsControl
    Private _wResultsControl As New frmResultsControl
    Private _wResultsControlThorn As New frmResultsControlThorn
    Private _wResultsControlReinf As New frmResultsControlReinf
    Private _wReinfControl As New frmReinfControl
    Private _IsCalculated As Boolean = False
    ''' <summary>
    ''' Last workplace name acted on; it lets the handler ignore repeated notifications for the same
    ''' name.
    ''' </summary>
    Private _CurrentWorkPlace As String = String.Empty
#End Region

#Region "public Member"
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        _WorkPlaceManage = CType(Project.ApplicationServices.GetInstance.GetService(GetType(IViewController)), IViewController)
        If Not _WorkPlaceManage Is Nothing Then
            AddHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
#End Region

#Region "private Methods"

    Private Sub frmGraphicsTab_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        If Not _WorkPlaceManage Is Nothing Then
            RemoveHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If
    End Sub

    ''' <summary>
    ''' Every window is docked and shown exactly once here, and later switches only change z-order;
    ''' the splitter starts out fitted to the geometry control panel.
    ''' </summary>
    Private Sub frmGraphicsTab_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        HelpFunction.DockWinInControl(_wGeometryWindow, sc_GraphicControl.Panel2)
        _wGeometryWindow.Show()

        HelpFunction.DockWinInControl(_wGeometryWindowControl, sc_GraphicControl.Panel1)
        _wGeometryWindowControl.Show()

        HelpFunction.DockWinInControl(_wLoadsWindow, sc_GraphicControl.Panel2)
        _wLoadsWindow.Show()

        HelpFunction.DockWinInControl(_wLoadsControl, sc_GraphicControl.Panel1)
        _wLoadsControl.Show()

        HelpFunction.DockWinInControl(_wResultWindow, sc_GraphicControl.Panel2)
        _wResultWindow.Show()

        HelpFunction.DockWinInControl(_wResultsControl, sc_GraphicControl.Panel1)
        _wResultsControl.Show()

        HelpFunction.DockWinInControl(_wResultsControlReinf, sc_GraphicControl.Panel1)
        _wResultsControlReinf.Show()

        HelpFunction.DockWinInControl(_wResultsControlThorn, sc_GraphicControl.Panel1)
        _wResultsControlThorn.Show()

        HelpFunction.DockWinInControl(_wReinforcementWindow, sc_GraphicControl.Panel2)
        _wReinforcementWindow.Show()

        HelpFunction.DockWinInControl(_wReinfControl, sc_GraphicControl.Panel1)
        _wReinfControl.Show()

        HelpFunction.DockWinInControl(_wResultDetailsWindow, sc_GraphicControl.Panel2)
        _wResultDetailsWindow.Show()

        SetSplitterDistance(_wGeometryWindowControl)

    End Sub

    ''' <summary>
    ''' Names containing WinVertical or WinHorizontal are skipped here and left to child forms such
    ''' as frmLoads, which rearrange their own split. Because the test uses Or rather than OrElse,
    ''' all three checks are evaluated each time.
    ''' </summary>
    Private Sub WorkPlace_WorkPlaceChanged(sender As Object, e As EventArgs)      '20150814

        'Damit er nicht jedesmal neu aufgebaut wird
        If _CurrentWorkPlace = _WorkPlaceManage.WorkPlace _
        Or _WorkPlaceManage.WorkPlace.IndexOf("WinVertical") > -1 _
        Or _WorkPlaceManage.WorkPlace.IndexOf("WinHorizontal") > -1 Then Exit Sub

        ' Stored before the Select, so a name matching no case is still remembered and its repeats
        ' are ignored.
        _CurrentWorkPlace = _WorkPlaceManage.WorkPlace

        Dim currentForm As Form = Nothing

        ' Each case fronts one graphic window and one control panel, and the pairing is not
        ' one-to-one: ResultDetailGraphic shows the result details window with frmResultsControl,
        ' while Results and ResultGraphic both use frmResultsControlThorn. An unmatched name
        ' leaves currentForm as Nothing, so the splitter does not move.
        Select Case _WorkPlaceManage.WorkPlace
            Case "Results", "GraphicResultsWinHorizontal", "GraphicResultssWinVertical"
                _wResultWindow.BringToFront()
                _wResultsControlThorn.BringToFront()
                currentForm = _wResultsControlThorn
            Case "Geometry", "General", "GraphicGeometryWinVertical", "GraphicGeometryWinHorizontal", _
                 "GraphicGeometry3D_Click", "GraphicGeometry2D_Click"
                _wGeometryWindow.BringToFront()
                _wGeometryWindowControl.BringToFront()
                currentForm = _wGeometryWindowControl
            Case "Loads", "GraphicLoadsWinVertical", "GraphicLoadsWinHorizontal"
                _wLoadsWindow.BringToFront()
                _wLoadsControl.BringToFront()
                currentForm = _wLoadsControl
            Case "Armouring"
                _wReinforcementWindow.BringToFront()
                _wReinfControl.BringToFront()
                currentForm = _wReinfControl
            Case "ResultGraphic", "CutMaximize"
                _wResultWindow.BringToFront()
                _wResultsControlThorn.BringToFront()
                currentForm = _wResultsControlThorn
            Case "ReinforcementGraphic"
                _wReinforcementWindow.BringToFront()
                _wResultsControlReinf.BringToFront()
                currentForm = _wResultsControlReinf
            Case "ResultDetailGraphic"
                _wResultDetailsWindow.BringToFront()
                _wResultsControl.BringToFront()
                currentForm = _wResultsControl
        End Select
        SetSplitterDistance(currentForm)
    End Sub

    ''' <summary>
    ''' Sizes Panel1 to the lowest bottom edge among the form's direct child controls plus a margin;
    ''' controls nested inside containers are not looked at. A Nothing form leaves the splitter
    ''' where it is.
    ''' </summary>
    Private Sub SetSplitterDistance(currentForm As Form)

        If Not currentForm Is Nothing Then

            Dim BoundsBottom As Double = 0.0
            Dim BoundsTop As Double = 0.0

            For Each tmpA As Control In currentForm.Controls
                BoundsTop = Math.Min(BoundsTop, tmpA.Location.Y)
                BoundsBottom = Math.Max(BoundsBottom, tmpA.Location.Y + tmpA.Size.Height)
            Next

            ' BoundsTop starts at 0 and can only fall, so Math.Max(5.0, BoundsTop) always gives 5.
            ' For example, controls at Y=10 height 20 and Y=40 height 25 give a bottom of 65 and a
            ' distance of 70, while a form with no controls gives 5.
            sc_GraphicControl.SplitterDistance = CInt(BoundsBottom + Math.Max(5.0, BoundsTop))

        End If

    End Sub

#End Region

End Class
