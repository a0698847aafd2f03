''' <summary>
''' Shows input-check messages and calculation results in two tabs, redrawn on events from the
''' guard, calculation and view-controller services.
''' </summary>
Public Class frmImportantMessages
    Private _BelnoniaGuard As Interfaces.IGuardService
    Private _CalcInfo As Interfaces.ICalculation
    Private _WorkPlaceManager As SellaVia.Common.IWorkPlace = Nothing

#Region "    Construction / Initialisation"

    ''' <summary>
    ''' Constructeur
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _BelnoniaGuard = CType(Project.ApplicationServices.GetInstance().GetService(GetType(Interfaces.IGuardService)), Interfaces.IGuardService)
        ' The guard and calculation services are used without a null check, so both must be
        ' registered before this form is built.
        AddHandler _BelnoniaGuard.GuardInfo, AddressOf BelnoniaGuard_GuardInfo

        _CalcInfo = CType(Project.ApplicationServices.GetInstance().GetService(GetType(Interfaces.ICalculation)), Interfaces.ICalculation)
        AddHandler _CalcInfo.IsCalculated, AddressOf CalcInfo_IsCalculated
        ' A selection change in the calculation service redraws the result list the same way as a
        ' finished calculation.
        AddHandler _CalcInfo.selectedIndexChanged, AddressOf CalcInfo_IsCalculated
        ' Cleared redraws both lists; the input handler is attached first, so the input list is
        ' redrawn before the result list.
        AddHandler _CalcInfo.Cleared, AddressOf BelnoniaGuard_GuardInfo
        AddHandler _CalcInfo.Cleared, AddressOf CalcInfo_Cleared

        _WorkPlaceManager = CType(Project.ApplicationServices.GetInstance().GetService(GetType(SellaVia.Common.IViewController)), SellaVia.Common.IViewController)
        ' The view controller is optional; without it the tab never follows the active workspace.
        If _WorkPlaceManager IsNot Nothing Then
            AddHandler _WorkPlaceManager.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If
    End Sub

    ''' <summary>
    ''' Loading
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmImportantMessages_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Build columns for input
        ListView1.Columns.Add("", 1000, HorizontalAlignment.Left)
        ListView1.Columns.Add("ID", 50, HorizontalAlignment.Center)
        ' Columns must exist before this refresh, which writes Columns(0).Text.
        RefreshInputListView()

        ' Build columns for calculation
        CalculationListView.Columns.Add("", 1000, HorizontalAlignment.Left)
        CalculationListView.Columns.Add("ID", 50, HorizontalAlignment.Center)
        RefreshCalculationListView()

        ' Drops the tab icon the refresh just set, so no result state shows until a calculation
        ' event arrives.
        tp_Calculation.ImageIndex = -1
    End Sub

#End Region

