' Windows Forms options view that edits the calculation settings of one position model: automatic
' or manual dowel placement, thorn type, optimization mode, edge and intermediate distances, thorn
' count, distance factor and the left, right or overall V zones. The constructor resolves its
' services from ApplicationServices, attaches itself to the view controller and takes the
' controller's model as _locPos, which every handler reads and writes. Data moves both ways:
' ModelPropertyChanged calls RestoreFormValues to copy the model into the controls, and the
' control event handlers write user edits back into _locPos. Setting controls during a restore
' raises those same handlers, so _isDataRestore is held true for the whole restore and several
' handlers check it before writing. In manual mode the grid mirrors the thrust thorn list row for
' row, while the calculation service's events switch the cursor and move the workplace to the
' results.
Imports SellaVia.Common
Imports SellaVia.Measurement
Imports SellaVia.Windows
Imports SellaVia.Data

Imports BELNONIA.Project
Imports BELNONIA.Project.GeneralStatements

''' <summary>
''' Implements IView so that the controller it attaches to in the constructor can deliver model
''' property changes through ModelPropertyChanged.
''' </summary>
Public Class frmOptions
    Implements SellaVia.Common.IView
#Region "Fields"
    ''' <summary>
    ''' The position model all handlers work on. It is replaced when the controller reports
    ''' "IModel", so later edits go to the newly loaded position.
    ''' </summary>
    Private _locPos As BELNONIAPosition    ' Aktuelle Position
    Private _ViewContr As IViewController
    ''' <summary>
    ''' The same object as _ViewContr, seen through IWorkPlace. It is used only to switch the
    ''' workplace once a calculation has finished.
    ''' </summary>
    Private _WorkPlaceManage As IWorkPlace = Nothing
    Private _locMeasureUnit As AppMeasureUnit    ' Measureunit
    Private _DesignCode As IDesignCodeService
    Private _EditControlTextBox As TextBox = Nothing
    Private _Calculation As BELNONIA.Interfaces.ICalculation
    ''' <summary>
    ''' True from CellBeginEdit until CellEndEdit. The grid validation handlers act only while it is
    ''' set, so only values from a user edit are parsed and stored in the list.
    ''' </summary>
    Private _TrustThornBeginEdit As Boolean = False
    ''' <summary>
    ''' Only tested for Nothing. When the service is missing, the distance factor combo box is left
    ''' empty.
    ''' </summary>
    Private sMainoptions As BELNONIA.Project.MainOptions  ' Serviceunterstützung
    ''' <summary>
    ''' Set only inside RestoreFormValues.
    ''' </summary>
    Private _isDataRestore As Boolean = False
    ''' <summary>
    ''' May be Nothing when the service is not registered, so each use checks for it first.
    ''' </summary>
    Private _Plus As BELNONIA.Interfaces.IHiddenplusService
#End Region


#Region "New"

