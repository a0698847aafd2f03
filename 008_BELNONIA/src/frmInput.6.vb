' Edits the line loads and point loads of the current position in two grids, and keeps each grid
' row at the same index as its entry in _locPos.Loads. Add buttons append to both the grid and the
' list, and delete buttons remove the same indices from both. A cell edit runs through
' CellBeginEdit, which sets a flag, then CellValidating, which rejects text that is not a number,
' then CellValidated, which writes the value into the load in the display unit, then CellEndEdit,
' which clears the flag. The calculate buttons start _Calculation, and the selected tab and
' _WorkPlaceManage.WorkPlace are kept in step in both directions.
Imports BELNONIA.Project
Imports SellaVia.Data
Imports SellaVia.Measurement
Imports SellaVia.Common
Imports System.Windows.Forms
Imports BELNONIA.Interfaces


Partial Public Class frmInput
    Inherits System.Windows.Forms.Form

#Region "General Declare"


#End Region
#Region "Line Load"
    ''' <summary>
    ''' A new line load covers the whole length of Component2, starting at the joint's x offset,
    ''' with 1 kN/m at both ends; for example a length of 3000 mm and an offset of 50 mm give a load
    ''' from 50 to 3050. The values are set in mm and kN/m and shown in the user's display units.
    ''' </summary>
    Private Sub LoadLinAddButton_Click(sender As System.Object, e As System.EventArgs) Handles LoadLinAddButton.Click
        Dim load As New LinearLoad
        Dim len As Double = _locPos.Geometry.Component2.len(Linear.mm)
        Dim xjoint As Double = _locPos.Geometry.UnitJoint.JointDisalignmentX(Linear.mm)

        load.LoadStart(Linear.mm) = xjoint
        load.LoadEnd(Linear.mm) = len + xjoint
        load.LoadAtStart(Lineload.kN_m) = 1
        load.LoadAtEnd(Lineload.kN_m) = 1
        ' The row is added before the load is appended to the list, so both land at the same last
        ' index.
        LoadLinDataGridView.Rows.Add(load.LoadStart(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit)),
                               load.LoadEnd(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit)),
                               load.LoadAtStart(_locMeasureUnit.LineloadUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.LineloadUnit)),
                               load.LoadAtEnd(_locMeasureUnit.LineloadUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.LineloadUnit)))
        _locPos.Loads.LinearLoadList.Add(load)
        Dim lastRow As Integer = LoadLinDataGridView.RowCount - 1
        ' The current selection is cleared before the load-at-start column (index 2) of the new
        ' row is made current and its editor is opened, so the user types the load value at once.
        LoadLinDataGridView.SelectedCells(0).Selected = False
        LoadLinDataGridView.CurrentCell = LoadLinDataGridView.Item(2, lastRow)
        LoadLinDataGridView.BeginEdit(True)

    End Sub

    Private Sub LoadLinDeleteButton_Click(sender As System.Object, e As System.EventArgs) Handles LoadLinDeleteButton.Click
        If LoadLinDataGridView.CurrentRow Is Nothing Then Return
        Dim Result As DialogResult = MessageBox.Show(My.Resources.Resources.TheSelectedLoadsShouldBeDeleted, My.Resources.Resources.Delete, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2)
        If Result = System.Windows.Forms.DialogResult.Yes Then
            Dim dgvcc As DataGridViewSelectedCellCollection = LoadLinDataGridView.SelectedCells

            If dgvcc.Count <> 0 Then
                ' Selected cells are reduced to distinct row indices, so a row with several
                ' selected cells is removed only once.
                Dim RowstoDelete As New List(Of Integer)
                For i = 0 To dgvcc.Count - 1
                    If Not RowstoDelete.Contains(dgvcc(i).RowIndex) Then RowstoDelete.Add(dgvcc(i).RowIndex)
                Next
                ' Indices are sorted and then removed from highest to lowest, so a removal never
                ' shifts a row still waiting to be removed; for rows 1 and 3, row 3 goes first and
                ' row 1 still means the same load.
                RowstoDelete.Sort()
                For i = RowstoDelete.Count - 1 To 0 Step -1
                    LoadLinDataGridView.Rows.RemoveAt(RowstoDelete(i))
                    ' Removing the same index from the list keeps rows and loads aligned.
                    _locPos.Loads.LinearLoadList.RemoveAt(RowstoDelete(i))

                Next
            End If

        End If
    End Sub

    Private Sub LoadLinDataGridView_CellValidated(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles LoadLinDataGridView.CellValidated
        ' Only validations that follow a user edit are applied, so focus changes without editing
        ' leave the load untouched.
        If _LineLoadBeginEdit = False Then Return
        ' The edited text is read, not Value: Mono stores the typed value only after CellValidated.
        Dim ldload As LinearLoad = _locPos.Loads.LinearLoadList(e.RowIndex)
        Select Case LoadLinDataGridView.Columns(e.ColumnIndex).Name
            Case "LoadStart"
                ' Keeps start at or below end: if the typed start is past the current end, the two
                ' are swapped. For example, with end 2000 and a typed start of 2500, start becomes
                ' 2000 and end becomes 2500.
                If ldload.LoadEnd(_locMeasureUnit.MainLinearUnit) < CDbl(LoadLinDataGridView.CurrentCell.EditedFormattedValue) Then
                    Dim locStart As Double = LoadLinDataGridView.CurrentCell.EditedFormattedValue
                    Dim locEnd As Double = ldload.LoadEnd(_locMeasureUnit.MainLinearUnit)
                    ldload.LoadEnd(_locMeasureUnit.MainLinearUnit) = locStart
                    ldload.LoadStart(_locMeasureUnit.MainLinearUnit) = locEnd
                Else
                    ldload.LoadStart(_locMeasureUnit.MainLinearUnit) = LoadLinDataGridView.CurrentCell.EditedFormattedValue

                End If
            Case "LoadEnd"
                ' The same rule from the other side: with start 1000 and a typed end of 500, start
                ' becomes 500 and end becomes 1000.
                If ldload.LoadStart(_locMeasureUnit.MainLinearUnit) > CDbl(LoadLinDataGridView.CurrentCell.EditedFormattedValue) Then
                    Dim locStart As Double = LoadLinDataGridView.CurrentCell.EditedFormattedValue
                    Dim locEnd As Double = ldload.LoadStart(_locMeasureUnit.MainLinearUnit)
                    ldload.LoadEnd(_locMeasureUnit.MainLinearUnit) = locEnd
                    ldload.LoadStart(_locMeasureUnit.MainLinearUnit) = locStart
                Else
                    ldload.LoadEnd(_locMeasureUnit.MainLinearUnit) = LoadLinDataGridView.CurrentCell.EditedFormattedValue
                End If

            Case "LoadAtStart"
                ldload.LoadAtStart(_locMeasureUnit.LineloadUnit) = LoadLinDataGridView.CurrentCell.EditedFormattedValue
            Case "LoadAtEnd"
                ldload.LoadAtEnd(_locMeasureUnit.LineloadUnit) = LoadLinDataGridView.CurrentCell.EditedFormattedValue

        End Select
        ' Rewrites every cell from the loads, so a swap shows in both columns and the typed text
        ' is reformatted.
        RefreshLineLoadTable()
    End Sub

    Private Sub LoadLinDataGridView_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles LoadLinDataGridView.CellBeginEdit
        _LineLoadBeginEdit = True
    End Sub
    Private Sub LoadLinDataGridView_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles LoadLinDataGridView.CellValidating
        If _LineLoadBeginEdit = False Then Return
        Dim Value2 As Double
        ' .TryParse return False if the converstion is unsuccessful
        e.Cancel = Double.TryParse(e.FormattedValue.ToString, Value2) = 0
        ' Comparing the Boolean with 0 is True when parsing fails, so a cell that is not a number
        ' stays in edit and gets its old value back; a number accepted here is what CellValidated
        ' then converts and stores.
        If Double.TryParse(e.FormattedValue.ToString, Value2) = 0 Then
            ' Restores the original value
            LoadLinDataGridView.CancelEdit()
        End If
    End Sub

    Private Sub LoadLinDataGridView_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles LoadLinDataGridView.CellEndEdit
        ' Clearing the flag makes later validation events without an edit do nothing.
        _LineLoadBeginEdit = False
    End Sub
    ''' <summary>
    ''' Rebuilds the rows only when their count differs from the list, then writes every cell from
    ''' the loads in the current display units and formats.
    ''' </summary>
    Private Sub RefreshLineLoadTable()
        Dim load As LinearLoad
        Dim loadList As LinearLoadList = _locPos.Loads.LinearLoadList
        If LoadLinDataGridView.Rows.Count <> loadList.Count Then
            ' Any open edit is ended before the rows are cleared.
            LoadLinDataGridView.EndEdit()
            LoadLinDataGridView.Rows.Clear()
            If loadList.Count > 0 Then
                ' Rows.Add with a count adds that many empty rows for the loop to fill; the count
                ' must be at least one, hence the check.
                LoadLinDataGridView.Rows.Add(loadList.Count)
            End If
        End If
        For i = 0 To loadList.Count - 1
            load = loadList(i)
            LoadLinDataGridView.Rows(i).Cells("LoadStart").Value = load.LoadStart(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
            LoadLinDataGridView.Rows(i).Cells("LoadEnd").Value = load.LoadEnd(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
            LoadLinDataGridView.Rows(i).Cells("LoadAtStart").Value = load.LoadAtStart(_locMeasureUnit.LineloadUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.LineloadUnit))
            LoadLinDataGridView.Rows(i).Cells("LoadAtEnd").Value = load.LoadAtEnd(_locMeasureUnit.LineloadUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.LineloadUnit))
        Next
    End Sub

    ''' <summary>
    ''' The grid can reuse its editing TextBox, so the handler is attached only when a different
    ''' TextBox shows up, which keeps KeyPress from firing the handler twice for one box.
    ''' _EditControlTextBox is shared with the point load grid.
    ''' </summary>
    Private Sub LoadLinDataGridView_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles LoadLinDataGridView.EditingControlShowing
        ' Set _EditControlTextBox if and only if the TextBox is where the user is typing.
        ' the TextBox intercepts the events related to the editing of values.

        If _EditControlTextBox IsNot LoadLinDataGridView.EditingControl AndAlso TypeOf LoadLinDataGridView.EditingControl Is TextBox Then
            _EditControlTextBox = CType(LoadLinDataGridView.EditingControl, TextBox)

            ' Add an event handler to intercept the key press events
            AddHandler _EditControlTextBox.KeyPress, AddressOf EditControlTextBox_KeyPress
        End If
    End Sub

