Imports BELNONIA.Interfaces
Imports BELNONIA.Project

''' <summary>
''' Result details: one row per dowel of the selected solution with its place on the joint, its
''' load, its resistance and its utilisation (V Ed / V Rd). A click on a row makes that dowel the
''' calculation's selected thorn, which the detail graphics follow.
''' </summary>
Public Class frmResultDetails

    Private _Calculation As ICalculation

    Public Sub New()
        InitializeComponent()
        _Calculation = CType(ApplicationServices.GetInstance.GetService(GetType(ICalculation)), ICalculation)
        If _Calculation IsNot Nothing Then
            AddHandler _Calculation.IsCalculated, AddressOf Calculation_Changed
            AddHandler _Calculation.Cleared, AddressOf Calculation_Changed
            AddHandler _Calculation.selectedIndexChanged, AddressOf Calculation_Changed
            AddHandler _Calculation.selectedThornChanged, AddressOf Calculation_selectedThornChanged
        End If
    End Sub

    Private Sub frmResultDetails_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        If _Calculation IsNot Nothing Then
            RemoveHandler _Calculation.IsCalculated, AddressOf Calculation_Changed
            RemoveHandler _Calculation.Cleared, AddressOf Calculation_Changed
            RemoveHandler _Calculation.selectedIndexChanged, AddressOf Calculation_Changed
            RemoveHandler _Calculation.selectedThornChanged, AddressOf Calculation_selectedThornChanged
        End If
    End Sub

    Private Sub frmResultDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dgv_Details_refresh()
    End Sub

    Private Sub Calculation_Changed(sender As Object, e As EventArgs)
        dgv_Details_refresh()
    End Sub

    Private Sub Calculation_selectedThornChanged(sender As Object, e As EventArgs)
        CheckRows()
    End Sub

    ''' <summary>
    ''' Rebuilds the rows from the selected solution; without results the table stays empty.
    ''' </summary>
    Private Sub dgv_Details_refresh()
        dgv_Details.Rows.Clear()
        If _Calculation Is Nothing OrElse _Calculation.ResultList Is Nothing Then Exit Sub
        If _Calculation.selectedIndex < 0 OrElse _Calculation.selectedIndex >= _Calculation.ResultList.Count Then Exit Sub
        Dim calcList = _Calculation.ResultList(_Calculation.selectedIndex).CalcList
        If calcList Is Nothing Then Exit Sub

        For i = 0 To calcList.Count - 1
            Dim thorn = calcList(i)
            Dim vEd As Double = 0
            Dim vRd As Double = 0
            If thorn.V_existing IsNot Nothing Then vEd = thorn.V_existing.Value(SellaVia.Measurement.Pointload.kN)
            If thorn.Vrd_trag IsNot Nothing Then vRd = thorn.Vrd_trag.Value(SellaVia.Measurement.Pointload.kN)
            Dim row = dgv_Details.Rows(dgv_Details.Rows.Add(i + 1, thorn.th_name, thorn.th_pl_X_dir, thorn.th_pl_Y_dir, vEd, vRd))
            ' The utilisation stays empty where no resistance is known.
            If vRd > 0 Then
                row.Cells(col_DegreeOfLoad.Index).Value = vEd / vRd
                If vEd / vRd > 1 Then row.DefaultCellStyle.BackColor = Color.LightCoral
            End If
        Next
        CheckRows()
    End Sub

    ''' <summary>
    ''' Selects the row of the calculation's selected thorn.
    ''' </summary>
    Private Sub CheckRows()
        dgv_Details.ClearSelection()
        If _Calculation Is Nothing Then Exit Sub
        If _Calculation.selectedThorn >= 0 AndAlso _Calculation.selectedThorn < dgv_Details.Rows.Count Then
            dgv_Details.Rows(_Calculation.selectedThorn).Selected = True
        End If
    End Sub

    Private Sub dgv_Details_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Details.CellClick
        ' Row -1 is the header.
        If e.RowIndex >= 0 AndAlso _Calculation IsNot Nothing Then
            _Calculation.selectedThorn = e.RowIndex
        End If
    End Sub

End Class
