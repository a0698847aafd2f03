Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Reflection.Emit
Imports System.Windows.Forms
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Common
Imports SellaVia.Data
Imports SellaVia.Measurement

''' <summary>
''' 008's main window behind the licence, as Program.Main opens it after the splash: settings
''' loaded (from a temporary folder), frmMain created and shown. The File menu's question and file
''' dialogs are answered through LoadSave's own hooks. Single-threaded: the one window serves every
''' test, and Mono's X11 windows fail when another thread uses them.
''' </summary>
<TestFixture, SingleThreaded>
Public Class MainWindowTests

    ''' <summary>LoadSave with the unsaved-changes question and the file dialogs answered.</summary>
    Private Class AnsweringLoadSave
        Inherits SellaVia.LoadSave
        ''' <summary>
        ''' The reply every unsaved-changes question gets. With the default No, the tests show New
        ''' clearing the project without saving and resetting AppData.Changed. Tests set it per
        ''' case, and the value stays on the one shared instance for the tests that follow.
        ''' </summary>
        Public Answer As DialogResult = DialogResult.No
        ''' <summary>
        ''' The path that ChooseFile writes into every file dialog. Set it before Save As so that a
        ''' later Open in the same test reads back the same file.
        ''' </summary>
        Public FileName_ As String
        ''' <summary>
        ''' Counts the calls to Ask; a test compares it before and after a menu click to learn
        ''' whether that click asked.
        ''' </summary>
        Public Questions As Integer
        ''' <summary>
        ''' Passes Nothing for the base class's two other arguments. The filter is copied from the
        ''' instance being replaced, so the dialogs still list the program's file types.
        ''' </summary>
        Public Sub New(owner As SellaVia.ILoadSave, filter As String)
            MyBase.New(owner, Nothing, Nothing)
            Me.Filter = filter
        End Sub
        ''' <summary>
        ''' No message box appears: the question is counted and answered with Answer at once.
        ''' </summary>
        Protected Overrides Function Ask(question As String) As DialogResult
            Questions += 1
            Return Answer
        End Function
        ''' <summary>
        ''' Acts as a confirmed dialog without showing one. The preset FileName_ goes into whichever
        ''' dialog, open or save, and True is returned as if the user pressed OK.
        ''' </summary>
        Protected Overrides Function ChooseFile(dialog As FileDialog) As Boolean
            dialog.FileName = FileName_
            Return True
        End Function
    End Class

    ''' <summary>
    ''' The same singleton CalculationTests uses, so the view controller's model and the design code
    ''' set there are also what the window shows. This sharing is why teardown detaches the forms
    ''' from these services.
    ''' </summary>
    Private Shared ReadOnly Services As ApplicationServices = ApplicationServices.GetInstance()
    ''' <summary>
    ''' Singleton holding the project tree, the selected element and the Changed flag that the File
    ''' menu checks before clearing.
    ''' </summary>
    Private ReadOnly AppData As BELNONIAData = BELNONIAData.GetInstance()
    ''' <summary>
    ''' One folder per run, holding the loaded settings, the emitted program and the saved project
    ''' files. It is deleted in teardown.
    ''' </summary>
    Private _folder As String
    Private _main As frmMain
    Private _files As AnsweringLoadSave

    <OneTimeSetUp>
    Public Sub OpenMainWindow()
        ' A Guid in "N" format is 32 hex digits without hyphens, so repeated runs never share a
        ' folder.
        _folder = Path.Combine(Path.GetTempPath(), "MainWindowTests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(_folder)
        ' Must run before frmMain is created, so the title and info box can read the entry
        ' assembly's description.
        RunAsProgram(_folder)
        ' Settings are loaded before the window exists, because the window reads them while it
        ' builds itself.
        SellaVia.Setting.Load(_folder, "Default")
        _main = New frmMain With {.ShowInTaskbar = False}
        _main.Show()
        ' Lets Load and the pending window messages run, so AppLoadSave has been created before it
        ' is read by reflection below.
        Application.DoEvents()
        ' frmMain creates its LoadSave in Load; this one answers in its place.
        Dim field = GetType(frmMain).GetField("AppLoadSave", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' If the private field is renamed, GetField returns Nothing and this line throws. Writing
        ' the replacement back into the field routes every File-menu action through the answering
        ' instance.
        _files = New AnsweringLoadSave(_main, CType(field.GetValue(_main), SellaVia.LoadSave).Filter)
        field.SetValue(_main, _files)
    End Sub

    ''' <summary>
    ''' The window title and the info box show the program version, the entry assembly's
    ''' description (BELNONIAGlobal.Version); a test domain has no entry assembly. An empty program
    ''' with BELNONIA.exe's description is run in this domain, which makes it the entry assembly.
    ''' </summary>
    Friend Shared Sub RunAsProgram(folder As String)
        ' When an entry assembly already exists, nothing is emitted, so the program is built and
        ' run at most once per domain.
        If Assembly.GetEntryAssembly() IsNot Nothing Then Return
        Dim name As New AssemblyName("BELNONIA.TestProgram")
        ' Save access with a directory writes the assembly into the run's folder, because
        ' ExecuteAssembly below loads it from a file path.
        Dim builder = AppDomain.CurrentDomain.DefineDynamicAssembly(name, AssemblyBuilderAccess.Save, folder)
        ' If frmMain's assembly had no description attribute, GetCustomAttribute would return
        ' Nothing and reading Description would throw.
        Dim description = GetType(frmMain).Assembly.GetCustomAttribute(Of AssemblyDescriptionAttribute)().Description
        builder.SetCustomAttribute(New CustomAttributeBuilder(GetType(AssemblyDescriptionAttribute).GetConstructor({GetType(String)}), {description}))
        ' The module file name matches the name passed to Save, so manifest and module end up in
        ' one executable.
        Dim programType = builder.DefineDynamicModule(name.Name, name.Name & ".exe").DefineType("Program")
        Dim main = programType.DefineMethod("Main", MethodAttributes.Public Or MethodAttributes.Static, Nothing, Type.EmptyTypes)
        ' Main consists of a single ret, so running it changes nothing except which assembly
        ' counts as the entry.
        main.GetILGenerator().Emit(OpCodes.Ret)
        ' The type must be created before the assembly is saved; SetEntryPoint then marks Main as
        ' the method ExecuteAssembly calls.
        programType.CreateType()
        builder.SetEntryPoint(main)
        builder.Save(name.Name & ".exe")
        AppDomain.CurrentDomain.ExecuteAssembly(Path.Combine(folder, name.Name & ".exe"))
    End Sub

    ''' <summary>
    ''' Only hidden (closing would save the settings and dispose the process's trace listeners), and
    ''' its forms taken off the shared services' events: the program never detaches them, and
    ''' frmInput writes into every model it is shown (a component kind it does not offer becomes its
    ''' first), which would change the models of the tests after these.
    ''' </summary>
    <OneTimeTearDown>
    Public Sub HideMainWindow()
        ' The window is hidden rather than closed, for the reasons given above.
        _main.Hide()
        ' Services whose events the program's forms subscribe to. A service that GetService cannot
        ' supply comes back as Nothing, and DetachForms returns at once for it.
        For Each serviceType In {GetType(IViewController), GetType(ICalculation), GetType(IMeasureUnitService), GetType(IMainOptions), GetType(IDesignCodeService), GetType(IHiddenplusService)}
            DetachForms(Services.GetService(serviceType))
        Next
        DetachForms(AppData)
        ' The True flag deletes recursively, taking the saved project files and the emitted
        ' program with the folder.
        Directory.Delete(_folder, True)
    End Sub

    ''' <summary>
    ''' Removes every handler whose target is a Control from every delegate field of source. For
    ''' example, an event holding a frmInput handler and a test lambda keeps only the lambda, since
    ''' the lambda's target is a closure object. Handlers of other objects stay in place.
    ''' </summary>
    Private Shared Sub DetachForms(source As Object)
        Dim t = If(source Is Nothing, Nothing, source.GetType())
        ' DeclaredOnly returns only the fields declared at each level, so the loop climbs BaseType
        ' to reach event fields declared in base classes.
        Do While t IsNot Nothing
            For Each field In t.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly).Where(Function(f) GetType([Delegate]).IsAssignableFrom(f.FieldType))
                Dim handlers = CType(field.GetValue(source), [Delegate])
                If handlers Is Nothing Then Continue For
                For Each handler In handlers.GetInvocationList().Where(Function(h) TypeOf h.Target Is Control)
                    ' Delegate.Remove returns Nothing once the last handler is gone; storing that
                    ' Nothing leaves the event with no subscribers.
                    handlers = [Delegate].Remove(handlers, handler)
                Next
                field.SetValue(source, handlers)
            Next
            t = t.BaseType
        Loop
    End Sub

    <Test>
    Public Sub MainWindow_OpensWithItsDockedPartsAndTheDesignCode()
        ' Single fails if the panel holds more or fewer than one explorer form, so the docking is
        ' checked as well as the visibility.
        Dim explorer = Find(Of Panel)("ProjectManagementPanel").Controls.OfType(Of frmProjectExplorer).Single()
        Assert.That(explorer.Visible, Iz.True)
        Assert.That(explorer.Controls.OfType(Of TreeView).Single().Nodes(0).Text, Iz.EqualTo(AppData.Project.Text))
        Dim inputMain = Find(Of Form)("frmInputMain")
        Dim split = CType(CType(_main.Controls("ToolStripContainer1"), ToolStripContainer).ContentPanel.Controls("SplitContainer1"), SplitContainer)
        ' The input host form must sit in the second pane of the window's split container.
        Assert.That(inputMain.Parent, Iz.SameAs(split.Panel2))
        Assert.That(Find(Of Panel)("InputPanel").Controls.OfType(Of frmInput).Single().Visible, Iz.True)
        Assert.That(Find(Of Panel)("GraphicPanel").Controls.OfType(Of frmRightArea).Single().Visible, Iz.True)
        Dim code = CType(Services.GetService(GetType(IDesignCodeService)), IDesignCodeService).Code
        ' The status strip shows the design code as the design code service currently reports it.
        Assert.That(StatusItem("DesinCodeToolStripStatus").Text, Iz.EqualTo(code.ToString()))
    End Sub

    <Test>
    Public Sub EditProjectData_ShowsTheProjectFormWhoseFieldsGoIntoTheProject()
        ' The project form is shown by its menu item. The typed fields are checked only after
        ' switching away from it, which is when the form has written them into the project.
        Menu("EditProjectdataToolStripMenuItem").PerformClick()
        Dim project = Find(Of Form)("frmProject")
        Assert.That(project.Visible, Iz.True)
        Find(Of TextBox)("Project_1").Text = "Halle Nord"
        Find(Of TextBox)("Project_Num").Text = "2026-17"

        Menu("EditPositionToolStripMenuItem").PerformClick()
        Assert.That(project.Visible, Iz.False)
        ' The first project text line and the project number, joined with a slash, so both values
        ' are checked in one comparison.
        Assert.That(AppData.Project.BP(0) & "/" & AppData.Project.PrNr, Iz.EqualTo("Halle Nord/2026-17"))
    End Sub

    <Test>
    Public Sub TypedPosition_IsInTheModelAndSurvivesSaveAndOpen()
        Menu("EditPositionToolStripMenuItem").PerformClick()
        ' TypeInto runs the validation events, which is where the input form writes each value
        ' into the model.
        TypeInto("PositionTextBox", "P7")
        TypeInto("CommentTextBox", "Decke EG")
        TypeInto("CountNumEdit", "4")
        ' Typed in cm under DIN, so 250 becomes 2500 mm in the model.
        TypeInto("GeoCo1LenNumEdit", "250")
        ShowTab("tp_loads")
        Find(Of Button)("LoadLinAddButton").PerformClick()
        ' Column 2 of the first line-load row is the start value, so 35 becomes LoadAtStart in
        ' kN/m.
        TypeInCell(Find(Of DataGridView)("LoadLinDataGridView"), 0, 2, "35")
        ' DIN lengths are typed in cm.
        Assert.That(Model.Text & "/" & Model.Comment & "/" & Model.Count, Iz.EqualTo("P7/Decke EG/4"))
        Assert.That(Model.Geometry.Component1.len(Linear.mm), Iz.EqualTo(2500))
        Assert.That(Model.Loads.LinearLoadList(0).LoadAtStart(Lineload.kN_m), Iz.EqualTo(35))

        ' Receiving puts the edited position into the project, so that Save As writes it to the
        ' file.
        Find(Of Button)("ReceivePositionButton").PerformClick()
        _files.FileName_ = Path.Combine(_folder, "halle.cre")
        Menu("SaveAsToolStripMenuItem").PerformClick()
        ' No lets New clear the project without a second save; the Open below then reads the file
        ' named above.
        _files.Answer = DialogResult.No
        Menu("NewToolStripMenuItem").PerformClick()
        Assert.That(PositionNamed("P7"), Iz.Null)
        Menu("OpenToolStripMenuItem").PerformClick()

        ' Selecting the reloaded position loads it into the input form, whose boxes the next lines
        ' read back.
        AppData.SelectedElement = PositionNamed("P7")
        Assert.That(Find(Of TextBox)("CommentTextBox").Text, Iz.EqualTo("Decke EG"))
        Assert.That(Find(Of Control)("GeoCo1LenNumEdit").Text, Iz.EqualTo("250"))
        Assert.That(Model.Count, Iz.EqualTo(4))
        Assert.That(Model.Loads.LinearLoadList(0).LoadAtStart(Lineload.kN_m), Iz.EqualTo(35))
        ' The title ends with a comma, a space and the opened file's name.
        Assert.That(_main.Text, Does.EndWith(", halle.cre"))
    End Sub

    <Test>
    Public Sub New_AfterAnEdit_AsksBeforeClearing()
        Menu("EditPositionToolStripMenuItem").PerformClick()
        TypeInto("PositionTextBox", "P9")
        Find(Of Button)("ReceivePositionButton").PerformClick()
        ' If the edit did not mark the project as changed, the test is reported inconclusive
        ' instead of failed.
        Assume.That(AppData.Changed, Iz.True)
        Dim asked = _files.Questions

        ' Cancel must stop New: exactly one question is asked and P9 is still in the project.
        _files.Answer = DialogResult.Cancel
        Menu("NewToolStripMenuItem").PerformClick()
        Assert.That(_files.Questions, Iz.EqualTo(asked + 1))
        Assert.That(PositionNamed("P9"), Iz.Not.Null)

        ' No clears the project without saving. The second question shows that the change flag was
        ' still set after the cancelled New.
        _files.Answer = DialogResult.No
        Menu("NewToolStripMenuItem").PerformClick()
        Assert.That(_files.Questions, Iz.EqualTo(asked + 2))
        Assert.That(PositionNamed("P9"), Iz.Null)
        Assert.That(AppData.Changed, Iz.False)
    End Sub

    <Test>
    Public Sub Calculation_StartedFromTheInput_EnablesTheResultItems()
        Menu("EditPositionToolStripMenuItem").PerformClick()
        Dim load As New LinearLoad
        load.LoadEnd(Linear.mm) = 2000
        load.LoadAtStart(Lineload.kN_m) = 50
        load.LoadAtEnd(Lineload.kN_m) = 50
        ' A change of the model clears the results.
        Model.Loads.LinearLoadList.Add(load)
        ' The load added above changed the model, which cleared any results, so printing is
        ' disabled again.
        Assert.That(ToolItem("PrintToolStripButton").Enabled, Iz.False)

        ' The input form's button calculates the current model through the shared calculation
        ' service.
        Find(Of Button)("btn_calculate").PerformClick()
        Dim calc = CType(Services.GetService(GetType(ICalculation)), ICalculation)
        Assert.That(calc.ResultList, Has.Count.GreaterThan(0))
        ' All five result-dependent items must be enabled; each item's name is the message if one
        ' is not.
        For Each item In {ToolItem("PrintToolStripButton"), ToolItem("PreViewToolStripButton"), Menu("ResultsToolStripMenuItem"), Menu("PreViewToolStripMenuItem"), Menu("ResultsToolStripMenuItem1")}
            Assert.That(item.Enabled, Iz.True, item.Name)
        Next
    End Sub

    <Test>
    Public Sub ResultView_WindowsStackedAndSideBySide_LayOutTheThreePanes()
        ' The earlier test serves as setup here: it adds a 50 kN/m load to the current model and
        ' calculates it.
        Calculation_StartedFromTheInput_EnablesTheResultItems()
        Dim panes = {"frmBearingComp", "frmCarryingComp", "frmUnitJointDetail"}.Select(Function(n) Find(Of Form)(n)).ToArray()
        ' The calculation maximised the bearing pane; its toggle restores it.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(panes(0).Controls.Find("DockMinMaxControl1", True)(0), {EventArgs.Empty})
        ' The toolstrip is found by a recursive search of the result bar, which holds the two
        ' layout buttons.
        Dim layout = CType(Find(Of Form)("frmResultsControlThorn").Controls.Find("WindowOrientationToolStrip", True)(0), ToolStrip).Items
        ' The view starts as its checked button says: stacked ("untereinander").
        Assert.That(CType(layout("WindowsHorizontalToolStripButton"), ToolStripButton).Checked, Iz.True)
        ' Compares screen rectangles: each pane starts at or below the bottom of the one before
        ' it, and the first and last panes share a left edge. All three panes must also be visible
        ' with a nonzero height.
        Dim assertStacked = Sub()
                                Dim s = panes.Select(Function(p) p.RectangleToScreen(p.ClientRectangle)).ToArray()
                                Assert.That(panes.All(Function(p) p.Visible AndAlso p.Height > 0), Iz.True)
                                Assert.That(s(1).Top >= s(0).Bottom AndAlso s(2).Top >= s(1).Bottom AndAlso s(0).Left = s(2).Left, Iz.True, String.Join(" ", s))
                            End Sub
        assertStacked()

        layout("WindowsVerticalToolStripButton").PerformClick()
        Dim r = panes.Select(Function(p) p.RectangleToScreen(p.ClientRectangle)).ToArray()
        ' Side by side: each pane starts at or right of the previous one's right edge, and the
        ' first and last panes share a top edge.
        Assert.That(r(1).Left >= r(0).Right AndAlso r(2).Left >= r(1).Right AndAlso r(0).Top = r(2).Top, Iz.True, String.Join(" ", r))
        layout("WindowsHorizontalToolStripButton").PerformClick()
        assertStacked()
        ' No calculated position for the next test: Open right after a calculation fails in frmInput.
        Menu("NewToolStripMenuItem").PerformClick()
    End Sub

    <Test>
    Public Sub ResultButtons_HiddenAgainWhenTheResultsAreCleared()
        Calculation_StartedFromTheInput_EnablesTheResultItems()
        Dim bar = Find(Of Form)("frmResultsControlThorn")
        ' A recursive Find returns every match, and only the first is taken for each name.
        Dim items = {"btn_thorns", "btn_bearingComp", "btn_carryComp", "btn_Cut", "WindowOrientationToolStrip"}.Select(Function(n) bar.Controls.Find(n, True)(0)).ToArray()
        Assert.That(items.Where(Function(c) Not c.Visible).Select(Function(c) c.Name), Iz.Empty)
        ' A change of the model clears the results.
        Model.Loads.LinearLoadList.RemoveAt(0)
        ' Once the load removal has cleared the results, none of the five controls may remain
        ' visible.
        Assert.That(items.Where(Function(c) c.Visible).Select(Function(c) c.Name), Iz.Empty)
        ' Leaves an empty project, so the next test does not start from a calculated position.
        Menu("NewToolStripMenuItem").PerformClick()
    End Sub

    <Test>
    Public Sub LineLoad_TypedWithALeadingMinusIntoTheClearedCell_IsNegative()
        Menu("EditPositionToolStripMenuItem").PerformClick()
        ShowTab("tp_loads")
        Find(Of Button)("LoadLinAddButton").PerformClick()
        Dim grid = Find(Of DataGridView)("LoadLinDataGridView")
        Dim row = grid.RowCount - 1
        ' The cell in column 2 of the row just added is the start load, the same column TypeInCell
        ' fills in other tests.
        grid.CurrentCell = grid(2, row)
        grid.BeginEdit(True)
        Dim box = CType(grid.EditingControl, TextBox)
        ' The cell is emptied first, so the minus sign is typed as the first character.
        box.Text = ""
        For Each key In "-35"
            Dim e As New KeyPressEventArgs(key)
            ' OnKeyPress is raised for each character, so the grid's key filter judges each key
            ' against the text typed so far. A character the filter does not handle is inserted as
            ' typing would insert it: '-', then '3', then '5' gives "-35".
            GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {e})
            If Not e.Handled Then box.SelectedText = key
        Next
        ' Moving the current cell ends the edit and commits "-35", which must arrive as −35 kN/m.
        grid.CurrentCell = grid(0, row)
        Assert.That(Model.Loads.LinearLoadList(row).LoadAtStart(Lineload.kN_m), Iz.EqualTo(-35))
    End Sub

    <Test>
    Public Sub OptionsDialog_OkHidesTheCalculateButtonAndLeavesTheMainWindowUsable()
        Menu("EditPositionToolStripMenuItem").PerformClick()
        Dim options = CType(Services.GetService(GetType(IMainOptions)), MainOptions)
        ' Inconclusive unless the calculate button option starts switched on, because the test
        ' checks that it is turned off.
        Assume.That(options.ShowCalcButton, Iz.True)
        ' The options dialog is modal, so the menu click does not return until the dialog closes.
        ' This form timer ticks on the UI thread inside the dialog's message loop and works the
        ' dialog from there.
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    Dim dialog = Application.OpenForms.OfType(Of frmMainOptions).FirstOrDefault()
                    ' Ticks before the dialog is open do nothing. The timer stops as soon as the
                    ' dialog is found, so OK is clicked only once.
                    If dialog Is Nothing OrElse Not dialog.Visible Then Return
                    timer.Stop()
                    CType(dialog.Controls.Find("ckbx_isCalcButton", True)(0), CheckBox).Checked = False
                    CType(dialog.Controls.Find("btn_OK", True)(0), Button).PerformClick()
                End Sub
            timer.Start()
            Menu("OptionenToolStripMenuItem").PerformClick()
        End Using
        Try
            Assert.That(options.ShowCalcButton, Iz.False)
            Assert.That(Find(Of Button)("btn_calculate").Visible, Iz.False)
            Assert.That(_main.Enabled, Iz.True)
        Finally
            ' The options service is shared, so the option is switched back on even if an
            ' assertion failed.
            options.ShowCalcButton = True
        End Try
    End Sub

    ''' <summary>
    ''' A new position: the kinds chosen in the Geometrie tab's combo boxes (each listing only
    ''' UnitKind's kinds, with their texts), a line load typed in, and the calculation under DIN and
    ''' under PL (ITB) gives dowels that carry it.
    ''' </summary>
    <Test>
    Public Sub ComponentKinds_ChosenInTheGeometryTab_CalculateToDowelsThatCarryTheLineLoad()
        Menu("EditPositionToolStripMenuItem").PerformClick()
        ShowTab("tp_geometry")
        Dim kind1 = Find(Of ComboBox)("GeoCom1UnitKindComboBox"), kind2 = Find(Of ComboBox)("GeoCom2UnitKindComboBox")
        ' A changed kind asks whether to delete the loads already there: yes.
        Answering(DialogResult.Yes,
                  Sub()
                      ' The kinds are chosen by their displayed texts. Answering Yes to the
                      ' question about deleting loads lets each kind change take effect.
                      kind1.SelectedItem = kind1.Items.Cast(Of SellaVia.ValueListItem)().Single(Function(i) i.Text = "Wand")
                      kind2.SelectedItem = kind2.Items.Cast(Of SellaVia.ValueListItem)().Single(Function(i) i.Text = "Balken (Seite)")
                  End Sub)
        ' Every item's value must be a member of UnitKind.
        Assert.That(kind2.Items.Cast(Of SellaVia.ValueListItem)().Select(Function(i) CType(i.Value, UnitKind)), Iz.SubsetOf([Enum].GetValues(GetType(UnitKind))))
        Assert.That(Model.Geometry.Component1.ConstrUnitKind & "/" & Model.Geometry.Component2.ConstrUnitKind, Iz.EqualTo(UnitKind.WallFace & "/" & UnitKind.JoistSide))
        ShowTab("tp_loads")
        Find(Of Button)("LoadLinAddButton").PerformClick()
        TypeInCell(Find(Of DataGridView)("LoadLinDataGridView"), 0, 2, "30")

        Dim codes = Find(Of ComboBox)("DesignCodeComboBox")
        ' PL is calculated first and DIN second, on the same position and load.
        For Each code In {"PL", "DIN 1045-1"}
            ' Each design code item carries its code string in Tag.
            codes.SelectedItem = codes.Items.Cast(Of ImageComboItem)().Single(Function(i) i.Tag.ToString() = code)
            Find(Of Button)("btn_calculate").PerformClick()
            Dim calc = CType(Services.GetService(GetType(ICalculation)), ICalculation)
            Assert.That(calc.IsSuccessful, Iz.True, code)
            For Each dowel In calc.ResultList(calc.selectedIndex).CalcList
                Assert.That(dowel.Vrd_trag.Value(Pointload.kN), Iz.GreaterThan(0), code)
                ' Utilisation of each dowel: existing shear over resistance, at most 1.
                Assert.That(dowel.V_existing.Value(Pointload.kN) / dowel.Vrd_trag.Value(Pointload.kN), Iz.LessThanOrEqualTo(1), code)
            Next
        Next
        ' Opened from its file, the position keeps the kinds the form lists for it.
        Answering(DialogResult.Yes, AddressOf Find(Of Button)("ReceivePositionButton").PerformClick)
        ' The position was received with Yes above; Save As writes it here, then New with No and
        ' Open reload it from this file.
        _files.FileName_ = Path.Combine(_folder, "kinds.cre")
        Menu("SaveAsToolStripMenuItem").PerformClick()
        _files.Answer = DialogResult.No
        Menu("NewToolStripMenuItem").PerformClick()
        Menu("OpenToolStripMenuItem").PerformClick()
        ' The new position is found by the text "1" after reopening.
        AppData.SelectedElement = PositionNamed("1")
        Assert.That(Model.Geometry.Component1.ConstrUnitKind & "/" & Model.Geometry.Component2.ConstrUnitKind, Iz.EqualTo(UnitKind.WallFace & "/" & UnitKind.JoistSide))
    End Sub

    ''' <summary>
    ''' The dowels taken over from a calculation of a joint without fire resistance get no
    ''' fire-protection cuffs.
    ''' </summary>
    <Test>
    Public Sub AcceptedResults_OfAJointWithoutFireResistance_GiveDowelsWithoutFireProtectionCuffs()
        Menu("EditPositionToolStripMenuItem").PerformClick()
        ' The joint is set to have no fire resistance before the calculation, which then adds a
        ' load and calculates.
        Model.Geometry.UnitJoint.FireResistance = UnitJoint.FireResistanceType.ohne
        Calculation_StartedFromTheInput_EnablesTheResultItems()
        Answering(DialogResult.Yes, AddressOf Find(Of Button)("ReceivePositionButton").PerformClick)
        ' The list is built by index, so the assertions work on an ordinary list of the dowels
        ' taken over.
        Dim dowels = Enumerable.Range(0, Model.Results.ThrustThornList.Count).Select(Function(i) Model.Results.ThrustThornList(i)).ToList()
        Assert.That(dowels, Has.Count.GreaterThan(0))
        ' Both cuff counts, added per dowel, must be zero.
        Assert.That(dowels.Select(Function(d) d.FireProtectionCuff20 + d.FireProtectionCuff30), Has.All.EqualTo(0))
        Menu("NewToolStripMenuItem").PerformClick()
    End Sub

    ''' <summary>
    ''' The options tab, shown a manual position whose interval box is stored checked and then an
    ''' edge-distance (half-automatic) one, leaves each its own calculation mode.
    ''' </summary>
    <Test>
    Public Sub OptionsTab_ShowingAnotherPosition_KeepsItsCalculationMode()
        Dim manual = CalculationTests.SlabPosition("DIN 1045-1", 40)
        manual.GeneralStatements.CalculatinMode = GeneralStatements.CalculationModeType.manual
        ' The manual position has its interval box stored checked; the half-automatic one has its
        ' edge-distance box checked.
        manual.Geometry.BounderyConditions.InterDistChecked = True
        Dim half = CalculationTests.SlabPosition("DIN 1045-1", 40)
        half.GeneralStatements.CalculatinMode = GeneralStatements.CalculationModeType.halfautomatic
        half.Geometry.BounderyConditions.EdgeDistanceChecked = True
        Menu("EditPositionToolStripMenuItem").PerformClick()
        Dim controller = CType(Services.GetService(GetType(IViewController)), IViewController)
        ' Any question raised while the options tab shows first one model and then the other is
        ' answered No.
        Answering(DialogResult.No, Sub()
                                       controller.Model = manual
                                       controller.Model = half
                                   End Sub)
        ' Both modes are read before New clears the project.
        Dim modes = manual.GeneralStatements.CalculatinMode & "/" & half.GeneralStatements.CalculatinMode
        Menu("NewToolStripMenuItem").PerformClick()
        Assert.That(modes, Iz.EqualTo(GeneralStatements.CalculationModeType.manual & "/" & GeneralStatements.CalculationModeType.halfautomatic))
    End Sub

    ''' <summary>Runs the action while a timer gives the answer to each message box it shows.</summary>
    Private Shared Sub Answering(answer As DialogResult, action As Action)
        ' The timer checks every 50 ms during the action's modal loops. Each visible message box
        ' found gets the same answer; setting its DialogResult closes it. Any number of boxes are
        ' answered until the action returns.
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    ' The message box form is recognised by its type name, because the type itself
                    ' is not referenced here.
                    Dim box = Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = "MessageBoxForm")
                    If box IsNot Nothing Then box.DialogResult = answer
                End Sub
            timer.Start()
            action()
        End Using
    End Sub

    Private ReadOnly Property Model As BELNONIAPosition
        Get
            ' The CType throws if the controller's model is not a position.
            Return CType(CType(Services.GetService(GetType(IViewController)), IViewController).Model, BELNONIAPosition)
        End Get
    End Property

    Private Function Find(Of T As Control)(name As String) As T
        ' Searches all of the main window's descendants. The assertion fails, naming the control,
        ' unless exactly one control has that name.
        Dim found = _main.Controls.Find(name, True)
        Assert.That(found.Length, Iz.EqualTo(1), name)
        Return CType(found(0), T)
    End Function

    Private Function Menu(name As String) As ToolStripMenuItem
        Return MenuItems(Find(Of MenuStrip)("MenuStrip1").Items).Single(Function(i) i.Name = name)
    End Function

    Private Shared Function MenuItems(items As ToolStripItemCollection) As IEnumerable(Of ToolStripMenuItem)
        Dim menus = items.OfType(Of ToolStripMenuItem)()
        ' Flattens the menu recursively: the items of one level, then all items under each of
        ' their drop-downs. OfType skips separators, and Menu's Single throws on a missing or
        ' duplicate name.
        Return menus.Concat(menus.SelectMany(Function(m) MenuItems(m.DropDownItems)))
    End Function

    Private Function ToolItem(name As String) As ToolStripItem
        Return Find(Of ToolStrip)("ToolStrip1").Items.Find(name, True).Single()
    End Function

    Private Function StatusItem(name As String) As ToolStripItem
        Return Find(Of StatusStrip)("StatusStrip1").Items.Find(name, True).Single()
    End Function

    Private Sub ShowTab(name As String)
        ' Selecting the tab page brings its controls to the front before a test types into them.
        Find(Of TabControl)("tc_frmInput").SelectedTab = Find(Of TabPage)(name)
    End Sub

    ''' <summary>Types the text into the box and leaves it (Validating, then Validated).</summary>
    Private Sub TypeInto(box As String, text As String)
        Dim c = Find(Of Control)(box)
        c.Text = text
        Dim e As New CancelEventArgs
        ' Validating is raised as leaving the box would raise it. A cancelled event fails the
        ' test, naming both the box and the refused text.
        GetType(Control).GetMethod("OnValidating", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
        Assert.That(e.Cancel, Iz.False, box & " refused " & text)
        ' Validated is raised only after Validating passed, in the order a focus change gives
        ' them.
        GetType(Control).GetMethod("OnValidated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>Types the text into the cell and moves on to the first cell of the row.</summary>
    Private Shared Sub TypeInCell(grid As DataGridView, row As Integer, column As Integer, text As String)
        grid.CurrentCell = grid(column, row)
        ' BeginEdit(True) selects the cell's content, so the assigned text replaces it.
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        ' Moving to the row's first cell ends the edit and commits the typed value.
        grid.CurrentCell = grid(0, row)
    End Sub

    Private Function PositionNamed(text As String) As StructurePosition
        ' Searches two levels only: the components directly under the root, then the positions in
        ' each of them. It returns the first position with that text, or Nothing.
        Return AppData.RootComponent.List.OfType(Of StructureComponent).SelectMany(Function(c) c.List).OfType(Of StructurePosition).FirstOrDefault(Function(p) p.Text = text)
    End Function

End Class