#End Region

#Region "PointLoad"
    ''' <summary>
    ''' Works like RefreshLineLoadTable, with a position and a value for each point load.
    ''' </summary>
    Private Sub RefreshPointLoadTable()
        Dim load As BELNONIAPointLoad
        Dim loadList As PointLoadList = _locPos.Loads.IndividualLoadList
        If LoadPointDataGridView.Rows.Count <> loadList.Count Then
            LoadPointDataGridView.EndEdit()
            LoadPointDataGridView.Rows.Clear()
            If loadList.Count > 0 Then
                LoadPointDataGridView.Rows.Add(loadList.Count)
            End If
        End If
        For i = 0 To loadList.Count - 1
            load = loadList(i)
            LoadPointDataGridView.Rows(i).Cells("LoadPoint").Value = load.LoadPoint(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit))
            LoadPointDataGridView.Rows(i).Cells("LoadAtPoint").Value = load.LoadAtPoint(_locMeasureUnit.PointloadUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.PointloadUnit))
        Next
    End Sub

    Private Sub LoadPointDataGridView_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles LoadPointDataGridView.CellBeginEdit
        ' Marks a user edit so that CellValidating and CellValidated act on it.
        _PointLoadBeginEdit = True
    End Sub

    Private Sub LoadPointDataGridView_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles LoadPointDataGridView.CellEndEdit
        ' Cleared after each edit so that later validation without editing does nothing.
        _PointLoadBeginEdit = False
    End Sub
    Private Sub LoadPointDataGridView_CellValidated(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles LoadPointDataGridView.CellValidated
        If _PointLoadBeginEdit = False Then Return
        ' The edited text is read, not Value: Mono stores the typed value only after CellValidated.
        ' Unlike line loads, there is no ordering rule and no table refresh after the value is
        ' stored.
        Dim load As BELNONIAPointLoad = _locPos.Loads.IndividualLoadList(e.RowIndex)
        Select Case LoadPointDataGridView.Columns(e.ColumnIndex).Name
            Case "LoadPoint"
                load.LoadPoint(_locMeasureUnit.MainLinearUnit) = LoadPointDataGridView.CurrentCell.EditedFormattedValue
            Case "LoadAtPoint"
                load.LoadAtPoint(_locMeasureUnit.PointloadUnit) = LoadPointDataGridView.CurrentCell.EditedFormattedValue
        End Select

    End Sub

    Private Sub LoadPointDataGridView_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles LoadPointDataGridView.CellValidating
        ' Uses the same number check as the line load grid: text that is not a number keeps the
        ' cell in edit and restores its old value.
        If _PointLoadBeginEdit = False Then Return
        Dim Value2 As Double
        ' .TryParse return False if the converstion is unsuccessful
        e.Cancel = Double.TryParse(e.FormattedValue.ToString, Value2) = 0
        If Double.TryParse(e.FormattedValue.ToString, Value2) = 0 Then
            ' Restores the original value
            LoadPointDataGridView.CancelEdit()
        End If
    End Sub
    ''' <summary>
    ''' Shares _EditControlTextBox with the line load grid, so switching grids attaches the handler
    ''' to the other grid's TextBox.
    ''' </summary>
    Private Sub LoadPointDataGridView_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles LoadPointDataGridView.EditingControlShowing

        ' Set _EditControlTextBox if and only if the TextBox is where the user is typing.
        ' the TextBox intercepts the events related to the editing of values.

        If _EditControlTextBox IsNot LoadPointDataGridView.EditingControl AndAlso TypeOf LoadPointDataGridView.EditingControl Is TextBox Then
            _EditControlTextBox = CType(LoadPointDataGridView.EditingControl, TextBox)

            ' Add an event handler to intercept the key press events
            AddHandler _EditControlTextBox.KeyPress, AddressOf EditControlTextBox_KeyPress
        End If

    End Sub

    Private Sub LoadPointAddButton_Click(sender As System.Object, e As System.EventArgs) Handles LoadPointAddButton.Click
        Dim load As New BELNONIAPointLoad
        ' A new point load sits at the joint offset, and its load value is whatever BELNONIAPointLoad
        ' holds by default.
        load.LoadPoint(_locMeasureUnit.MainLinearUnit) = _locPos.Geometry.UnitJoint.JointDisalignmentX(_locMeasureUnit.MainLinearUnit)

        ' The grid row and the list entry are added at the same last index.
        LoadPointDataGridView.Rows.Add(load.LoadPoint(_locMeasureUnit.MainLinearUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.MainLinearUnit)),
                               load.LoadAtPoint(_locMeasureUnit.PointloadUnit).ToString(_locMeasureUnit.Format(_locMeasureUnit.PointloadUnit)))
        _locPos.Loads.IndividualLoadList.Add(load)
        Dim lastRow As Integer = LoadPointDataGridView.RowCount - 1
        ' Editing starts on the position column (index 0), unlike line loads, which start on the
        ' load value.
        LoadPointDataGridView.CurrentCell = LoadPointDataGridView.Item(0, lastRow)
        LoadPointDataGridView.BeginEdit(True)
    End Sub

    ''' <summary>
    ''' Deletes the same way as line loads: distinct rows, highest index first, and the same index
    ''' from IndividualLoadList.
    ''' </summary>
    Private Sub ButtonLoadPointDelete_Click(sender As System.Object, e As System.EventArgs) Handles ButtonLoadPointDelete.Click
        If LoadPointDataGridView.CurrentRow Is Nothing Then Return
        Dim Result As DialogResult = MessageBox.Show(My.Resources.Resources.TheSelectedLoadsShouldBeDeleted, My.Resources.Resources.Delete, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2)
        If Result = System.Windows.Forms.DialogResult.Yes Then
            Dim dgvcc As DataGridViewSelectedCellCollection = LoadPointDataGridView.SelectedCells

            If dgvcc.Count <> 0 Then
                Dim RowstoDelete As New List(Of Integer)
                For i = 0 To dgvcc.Count - 1
                    If Not RowstoDelete.Contains(dgvcc(i).RowIndex) Then RowstoDelete.Add(dgvcc(i).RowIndex)
                Next
                RowstoDelete.Sort()
                For i = RowstoDelete.Count - 1 To 0 Step -1
                    LoadPointDataGridView.Rows.RemoveAt(RowstoDelete(i))
                    _locPos.Loads.IndividualLoadList.RemoveAt(RowstoDelete(i))

                Next
            End If

        End If

    End Sub
#End Region

    ''' <summary>
    ''' Both calculate buttons start the same calculation.
    ''' </summary>
    Private Sub btn_calculate_Click(sender As Object, e As EventArgs) Handles btn_calculate.Click
        _Calculation.start()
    End Sub
    Private Sub btn_calculateDef_Click(sender As Object, e As EventArgs) Handles btn_calculateDef.Click
        _Calculation.start()
    End Sub
    Private Sub Calculation_Started(sender As Object, e As EventArgs)
        ' Shows the wait cursor while the calculation runs.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
    End Sub
    Private Sub Calculation_Calculated(sender As Object, e As EventArgs)
        ' Restores the cursor and switches the workplace to Results, which matches the tp_options
        ' case in WorkPlace_WorkPlaceChanged.
        System.Windows.Forms.Cursor.Current = Cursors.Default
        _WorkPlaceManage.WorkPlace = "Results"
    End Sub
    Private Sub Calculation_IsCalculated(sender As Object, e As EventArgs)
        tc_frmInput.SelectedTab = tp_options
    End Sub
    Private Sub sMainoptions_optionChanges(sender As Object, e As EventArgs)
        ' The calculate button on this form is shown only when the option asks for it.
        btn_calculate.Visible = _sMainoptions.ShowCalcButton
    End Sub
    ''' <summary>
    ''' Maps the selected tab to a workplace name; tp_options maps to "Results".
    ''' </summary>
    Private Sub tc_frmInput_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tc_frmInput.SelectedIndexChanged
        If tc_frmInput.SelectedTab Is tp_geometry Then
            _WorkPlaceManage.WorkPlace = "Geometry"
        ElseIf tc_frmInput.SelectedTab Is tp_loads Then
            _WorkPlaceManage.WorkPlace = "Loads"
        ElseIf tc_frmInput.SelectedTab Is tp_armouring Then
            _WorkPlaceManage.WorkPlace = "Armouring"
        ElseIf tc_frmInput.SelectedTab Is tp_options Then
            _WorkPlaceManage.WorkPlace = "Results"
        ElseIf tc_frmInput.SelectedTab Is tp_general Then
            _WorkPlaceManage.WorkPlace = "General"
        End If
    End Sub

    ''' <summary>
    ''' Maps the workplace name back to a tab; there is no "General" case, so that value leaves the
    ''' tab as it is.
    ''' </summary>
    Private Sub WorkPlace_WorkPlaceChanged(sender As Object, e As EventArgs)
        Select Case _WorkPlaceManage.WorkPlace
            Case "Results"
                tc_frmInput.SelectedIndex = tc_frmInput.TabPages.IndexOf(tp_options)
            Case "Geometry"
                tc_frmInput.SelectedIndex = tc_frmInput.TabPages.IndexOf(tp_geometry)
            Case "Loads"
                tc_frmInput.SelectedIndex = tc_frmInput.TabPages.IndexOf(tp_loads)
            Case "Armouring"
                tc_frmInput.SelectedIndex = tc_frmInput.TabPages.IndexOf(tp_armouring)
        End Select

    End Sub

End Class