#Region "    Routines"

    ''' <summary>
    ''' Méthode qui est appelés lors de l'évènement GuardInfo qui est déclenché par le service BelnoniaGuard
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BelnoniaGuard_GuardInfo(ByVal sender As Object, ByVal e As EventArgs)

        RefreshInputListView()
    End Sub

    ''' <summary>
    ''' Efface l'affichage de la calculation
    ''' </summary>
    ''' <param name="sender">objet ayant levé l'évènement</param>
    ''' <param name="e">Paramètres de l'évènement</param>
    ''' <remarks></remarks>
    Private Sub CalcInfo_Cleared(ByVal sender As Object, ByVal e As EventArgs)
        RefreshCalculationListView()

        ' Same reset as on load: a cleared calculation shows no tab icon.
        tp_Calculation.ImageIndex = -1

    End Sub

    ''' <summary>
    ''' Méthode qui est appelés lors des évènements IsCalculated et selectedIndexChanged qui sont déclenchés par le service de calcul
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CalcInfo_IsCalculated(ByVal sender As Object, ByVal e As EventArgs)

        RefreshCalculationListView()


    End Sub

    ''' <summary>
    ''' Repremplis le contenu de la listview pour l'input des informations 
    ''' et des erreurs
    ''' </summary>
    ''' <remarks> Cette méthodes vide le contenu de Listview et
    ''' redessine la liste de toutes les infos et erreurs dans la Listview
    ''' </remarks>
    Private Sub RefreshInputListView()

        With ListView1
            .Items.Clear()
            ' With no guard messages, one confirmation row with icon 0 and ID "1" is shown; any
            ' message sets tab icon 1 whatever its severity.
            If _BelnoniaGuard.GuardInfoList.Count = 0 Then
                ListView1.Columns(0).Text = My.Resources.splashscreen.ImportantMessages
                Dim line As New System.Windows.Forms.ListViewItem(My.Resources.splashscreen.InputsAreUseableForCalculation, 0)
                line.SubItems.Add("1")
                .Items.Add(line)
                Me.tp_Input.ImageIndex = 0
            Else
                ListView1.Columns(0).Text = My.Resources.splashscreen.ErrorsNotesAndInformations
                Me.tp_Input.ImageIndex = 1
            End If

            For i As Integer = 0 To _BelnoniaGuard.GuardInfoList.Count - 1
                Dim index As Integer
                ' Icon by status: WARNING 1, INFO 2, any other status 3. Items must be
                ' BelnoniaGuardInfo or the cast throws.
                If CType(_BelnoniaGuard.GuardInfoList.Item(i), Guards.BelnoniaGuardInfo).Status = Guards.BelnoniaGuardInfo.statustype.WARNING Then
                    index = 1
                ElseIf CType(_BelnoniaGuard.GuardInfoList.Item(i), Guards.BelnoniaGuardInfo).Status = Guards.BelnoniaGuardInfo.statustype.INFO Then
                    index = 2
                Else
                    index = 3
                End If
                Dim line As New System.Windows.Forms.ListViewItem(CType(_BelnoniaGuard.GuardInfoList.Item(i), Guards.BelnoniaGuardInfo).Message, index)
                .Items.Add(line)
            Next
        End With

    End Sub

    ''' <summary>
    ''' Repremplis le contenu de la listview 
    ''' </summary>
    ''' <remarks> Cette méthodes vide le contenu de Listview et
    ''' redessine la liste de toutes les infos  dans la Listview
    ''' </remarks>
    Private Sub RefreshCalculationListView()

        With CalculationListView
            .Items.Clear()
            ' Status OK: errors, warnings and information all get icon 2; the tab icon stays 0
            ' unless the calculation was not successful.
            If _CalcInfo.status.IsOK Then
                .Columns(0).Text = My.Resources.splashscreen.ImportantMessages
                If _CalcInfo.IsSuccessful Then
                    Dim line As New System.Windows.Forms.ListViewItem(My.Resources.splashscreen.TheCalculationWasCarriedOutSuccessfully, 0)
                    line.SubItems.Add("1")
                    .Items.Add(line)
                End If
                Me.tp_Calculation.ImageIndex = 0

                For i As Integer = 0 To _CalcInfo.status.ErrorList.Count - 1
                    ' Every ErrorList item must be an Exception, otherwise the cast throws
                    ' InvalidCastException.
                    Dim line As New System.Windows.Forms.ListViewItem(CType(_CalcInfo.status.ErrorList.Item(i), Exception).Message, 2)
                    .Items.Add(line)
                Next
                For i As Integer = 0 To _CalcInfo.status.WarningsList.Count - 1
                    Dim line As New System.Windows.Forms.ListViewItem(_CalcInfo.status.WarningsList.Item(i).Message, 2)
                    .Items.Add(line)
                Next
                For i As Integer = 0 To _CalcInfo.status.InformationList.Count - 1
                    Dim line As New System.Windows.Forms.ListViewItem(_CalcInfo.status.InformationList.Item(i).Message, 2)
                    .Items.Add(line)
                Next
                If _CalcInfo.IsSuccessful = False Then
                    Me.tp_Calculation.ImageIndex = 1
                End If
            Else
                ' Status not OK: only errors are listed, with icon 1, and the column header keeps
                ' its previous text.
                tp_Calculation.ImageIndex = 1
                For i As Integer = 0 To _CalcInfo.status.ErrorList.Count - 1
                    Dim line As New System.Windows.Forms.ListViewItem(CType(_CalcInfo.status.ErrorList.Item(i), Exception).Message, 1)
                    .Items.Add(line)
                Next
            End If
        End With

    End Sub

    ''' <summary>
    ''' Méthode qui est appelés lors de l'évènement d'afficher une Workplace qui est déclenché par le service ViewController
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub WorkPlace_WorkPlaceChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' Any other workspace name leaves the selected tab unchanged.
        Select Case _WorkPlaceManager.WorkPlace
            Case "Geometry", "General", "Loads", "Armouring"
                Me.tc_importantMessages.SelectedIndex = Me.tc_importantMessages.TabPages.IndexOf(tp_Input)
            Case "Results"
                Me.tc_importantMessages.SelectedIndex = Me.tc_importantMessages.TabPages.IndexOf(tp_Calculation)
        End Select
    End Sub

#End Region
End Class
