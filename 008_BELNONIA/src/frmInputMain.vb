' Hosts the project, component and input forms docked in InputPanel, with only the input form
' shown at first, and a right area form in GraphicPanel. When the shared BELNONIAData instance
' reports a change of selected element type, the form matching that type is activated.
Imports BELNONIA.Project
Imports SellaVia
Imports SellaVia.Data


Partial Public Class frmInputMain

    ''' <summary>
    ''' WithEvents lets the SelectedElementTypeChanged handler attach; the field is set in the
    ''' constructor.
    ''' </summary>
    Private WithEvents AppData As BELNONIAData
    Dim m_Input As frmInput
    Dim m_Project As frmProject
    Dim m_Component As frmComponent

#Region "Private Method"

    Private Sub frmInputMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        m_Project = New frmProject
        HelpFunction.DockWinInControl(m_Project, InputPanel)
        m_Project.Hide()

        m_Component = New frmComponent
        HelpFunction.DockWinInControl(m_Component, InputPanel)
        m_Component.Hide()

        m_Input = New frmInput
        HelpFunction.DockWinInControl(m_Input, InputPanel)
        m_Input.Show()

        Dim F As New frmRightArea
        HelpFunction.DockWinInControl(F, GraphicPanel)
        F.Show()
    End Sub

    ''' <summary>
    ''' Projects get m_Project and components get m_Component; any other element, including Nothing,
    ''' gets m_Input.
    ''' </summary>
    Private Sub AppData_SelectedElementTypeChanged(sender As Object, e As EventArgs) Handles AppData.SelectedElementTypeChanged

        If TypeOf AppData.SelectedElement Is StructureProject Then
            AppData.ActivateForm(m_Project)
        ElseIf TypeOf AppData.SelectedElement Is StructureComponent Then
            AppData.ActivateForm(m_Component)
        Else
            AppData.ActivateForm(m_Input)
        End If
    End Sub

#End Region

#Region "Constructor"
    Public Sub New()
        AppData = BELNONIAData.GetInstance()
        InitializeComponent()

    End Sub
#End Region


End Class