#Region "Methods"
    ''' <summary>
    ''' The order matters: the controller and its model must be in place before anything reads
    ''' _locPos, and the optimization list is filled only after both _locPos and _Plus are known.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Measureunit holen(IOC)
        _locMeasureUnit = DirectCast(ApplicationServices.GetInstance().GetService(GetType(SellaVia.Common.IMeasureUnitService)), AppMeasureUnit)
        _ViewContr = ApplicationServices.GetInstance().GetService(GetType(SellaVia.Common.IViewController))
        _ViewContr.Attach(Me)
        _WorkPlaceManage = _ViewContr
        ' The controller's model must be a BELNONIAPosition. It is numbered "1" and published as
        ' the specification that is used for a new position.
        _locPos = CType(_ViewContr.Model, BELNONIAPosition)
        _locPos.Position = "1"
        SellaVia.Data.StructureComponent.SpecificationForNewPosition = _locPos

        _Calculation = CType(ApplicationServices.GetInstance().GetService(GetType(BELNONIA.Interfaces.ICalculation)), BELNONIA.Interfaces.ICalculation)
        AddHandler _Calculation.Started, AddressOf Calculation_Started
        AddHandler _Calculation.IsCalculated, AddressOf Calculation_Calculated
        AddHandler _Calculation.Cleared, AddressOf Calculation_IsCleard

        'Beim losten NumEditNLs, das Validated auf checken setzen
        SetClearErrorProvider(Me)

        _Plus = CType(ApplicationServices.GetInstance().GetService(GetType(BELNONIA.Interfaces.IHiddenplusService)), BELNONIA.Interfaces.IHiddenplusService)
        If Not _Plus Is Nothing Then
            AddHandler _Plus.PropertyChanged, AddressOf Plus_PropertyChanged
        End If


        _DesignCode = CType(ApplicationServices.GetInstance().GetService(GetType(SellaVia.Common.IDesignCodeService)), IDesignCodeService)

        ' Assigned back after _DesignCode is resolved, so any restore this assignment causes can
        ' already fill the thorn lists from the design code.
        _ViewContr.Model = _locPos
        Fill_cBx_OptimationMode()
        sMainoptions = DirectCast(ApplicationServices.GetInstance().GetService(GetType(BELNONIA.Interfaces.IMainOptions)), BELNONIA.Project.MainOptions)
    End Sub

    ''' <summary>
    ''' Any property change of the service rebuilds the list, because HiddenPlusOn decides whether
    ''' optimization value 0 is offered.
    ''' </summary>
    Private Sub Plus_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Fill_cBx_OptimationMode()
    End Sub

    ''' <summary>
    ''' Only two property names are handled; all other changes are ignored by this view.
    ''' </summary>
    Public Sub ModelPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements SellaVia.Common.IView.ModelPropertyChanged
        Dim args As String = e.PropertyName
        Select Case args
            Case "IModel"
                _locPos = CType(_ViewContr.Model, BELNONIA.Project.BELNONIAPosition)
                ' The thorn lists are rebuilt before the values are restored, so the thorn combo
                ' box and the grid's Designation column already hold the current design code's
                ' entries.
                DesignCodeChanged()
                RestoreFormValues()
            Case "GeneralStatements.DesignCode"
                DesignCodeChanged()
                ' Besides refilling the thorn lists, a design code change moves the distance
                ' factor to that code's default, without refilling the factor list.
                SetDistFactor()
        End Select

    End Sub

    ''' <summary>
    ''' _isDataRestore stops the edge distance and zone checkbox handlers from writing back or
    ''' zeroing lengths while stored values are loaded. The interval and count checkbox handlers are
    ''' not gated and still write their boxes and values to the model here, but not the mode.
    ''' </summary>
    Private Sub RestoreFormValues()
        _isDataRestore = True
        Me.cbx_ThornType.Text = _locPos.Geometry.BounderyConditions.UserDefinedThorn.Designation
        ' This Text is taken from the calculation mode. The loop further down chooses the final
        ' selection by OptimationMode value.
        cBx_OptimationMode.Text = _locPos.GeneralStatements.CalculatinMode.ToString
        Me.nEd_thornCount.Value = _locPos.Geometry.BounderyConditions.NumberOfThorns
        ' Each length is read in the main linear unit, formatted with that unit's format string
        ' and parsed back, so the editor shows the rounded value. For example, with a two-decimal
        ' format 12.3456 becomes 12.35.
        Me.nEd_EdgeDist.Value = CDbl(_locPos.Geometry.BounderyConditions.EdgeDistance(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit)))
        Me.nEd_InterDist.Value = CDbl(_locPos.Geometry.BounderyConditions.IntermediateDistance(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit)))
        Me.ckBx_NumOfThorn.Checked = _locPos.Geometry.BounderyConditions.NumberOfThornsChecked
        Me.ckBx_EdgeDist.Checked = _locPos.Geometry.BounderyConditions.EdgeDistanceChecked
        Me.ckBx_InterDist.Checked = _locPos.Geometry.BounderyConditions.InterDistChecked

        Me.ckBx_leftArea.Checked = _locPos.Geometry.UnitJoint.VTypLeftChecked
        Me.ckBx_OverallV.Checked = _locPos.Geometry.UnitJoint.VTypOverallChecked
        Me.ckBx_right.Checked = _locPos.Geometry.UnitJoint.VTypRightChecked
        Me.nEd_leftV.Value = CDbl(_locPos.Geometry.UnitJoint.VTypLeftLength(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit)))
        Me.nEd_rightV.Value = CDbl(_locPos.Geometry.UnitJoint.VTypRightLength(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit)))

        ' Setting the radio buttons raises their CheckedChanged handlers. They switch the group
        ' boxes; the automatic one leaves the stored mode alone during a restore, the manual one
        ' writes manual again and may ask to apply calculated dowels.
        Select Case _locPos.GeneralStatements.CalculatinMode
            Case CalculationModeType.Automatic
                rBtn_automatic.Checked = True
                cbx_ThornType.Enabled = True
                cBx_OptimationMode.Enabled = True
                rBtn_manual.Checked = False
            Case CalculationModeType.manual
                rBtn_automatic.Checked = False
                rBtn_manual.Checked = True
                cbx_ThornType.Enabled = False
                cBx_OptimationMode.Enabled = False
            Case CalculationModeType.halfautomatic
                ' halfautomatic is only kept while the edge distance is checked; both
                ' automatic modes show the automatic radio button.
                If Me.ckBx_EdgeDist.Checked = False Then _locPos.GeneralStatements.CalculatinMode = CalculationModeType.Automatic

                rBtn_automatic.Checked = True
                cbx_ThornType.Enabled = True
                cBx_OptimationMode.Enabled = True
                rBtn_manual.Checked = False
        End Select



        ' Called explicitly because the gated checkbox handlers skip these layout updates while
        ' _isDataRestore is set. If V_TypeSetting unchecks a box here, the model flag is not
        ' rewritten.
        CheckBoxSetting()
        V_TypeSetting()

        ' The combo items are ValueListItems whose Value is the enum value. The first match is
        ' selected, and selecting it raises cBx_OptimationMode_SelectedIndexChanged, which writes
        ' the same value back. Without a match the current selection stays.
        For i As Integer = 0 To cBx_OptimationMode.Items.Count - 1
            If CInt(DirectCast(cBx_OptimationMode.Items(i), SellaVia.ValueListItem).Value) = _locPos.GeneralStatements.OptimationMode Then
                cBx_OptimationMode.SelectedIndex = i
                Exit For
            End If
        Next


        ' Rows are rebuilt from the newly loaded position's thrust thorn list.
        RefreshThrustThornTable()

        FillDistFactorComboBox()
        ' Cleared only after the last step, so every handler raised during the restore sees the
        ' flag set.
        _isDataRestore = False

    End Sub

    ''' <summary>
    ''' A design code change affects only the thorn type list and the grid's Designation choices
    ''' here.
    ''' </summary>
    Private Sub DesignCodeChanged()
        FillThornLTypeComboBox()

    End Sub

    ''' <summary>
    ''' Recurses through every nested container, because the NumEditNL editors sit inside group
    ''' boxes rather than directly on the form.
    ''' </summary>
    Private Sub SetClearErrorProvider(ByVal MainCon As Control)
        Dim con As Control
        For Each con In MainCon.Controls
            If TypeOf con Is NumEditNL Then
                AddHandler DirectCast(con, NumEditNL).Validated, AddressOf NumEditNL_Validated
            End If
            SetClearErrorProvider(con)
        Next

    End Sub

    ''' <summary>
    ''' Removes the message set by a Validating handler. Validated is not raised while Validating
    ''' cancels, so the error stays until a valid value is entered.
    ''' </summary>
    Private Sub NumEditNL_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.ErrorProvider1.SetError(DirectCast(sender, Control), "")
    End Sub

    Private Sub EditControlTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Char.IsControl(e.KeyChar) Then
            Exit Sub
        End If

        Dim value As Decimal
        If Decimal.TryParse(_EditControlTextBox.Text + e.KeyChar, value) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the wait cursor while the calculation service runs. Calculation_Calculated resets it
    ''' and then switches the workplace to "Results".
    ''' </summary>
    Private Sub Calculation_Started(ByVal sender As Object, ByVal e As EventArgs)
        Cursor.Current = Cursors.WaitCursor
    End Sub

    Private Sub Calculation_Calculated(ByVal sender As Object, ByVal e As EventArgs)
        Cursor.Current = Cursors.Default
        _WorkPlaceManage.WorkPlace = "Results"
    End Sub

    Private Sub Calculation_IsCleard(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

#End Region
#End Region

#Region "AUTO/MANU"

    ''' <summary>
    ''' Enables the automatic group and disables the manual one. During a restore the stored mode is
    ''' not overwritten, so a stored halfautomatic mode with edge distance checked survives the
    ''' radio button being set to automatic.
    ''' </summary>
    Private Sub rBtn_automatic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rBtn_automatic.CheckedChanged
        If rBtn_automatic.Checked Then
            ' Unchecking manual raises its handler, but that handler acts only when manual becomes
            ' checked.
            rBtn_manual.Checked = False
            SetEnabled(gbx_automatic, True)
            SetEnabled(gBx_manual, False)
            If Not _isDataRestore Then _locPos.GeneralStatements.CalculatinMode = CalculationModeType.Automatic

        End If
    End Sub

    Private Sub rBtn_manual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rBtn_manual.CheckedChanged
        If rBtn_manual.Checked Then

            ' The offer is made only when a selected result exists and holds at least one dowel.
            ' The question defaults to No.
            If Not _Calculation.ResultList Is Nothing AndAlso _Calculation.ResultList.Count > 0 AndAlso (Not _Calculation.ResultList(_Calculation.selectedIndex) Is Nothing) AndAlso _Calculation.ResultList(_Calculation.selectedIndex).CalcList.Count > 0 Then
                If MessageBox.Show(My.Resources.Resources.ShouldTheAutomaticallyDeterminedShareDowelsBe, My.Resources.Resources.Apply, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' The copy is made from a clone of the selected result, and each dowel becomes
                    ' a new ThrustThorn.
                    Dim CalcList As BELNONIA.Interfaces.ICalculationList = DirectCast(_Calculation.ResultList.Item(_Calculation.selectedIndex).Clone, BELNONIA.Interfaces.ICalculationList)

                    ' Existing manual dowels are discarded first, so the result replaces the list
                    ' rather than being added to it.
                    _locPos.Geometry.BounderyConditions.ThrustThornList.Clear()
                    Dim ThrustThorn As ThrustThorn
                    For i As Integer = 0 To CalcList.CalcList.Count - 1
                        ThrustThorn = New BELNONIA.Project.ThrustThorn
                        ThrustThorn.Designation = CalcList.CalcList(i).th_name
                        ' Result positions are stored as millimetres whatever the display unit.
                        ' The grid converts them to the main linear unit when it shows them.
                        ThrustThorn.PlaceXDirection(Linear.mm) = CalcList.CalcList(i).th_pl_X_dir
                        ThrustThorn.PlaceYDirection(Linear.mm) = CalcList.CalcList(i).th_pl_Y_dir

                        _locPos.Geometry.BounderyConditions.ThrustThornList.Add(ThrustThorn)
                    Next
                End If
                ' The grid is refreshed whether the user answered Yes or No.
                RefreshThrustThornTable()
            End If

            _locPos.GeneralStatements.CalculatinMode = CalculationModeType.manual

            rBtn_automatic.Checked = False
            SetEnabled(gbx_automatic, False)
            SetEnabled(gBx_manual, True)
        End If

    End Sub

    ''' <summary>
    ''' Recursive, but radio buttons and their children are skipped, so the mode buttons stay usable
    ''' in a disabled group. Visibility changes only for the direct children of a control named
    ''' "gBx_manual", because deeper calls pass a child whose name differs.
    ''' </summary>
    Private Sub SetEnabled(ByVal con As Control, ByVal isEnabled As Boolean)
        For Each c As Control In con.Controls
            If Not TypeOf c Is RadioButton Then
                c.Enabled = isEnabled
                If con.Name = "gBx_manual" Then c.Visible = isEnabled
                SetEnabled(c, isEnabled)
            End If
        Next
    End Sub

#Region "Thrust thorn table"

    Private Sub dgv_ThornManu_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgv_ThornManu.CellBeginEdit
        _TrustThornBeginEdit = True

    End Sub

    ''' <summary>
    ''' After an edit the list is sorted with its own ordering and the grid rewritten, so a changed
    ''' position can move the row and the dowel numbers are renumbered from 1.
    ''' </summary>
    Private Sub dgv_ThornManu_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_ThornManu.CellEndEdit
        _TrustThornBeginEdit = False
        With _locPos.Geometry.BounderyConditions.ThrustThornList
            .List.Sort()
            RefreshThrustThornTable()
        End With

    End Sub

    Private Sub dgv_ThornManu_CellValidated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_ThornManu.CellValidated
        If _TrustThornBeginEdit Then
            ' The edited text is read, not Value: Mono stores the typed value only after CellValidated.
            ' Grid row index equals list index. The list is re-sorted and the grid rewritten after
            ' every edit, add and delete to keep them aligned.
            Dim actThrustThorn As ThrustThorn = _locPos.Geometry.BounderyConditions.ThrustThornList.Item(e.RowIndex)
            ' The column name picks the property. Positions are taken in the main linear unit, and
            ' the numbering column falls to Case Else and is not stored.
            Select Case dgv_ThornManu.Columns(e.ColumnIndex).Name
                Case "placeYDirection"
                    actThrustThorn.PlaceYDirection(_locMeasureUnit.MainLinearUnit) = CDbl(dgv_ThornManu.CurrentCell.EditedFormattedValue)
                Case "placeXDirection"
                    actThrustThorn.PlaceXDirection(_locMeasureUnit.MainLinearUnit) = CDbl(dgv_ThornManu.CurrentCell.EditedFormattedValue)
                Case "Designation"
                    actThrustThorn.Designation = CStr(dgv_ThornManu.CurrentCell.EditedFormattedValue)
                Case Else
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Designation cells are accepted as typed. The other edited cells must parse as Double, for
    ''' example "12.5" is accepted and "abc" is rejected; a rejected entry cancels validation and
    ''' the edit is undone, so the list keeps its old value.
    ''' </summary>
    Private Sub dgv_ThornManu_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgv_ThornManu.CellValidating
        If _TrustThornBeginEdit Then
            If dgv_ThornManu.Columns(e.ColumnIndex) Is Designation Then Exit Sub
            Dim value As Double
            e.Cancel = Not Double.TryParse(e.FormattedValue.ToString, value)

            If Not Double.TryParse(e.FormattedValue.ToString, value) Then
                dgv_ThornManu.CancelEdit()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rows are recreated only when the row count differs from the list count. Otherwise the
    ''' existing rows are overwritten in place. For example, with three dowels and two rows the grid
    ''' is cleared, three rows are added and they are numbered 1, 2 and 3.
    ''' </summary>
    Private Sub RefreshThrustThornTable()
        Dim ThorList As BELNONIA.Project.ThrustThornList = _locPos.Geometry.BounderyConditions.ThrustThornList
        Dim ThrustThorn As BELNONIA.Project.ThrustThorn
        If dgv_ThornManu.Rows.Count <> ThorList.Count Then
            dgv_ThornManu.Rows.Clear()
            ' Rows.Add(count) needs a count of at least one, which is why an empty list leaves the
            ' grid cleared without adding rows.
            If ThorList.Count > 0 Then dgv_ThornManu.Rows.Add(ThorList.Count)
        End If
        For i As Integer = 0 To ThorList.Count - 1
            ThrustThorn = ThorList.Item(i)

            dgv_ThornManu.Rows.Item(i).Cells("NoOfDowel").Value = (i + 1).ToString
            dgv_ThornManu.Rows.Item(i).Cells("Designation").Value = ThrustThorn.Designation
            dgv_ThornManu.Rows.Item(i).Cells("placeXDirection").Value = ThrustThorn.PlaceXDirection(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
            dgv_ThornManu.Rows.Item(i).Cells("placeYDirection").Value = ThrustThorn.PlaceYDirection(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))

        Next


    End Sub

    ''' <summary>
    ''' A new dowel gets the first designation of the grid's Designation column. The list is then
    ''' sorted and the grid redrawn, and the third cell of the first row is put into edit mode.
    ''' </summary>
    Private Sub btn_TrustThornAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TrustThornAdd.Click
        Dim ThrustThorn As New BELNONIA.Project.ThrustThorn
        ThrustThorn.Designation = Designation.Items(0).ToString
        Dim num As Integer = _locPos.Geometry.BounderyConditions.ThrustThornList.Count + 1

        _locPos.Geometry.BounderyConditions.ThrustThornList.Add(ThrustThorn)
        _locPos.Geometry.BounderyConditions.ThrustThornList.List.Sort()
        RefreshThrustThornTable()

        dgv_ThornManu.SelectedCells(0).Selected = False
        dgv_ThornManu.CurrentCell = dgv_ThornManu.Rows(0).Cells(2)
        dgv_ThornManu.BeginEdit(True)

    End Sub

    ''' <summary>
    ''' The user must confirm; the dialog defaults to No. Each row touched by a selected cell is
    ''' removed from both the grid and the list.
    ''' </summary>
    Private Sub btn_ThrustThornDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ThrustThornDel.Click
        If dgv_ThornManu.CurrentRow Is Nothing Then
            Exit Sub
        End If
        If MessageBox.Show(My.Resources.Resources.ShouldTheMarkedShareDowelDeleted, My.Resources.Resources.Deletion, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        Dim sellist As DataGridViewSelectedCellCollection = dgv_ThornManu.SelectedCells
        If sellist.Count = 0 Then Exit Sub

        ' Several selected cells in one row count once. For example, cells in rows 1, 3 and 1 give
        ' the rows 1 and 3.
        Dim rowlist As New Collections.Generic.List(Of Integer)
        For i As Integer = 0 To sellist.Count - 1
            If Not rowlist.Contains(sellist.Item(i).RowIndex) Then
                rowlist.Add(sellist.Item(i).RowIndex)
            End If
        Next

        rowlist.Sort()
        ' Rows are removed from the highest index down, so the lower indices still point at the
        ' same grid row and list item. For rows 1 and 3, row 3 goes first and then row 1.
        For i As Integer = rowlist.Count - 1 To 0 Step -1
            dgv_ThornManu.Rows.RemoveAt(rowlist.Item(i))
            _locPos.Geometry.BounderyConditions.ThrustThornList.RemoveAt(CInt(rowlist.Item(i)))
        Next

        RefreshThrustThornTable()

    End Sub


#End Region

#End Region

#Region "SpecialV or Distance Factor or Automatic"
    ''' <summary>
    ''' Enables the distance inputs from the three checkboxes. With edge distance checked, the edge
    ''' editor is on, the intermediate distance is locked and the count editor follows the thorn
    ''' count box. With only the thorn count checked, just the count editor is on. With only the
    ''' intermediate distance checked, that box and its editor are the only inputs enabled. With
    ''' none checked, all three boxes are enabled and every editor is off.
    ''' </summary>
    Private Sub CheckBoxSetting()
        If Me.ckBx_EdgeDist.Checked Then
            If Me.ckBx_NumOfThorn.Checked Then
                Me.ckBx_NumOfThorn.Enabled = True
                Me.ckBx_InterDist.Enabled = False
                Me.ckBx_EdgeDist.Enabled = True
                Me.nEd_EdgeDist.Enabled = True
                Me.nEd_InterDist.Enabled = False
                Me.nEd_thornCount.Enabled = True
            Else

                Me.ckBx_NumOfThorn.Enabled = True
                Me.ckBx_InterDist.Enabled = False
                Me.ckBx_EdgeDist.Enabled = True
                Me.nEd_EdgeDist.Enabled = True
                Me.nEd_InterDist.Enabled = False
                Me.nEd_thornCount.Enabled = False
            End If

        ElseIf Me.ckBx_NumOfThorn.Checked Then
            Me.ckBx_NumOfThorn.Enabled = True
            Me.ckBx_InterDist.Enabled = False
            Me.ckBx_EdgeDist.Enabled = True
            Me.nEd_EdgeDist.Enabled = False
            Me.nEd_InterDist.Enabled = False
            Me.nEd_thornCount.Enabled = True
        Else
            If Me.ckBx_InterDist.Checked Then
                Me.ckBx_NumOfThorn.Enabled = False
                Me.ckBx_InterDist.Enabled = True
                Me.ckBx_EdgeDist.Enabled = False
                Me.nEd_EdgeDist.Enabled = False
                Me.nEd_InterDist.Enabled = True
                Me.nEd_thornCount.Enabled = False
            Else
                Me.ckBx_NumOfThorn.Enabled = True
                Me.ckBx_InterDist.Enabled = True
                Me.ckBx_EdgeDist.Enabled = True
                Me.nEd_EdgeDist.Enabled = False
                Me.nEd_InterDist.Enabled = False
                Me.nEd_thornCount.Enabled = False
            End If
        End If

    End Sub

#Region "ThorList"
    ''' <summary>
    ''' The designation is stored only when the text is in the design code's thorn list. The leading
    ''' "Automatic" entry normally is not, so choosing it stores an empty designation.
    ''' </summary>
    Private Sub cbx_ThornType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbx_ThornType.SelectedIndexChanged
        Dim UserDefThorn As ThrustThorn = _locPos.Geometry.BounderyConditions.UserDefinedThorn
        If CType(_DesignCode.Code, BELNONIA.Project.DesignCode).ThornList.Contains(cbx_ThornType.Text) Then
            UserDefThorn.Designation = cbx_ThornType.Text
        Else
            UserDefThorn.Designation = String.Empty
        End If

    End Sub

    ''' <summary>
    ''' Both the thorn combo box and the grid's Designation column are cleared and filled from the
    ''' same design code list, and both stay empty when there is no code. If the stored designation
    ''' is not found, for example when it is empty, index 0 ("Automatic") is selected, and that
    ''' selection is written back through cbx_ThornType_SelectedIndexChanged.
    ''' </summary>
    Private Sub FillThornLTypeComboBox()
        Dim code As BELNONIA.Project.DesignCode = _DesignCode.Code
        Me.cbx_ThornType.Items.Clear()
        Me.Designation.Items.Clear()
        If Not code Is Nothing Then
            Me.cbx_ThornType.Items.Add(My.Resources.Resources.Automatic)
            For i As Integer = 0 To code.ThornList.Count - 1
                cbx_ThornType.Items.Add(code.ThornList(i))
                Designation.Items.Add(code.ThornList(i))
            Next

            If cbx_ThornType.Items.Contains(_locPos.Geometry.BounderyConditions.UserDefinedThorn.Designation) Then
                cbx_ThornType.SelectedIndex = cbx_ThornType.Items.IndexOf(_locPos.Geometry.BounderyConditions.UserDefinedThorn.Designation)
            Else
                cbx_ThornType.SelectedIndex = 0
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stores the enum value held in the selected ValueListItem as the position's optimization
    ''' mode.
    ''' </summary>
    Private Sub cBx_OptimationMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cBx_OptimationMode.SelectedIndexChanged
        Dim item As SellaVia.ValueListItem = CType(cBx_OptimationMode.SelectedItem, SellaVia.ValueListItem)
        _locPos.GeneralStatements.OptimationMode = CType(item.Value, BELNONIA.Project.GeneralStatements.OptimationType)

    End Sub

    ''' <summary>
    ''' Lists the optimization enum values. Value 0 is offered only while the hidden plus service
    ''' exists and HiddenPlusOn is true. itemIndex counts only the items added, so it matches the
    ''' combo position. For example, with values 0, 1 and 2 and plus off, a stored mode of 2 selects
    ''' index 1.
    ''' </summary>
    Private Sub Fill_cBx_OptimationMode()
        cBx_OptimationMode.Items.Clear()
        Dim BVorHandeling As Boolean = False
        Dim cBx_OptimationModeValue As Integer = 0
        Dim itemIndex As Integer = 0

        For Each field As BELNONIA.Project.GeneralStatements.OptimationType In System.Enum.GetValues(GetType(BELNONIA.Project.GeneralStatements.OptimationType))
            If (Not _Plus Is Nothing AndAlso _Plus.HiddenPlusOn) OrElse field <> 0 Then
                Dim Item As New SellaVia.ValueListItem
                ' The display text is looked up in the resources under the key given by the
                ' value's DescriptionAttribute.
                Item.Text = My.Resources.ResourceManager.GetString(SellaVia.DescriptionAttribute.GetDescription(field))
                Item.Value = field
                cBx_OptimationMode.Items.Add(Item)
                If _locPos.GeneralStatements.OptimationMode = field Then
                    BVorHandeling = True
                    cBx_OptimationModeValue = itemIndex
                End If
                itemIndex += 1
            End If

        Next
        If BVorHandeling Then
            cBx_OptimationMode.SelectedIndex = cBx_OptimationModeValue
        Else
            ' When the stored mode is not offered, for example 0 while plus is off, index 0 is
            ' selected, and the change handler overwrites the model with the first offered mode.
            cBx_OptimationMode.SelectedIndex = 0
        End If

    End Sub

#End Region

#Region "Setting"
#Region "NumEditNl"
#Region "EdgeDist"
    ''' <summary>
    ''' Stores the length in the main linear unit. If reading or storing fails, the message is
    ''' shown, focus stays on the editor and the editor is cleared.
    ''' </summary>
    Private Sub nEd_EdgeDist_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles nEd_EdgeDist.Validating
        Try
            _locPos.Geometry.BounderyConditions.EdgeDistance(_locMeasureUnit.MainLinearUnit) = nEd_EdgeDist.GetValue(Of Double)()
        Catch ex As Exception
            Me.ErrorProvider1.SetError(DirectCast(sender, Control), ex.Message)
            e.Cancel = True
            nEd_EdgeDist.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' Checking edge distance switches to halfautomatic and stores the current editor value;
    ''' unchecking returns to Automatic.
    ''' </summary>
    Private Sub ckBx_EdgeDist_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckBx_EdgeDist.CheckedChanged
        If Not _isDataRestore Then
            _locPos.Geometry.BounderyConditions.EdgeDistanceChecked = ckBx_EdgeDist.Checked
            If ckBx_EdgeDist.Checked Then
                _locPos.GeneralStatements.CalculatinMode = CalculationModeType.halfautomatic
                _locPos.Geometry.BounderyConditions.EdgeDistance(_locMeasureUnit.MainLinearUnit) = nEd_EdgeDist.GetValue(Of Double)()
            Else
                _locPos.GeneralStatements.CalculatinMode = CalculationModeType.Automatic
            End If
            CheckBoxSetting()
        End If

    End Sub

#End Region

#Region "IntermediateDistance"
    ''' <summary>
    ''' Not gated by _isDataRestore, so it also runs while values are restored; only the stored
    ''' calculation mode is then left as it is.
    ''' </summary>
    Private Sub ckBx_InterDist_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckBx_InterDist.CheckedChanged
        ' Unchecking stores only the flag, and the stored distance is kept.
        _locPos.Geometry.BounderyConditions.InterDistChecked = ckBx_InterDist.Checked
        If ckBx_InterDist.Checked Then
            If Not _isDataRestore Then _locPos.GeneralStatements.CalculatinMode = CalculationModeType.Automatic
            _locPos.Geometry.BounderyConditions.IntermediateDistance(_locMeasureUnit.MainLinearUnit) = nEd_InterDist.GetValue(Of Double)()
        End If
        CheckBoxSetting()

    End Sub

    ''' <summary>
    ''' Same pattern as the edge distance: the value is stored in the main linear unit, and on
    ''' failure the error is shown, focus is kept and the editor is cleared.
    ''' </summary>
    Private Sub nEd_InterDist_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles nEd_InterDist.Validating

        Try
            _locPos.Geometry.BounderyConditions.IntermediateDistance(_locMeasureUnit.MainLinearUnit) = nEd_InterDist.GetValue(Of Double)()
        Catch ex As Exception
            Me.ErrorProvider1.SetError(DirectCast(sender, Control), ex.Message)
            e.Cancel = True
            nEd_InterDist.Clear()
        End Try

    End Sub

#End Region

#Region "ThornCount"
    Private Sub nEd_thornCount_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles nEd_thornCount.Validating

        Try
            ' The count is read as an Integer. Any failure to read or store it is reported through
            ' the error provider and keeps the focus here.
            _locPos.Geometry.BounderyConditions.NumberOfThorns = nEd_thornCount.GetValue(Of Integer)()
        Catch ex As Exception
            Me.ErrorProvider1.SetError(DirectCast(sender, Control), ex.Message)
            e.Cancel = True
            nEd_thornCount.Clear()
        End Try


    End Sub

    ''' <summary>
    ''' Not gated by _isDataRestore, and it leaves the calculation mode unchanged. It only stores
    ''' the flag and updates the enabled states.
    ''' </summary>
    Private Sub ckBx_NumOfThorn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckBx_NumOfThorn.CheckedChanged
        _locPos.Geometry.BounderyConditions.NumberOfThornsChecked = Me.ckBx_NumOfThorn.Checked
        CheckBoxSetting()

    End Sub

#End Region

#End Region

#Region "CheckBoxes"
#Region "DistanceFactor"
    Private Sub cbbx_DistFactor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbx_DistFactor.SelectedIndexChanged
        ' The factor is written only when it differs from the stored one, so a selection made
        ' while filling the list does not rewrite an equal value.
        If cbbx_DistFactor.SelectedIndex <= cbbx_DistFactor.Items.Count - 1 AndAlso _locPos.Geometry.BounderyConditions.DistanceFactor <> CInt(cbbx_DistFactor.Items(cbbx_DistFactor.SelectedIndex)) Then
            _locPos.Geometry.BounderyConditions.DistanceFactor = CInt(cbbx_DistFactor.Items(cbbx_DistFactor.SelectedIndex))
        End If
    End Sub

    ''' <summary>
    ''' Items come from the position's DistFactList. The stored factor is selected when the list
    ''' holds it; otherwise SetDistFactor chooses the design code default.
    ''' </summary>
    Private Sub FillDistFactorComboBox()
        cbbx_DistFactor.Items.Clear()
        If sMainoptions Is Nothing Then
            Exit Sub
        End If

        For I As Integer = 0 To _locPos.Geometry.BounderyConditions.DistFactList.Count - 1
            cbbx_DistFactor.Items.Add(_locPos.Geometry.BounderyConditions.DistFactList(I))
        Next
        If cbbx_DistFactor.Items.Contains(_locPos.Geometry.BounderyConditions.DistanceFactor) Then 'In Combobox eingetragen
            cbbx_DistFactor.SelectedIndex = cbbx_DistFactor.Items.IndexOf(_locPos.Geometry.BounderyConditions.DistanceFactor)
        Else
            SetDistFactor()
        End If
        cbbx_DistFactor.Enabled = True

    End Sub

    ''' <summary>
    ''' Design code "PL" defaults to factor 10 and every other code to 5. If that factor is not in
    ''' the list, IndexOf gives -1 and the selection is cleared.
    ''' </summary>
    Private Sub SetDistFactor()
        If _locPos.GeneralStatements.DesignCode = "PL" Then
            cbbx_DistFactor.SelectedIndex = cbbx_DistFactor.Items.IndexOf(10)
        Else
            cbbx_DistFactor.SelectedIndex = cbbx_DistFactor.Items.IndexOf(5)
        End If


    End Sub
#End Region

#Region "SpecialV"

    ''' <summary>
    ''' A left or right zone unchecks and disables the overall option, and the overall option
    ''' unchecks and disables both side zones and their editors. For example, with left checked and
    ''' right unchecked, the left editor is on, the right editor is off, overall is off and
    ''' unchecked, and both side boxes stay enabled.
    ''' </summary>
    Private Sub V_TypeSetting()
        If ckBx_leftArea.Checked = True Then
            nEd_leftV.Enabled = True
            ckBx_OverallV.Enabled = False
            ckBx_OverallV.Checked = False

        ElseIf ckBx_right.Checked = False Then
            ckBx_OverallV.Enabled = True
            nEd_leftV.Enabled = False

        Else
            nEd_leftV.Enabled = False

        End If

        If ckBx_right.Checked Then
            nEd_rightV.Enabled = True
            ckBx_OverallV.Enabled = False
            ckBx_OverallV.Checked = False

        ElseIf ckBx_leftArea.Checked = False Then
            ckBx_OverallV.Enabled = True
            nEd_rightV.Enabled = False
        Else
            nEd_rightV.Enabled = False
        End If

        If ckBx_OverallV.Checked Then
            nEd_leftV.Enabled = False
            nEd_rightV.Enabled = False
            ckBx_leftArea.Checked = False
            ckBx_leftArea.Enabled = False
            ckBx_right.Checked = False
            ckBx_right.Enabled = False

        Else
            ckBx_leftArea.Enabled = True
            ckBx_right.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Outside a restore, toggling the left zone first updates the layout, then stores the flag and
    ''' resets the left length to 0 in both the model and the editor.
    ''' </summary>
    Private Sub ckBx_leftArea_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckBx_leftArea.CheckedChanged
        If Not _isDataRestore Then
            V_TypeSetting()
            _locPos.Geometry.UnitJoint.VTypLeftChecked = ckBx_leftArea.Checked
            _locPos.Geometry.UnitJoint.VTypLeftLength(_locMeasureUnit.MainLinearUnit) = 0
            Me.nEd_leftV.Value = 0
        End If
    End Sub

    Private Sub nEd_leftV_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles nEd_leftV.Validating
        ' The editor value is stored in the main linear unit without any range check.
        _locPos.Geometry.UnitJoint.VTypLeftLength(_locMeasureUnit.MainLinearUnit) = nEd_leftV.Value
    End Sub

    ''' <summary>
    ''' Mirrors the left zone: outside a restore the layout is updated, the flag is stored and the
    ''' right length is reset to 0.
    ''' </summary>
    Private Sub ckBx_right_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckBx_right.CheckedChanged
        If Not _isDataRestore Then
            V_TypeSetting()
            _locPos.Geometry.UnitJoint.VTypRightChecked = ckBx_right.Checked
            _locPos.Geometry.UnitJoint.VTypRightLength(_locMeasureUnit.MainLinearUnit) = 0
            Me.nEd_rightV.Value = 0
        End If
    End Sub

    Private Sub nEd_rightV_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles nEd_rightV.Validating
        _locPos.Geometry.UnitJoint.VTypRightLength(_locMeasureUnit.MainLinearUnit) = nEd_rightV.Value
    End Sub

    ''' <summary>
    ''' Both side lengths are cleared before the layout update, so choosing the overall zone leaves
    ''' no side length behind in the model.
    ''' </summary>
    Private Sub ckBx_OverallV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckBx_OverallV.CheckedChanged
        If Not _isDataRestore Then
            _locPos.Geometry.UnitJoint.VTypOverallChecked = ckBx_OverallV.Checked
            _locPos.Geometry.UnitJoint.VTypLeftLength(_locMeasureUnit.MainLinearUnit) = 0
            _locPos.Geometry.UnitJoint.VTypRightLength(_locMeasureUnit.MainLinearUnit) = 0

            nEd_leftV.Value = 0
            nEd_rightV.Value = 0

            V_TypeSetting()
        End If


    End Sub


#End Region
#End Region
#End Region
#End Region


End Class
