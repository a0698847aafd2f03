' Shows the calculation's solutions in the grid dgv_simpleSolutions and hosts three docked child
' windows whose sizes follow calculation and workplace events. The ICalculation service drives the
' form: IsCalculated rebuilds the grid and maximizes the bearing view, Cleared empties the grid
' and maximizes the joint detail view, and selectedIndexChanged re-ticks the checkbox column.
' Refresh chooses one of four fill methods from the first evaluation entry's thorn names and the
' position's design code. Each fill method writes a hidden Index into every row, sorts the grid,
' then calls CheckCells. A click in the checkbox column writes that row's Index back to the
' calculation's selectedIndex, and the child windows the maximize helpers use are created only in
' Load.
Imports SellaVia.Windows.Contracts

Imports BELNONIA.Calculation
Imports BELNONIA.Interfaces
Imports BELNONIA.Project


Public Class frmResults
    ''' <summary>
    ''' Calculation service fetched once in New and shared by every handler; its EvaluationList,
    ''' ResultList and selectedIndex are the only data the grid is built from.
    ''' </summary>
    Private _Calculation As ICalculation
    ''' <summary>
    ''' Taken from the view controller service and may be Nothing, so every subscribe, unsubscribe
    ''' and read is guarded by a null check.
    ''' </summary>
    Private _WorkPlaceManage As SellaVia.Common.IWorkPlace = Nothing
    ''' <summary>
    ''' The three child windows are created and docked in Load; until then the maximize helpers and
    ''' the workplace handler have nothing to act on.
    ''' </summary>
    Private _wUnitJointDetail As frmUnitJointDetail
    Private _wBearingComp As frmBearingComp
    Private _wCarryingComp As frmCarryingComp
    ''' <summary>
    ''' Position model read fresh on every grid refresh, so a changed design code takes effect on
    ''' the next IsCalculated.
    ''' </summary>
    Private _Pos As BELNONIAPosition

#Region "Initialization"
    ''' <summary>
    ''' Subscribes to the calculation and workplace events; the matching removals in the Disposed
    ''' handler must name the same handler methods, or the services keep this form alive.
    ''' </summary>
    Sub New()
        InitializeComponent()
        _Calculation = CType(ApplicationServices.GetInstance.GetService(GetType(ICalculation)), ICalculation)
        AddHandler _Calculation.IsCalculated, AddressOf Calculation_IsCalculated
        AddHandler _Calculation.Cleared, AddressOf Calculation_OnCleared
        AddHandler _Calculation.selectedIndexChanged, AddressOf Calculation_selectedIndexChanged

        ' The view controller may be absent, so the WorkPlaceChanged subscription below depends on
        ' it having been found.
        _WorkPlaceManage = CType(ApplicationServices.GetInstance.GetService(GetType(SellaVia.Common.IViewController)), SellaVia.Common.IViewController)
        If _WorkPlaceManage IsNot Nothing Then
            AddHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If
    End Sub
#End Region

#Region "BELNONIA Events"
    ''' <summary>
    ''' After a new calculation the bearing view is brought forward before the grid is rebuilt.
    ''' </summary>
    Private Sub Calculation_IsCalculated(ByVal sender As Object, ByVal e As EventArgs)
        DoBearingCompMaximize()
        dgv_simpleSolutions_refresh()
    End Sub
    ''' <summary>
    ''' A cleared calculation leaves no rows to select, so the grid is emptied and the joint detail
    ''' view takes the space.
    ''' </summary>
    Private Sub Calculation_OnCleared(ByVal sender As Object, ByVal e As EventArgs)
        DoCutMaximize()
        dgv_simpleSolutions.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Undoes every AddHandler from New so the long-lived services drop their references to this
    ''' form.
    ''' </summary>
    Private Sub frmResults_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        RemoveHandler _Calculation.IsCalculated, AddressOf Calculation_IsCalculated
        RemoveHandler _Calculation.Cleared, AddressOf Calculation_OnCleared
        RemoveHandler _Calculation.selectedIndexChanged, AddressOf Calculation_selectedIndexChanged
        If _WorkPlaceManage IsNot Nothing Then
            RemoveHandler _WorkPlaceManage.WorkPlaceChanged, AddressOf WorkPlace_WorkPlaceChanged
        End If
    End Sub

    ''' <summary>
    ''' Column 1 is the checkbox column; RowIndex -1 is the header row and is ignored.
    ''' </summary>
    Private Sub dgv_simpleSolutions_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_simpleSolutions.CellContentClick
        If e.ColumnIndex = 1 AndAlso e.RowIndex >= 0 Then
            ' The row's own Index cell is used instead of e.RowIndex, because sorting has moved
            ' the rows away from their fill order.
            _Calculation.selectedIndex = CInt(dgv_simpleSolutions.Rows(e.RowIndex).Cells(0).Value)
        End If
    End Sub

    ''' <summary>
    ''' Raised by the calculation when selectedIndex changes, including after a click in this grid,
    ''' so the checkmarks follow the calculation and not the click itself.
    ''' </summary>
    Private Sub Calculation_selectedIndexChanged(sender As Object, e As EventArgs)
        CheckCells()
    End Sub

    ''' <summary>
    ''' Ticks exactly the rows whose hidden Index (column 0) equals selectedIndex and unticks all
    ''' others. For example, with selectedIndex 2 and rows sorted as Index 2, 0, 1, only the first
    ''' visible row is ticked. Column 0 must be a text box cell and column 1 a checkbox cell, or the
    ''' casts fail.
    ''' </summary>
    Private Sub CheckCells()
        For i = 0 To dgv_simpleSolutions.Rows.Count - 1
            Dim rowIndex = CInt(CType(dgv_simpleSolutions.Rows(i).Cells(0), DataGridViewTextBoxCell).Value)
            CType(dgv_simpleSolutions.Rows(i).Cells(1), DataGridViewCheckBoxCell).Value = (rowIndex = _Calculation.selectedIndex)
        Next
    End Sub
