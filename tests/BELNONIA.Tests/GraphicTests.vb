Imports System.Reflection
Imports System.Windows.Forms
Imports BELNONIA.Graphic
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Common
Imports SellaVia.Measurement
Imports SellaVia.Windows.Contracts

''' <summary>
''' 002 BELNONIA.Graphic on a calculated position (the services of BELNONIA.Tests.dll.config): the
''' geometry and result graphics drawn into a bitmap, the results table, and the docking toggle of
''' a pane.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class GraphicTests

    Private Shared ReadOnly Services As ApplicationServices = ApplicationServices.GetInstance()
    Private _calc As ICalculation

    ''' <summary>
    ''' Two slabs, 2000 mm long and 250 mm high, 1000 and 800 mm wide, at a 20 mm joint under a
    ''' line load of 50 kN/m, made the edited position and calculated.
    ''' </summary>
    <SetUp>
    Public Sub CalculatePosition()
        Dim pos As New BELNONIAPosition("DIN 1045-1")
        For Each c In {pos.Geometry.Component1, pos.Geometry.Component2}
            c.ConstrUnitKind = UnitKind.Slab
            c.len(Linear.mm) = 2000
            c.Hight(Linear.mm) = 250
        Next
        pos.Geometry.Component1.Width(Linear.mm) = 1000
        pos.Geometry.Component2.Width(Linear.mm) = 800
        pos.Geometry.UnitJoint.Length(Linear.mm) = 2000
        pos.Geometry.UnitJoint.Hight(Linear.mm) = 250
        pos.Geometry.UnitJoint.Width(Linear.mm) = 20
        Dim load As New LinearLoad
        load.LoadEnd(Linear.mm) = 2000
        load.LoadAtStart(Lineload.kN_m) = 50
        load.LoadAtEnd(Lineload.kN_m) = 50
        pos.Loads.LinearLoadList.Add(load)

        CType(Services.GetService(GetType(IDesignCodeService)), IDesignCodeService).SetCodeAsString(pos.GeneralStatements.DesignCode)
        CType(Services.GetService(GetType(IViewController)), IViewController).Model = pos
        _calc = CType(Services.GetService(GetType(ICalculation)), ICalculation)
        _calc.start()
        Assume.That(_calc.ResultList, Has.Count.GreaterThan(1))
    End Sub

    <Test>
    Public Sub CutAA_DrawsBothComponentsWhereTheGeometryPutsThem()
        Dim graphic = GraphicCutAA.GetInstance()
        graphic.Refresh()
        Using bmp = Draw(graphic.Picture)
            Dim c1 = Extent(bmp, Color.YellowGreen)
            Dim c2 = Extent(bmp, Color.SteelBlue)
            Dim s = c1.Width / 1000.0
            ' Component 1 ends at the joint, component 2 starts 20 further right at the same top.
            Assert.That(c1.Height, Iz.EqualTo(250 * s).Within(3))
            Assert.That(c2.Width, Iz.EqualTo(800 * s).Within(3))
            Assert.That(c2.Height, Iz.EqualTo(250 * s).Within(3))
            Assert.That(c2.Left - c1.Right, Iz.EqualTo(20 * s).Within(3))
            Assert.That(c2.Top, Iz.EqualTo(c1.Top).Within(1))
        End Using
    End Sub

    <Test>
    Public Sub BearingComponent_DrawsItsFaceWithTheDowelsOfTheSelectedSolution()
        Dim graphic As New BearingCompGraphic
        graphic.Refresh()
        Using bmp = Draw(graphic.Picture)
            Dim c1 = Extent(bmp, Color.YellowGreen)
            Dim s = c1.Width / 2000.0
            Assert.That(c1.Height, Iz.EqualTo(250 * s).Within(3))
            ' Each dowel is a black bolt on its plate, at its place on the joint face.
            For Each dowel In _calc.ResultList(_calc.selectedIndex).CalcList
                Dim p = bmp.GetPixel(CInt(c1.Left + dowel.th_pl_X_dir * s), CInt(c1.Top + dowel.th_pl_Y_dir * s))
                Assert.That(p.ToArgb, Iz.EqualTo(Color.Black.ToArgb), "dowel at x = " & dowel.th_pl_X_dir)
            Next
        End Using
    End Sub

    <Test>
    Public Sub ResultsTable_ListsEachSolutionAndAClickSelectsIt()
        Using form As New frmResults
            form.Show()
            _calc.start()
            Dim grid = CType(form.Controls.Find("dgv_simpleSolutions", True)(0), DataGridView)
            Dim rows = grid.Rows.Cast(Of DataGridViewRow).ToList()
            ' One row per solution of the one dowel type, each naming its solution's index.
            Assert.That(rows.Select(Function(r) CInt(r.Cells(0).Value)), Iz.EquivalentTo(Enumerable.Range(0, _calc.ResultList.Count)))

            Dim other = rows.First(Function(r) CInt(r.Cells(0).Value) <> _calc.selectedIndex)
            GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(1, other.Index)})
            Assert.That(_calc.selectedIndex, Iz.EqualTo(CInt(other.Cells(0).Value)))
            ' Only the clicked row is checked.
            Assert.That(rows.Where(Function(r) CBool(r.Cells(1).Value)), Iz.EqualTo({other}))
        End Using
    End Sub

    <Test>
    Public Sub Pane_TogglesMaximizedAndMinimizedOnClicksOfItsControl()
        Using pane As New FormBaseDockMinMax
            Dim raised As New List(Of DockingEvent)
            AddHandler pane.DockChanging, Sub(sender, e) raised.Add(e.Docking)
            Dim toggle = pane.Controls.Find("DockMinMaxControl1", True)(0)
            Dim onClick = GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
            onClick.Invoke(toggle, {EventArgs.Empty})
            onClick.Invoke(toggle, {EventArgs.Empty})
            Assert.That(raised, Iz.EqualTo({DockingEvent.Maximized, DockingEvent.Minimized}))
        End Using
    End Sub

    <Test>
    Public Sub GeometryView_AMaximisedCutFillsTheViewUntilItIsRestored()
        Using view As New frmGeometryGraphic2D
            view.Size = New Size(800, 600)
            view.Show()
            Dim cut = CType(view.Controls.Find("frmGraphicCutAA", True)(0), Form)
            Dim split = view.Controls.Find("sc_graphicGeometry", True)(0)
            Dim home = cut.Parent
            Dim onClick = GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance)

            onClick.Invoke(cut.Controls.Find("DockMinMaxControl1", True)(0), {EventArgs.Empty})
            Assert.That(split.Visible, Iz.False)
            Assert.That(cut.Visible, Iz.True)
            Assert.That(cut.Size, Iz.EqualTo(cut.Parent.ClientSize))
            Assert.That(cut.Parent.ClientSize, Iz.EqualTo(split.Size))

            onClick.Invoke(cut.Controls.Find("DockMinMaxControl1", True)(0), {EventArgs.Empty})
            Assert.That(cut.Parent, Iz.SameAs(home))
            Assert.That(split.Visible And cut.Visible, Iz.True)
        End Using
    End Sub

    <Test>
    Public Sub DetailCutAA_DrawsComponent1OnlyAtItsCurrentHeight()
        Dim pos = CType(CType(Services.GetService(GetType(IViewController)), IViewController).Model, BELNONIAPosition)
        Dim graphic = DetailCutAA.GetInstance()
        ' Each calculation redraws the cut: 400 high first, then 250, as high as component 2.
        pos.Geometry.Component1.Hight(Linear.mm) = 400
        _calc.start()
        pos.Geometry.Component1.Hight(Linear.mm) = 250
        _calc.start()
        Using bmp = Draw(graphic.Picture)
            Assert.That(Extent(bmp, Color.YellowGreen).Height, Iz.EqualTo(Extent(bmp, Color.SteelBlue).Height).Within(3))
        End Using
    End Sub

    <Test>
    Public Sub LineLoads_ALoadOverlappingAnyLoadOfARowIsStackedAboveIt()
        ' 0-500, 600-1500 and 1500-2000 touch end to start and share one row; a last load from
        ' 1000 overlaps the second and gets a row of its own above.
        Dim oneRow = LineLoadsTop(0, 500, 600, 1500, 1500, 2000)
        Assert.That(LineLoadsTop(0, 500, 600, 1500, 1000, 2000), Iz.GreaterThan(oneRow + 100))
    End Sub

    ''' <summary>Prints the picture into a white 600 × 400 bitmap.</summary>
    Private Shared Function Draw(picture As SellaVia.ViewGraphic.vp_Picture) As Bitmap
        Dim bmp As New Bitmap(600, 400)
        picture.Viewport.SetMargin(40, 40)
        picture.Viewport.Size(0, 0, 600, 400, False)
        picture.Reset()
        Using g = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            picture.Print(g)
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' Makes the line loads 50 kN/m from each start to the end after it, redraws the line load
    ''' graphic and gives its top edge.
    ''' </summary>
    Private Shared Function LineLoadsTop(ParamArray startsAndEnds As Integer()) As Single
        Dim pos = CType(CType(Services.GetService(GetType(IViewController)), IViewController).Model, BELNONIAPosition)
        pos.Loads.LinearLoadList.Clear()
        For i = 0 To startsAndEnds.Length - 1 Step 2
            Dim load As New LinearLoad
            load.LoadStart(Linear.mm) = startsAndEnds(i)
            load.LoadEnd(Linear.mm) = startsAndEnds(i + 1)
            load.LoadAtStart(Lineload.kN_m) = 50
            load.LoadAtEnd(Lineload.kN_m) = 50
            pos.Loads.LinearLoadList.Add(load)
        Next
        Dim graphic = LineLoadGraphic.GetInstance()
        graphic.Refresh()
        Return graphic.Picture.Bounds.Bottom
    End Function

    ''' <summary>The bounding box of the pixels of one colour.</summary>
    Private Shared Function Extent(bmp As Bitmap, c As Color) As Rectangle
        Dim x0 = Integer.MaxValue, y0 = Integer.MaxValue, x1 = -1, y1 = -1
        For y = 0 To bmp.Height - 1
            For x = 0 To bmp.Width - 1
                If bmp.GetPixel(x, y).ToArgb = c.ToArgb Then
                    x0 = Math.Min(x0, x) : y0 = Math.Min(y0, y) : x1 = Math.Max(x1, x) : y1 = Math.Max(y1, y)
                End If
            Next
        Next
        Assert.That(x1, Iz.GreaterThanOrEqualTo(0), c.Name & " not drawn")
        Return Rectangle.FromLTRB(x0, y0, x1 + 1, y1 + 1)
    End Function

End Class
