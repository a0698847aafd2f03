' Displays the stirrup and bar reinforcement lists of the currently selected calculation result in
' four grids, two per component. The form gets the shared ICalculation service when it is built
' and subscribes to its events. Calculation, selection and thorn changes all rebuild the grids
' through RefreshTables, and Cleared only empties them. The handlers are removed on Disposed so
' the service no longer calls into the form after it closes.
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Measurement

Public Class frmResultsReinforcement

    ''' <summary>
    ''' Service instance shared with the rest of the application; both the data read by
    ''' RefreshTables and the change events come from it.
    ''' </summary>
    Dim _Calculation As ICalculation
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        ' ServiceReference holen
        _Calculation = ApplicationServices.GetInstance.GetService(GetType(ICalculation))

        ' Each AddHandler here must have a matching RemoveHandler in Form_Disposed, or the service
        ' keeps a reference to the form and keeps raising events into it.
        AddHandler _Calculation.Cleared, AddressOf Me.Calculation_OnCleared
        AddHandler _Calculation.selectedIndexChanged, AddressOf Me.Calculation_selectedIndexChanged
        AddHandler _Calculation.selectedThornChanged, AddressOf Me.Calculation_selectedThornChanged
        AddHandler _Calculation.IsCalculated, AddressOf Me.Calculation_IsCalculated
        AddHandler Me.Disposed, AddressOf Me.Form_Disposed

        ' The first fill happens at construction, so a form opened after a calculation already
        ' shows results without waiting for an event.
        RefreshTables()

    End Sub

    Private Sub Calculation_IsCalculated(sender As Object, e As EventArgs)
        RefreshTables()
    End Sub

    Private Sub Form_Disposed(sender As Object, e As EventArgs)
        RemoveHandler _Calculation.Cleared, AddressOf Me.Calculation_OnCleared
        RemoveHandler _Calculation.selectedIndexChanged, AddressOf Me.Calculation_selectedIndexChanged
        RemoveHandler _Calculation.selectedThornChanged, AddressOf Me.Calculation_selectedThornChanged
        RemoveHandler _Calculation.IsCalculated, AddressOf Me.Calculation_IsCalculated
    End Sub

    ''' <summary>
    ''' Cleared empties the grids but does not refill them, since there is no result left to show.
    ''' </summary>
    Private Sub Calculation_OnCleared(sender As Object, e As EventArgs)
        Clear()
    End Sub
    Private Sub Calculation_selectedIndexChanged(sender As Object, e As EventArgs)
        RefreshTables()
    End Sub

    Private Sub Calculation_selectedThornChanged(sender As Object, e As EventArgs)
        RefreshTables()
    End Sub

    Private Sub Clear()
        dgv_StirrupList_Comp1.Rows.Clear()
        dgv_StirrupList_Comp2.Rows.Clear()
        dgv_BarList_Comp1.Rows.Clear()
        dgv_BarList_Comp2.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Rebuilds all four grids from the current result, selected index and selected thorn. It
    ''' starts by clearing every grid, so repeated events never append duplicate rows. Any missing
    ''' level leaves the affected grids empty.
    ''' </summary>
    Private Sub RefreshTables()

        Clear()

        If _Calculation IsNot Nothing Then
            'Get current calculation
            Dim cList As List(Of ICalculationList) = _Calculation.ResultList
            Dim ca As ICalculationList
            If cList IsNot Nothing AndAlso cList.Count > 0 Then
                ' The result list entry is picked by the service's selectedIndex.
                ca = cList.Item(_Calculation.selectedIndex)
                ' The thorn index must be below CalcList.Count. For example, with 3 entries and
                ' selectedThorn = 3, nothing is shown.
                If ca IsNot Nothing AndAlso ca.CalcList.Count > _Calculation.selectedThorn Then
                    If ca.CalcList(_Calculation.selectedThorn).CompValues1 IsNot Nothing Then

                        Dim stirrupList As StirrupList = ca.CalcList(_Calculation.selectedThorn).CompValues1.stirrupList
                        Dim barList As BarList = ca.CalcList(_Calculation.selectedThorn).CompValues1.barList

                        ' Or does not short-circuit, so both references are tested. If either list
                        ' is Nothing, neither component 1 grid is filled.
                        If Not (stirrupList Is Nothing Or barList Is Nothing) Then

                            If stirrupList.Count >= 1 Then
                                ' Adds Count empty rows in one call, then fills them by index.
                                ' Rows 0..Count-1 are these new rows only because Clear ran first.
                                dgv_StirrupList_Comp1.Rows.Add(stirrupList.Count)
                                For n As Integer = 0 To stirrupList.Count - 1
                                    ' The Count column holds the 1-based position, not a quantity.
                                    dgv_StirrupList_Comp1.Rows(n).Cells("SL1Count").Value = n + 1
                                    ' The value is converted to millimetres and the "0" format
                                    ' rounds to a whole number, so 152.6 mm shows as "153 mm".
                                    dgv_StirrupList_Comp1.Rows(n).Cells("SL1Distance").Value = String.Format("{0:0} mm", stirrupList.Item(n).AxleBase(Linear.mm))
                                    dgv_StirrupList_Comp1.Rows(n).Cells("SL1Diameter").Value = String.Format("{0:0} mm", stirrupList.Item(n).Diameter(Linear.mm))
                                Next
                            End If

                            If barList.Count >= 1 Then
                                dgv_BarList_Comp1.Rows.Add(barList.Count)
                                For n As Integer = 0 To barList.Count - 1
                                    dgv_BarList_Comp1.Rows(n).Cells("BL1Count").Value = n + 1
                                    ' For bars, the distance column is StirrupCornerDistance
                                    ' rather than AxleBase.
                                    dgv_BarList_Comp1.Rows(n).Cells("BL1Distance").Value = String.Format("{0:0} mm", barList.Item(n).StirrupCornerDistance(Linear.mm))
                                    dgv_BarList_Comp1.Rows(n).Cells("BL1Diameter").Value = String.Format("{0:0} mm", barList.Item(n).Diameter(Linear.mm))
                                Next
                            End If


                        End If
                    End If

                    ' Component 2 is filled independently of component 1.
                    If ca.CalcList(_Calculation.selectedThorn).CompValues2 IsNot Nothing Then
                        ' Component 2 mirrors component 1 with its own grids and column names.
                        ' Count > 0 here is the same test as >= 1 above.
                        Dim stirrupList2 As StirrupList = ca.CalcList(_Calculation.selectedThorn).CompValues2.stirrupList
                        Dim barList2 As BarList = ca.CalcList(_Calculation.selectedThorn).CompValues2.barList

                        If Not (stirrupList2 Is Nothing Or barList2 Is Nothing) Then

                            If stirrupList2.Count > 0 Then
                                dgv_StirrupList_Comp2.Rows.Add(stirrupList2.Count)
                                For n As Integer = 0 To stirrupList2.Count - 1
                                    dgv_StirrupList_Comp2.Rows(n).Cells("SL2Count").Value = n + 1
                                    dgv_StirrupList_Comp2.Rows(n).Cells("SL2Distance").Value = String.Format("{0:0} mm", stirrupList2.Item(n).AxleBase(Linear.mm))
                                    dgv_StirrupList_Comp2.Rows(n).Cells("SL2Diameter").Value = String.Format("{0:0} mm", stirrupList2.Item(n).Diameter(Linear.mm))
                                Next
                            End If


                            If barList2.Count > 0 Then
                                ' This relies on Clear at the start of RefreshTables in the same
                                ' way as the component 1 grids.
                                dgv_BarList_Comp2.Rows.Add(barList2.Count)
                                For n As Integer = 0 To barList2.Count - 1
                                    dgv_BarList_Comp2.Rows(n).Cells("BL2Count").Value = n + 1
                                    dgv_BarList_Comp2.Rows(n).Cells("BL2Distance").Value = String.Format("{0:0} mm", barList2.Item(n).StirrupCornerDistance(Linear.mm))
                                    dgv_BarList_Comp2.Rows(n).Cells("BL2Diameter").Value = String.Format("{0:0} mm", barList2.Item(n).Diameter(Linear.mm))
                                Next
                            End If
                        End If
                    End If

                End If
            End If
        End If


    End Sub

End Class