#End Region

#Region "private Methods"
    ''' <summary>
    ''' Rebuilds the grid from scratch and dispatches to a fill method. The fill methods index rows
    ''' by their loop counter, so they depend on the Rows.Clear done here first.
    ''' </summary>
    Private Sub dgv_simpleSolutions_refresh()
        ' Löschen
        dgv_simpleSolutions.Rows.Clear()
        'COST_Faktor verstecken
        cost_Index.Visible = False
        'Index Spalte verstecken
        Index.Visible = False
        ' With no calculation or an empty evaluation list, the grid stays empty with its helper
        ' columns hidden; past this check EvaluationList(0) exists, which the one-thorn methods
        ' also rely on.
        If _Calculation Is Nothing _
            OrElse _Calculation.EvaluationList Is Nothing _
            OrElse _Calculation.EvaluationList.Count <= 0 Then
            Exit Sub
        End If

        ' The view controller's Model is cast to the project position to read the design code used
        ' by both switches below.
        _Pos = CType(CType(ApplicationServices.GetInstance().GetService(GetType(SellaVia.Common.IViewController)), SellaVia.Common.IController).Model, BELNONIAPosition)
        ' Only the first evaluation entry decides the layout. Parentheses are stripped before
        ' comparing, so "(HSD BELNONIA 122)" and "HSD BELNONIA 122" count as one thorn.
        Select Case _Calculation.EvaluationList(0).th_min.Replace("(", "").Replace(")", "") = _Calculation.EvaluationList(0).th_max.Replace("(", "").Replace(")", "")
            ' One-thorn layout. Only the two DIN codes and PL, ITA, A and NL have a case here, so
            ' any other design code adds no rows on this path.
            Case True
                'Wenn es nur einen Dorn gibt  (min = max)
                Select Case _Pos.GeneralStatements.DesignCode
                    Case "DIN 1045-1",
                        "DIN 1045-1 (2006)"
                        dgv_simpleSolutions_refresh_OneThornDIN()
                    Case "PL",
                        "ITA",
                        "A",
                        "NL"
                        dgv_simpleSolutions_refresh_OneThornEC2()
                End Select

            ' Several-thorn layout. Unlike the one-thorn switch, an unknown design code falls back
            ' to the DIN fill.
            Case False
                'Wenn es mehr als  einen Dorn gibt    (min < max)
                Select Case _Pos.GeneralStatements.DesignCode
                    Case "DIN 1045-1",
                        "DIN 1045-1 (2006)"
                        dgv_simpleSolutions_refresh_AllThornsDIN()
                    Case "PL",
                        "ITA",
                        "A",
                        "NL"
                        dgv_simpleSolutions_refresh_AllThornsEC2()
                    Case Else
                        dgv_simpleSolutions_refresh_AllThornsDIN()
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Gathers every calculated entry from all result lists into one bucket per thorn type,
    ''' condenses each non-empty bucket into a DataComposition, and shows one row per bucket. Apart
    ''' from hiding the Vrd_trag, V_existing and DegreeOfLoad columns, it matches
    ''' dgv_simpleSolutions_refresh_AllThornsDIN.
    ''' </summary>
    Private Sub dgv_simpleSolutions_refresh_AllThornsEC2()
        Dim EvaluationList As List(Of DataComposition) = New List(Of DataComposition)
        ' Five buckets, each taking one thorn name with and without the " V" suffix; entries with
        ' any other th_name are dropped.
        Dim SolutionsList_HD_15 As ICalculationList = New CalculationList
        Dim SolutionsList_HD_25 As ICalculationList = New CalculationList
        Dim SolutionsList_HD_35 As ICalculationList = New CalculationList
        Dim SolutionsList_HD_PLUS As ICalculationList = New CalculationList
        Dim SolutionsList_HD_PLUS_V As ICalculationList = New CalculationList
        Dim newComposit As DataComposition

        SolutionsList_HD_15.CalcList.Clear()
        SolutionsList_HD_25.CalcList.Clear()
        SolutionsList_HD_35.CalcList.Clear()
        SolutionsList_HD_PLUS.CalcList.Clear()
        SolutionsList_HD_PLUS_V.CalcList.Clear()
        ' The choice column appears only when the calculation produced more than one result list.
        choosed_solution.Visible = False
        If _Calculation.ResultList IsNot Nothing AndAlso _Calculation.ResultList.Count > 0 Then

            For addCounter = 0 To _Calculation.ResultList.Count - 1
                Dim SolutionsList As ICalculationList = _Calculation.ResultList(addCounter)
                If addCounter > 0 Then
                    choosed_solution.Visible = True
                End If

                For counter = 0 To SolutionsList.CalcList.Count - 1
                    ' Exact, case-sensitive string match on th_name; with two result lists that
                    ' both hold "HSD BELNONIA 124" entries, all of them end up in the same bucket.
                    Select Case SolutionsList.CalcList(counter).th_name
                        Case "HSD BELNONIA 122",
                            "HSD BELNONIA 122 V"
                            SolutionsList_HD_15.CalcList.Add(SolutionsList.CalcList(counter))
                        Case "HSD BELNONIA 124",
                            "HSD BELNONIA 124 V"
                            SolutionsList_HD_25.CalcList.Add(SolutionsList.CalcList(counter))
                        Case "HSD BELNONIA 128",
                            "HSD BELNONIA 128 V"
                            SolutionsList_HD_35.CalcList.Add(SolutionsList.CalcList(counter))
                        Case "HSD BELNONIA 134",
                            "HSD BELNONIA 134 V"
                            SolutionsList_HD_PLUS.CalcList.Add(SolutionsList.CalcList(counter))
                        Case "HSD BELNONIA 140",
                            "HSD BELNONIA 140 V"
                            SolutionsList_HD_PLUS_V.CalcList.Add(SolutionsList.CalcList(counter))
                    End Select
                Next
            Next

            ' Buckets are added from the 140 type down to the 122 type, so the hidden Index runs
            ' in that order. For example, if only 124 and 140 V entries exist, the 140 bucket gets
            ' Index 0 and the 124 bucket Index 1.
            If SolutionsList_HD_PLUS_V.CalcList.Count > 0 Then
                newComposit = New DataComposition(SolutionsList_HD_PLUS_V, 1000)
                EvaluationList.Add(newComposit)
            End If
            If SolutionsList_HD_PLUS.CalcList.Count > 0 Then
                newComposit = New DataComposition(SolutionsList_HD_PLUS, 1000)
                EvaluationList.Add(newComposit)
            End If

            If SolutionsList_HD_35.CalcList.Count > 0 Then
                newComposit = New DataComposition(SolutionsList_HD_35, 1000)
                EvaluationList.Add(newComposit)
            End If
            If SolutionsList_HD_25.CalcList.Count > 0 Then
                newComposit = New DataComposition(SolutionsList_HD_25, 1000)
                EvaluationList.Add(newComposit)
            End If
            If SolutionsList_HD_15.CalcList.Count > 0 Then
                newComposit = New DataComposition(SolutionsList_HD_15, 1000)
                EvaluationList.Add(newComposit)
            End If

            Dim element As IDataComposition
            ' Cleared again here because the loop below addresses rows as Rows(i) and needs row i
            ' to be the one just added.
            dgv_simpleSolutions.Rows.Clear()
            dgv_simpleSolutions.Columns("Vrd_trag").Visible = False
            dgv_simpleSolutions.Columns("V_existing").Visible = False
            dgv_simpleSolutions.Columns("DegreeOfLoad").Visible = False
            For i = 0 To EvaluationList.Count - 1
                element = EvaluationList.Item(i)
                ' A maximum load degree above 1 colours all seven cells of the row LightCoral; for
                ' example 1.05 is coloured while exactly 1.0 is not.
                If element.Load_degree_max > 1 Then
                    dgv_simpleSolutions.Rows.Add(1)
                    dgv_simpleSolutions.Rows(i).Cells("Index").Value = i
                    If element.th_max = element.th_min Then
                        dgv_simpleSolutions.Rows(i).Cells("Th_type").Value = element.th_max
                    Else
                        ' If min and max names differ within a bucket, the min name gets a "(V)"
                        ' suffix, for example "HSD BELNONIA 124(V)".
                        dgv_simpleSolutions.Rows(i).Cells("Th_type").Value = $"{element.th_min}(V)"
                    End If
                    dgv_simpleSolutions.Rows(i).Cells("th_number").Value = element.th_number
                    dgv_simpleSolutions.Rows(i).Cells("cost_Index").Value = element.cost_index
                    dgv_simpleSolutions.Rows(i).Cells("Vrd_trag").Value = element.Vrd_trag_max.Value(SellaVia.Measurement.Pointload.kN)
                    dgv_simpleSolutions.Rows(i).Cells("V_existing").Value = element.V_ex_max.Value(SellaVia.Measurement.Pointload.kN)
                    dgv_simpleSolutions.Rows(i).Cells("DegreeOfLoad").Value = element.Load_degree_max
                    ' Markieren
                    dgv_simpleSolutions.Rows(i).Cells("Index").Style.BackColor = Color.LightCoral
                    dgv_simpleSolutions.Rows(i).Cells("Th_type").Style.BackColor = Color.LightCoral
                    dgv_simpleSolutions.Rows(i).Cells("th_number").Style.BackColor = Color.LightCoral
                    dgv_simpleSolutions.Rows(i).Cells("cost_Index").Style.BackColor = Color.LightCoral
                    dgv_simpleSolutions.Rows(i).Cells("Vrd_trag").Style.BackColor = Color.LightCoral
                    dgv_simpleSolutions.Rows(i).Cells("V_existing").Style.BackColor = Color.LightCoral
                    dgv_simpleSolutions.Rows(i).Cells("DegreeOfLoad").Style.BackColor = Color.LightCoral
                Else
                    dgv_simpleSolutions.Rows.Add()
                    dgv_simpleSolutions.Rows(i).Cells("Index").Value = i
                    If element.th_max = element.th_min Then
                        dgv_simpleSolutions.Rows(i).Cells("Th_type").Value = element.th_max
                    Else
                        dgv_simpleSolutions.Rows(i).Cells("Th_type").Value = $"{element.th_min}(V)"
                    End If
                    dgv_simpleSolutions.Rows(i).Cells("th_number").Value = element.th_number
                    dgv_simpleSolutions.Rows(i).Cells("cost_Index").Value = element.cost_index
                    dgv_simpleSolutions.Rows(i).Cells("Vrd_trag").Value = element.Vrd_trag_max.Value(SellaVia.Measurement.Pointload.kN)
                    dgv_simpleSolutions.Rows(i).Cells("V_existing").Value = element.V_ex_max.Value(SellaVia.Measurement.Pointload.kN)
                    dgv_simpleSolutions.Rows(i).Cells("DegreeOfLoad").Value = element.Load_degree_max
                End If
            Next
            ' Sorting after filling is safe for selection because each row carries its Index cell;
            ' CheckCells then re-ticks the selected row in its new position.
            dgv_simpleSolutions.Sort(degreeOfLoad, System.ComponentModel.ListSortDirection.Ascending)
            CheckCells()


        End If
    End Sub

    ''' <summary>
    ''' Same bucketing, condensing and row filling as dgv_simpleSolutions_refresh_AllThornsEC2, but
    ''' with the Vrd_trag, V_existing and DegreeOfLoad columns shown.
    ''' </summary>
    Private Sub dgv_simpleSolutions_refresh_AllThornsDIN()

        Dim EvaluationList As List(Of DataComposition) = New List(Of DataComposition)
        Dim SolutionsList_HD_15 As ICalculationList = New CalculationList
        Dim SolutionsList_HD_25 As ICalculationList = New CalculationList
        Dim SolutionsList_HD_35 As ICalculationList = New CalculationList
        Dim SolutionsList_HD_PLUS As ICalculationList = New CalculationList
        Dim SolutionsList_HD_PLUS_V As ICalculationList = New CalculationList
        Dim newComposit As DataComposition

        SolutionsList_HD_15.CalcList.Clear()
        SolutionsList_HD_25.CalcList.Clear()
        SolutionsList_HD_35.CalcList.Clear()
        SolutionsList_HD_PLUS.CalcList.Clear()
        SolutionsList_HD_PLUS_V.CalcList.Clear()
        choosed_solution.Visible = False
        ' With no result list the method leaves the grid as refresh cleared it, with no rows and
        ' the choice column hidden.
        If _Calculation.ResultList IsNot Nothing AndAlso _Calculation.ResultList.Count > 0 Then

            For addCounter = 0 To _Calculation.ResultList.Count - 1
                Dim SolutionsList As ICalculationList = _Calculation.ResultList(addCounter)
                If addCounter > 0 Then
                    choosed_solution.Visible = True
                End If

                For counter = 0 To SolutionsList.CalcList.Count - 1
                    Select Case SolutionsList.CalcList(counter).th_name
                        Case "HSD BELNONIA 122",
                            "HSD BELNONIA 122 V"
                            SolutionsList_HD_15.CalcList.Add(SolutionsList.CalcList(counter))
                        Case "HSD BELNONIA 124",
                            "HSD BELNONIA 124 V"
                            SolutionsList_HD_25.CalcList.Add(SolutionsList.CalcList(counter))
                        Case "HSD BELNONIA 128",
                            "HSD BELNONIA 128 V"
                            SolutionsList_HD_35.CalcList.Add(SolutionsList.CalcList(counter))
                        Case "HSD BELNONIA 134",
                            "HSD BELNONIA 134 V"
                            SolutionsList_HD_PLUS.CalcList.Add(SolutionsList.CalcList(counter))
                        Case "HSD BELNONIA 140",
                            "HSD BELNONIA 140 V"
                            SolutionsList_HD_PLUS_V.CalcList.Add(SolutionsList.CalcList(counter))
                    End Select
                Next
            Next

            ' Largest thorn type first; the hidden Index follows this order, not the sorted
            ' display order.
            If SolutionsList_HD_PLUS_V.CalcList.Count > 0 Then
                newComposit = New DataComposition(SolutionsList_HD_PLUS_V, 1000)
                EvaluationList.Add(newComposit)
            End If
            If SolutionsList_HD_PLUS.CalcList.Count > 0 Then
                newComposit = New DataComposition(SolutionsList_HD_PLUS, 1000)
                EvaluationList.Add(newComposit)
            End If

            If SolutionsList_HD_35.CalcList.Count > 0 Then
                newComposit = New DataComposition(SolutionsList_HD_35, 1000)
                EvaluationList.Add(newComposit)
            End If
            If SolutionsList_HD_25.CalcList.Count > 0 Then
                newComposit = New DataComposition(SolutionsList_HD_25, 1000)
                EvaluationList.Add(newComposit)
            End If
            If SolutionsList_HD_15.CalcList.Count > 0 Then
                newComposit = New DataComposition(SolutionsList_HD_15, 1000)
                EvaluationList.Add(newComposit)
            End If

            Dim element As IDataComposition
            dgv_simpleSolutions.Rows.Clear()
            ' These three columns are what set the DIN layout apart from the EC2 one.
            dgv_simpleSolutions.Columns("Vrd_trag").Visible = True
            dgv_simpleSolutions.Columns("V_existing").Visible = True
            dgv_simpleSolutions.Columns("DegreeOfLoad").Visible = True
            For i = 0 To EvaluationList.Count - 1
                element = EvaluationList.Item(i)
                ' Rows with a maximum load degree above 1 are marked in LightCoral across all
                ' seven cells.
                If element.Load_degree_max > 1 Then
                    dgv_simpleSolutions.Rows.Add(1)
                    dgv_simpleSolutions.Rows(i).Cells("Index").Value = i
                    If element.th_max = element.th_min Then
                        dgv_simpleSolutions.Rows(i).Cells("Th_type").Value = element.th_max
                    Else
                        dgv_simpleSolutions.Rows(i).Cells("Th_type").Value = $"{element.th_min}(V)"
                    End If
                    dgv_simpleSolutions.Rows(i).Cells("th_number").Value = element.th_number
                    dgv_simpleSolutions.Rows(i).Cells("cost_Index").Value = element.cost_index
                    dgv_simpleSolutions.Rows(i).Cells("Vrd_trag").Value = element.Vrd_trag_max.Value(SellaVia.Measurement.Pointload.kN)
                    dgv_simpleSolutions.Rows(i).Cells("V_existing").Value = element.V_ex_max.Value(SellaVia.Measurement.Pointload.kN)
                    dgv_simpleSolutions.Rows(i).Cells("DegreeOfLoad").Value = element.Load_degree_max
                    ' Markieren
                    dgv_simpleSolutions.Rows(i).Cells("Index").Style.BackColor = Color.LightCoral
                    dgv_simpleSolutions.Rows(i).Cells("Th_type").Style.BackColor = Color.LightCoral
                    dgv_simpleSolutions.Rows(i).Cells("th_number").Style.BackColor = Color.LightCoral
                    dgv_simpleSolutions.Rows(i).Cells("cost_Index").Style.BackColor = Color.LightCoral
                    dgv_simpleSolutions.Rows(i).Cells("Vrd_trag").Style.BackColor = Color.LightCoral
                    dgv_simpleSolutions.Rows(i).Cells("V_existing").Style.BackColor = Color.LightCoral
                    dgv_simpleSolutions.Rows(i).Cells("DegreeOfLoad").Style.BackColor = Color.LightCoral
                Else
                    dgv_simpleSolutions.Rows.Add()
                    dgv_simpleSolutions.Rows(i).Cells("Index").Value = i
                    If element.th_max = element.th_min Then
                        dgv_simpleSolutions.Rows(i).Cells("Th_type").Value = element.th_max
                    Else
                        dgv_simpleSolutions.Rows(i).Cells("Th_type").Value = $"{element.th_min}(V)"
                    End If
                    dgv_simpleSolutions.Rows(i).Cells("th_number").Value = element.th_number
                    dgv_simpleSolutions.Rows(i).Cells("cost_Index").Value = element.cost_index
                    dgv_simpleSolutions.Rows(i).Cells("Vrd_trag").Value = element.Vrd_trag_max.Value(SellaVia.Measurement.Pointload.kN)
                    dgv_simpleSolutions.Rows(i).Cells("V_existing").Value = element.V_ex_max.Value(SellaVia.Measurement.Pointload.kN)
                    dgv_simpleSolutions.Rows(i).Cells("DegreeOfLoad").Value = element.Load_degree_max
                End If
            Next
            ' The row order shown is by DegreeOfLoad, while the Index cell keeps each row's
            ' position in the bucket list above.
            dgv_simpleSolutions.Sort(degreeOfLoad, System.ComponentModel.ListSortDirection.Ascending)
            CheckCells()

        End If
    End Sub

    ''' <summary>
    ''' Shows each entry of the calculation's EvaluationList as its own row, with the three load
    ''' columns hidden. It does not clear the grid itself, so it relies on refresh having cleared it
    ''' before the Rows(i) indexing.
    ''' </summary>
    Private Sub dgv_simpleSolutions_refresh_OneThornEC2()
        ' The choice column is always shown on the one-thorn path, unlike the several-thorn path
        ' where it depends on the number of result lists.
        choosed_solution.Visible = True
        Dim element As IDataComposition
        ' Here the hidden Index is the entry's position in the calculation's EvaluationList, which
        ' is the value the click handler writes to selectedIndex.
        Dim EvaluationList As List(Of IDataComposition) = _Calculation.EvaluationList
        dgv_simpleSolutions.Columns("Vrd_trag").Visible = False
        dgv_simpleSolutions.Columns("V_existing").Visible = False
        dgv_simpleSolutions.Columns("DegreeOfLoad").Visible = False
        For i = 0 To EvaluationList.Count - 1
            element = EvaluationList.Item(i)
            If element.Load_degree_max > 1 Then
                dgv_simpleSolutions.Rows.Add(1)
                dgv_simpleSolutions.Rows(i).Cells("Index").Value = i
                dgv_simpleSolutions.Rows(i).Cells("Th_type").Value = element.th_max
                dgv_simpleSolutions.Rows(i).Cells("th_number").Value = element.th_number
                dgv_simpleSolutions.Rows(i).Cells("cost_Index").Value = element.cost_index
                dgv_simpleSolutions.Rows(i).Cells("Vrd_trag").Value = element.Vrd_trag_max.Value(SellaVia.Measurement.Pointload.kN)
                dgv_simpleSolutions.Rows(i).Cells("V_existing").Value = element.V_ex_max.Value(SellaVia.Measurement.Pointload.kN)
                dgv_simpleSolutions.Rows(i).Cells("DegreeOfLoad").Value = element.Load_degree_max
                ' Markieren
                dgv_simpleSolutions.Rows(i).Cells("Index").Style.BackColor = Color.LightCoral
                dgv_simpleSolutions.Rows(i).Cells("Th_type").Style.BackColor = Color.LightCoral
                dgv_simpleSolutions.Rows(i).Cells("th_number").Style.BackColor = Color.LightCoral
                dgv_simpleSolutions.Rows(i).Cells("cost_Index").Style.BackColor = Color.LightCoral
                dgv_simpleSolutions.Rows(i).Cells("Vrd_trag").Style.BackColor = Color.LightCoral
                dgv_simpleSolutions.Rows(i).Cells("V_existing").Style.BackColor = Color.LightCoral
                dgv_simpleSolutions.Rows(i).Cells("DegreeOfLoad").Style.BackColor = Color.LightCoral
            Else
                dgv_simpleSolutions.Rows.Add()
                dgv_simpleSolutions.Rows(i).Cells("Index").Value = i
                dgv_simpleSolutions.Rows(i).Cells("Th_type").Value = element.th_max
                dgv_simpleSolutions.Rows(i).Cells("th_number").Value = element.th_number
                dgv_simpleSolutions.Rows(i).Cells("cost_Index").Value = element.cost_index
                ' In rows that are not overloaded, a missing resistance or acting force is shown
                ' as 0 instead of being read.
                If element.Vrd_trag_max Is Nothing Then
                    dgv_simpleSolutions.Rows(i).Cells("Vrd_trag").Value = 0
                Else
                    dgv_simpleSolutions.Rows(i).Cells("Vrd_trag").Value = element.Vrd_trag_max.Value(SellaVia.Measurement.Pointload.kN)
                End If
                If element.V_ex_max Is Nothing Then
                    dgv_simpleSolutions.Rows(i).Cells("V_existing").Value = 0
                Else
                    dgv_simpleSolutions.Rows(i).Cells("V_existing").Value = element.V_ex_max.Value(SellaVia.Measurement.Pointload.kN)
                End If

                dgv_simpleSolutions.Rows(i).Cells("DegreeOfLoad").Value = element.Load_degree_max
            End If
        Next

        element = EvaluationList.Item(0)
        ' Two sorts in a row: the grid ends up ordered by cost_Index ascending.
        dgv_simpleSolutions.Sort(degreeOfLoad, System.ComponentModel.ListSortDirection.Ascending)
        dgv_simpleSolutions.Sort(cost_Index, System.ComponentModel.ListSortDirection.Ascending)
        CheckCells()
    End Sub

    ''' <summary>
    ''' DIN twin of dgv_simpleSolutions_refresh_OneThornEC2: same rows, null handling and sorting,
    ''' but the Vrd_trag, V_existing and DegreeOfLoad columns are shown.
    ''' </summary>
    Private Sub dgv_simpleSolutions_refresh_OneThornDIN()
        choosed_solution.Visible = True
        Dim element As IDataComposition
        Dim EvaluationList As List(Of IDataComposition) = _Calculation.EvaluationList
        dgv_simpleSolutions.Columns("Vrd_trag").Visible = True
        dgv_simpleSolutions.Columns("V_existing").Visible = True
        dgv_simpleSolutions.Columns("DegreeOfLoad").Visible = True
        ' Row i is filled right after it is added, which holds only because refresh emptied the
        ' grid before calling this method.
        For i = 0 To EvaluationList.Count - 1
            element = EvaluationList.Item(i)
            If element.Load_degree_max > 1 Then
                dgv_simpleSolutions.Rows.Add(1)
                dgv_simpleSolutions.Rows(i).Cells("Index").Value = i
                dgv_simpleSolutions.Rows(i).Cells("Th_type").Value = element.th_max
                dgv_simpleSolutions.Rows(i).Cells("th_number").Value = element.th_number
                dgv_simpleSolutions.Rows(i).Cells("cost_Index").Value = element.cost_index
                dgv_simpleSolutions.Rows(i).Cells("Vrd_trag").Value = element.Vrd_trag_max.Value(SellaVia.Measurement.Pointload.kN)
                dgv_simpleSolutions.Rows(i).Cells("V_existing").Value = element.V_ex_max.Value(SellaVia.Measurement.Pointload.kN)
                dgv_simpleSolutions.Rows(i).Cells("DegreeOfLoad").Value = element.Load_degree_max
                ' Markieren
                dgv_simpleSolutions.Rows(i).Cells("Index").Style.BackColor = Color.LightCoral
                dgv_simpleSolutions.Rows(i).Cells("Th_type").Style.BackColor = Color.LightCoral
                dgv_simpleSolutions.Rows(i).Cells("th_number").Style.BackColor = Color.LightCoral
                dgv_simpleSolutions.Rows(i).Cells("cost_Index").Style.BackColor = Color.LightCoral
                dgv_simpleSolutions.Rows(i).Cells("Vrd_trag").Style.BackColor = Color.LightCoral
                dgv_simpleSolutions.Rows(i).Cells("V_existing").Style.BackColor = Color.LightCoral
                dgv_simpleSolutions.Rows(i).Cells("DegreeOfLoad").Style.BackColor = Color.LightCoral
            Else
                dgv_simpleSolutions.Rows.Add()
                dgv_simpleSolutions.Rows(i).Cells("Index").Value = i
                dgv_simpleSolutions.Rows(i).Cells("Th_type").Value = element.th_max
                dgv_simpleSolutions.Rows(i).Cells("th_number").Value = element.th_number
                dgv_simpleSolutions.Rows(i).Cells("cost_Index").Value = element.cost_index
                ' A missing value is written as 0, so the cell never stays empty in a plain row.
                If element.Vrd_trag_max Is Nothing Then
                    dgv_simpleSolutions.Rows(i).Cells("Vrd_trag").Value = 0
                Else
                    dgv_simpleSolutions.Rows(i).Cells("Vrd_trag").Value = element.Vrd_trag_max.Value(SellaVia.Measurement.Pointload.kN)
                End If
                If element.V_ex_max Is Nothing Then
                    dgv_simpleSolutions.Rows(i).Cells("V_existing").Value = 0
                Else
                    dgv_simpleSolutions.Rows(i).Cells("V_existing").Value = element.V_ex_max.Value(SellaVia.Measurement.Pointload.kN)
                End If

                dgv_simpleSolutions.Rows(i).Cells("DegreeOfLoad").Value = element.Load_degree_max
            End If
        Next
        element = EvaluationList.Item(0)

        ' The last sort decides the order shown, which is by cost_Index ascending.
        dgv_simpleSolutions.Sort(degreeOfLoad, System.ComponentModel.ListSortDirection.Ascending)
        dgv_simpleSolutions.Sort(cost_Index, System.ComponentModel.ListSortDirection.Ascending)
        CheckCells()
    End Sub

#End Region

#Region "EVENTS"
    ''' <summary>
    ''' Creates the three child windows, docks each into its split-container panel, and routes their
    ''' docking changes to DockWindow_DockChanging. The joint detail view then starts maximized, the
    ''' same state Cleared produces.
    ''' </summary>
    Private Sub frmResults_Load(sender As Object, e As EventArgs) Handles Me.Load
        _wBearingComp = New frmBearingComp()
        ' The bearing view sits in the outer results split, while the other two share the inner
        ' split as Panel1 and Panel2.
        DirectCast(_wBearingComp, IDockingMinMax).DockInControl(DirectCast(Me.splCt_ResultGraphic.Panel1, Control))
        AddHandler DirectCast(_wBearingComp, IDockingMinMax).DockChanging, AddressOf DockWindow_DockChanging

        _wBearingComp.Show()

        _wCarryingComp = New frmCarryingComp()
        DirectCast(_wCarryingComp, IDockingMinMax).DockInControl(DirectCast(Me.splCt_CarryUnitJointDetail.Panel1, Control))
        AddHandler DirectCast(_wCarryingComp, IDockingMinMax).DockChanging, AddressOf DockWindow_DockChanging

        _wCarryingComp.Show()


        'Knotendetail und Dornlängen
        _wUnitJointDetail = New frmUnitJointDetail()
        DirectCast(_wUnitJointDetail, IDockingMinMax).DockInControl(DirectCast(Me.splCt_CarryUnitJointDetail.Panel2, Control))
        AddHandler DirectCast(_wUnitJointDetail, IDockingMinMax).DockChanging, AddressOf DockWindow_DockChanging

        _wUnitJointDetail.Show()
        DoCutMaximize()
        ' Custom numeric format: "0" rounds to a whole number and the resource text after it is
        ' added as a literal unit suffix.
        th_number.DefaultCellStyle.Format = "0" & My.Resources.BelnoniaGrafic2D.Piece

    End Sub
    ''' <summary>
    ''' Reacts to a child window's docking change. Closing hides the graphic split and moves that
    ''' window into splCt_Results.Panel1, while Collapsed returns it to its own DockControl and
    ''' shows the split again. Other docking events are ignored.
    ''' </summary>
    Private Sub DockWindow_DockChanging(ByVal sender As Object, ByVal e As DockingMinMaxEventArg)
        Dim DockingWindows As IDockingMinMax = CType(sender, IDockingMinMax)
        Dim newevent As DockingEvent = e.Docking
        Select Case newevent
            Case SellaVia.Windows.Contracts.DockingEvent.Closing
                Me.splCt_ResultGraphic.Visible = False
                DockingWindows.DockInControl(DirectCast(Me.splCt_Results.Panel1, Control))
            Case SellaVia.Windows.Contracts.DockingEvent.Collapsed
                DockingWindows.DockInControl(DockingWindows.DockControl)
                Me.splCt_ResultGraphic.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Applies a layout chosen through the workplace service by its name; a name without a case
    ''' here changes nothing.
    ''' </summary>
    Private Sub WorkPlace_WorkPlaceChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim workplace As String = _WorkPlaceManage.WorkPlace
        Select Case workplace
            Case "GraphicResultsWinHorizontal"

                ' The inner split turns first: turned after the outer one, its width-based distance
                ' exceeds its new height, the lower pane shrinks to height 0, and Mono overflows its
                ' stack showing that pane again when it grows.
                splCt_CarryUnitJointDetail.Orientation = Orientation.Horizontal
                splCt_ResultGraphic.Orientation = Orientation.Horizontal
                ' The outer split gives its first pane a third of the usable height and the inner
                ' split halves its own. For example, with a height of 600 and a splitter width of
                ' 4, CInt(596 / 3) = CInt(198.67) = 199.
                splCt_ResultGraphic.SplitterDistance = CInt((splCt_ResultGraphic.Height - splCt_ResultGraphic.SplitterWidth) / 3)
                splCt_CarryUnitJointDetail.SplitterDistance = CInt((splCt_CarryUnitJointDetail.Height - splCt_CarryUnitJointDetail.SplitterWidth) / 2)

            ' The name is matched exactly as written, double "s" included.
            Case "GraphicResultssWinVertical"
                splCt_ResultGraphic.Orientation = Orientation.Vertical
                splCt_CarryUnitJointDetail.Orientation = Orientation.Vertical
                ' Same thirds and halves as the horizontal case, measured on the width.
                splCt_ResultGraphic.SplitterDistance = CInt((splCt_ResultGraphic.Width - splCt_ResultGraphic.SplitterWidth) / 3)
                splCt_CarryUnitJointDetail.SplitterDistance = CInt((splCt_CarryUnitJointDetail.Width - splCt_CarryUnitJointDetail.SplitterWidth) / 2)

            Case "CutMaximize"
                DoCutMaximize()

            Case "BearingCompMaximize"
                DoBearingCompMaximize()

            ' Brings the carrying view forward and minimizes the other two, the same pattern as
            ' the two helpers below.
            Case "CarryCompMaximize"
                _wCarryingComp.DoMaximize()
                _wCarryingComp.BringToFront()
                _wBearingComp.DoMinimize()
                _wUnitJointDetail.DoMinimize()
        End Select
    End Sub

    ''' <summary>
    ''' Shows the joint detail view and minimizes the bearing and carrying views; it needs the
    ''' windows created in Load.
    ''' </summary>
    Private Sub DoCutMaximize()
        _wUnitJointDetail.DoMaximize()
        _wUnitJointDetail.BringToFront()
        _wBearingComp.DoMinimize()
        _wCarryingComp.DoMinimize()
    End Sub

    ''' <summary>
    ''' Shows the bearing view and minimizes the other two; this is the state a finished calculation
    ''' produces.
    ''' </summary>
    Private Sub DoBearingCompMaximize()
        _wBearingComp.DoMaximize()
        _wBearingComp.BringToFront()
        _wUnitJointDetail.DoMinimize()
        _wCarryingComp.DoMinimize()
    End Sub
#End Region

End Class
