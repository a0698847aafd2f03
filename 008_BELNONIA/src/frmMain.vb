' Runs the application's main window. On load it builds a plug-in menu from configuration, docks
' the project explorer and the main input form into the split container, restores the window
' layout and design code from saved settings, and hands file handling to SellaVia.LoadSave, which
' calls back into the ILoadSave members. The design code, view controller, trace, printing,
' calculation and optional plus services are fetched from ApplicationServices during load, so
' handlers that use them depend on frmMain_Load having run. Calculation events enable the print
' and preview controls, and every model change reported through IView disables them again. Closing
' can be cancelled by the unsaved-changes question; otherwise the view is detached, settings are
' saved, trace listeners are flushed and disposed, and plug-ins are deactivated.
Imports System.IO
Imports System.ComponentModel
Imports SellaVia.Common
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Windows
Imports System.Timers
Imports SellaVia.Data

''' <summary>
''' Main form. It implements ILoadSave so SellaVia.LoadSave can call back for load, save and change
''' checks. It implements IView so the view controller can report model property changes.
''' </summary>
Public Class frmMain
    Implements SellaVia.ILoadSave
    Implements SellaVia.Common.IView

#Region "Member"
    ''' <summary>
    ''' Shared model taken from BELNONIAData.GetInstance. The project explorer displays this same
    ''' instance, and the file commands load, save and clear it.
    ''' </summary>
    Private WithEvents AppData As Project.BELNONIAData = BELNONIAData.GetInstance

    Private m_ProjectExplorer As New SellaVia.Data.frmProjectExplorer
    ''' <summary>
    ''' Created in the constructor, so it exists before frmMain_Load docks it into the right-hand
    ''' panel.
    ''' </summary>
    Private m_MainInput As frmInputMain

    Private AppLoadSave As SellaVia.LoadSave
    ''' <summary>
    ''' Read from the "PlugIns" configuration section and may be Nothing. A plug-in's position in
    ''' this list is stored as its menu item's Tag.
    ''' </summary>
    Private PlugIns As List(Of PlugInProxy)

    ''' <summary>
    ''' The trace switch service is cast to BELNONIATraceSwitch, so a registered switch of another
    ''' type makes the DirectCast in frmMain_Load throw.
    ''' </summary>
    Private TSW As BELNONIATraceSwitch
    Private ViewController As IViewController
    Private _Printing As IPrinting
    Private mDesignCode As IDesignCodeService
    Private _Calculation As ICalculation

