Imports BELNONIA.PartsList
Imports BELNONIA.Project
Imports SellaVia.Data

Public Class PartsListTests

    Private Shared Function NewPosition(name As String, count As Integer, dowels As Integer, status As PositionStatus) As BELNONIAPosition
        ' Count is the number of pieces. The status decides whether the parts list takes the
        ' position.
        Dim pos As New BELNONIAPosition With {.Position = name, .Count = count, .setStatus = status}
        ' No fire resistance, so only the dowels themselves are listed.
        pos.Geometry.UnitJoint.FireResistance = UnitJoint.FireResistanceType.ohne
        For i As Integer = 1 To dowels
            ' Every dowel gets the same designation, so the sum list merges them into one line.
            pos.Results.ThrustThornList.Add(New ThrustThorn With {.Designation = "HSD BELNONIA 124"})
        Next
        Return pos
    End Function

    <Test>
    Public Sub CertifiedPositionsGiveRowsWhoseDowelsSumCountTimesPiecesAndUncalculatedAreLeftOut()
        Dim data As BELNONIAData = BELNONIAData.GetInstance
        ' The project data is a shared instance. Clearing it keeps earlier tests' positions out of
        ' the list.
        data.Clear()
        data.AddElement(New StructureComponent With {.Text = "Decke"})
        data.AddElement(NewPosition("Pos 1", 2, 3, PositionStatus.CERTIFIED))
        data.AddElement(NewPosition("Pos 2", 4, 5, PositionStatus.CERTIFIED))
        data.AddElement(NewPosition("Pos 3", 7, 2, PositionStatus.NOTCALCULATED))
        ' The parts list is shared too, so it is emptied before the page fills it.
        PartsListy.GetInstance.Clear()

        ' The selection page lists the project's positions, all checked, and collects them when left.
        Using page As New frmTreeViewSelection
            page.Show()
            ' Called directly, as if the page were being left, which collects the checked
            ' positions.
            page.BeforeIndexChanged(page, EventArgs.Empty)
        End Using

        Dim list As PartsListy = PartsListy.GetInstance
        ' Pos 3 is not calculated and must not appear.
        Assert.That(list.PartsListSinglePositionsList.Select(Function(p) $"{p.Position}: {p.ElementsCount} x {p.NumberOfUnitJoints}, {p.StockNo}"),
                    Iz.EqualTo({"Pos 1: 3 x 2, 730.010-00002", "Pos 2: 5 x 4, 730.010-00002"}))
        ' 3 dowels × 2 pieces + 5 dowels × 4 pieces
        Assert.That(list.PartsListSumOfPositionsList.Select(Function(s) $"{s.No} {s.Description}: {s.QuantitySum}"),
                    Iz.EqualTo({"1 HSD BELNONIA 124: 26"}))
    End Sub

    <Test>
    Public Sub FireResistantJointOfSixCentimetresAddsBothFireCollarsPerDowel()
        Dim pos As BELNONIAPosition = NewPosition("Pos F", 2, 3, PositionStatus.CERTIFIED)
        pos.Geometry.UnitJoint.FireResistance = UnitJoint.FireResistanceType.F120
        ' Width 60 mm together with F120 is the case that adds both fire collars.
        pos.Geometry.UnitJoint.Width(SellaVia.Measurement.Linear.mm) = 60
        Dim list As New PartsListy
        list.AddPosition(pos)
        Assert.That(list.PartsListSinglePositionsList.Select(Function(p) $"{p.Description}: {p.ElementsCount} x {p.NumberOfUnitJoints}, {p.StockNo}"),
                    Iz.EqualTo({"HSD BELNONIA 124: 3 x 2, 730.010-00002",
                                "HSD-F - BELNONIA 124 - 20: 3 x 2, 730.320-00003",
                                "HSD-F - BELNONIA 124 - 30: 3 x 2, 730.320-00004"}))
    End Sub
End Class