#Region "Interface Event"
    ''' <summary>
    ''' Raised once, at the end of frmMain_Load, after the view controller has refreshed the
    ''' attached views.
    ''' </summary>
    Public Event InitializationFinalised(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Optional service. When it is Nothing, no handler is attached and the highlighting is never
    ''' applied.
    ''' </summary>
    Private _Plus As IHiddenplusService
#End Region 'Interface Event
#End Region 'Member

#Region "Startup Shutdown"

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The plug-in menu is built first and is inserted directly after the Tools menu.
        LoadPlugIns()
        SellaVia.HelpFunction.DockWinInControl(Of Form, Control)(DirectCast(m_ProjectExplorer, Form), ProjectManagementPanel)
        m_ProjectExplorer.TreeViewImageList = Me.ProjectTreeViewImageList
        m_ProjectExplorer.ToolBarImageList = Me.ProjectToolBarImageList
        m_ProjectExplorer.ShowStatusInIcon = True

        ' Binds the explorer to the shared model instance held in AppData.
        m_ProjectExplorer.Display(AppData)

        ' The design code service is required. If it is missing, the exception ends the load
        ' handler before settings, LoadSave and the other services are set up.
        Me.mDesignCode = DirectCast(ApplicationServices.GetInstance.GetService(GetType(IDesignCodeService)), SellaVia.Common.IDesignCodeService)
        If IsNothing(Me.mDesignCode) = False Then
            ' A service with no current code leaves the status text unchanged.
            If IsNothing(Me.mDesignCode.Code) = False Then
                Me.DesinCodeToolStripStatus.Text = Me.mDesignCode.Code.ToString
            End If
        Else
            Throw New Exception("IDesignCodeService not found!")
        End If

        ' Must come after mDesignCode is resolved, because LoadSettings passes the stored design
        ' code string to it.
        LoadSettings()

        ' The File and Print menu items are passed to SellaVia.LoadSave together with this form as
        ' the callback.
        AppLoadSave = New SellaVia.LoadSave(Me, FileToolStripMenuItem, PrintToolStripMenuItem)
        ' Limits the LoadSave file dialogs to *.cre files. AppLoadSave has to exist before
        ' SetWindowText runs below, because that method reads its FileName.
        AppLoadSave.Filter = "BELNONIA (*.cre)|*.cre"

        ' Parses the stored state name back into the enum and falls back to Normal when the key is
        ' absent.
        Me.WindowState = SellaVia.HelpFunction.ParseEnum(Of FormWindowState)(SellaVia.Setting.GetValue("MainForm", "WindowState", FormWindowState.Normal.ToString).ToString)
        ' A stored Minimized state is replaced by Normal so the application does not open
        ' minimized. SaveSettings also never writes Minimized.
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
        Me.SplitContainer1.SplitterDistance = CInt(SellaVia.Setting.GetValue("MainForm", "Splitter_V", Me.SplitContainer1.SplitterDistance))

        Me.SetWindowText()

        Me.ViewController = DirectCast(ApplicationServices.GetInstance.GetService(GetType(IViewController)), IViewController)
        ' Registers the form as an IView so the controller calls ModelPropertyChanged. The
        ' matching Detach happens in FormClosing.
        Me.ViewController.Attach(Me)

        Me.TSW = DirectCast(ApplicationServices.GetInstance.GetService(GetType(SellaVia.Common.ITraceSwitch)), BELNONIATraceSwitch)
        Me._Printing = DirectCast(ApplicationServices.GetInstance.GetService(GetType(IPrinting)), IPrinting)
        Me._Calculation = DirectCast(ApplicationServices.GetInstance.GetService(GetType(ICalculation)), ICalculation)
        ' The calculation service is assumed to be present. Its three events drive the enabled
        ' state of the print, preview and part-list controls.
        AddHandler Me._Calculation.IsCalculated, AddressOf Me.Calculation_IsCalculated
        AddHandler Me._Calculation.Cleared, AddressOf Me.Calculation_OnCleared
        AddHandler Me._Calculation.selectedIndexChanged, AddressOf Me.Calculation_selectedIndexChanged

        Me._Plus = DirectCast(ApplicationServices.GetInstance.GetService(GetType(Global.BELNONIA.Interfaces.IHiddenplusService)), Global.BELNONIA.Interfaces.IHiddenplusService)
        If IsNothing(Me._Plus) = False Then
            AddHandler Me._Plus.PropertyChanged, AddressOf Me.Plus_PropertyChanged
            ' Applies the current plus state once at startup, because PropertyChanged only reports
            ' later changes.
            Call Me.SetPlusHighlighting()
        End If

        ' The main input form is docked and shown only after all services are resolved.
        SellaVia.HelpFunction.DockWinInControl(Of Form, Control)(DirectCast(m_MainInput, Form), SplitContainer1.Panel2)
        m_MainInput.Show()
        Trace.WriteLineIf(TSW.TraceInfo, "Programmstart")

        ' Pushes the current model state to every attached view, including this form, before the
        ' initialization event fires.
        Me.ViewController.Refresh()
        Me.OnInitializationFinalised()

        ' Points F1 help at the same file that HelpFile builds for the help menu.
        Me.HelpProvider1.HelpNamespace = Me.HelpFile
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' SecurityQuestion decides whether closing may proceed. Its negation becomes e.Cancel, so
        ' a False answer keeps the form open and skips all cleanup.
        e.Cancel = Not AppLoadSave.SecurityQuestion
        If e.Cancel = False Then
            ' Detached first so the controller stops calling back into this form while shutdown
            ' continues.
            Me.ViewController.Detach(Me)
            AppLoadSave.SaveSettings()
            SaveSettings()

            ' Each listener is flushed before it is disposed so that buffered trace output is
            ' written.
            For i = 0 To Trace.Listeners.Count - 1
                Trace.Listeners(i).Flush()
                Trace.Listeners(i).Dispose()
            Next 'i

            If IsNothing(Me.PlugIns) = False Then
                For i = 0 To Me.PlugIns.Count - 1
                    ' Plug-ins are deactivated in configuration order, matching the order in which
                    ' they appear in the menu.
                    Me.PlugIns(i).PlugIn.DeActivate()
                Next 'i
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reports unsaved changes to SellaVia.LoadSave.
    ''' </summary>
    Public Function DataChanged() As Boolean Implements SellaVia.ILoadSave.DataChanged
        ' LoadSave uses this flag to decide whether unsaved changes need a question.
        Return Me.AppData.Changed
    End Function

    ''' <summary>
    ''' Callback for LoadSave. It reads the file named by AppLoadSave.FileName into the shared
    ''' model, then restarts the calculation.
    ''' </summary>
    Public Function LoadFile() As Boolean Implements SellaVia.ILoadSave.Load

        Me.Cursor = Cursors.WaitCursor

        Dim controller As IViewController
        controller = DirectCast(ApplicationServices.GetInstance.GetService(GetType(IViewController)), IViewController)

        ' The controller is disabled and its model detached while loading, so views are not
        ' updated while the load is still under way. The previous model is kept in m.
        controller.Enabled = False
        Dim m As IModel = controller.Model
        controller.Model = Nothing

        Me.AppData.Load(Me.AppLoadSave.FileName)

        ' If loading installed a new model on the controller, that model stays. If the model is
        ' still Nothing, the previous one is put back, so the controller never stays without a
        ' model.
        If IsNothing(controller.Model) Then
            controller.Model = m
        End If

        controller.Enabled = True
        ' Views and the explorer are refreshed only after the controller is enabled again, so they
        ' show the loaded data.
        controller.Refresh()
        Me.m_ProjectExplorer.Refresh()

        ' Starts a calculation on the loaded data. Its IsCalculated event later enables the print
        ' and preview controls.
        DirectCast(ApplicationServices.GetInstance.GetService(GetType(BELNONIA.Interfaces.ICalculation)), BELNONIA.Interfaces.ICalculation).start()

        Me.SetWindowText()
        Me.Cursor = Cursors.Default
    End Function

    ''' <summary>
    ''' Callback for LoadSave. It writes the model to the current FileName and refreshes the title,
    ''' which matters after Save As changes the name.
    ''' </summary>
    Public Function SaveFile() As Boolean Implements SellaVia.ILoadSave.Save
        Me.Cursor = Cursors.WaitCursor
        Me.AppData.Save(AppLoadSave.FileName)
        Me.SetWindowText()
        Me.Cursor = Cursors.Default
    End Function

    Private Sub SetWindowText()
        ' The title always begins with a space and the product name.
        Me.Text = " " & BELNONIAGlobal.ProductName()
        ' The file name is appended only when a name is set and that file exists. For example, an
        ' existing "C:\Data\a.cre" gives " <product>, a.cre", while an unsaved model shows only
        ' the product name.
        If Me.AppLoadSave.FileName.Length > 0 Then
            Dim fInfo As New FileInfo(Me.AppLoadSave.FileName)
            If fInfo.Exists Then
                Me.Text &= ", " & fInfo.Name
            End If
        End If
    End Sub

    Private Sub DesignCodeChanged()
        Me.DesinCodeToolStripStatus.Text = Me.mDesignCode.Code.ToString
    End Sub

    Private Sub LoadPlugIns()

        ' The configuration section handler must return a List(Of PlugInProxy), otherwise CType
        ' throws.
        Me.PlugIns = CType(System.Configuration.ConfigurationManager.GetSection("PlugIns"), List(Of PlugInProxy))

        ' With no section or an empty list, no PlugIns menu is created.
        If (IsNothing(Me.PlugIns) = False) AndAlso (Me.PlugIns.Count > 0) Then
            Dim menu As New System.Windows.Forms.ToolStripMenuItem("PlugIns")
            Dim menuitem As System.Windows.Forms.ToolStripMenuItem
            For plug As Integer = 0 To Me.PlugIns.Count - 1
                menuitem = New System.Windows.Forms.ToolStripMenuItem(Me.PlugIns(plug).Name, Nothing, AddressOf PlugInMenu_Click)
                ' Stores the list index as text. PlugInMenu_Click parses it back to find the
                ' plug-in.
                menuitem.Tag = plug.ToString
                menuitem.Image = Me.PlugIns(plug).Image
                menu.DropDownItems.Add(menuitem)
            Next
            ' Inserted at the index after Tools. If Tools is not found, IndexOf returns -1 and the
            ' menu goes to position 0.
            Me.MenuStrip1.Items.Insert(Me.MenuStrip1.Items.IndexOf(Me.ToolsToolStripMenuItem) + 1, menu)
        End If
    End Sub

    Private Sub PlugInMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim index As Integer
        ' A Tag that does not parse as an integer is ignored. The plug-in receives the application
        ' service container so it can look up services itself.
        If Integer.TryParse(DirectCast(sender, ToolStripMenuItem).Tag.ToString, index) Then
            Me.PlugIns(index).PlugIn.Activate(ApplicationServices.GetInstance)
        End If
    End Sub

    Protected Sub OnInitializationFinalised()
        RaiseEvent InitializationFinalised(Me, EventArgs.Empty)
    End Sub
#End Region 'Startup Shutdown

#Region "Main Load Settings Save Settings"

    Private Sub LoadSettings()

        ' Each value falls back to the form's current value when the key is not stored yet.
        Me.Left = CInt(SellaVia.Setting.GetValue("MainForm", "Left", Me.Left))
        Me.Top = CInt(SellaVia.Setting.GetValue("MainForm", "Top", Me.Top))
        Me.Height = CInt(SellaVia.Setting.GetValue("MainForm", "Height", Me.Size.Height))
        Me.Width = CInt(SellaVia.Setting.GetValue("MainForm", "Width", Me.Size.Width))
        Me.SplitContainer1.SplitterDistance = CInt(SellaVia.Setting.GetValue("MainForm", "Splitter_V", Me.SplitContainer1.SplitterDistance))

        'Laden der eingestellten DesignCodes!
        Dim erstelleneinstellung As String = String.Empty
        ' An empty string is passed when no design code was saved. SaveSettings writes ContryID
        ' under the same key.
        Me.mDesignCode.SetCodeAsString(CType(SellaVia.Setting.GetValue("MainForm", "DesignCode", erstelleneinstellung), String))
    End Sub

    Private Sub SaveSettings()
        ' Position and size are stored only in the Normal state so that maximized bounds never
        ' overwrite the restore bounds.
        If Me.WindowState = FormWindowState.Normal Then
            SellaVia.Setting.SetValue("MainForm", "Left", Me.Left.ToString)
            SellaVia.Setting.SetValue("MainForm", "Top", Me.Top.ToString)
            SellaVia.Setting.SetValue("MainForm", "Height", Me.Height.ToString)
            SellaVia.Setting.SetValue("MainForm", "Width", Me.Width.ToString)
        End If

        ' Minimized is never stored, which matches the check at startup.
        If Me.WindowState <> FormWindowState.Minimized Then SellaVia.Setting.SetValue("MainForm", "WindowState", Me.WindowState.ToString)
        SellaVia.Setting.SetValue("MainForm", "Splitter_V", Me.SplitContainer1.SplitterDistance.ToString)

        'Einstellungen für die Erstellung der Berechnungdes Designcodes!
        SellaVia.Setting.SetValue("MainForm", "DesignCode", Me.mDesignCode.Code.ContryID)
        Me.DesinCodeToolStripStatus.Text = Me.mDesignCode.Code.ToString

        ' All values set above are written out only by this final Save call.
        SellaVia.Setting.Save()
    End Sub

#End Region 'Main Load Settings Save Settings

#Region "Menu File Buttons"

    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        ' The model is cleared only when the security question allows the current data to be
        ' discarded. An empty FileName then makes the title show only the product name.
        If Me.AppLoadSave.SecurityQuestion Then
            Me.AppData.Clear()
            Me.AppLoadSave.FileName = ""
            Me.SetWindowText()
        End If
    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Me.AppLoadSave.Load()
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        Me.AppLoadSave.Save()
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        Me.AppLoadSave.SaveAs()
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub ProjectExplorerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProjectExplorerToolStripMenuItem.Click
        ' Toggles the explorer panel and keeps the menu check mark matching its visibility. The
        ' close label in the panel collapses it without updating the check mark.
        Me.SplitContainer1.Panel1Collapsed = Not Me.SplitContainer1.Panel1Collapsed

        If Me.SplitContainer1.Panel1Collapsed Then
            Me.ProjectExplorerToolStripMenuItem.Checked = False
        Else
            Me.ProjectExplorerToolStripMenuItem.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' The toolbar buttons below trigger their menu items with PerformClick, so each command runs
    ''' through a single handler.
    ''' </summary>
    Private Sub NewToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripButton.Click
        NewToolStripMenuItem.PerformClick()
    End Sub

    Private Sub OpenToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripButton.Click
        OpenToolStripMenuItem.PerformClick()
    End Sub

    Private Sub SaveToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click
        SaveToolStripMenuItem.PerformClick()
    End Sub

#End Region 'Menu File Buttons

#Region "Menu print Buttons"

    Private Sub PrintToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripButton.Click
        ' The print button prints the "Results" report through ResultsToolStripMenuItem.
        ResultsToolStripMenuItem.PerformClick()
    End Sub
#End Region 'Menu print Buttons

#Region "Events"

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Created here, not at field initialization, so it is built after the designer components.
        m_MainInput = New frmInputMain
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Plus_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        Call Me.SetPlusHighlighting()
    End Sub

    ''' <summary>
    ''' Applies the plus state. When it is on, the label is shown and the top tool strip panel turns
    ''' IndianRed; otherwise the label is hidden and the panel uses the system control color. It
    ''' runs on every PropertyChanged, whatever the property name.
    ''' </summary>
    Private Sub SetPlusHighlighting()

        Me.tslbl_plus.Visible = Me._Plus.HiddenPlusOn

        If Me._Plus.HiddenPlusOn = True Then
            Me.ToolStripContainer1.TopToolStripPanel.BackColor = Color.IndianRed
        Else
            Me.ToolStripContainer1.TopToolStripPanel.BackColor = SystemColors.Control
        End If
    End Sub

    ''' <summary>
    ''' A finished calculation enables all the print, preview and part-list controls.
    ''' </summary>
    Private Sub Calculation_IsCalculated(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.PrintToolStripButton.Enabled = True
        Me.PreViewToolStripButton.Enabled = True
        Me.PartListToolStripButton.Enabled = True
        Me.PreViewToolStripMenuItem.Enabled = True
        Me.ResultsToolStripMenuItem.Enabled = True
        Me.PartlistToolStripMenuItem1.Enabled = True
        Me.ResultsToolStripMenuItem1.Enabled = True
    End Sub

    Private Sub Calculation_OnCleared(ByVal sender As Object, ByVal e As System.EventArgs)
        CalcOnCleared()
    End Sub

    ''' <summary>
    ''' Shared by the Cleared event and ModelPropertyChanged. It turns the print and preview
    ''' controls off until IsCalculated or a selection change turns them on again.
    ''' </summary>
    Private Sub CalcOnCleared()
        Me.PrintToolStripButton.Enabled = False
        Me.PreViewToolStripButton.Enabled = False
        Me.PreViewToolStripMenuItem.Enabled = False
        Me.ResultsToolStripMenuItem.Enabled = False
        Me.ResultsToolStripMenuItem1.Enabled = False
    End Sub

    ''' <summary>
    ''' A selection change in the calculation enables a subset of the controls that IsCalculated
    ''' enables.
    ''' </summary>
    Private Sub Calculation_selectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.PrintToolStripButton.Enabled = True
        Me.PreViewToolStripButton.Enabled = True
        Me.PartListToolStripButton.Enabled = True
        Me.PreViewToolStripMenuItem.Enabled = True
        Me.ResultsToolStripMenuItem.Enabled = True
    End Sub

    Private Sub ProjectManagementCloseLabel_CloseClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProjectManagementCloseLabel.CloseClicked
        Me.SplitContainer1.Panel1Collapsed = True
    End Sub

    ''' <summary>
    ''' Called by the view controller for model changes. The design code status is refreshed for the
    ''' design-code property and when the property name equals NameOf(IModel), which is the text
    ''' "IModel".
    ''' </summary>
    Public Sub ModelPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements SellaVia.Common.IView.ModelPropertyChanged
        Select Case e.PropertyName
            Case "GeneralStatements.DesignCode" : Me.DesignCodeChanged()
            Case NameOf(SellaVia.Common.IModel)
                Me.DesignCodeChanged()
        End Select
        Trace.WriteLineIf(TSW.TraceInfo, e.PropertyName, "ModelPropertyChanged")
        ' Any model property change disables print and preview, whatever the property name.
        Me.CalcOnCleared()
    End Sub

#End Region 'Events

#Region "Menu Print "

    Private Sub ResultsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResultsToolStripMenuItem.Click
        ' Without a printing service the command does nothing. The report is chosen by its name
        ' string, here "Results".
        If Not _Printing Is Nothing Then
            _Printing.Print("Results")
        End If
    End Sub

    Private Sub PartListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartListToolStripMenuItem.Click
        If Not _Printing Is Nothing Then
            ' This part-list menu item opens a preview rather than printing.
            _Printing.PreView("PartList")
        End If
    End Sub

    Private Sub PrintSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintSettingsToolStripMenuItem.Click
        If Not _Printing Is Nothing Then
            _Printing.PageSettings()
        End If
    End Sub

    Private Sub PreViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreViewToolStripMenuItem.Click
        If Not _Printing Is Nothing Then
            _Printing.PreView("Results")
        End If
    End Sub

    Private Sub PreViewToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreViewToolStripButton.Click
        PreViewToolStripMenuItem.PerformClick()
    End Sub

    Private Sub PartListToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartListToolStripButton.Click
        ' The part-list toolbar button triggers PartlistToolStripMenuItem1, which opens the parts
        ' list manager, not the PartList print preview.
        PartlistToolStripMenuItem1.PerformClick()
    End Sub

    Private Sub OptionenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionenToolStripMenuItem.Click
        ' Uses the VB default form instance, so the options form keeps its state between openings.
        frmMainOptions.ShowDialog()
    End Sub

    Private Sub EditProjectdataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditProjectdataToolStripMenuItem.Click
        Me.m_ProjectExplorer.SetSelectedNode_Project()
    End Sub

    Private Sub EditPositionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditPositionToolStripMenuItem.Click
        Me.m_ProjectExplorer.SetSelectedNode_Position()
    End Sub

    Private Sub ResultsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResultsToolStripMenuItem1.Click
        ' This second Results item opens the Results preview rather than printing.
        PreViewToolStripMenuItem.PerformClick()
    End Sub

    Private Sub PartlistToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartlistToolStripMenuItem1.Click
        ' The parts list manager is looked up on every click. It is assumed to be registered,
        ' since a missing service makes the Show call fail.
        Dim m_partslistmanager As BELNONIA.Interfaces.IPartsListManager = DirectCast(ApplicationServices.GetInstance.GetService(GetType(BELNONIA.Interfaces.IPartsListManager)), BELNONIA.Interfaces.IPartsListManager)
        m_partslistmanager.Show()
    End Sub

#End Region 'Menu Print

    Private Sub MenuStrip1_MenuActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuStrip1.MenuActivate
#If DEBUG Then
        If MenuStrip1.Visible Then
            MenuStrip1.Visible = False
        Else
            MenuStrip1.Visible = True
        End If
#End If
    End Sub

#Region "Sub AppData"
    Private Sub AppData_AddNewElement(sender As Object, e As AddNewStructureElementEventArgs) Handles AppData.AddNewElement
    End Sub
#End Region 'AppData

#Region "Menu Hilfe"

    Private Function HelpFile() As String
        ' CodeBase is a URI, so it is converted to a local path before the assembly's directory is
        ' taken.
        Dim ffname As String = New FileInfo(New Uri(GetType(frmMain).Assembly.CodeBase).LocalPath).DirectoryName
        ' The help file is expected in a "Help" folder next to the assembly, for example <assembly
        ' folder>\Help\<resource file name>.
        Return Path.Combine(ffname, "Help", My.Resources.HelpFile)
    End Function

    Private Sub IndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        Help.ShowHelp(Me, HelpFile, HelpNavigator.Index)
    End Sub

    Private Sub SuchenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Help.ShowHelp(Me, HelpFile, HelpNavigator.Find)
    End Sub

    Private Sub InhaltsverzeichnisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InhaltsverzeichnisToolStripMenuItem.Click
        Help.ShowHelp(Me, HelpFile, HelpNavigator.TableOfContents)
    End Sub

    Private Sub MailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MailToolStripMenuItem.Click
        Try
            ' Opens the default mail handler with the product name as the subject. Any failure,
            ' such as having no mail handler, is shown in an error box instead of being thrown.
            Process.Start(String.Format("mailto:{0}?subject={1}", BELNONIAGlobal.EMailAdress, Application.ProductName))
        Catch ex As Exception
            MessageBox.Show(ex.Message, "VELROLIX BELNONIA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub WebToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebToolStripMenuItem.Click
        Process.Start(BELNONIAGlobal.InternetAdress)
    End Sub

    Private Sub KontaktToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Using disposes each modal dialog once it closes.
        Using m_Contact As New frmContact
            m_Contact.ShowDialog()
        End Using
    End Sub

    Private Sub InfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoToolStripMenuItem.Click
        Using m_About As New frmAbout
            m_About.ShowDialog()
        End Using
    End Sub

    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click
        Help.ShowHelp(Me, HelpFile, HelpNavigator.TableOfContents)
    End Sub

    Private Sub RegistrationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegistrationToolStripMenuItem.Click
        Dim m_SoftReg As SellaVia.SoftReg.IHDSoftReg = SellaVia.SoftReg.SRFactory.SoftReg
        Dim m_RegistrationWindow As New SellaVia.SoftReg.Auto.RegistrationWindow(m_SoftReg, False, False, True, False, "")
        m_RegistrationWindow.ShowDialog()
    End Sub

    Private Sub ContactsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContactsToolStripMenuItem.Click
        SellaVia.Contact.DalnonoContact.Show()
    End Sub

    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        ' The entry assembly's version is passed to the update dialog when it opens.
        Dim currentVer As Version = System.Reflection.Assembly.GetEntryAssembly().GetName().Version
        Dim window As New SellaVia.Update.WpfDialog.UpdateWindow()
        window.ShowDialog(currentVer)
    End Sub

#End Region 'Menu Hilfe

End Class
