Imports BELNONIA.Calculation
Imports BELNONIA.Data
Imports BELNONIA.DetCalcValue
Imports BELNONIA.DetCalcValuePL
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Measurement

''' <summary>
''' The calculation as the program runs it: ICalculation.start on the view controller's position,
''' with the services of BELNONIA.Tests.dll.config (guard, dowel data, calculation).
''' </summary>
Public Class CalculationTests

    Private Shared ReadOnly Services As ApplicationServices = ApplicationServices.GetInstance()
    Private Const JointWidth As Double = 20

    ''' <summary>Two slabs (2000 × 250 × 1000 mm, C20/25) at a 2000 mm joint, line load q over the whole joint.</summary>
    Friend Shared Function SlabPosition(designCode As String, q As Double) As BELNONIAPosition
        Dim pos As New BELNONIAPosition(designCode)
        For Each c In {pos.Geometry.Component1, pos.Geometry.Component2}
            c.ConstrUnitKind = UnitKind.Slab
            c.len(Linear.mm) = 2000
            c.Hight(Linear.mm) = 250
            c.Width(Linear.mm) = 1000
        Next
        pos.Geometry.UnitJoint.Length(Linear.mm) = 2000
        pos.Geometry.UnitJoint.Hight(Linear.mm) = 250
        pos.Geometry.UnitJoint.Width(Linear.mm) = JointWidth
        Dim load As New LinearLoad
        load.LoadEnd(Linear.mm) = 2000
        load.LoadAtStart(Lineload.kN_m) = q
        load.LoadAtEnd(Lineload.kN_m) = q
        pos.Loads.LinearLoadList.Add(load)
        Return pos
    End Function

    ''' <summary>Makes pos the edited position (as selecting it in the tree does) and starts the calculation.</summary>
    Friend Shared Function Calculate(pos As BELNONIAPosition) As ICalculation
        CType(Services.GetService(GetType(SellaVia.Common.IDesignCodeService)), SellaVia.Common.IDesignCodeService).SetCodeAsString(pos.GeneralStatements.DesignCode)
        CType(Services.GetService(GetType(SellaVia.Common.IViewController)), SellaVia.Common.IViewController).Model = pos
        Dim calc = CType(Services.GetService(GetType(ICalculation)), ICalculation)
        calc.start()
        Return calc
    End Function

    Private Shared Function Selected(calc As ICalculation) As ICalculationList
        Return calc.ResultList(calc.selectedIndex)
    End Function

    Private Shared Function Diameter(thornName As String) As Double
        Return New ThornData(True, 1000, thornName).Th_d_dorn
    End Function

    ''' <summary>Dowel steel resistance in kN: f_yd / sqrt(w²/(4 W_pl²) + 3.63/A²), f_yd = 681.82 N/mm².</summary>
    Private Shared Function SteelResistance(d As Double, w As Double) As Double
        Dim W_pl = d ^ 3 / 6, A = Math.PI * d ^ 2 / 4
        Return 681.82 / Math.Sqrt(w ^ 2 / (4 * W_pl ^ 2) + 3.63 / A ^ 2) / 1000
    End Function

    <Test>
    Public Sub DinSlabsWithALineLoadCalculateToACertifiedSolution()
        Dim calc = CType(Services.GetService(GetType(ICalculation)), ICalculation)
        Dim calculated As Integer = 0
        Dim handler As ICalculation.IsCalculatedEventHandler = Sub(s, e) calculated += 1
        AddHandler calc.IsCalculated, handler
        Calculate(SlabPosition("DIN 1045-1", 50))
        RemoveHandler calc.IsCalculated, handler

        Assert.That(calculated, Iz.EqualTo(1))
        Assert.That(calc.IsSuccessful, Iz.True)
        Dim result = Selected(calc)
        ' The dowels carry the whole load: 50 kN/m over 2 m.
        Assert.That(result.CalcList.Sum(Function(o) o.V_existing.Value(Pointload.kN)), Iz.EqualTo(100).Within(0.5))
        For Each dowel In result.CalcList
            Dim values = CType(dowel.detLoadCarryingCapacities, IResultValuesDIN)
            Assert.That(values.Vrd_s.Value(Pointload.kN), Iz.EqualTo(SteelResistance(Diameter(dowel.th_name), JointWidth)).Within(0.01))
            Assert.That(dowel.Vrd_trag.Value(Pointload.kN), Iz.EqualTo({values.Vrd_c, values.Vrd_ct, values.Vrd_s}.Min(Function(v) v.Value(Pointload.kN))).Within(0.001))
            Assert.That(dowel.V_existing.Value(Pointload.kN), Iz.LessThanOrEqualTo(dowel.Vrd_trag.Value(Pointload.kN)))
        Next
        ' The selected solution is the cheapest of those with a utilisation of at most 1.
        Dim certified = calc.EvaluationList.Where(Function(ev) ev.Load_degree_max <= 1.0).ToList()
        Assert.That(calc.EvaluationList(calc.selectedIndex).cost_index, Iz.EqualTo(certified.Min(Function(ev) ev.cost_index)))
    End Sub

    ''' <summary>
    ''' DIN by the kind of component 1: a support takes the least of V_Rd,c, V_Rd,ct and V_Rd,s, as a
    ''' slab does; a wall face leaves V_Rd,ct out (0) and is bounded by V_Rd,c and V_Rd,s.
    ''' </summary>
    <Test>
    Public Sub DinComponentKindsPickTheirResistances()
        For Each kind In {UnitKind.Support, UnitKind.WallFace}
            Dim pos = SlabPosition("DIN 1045-1", 50)
            With pos.Geometry.Component1
                .ConstrUnitKind = kind
                .len(Linear.mm) = 2000
                .Hight(Linear.mm) = 250
                .Width(Linear.mm) = 1000
            End With
            Dim calc = Calculate(pos)
            Assert.That(calc.ResultList, Has.Count.GreaterThan(0), kind.ToString())
            For Each dowel In Selected(calc).CalcList
                Dim v = CType(dowel.CompValues1.resultvalues, IResultValuesDIN)
                Dim c = v.Vrd_c.Value(Pointload.kN), ct = v.Vrd_ct.Value(Pointload.kN), s = v.Vrd_s.Value(Pointload.kN)
                If kind = UnitKind.Support Then
                    Assert.That(ct, Iz.GreaterThan(0))
                    Assert.That(v.Vrd_trag.Value(Pointload.kN), Iz.EqualTo({c, ct, s}.Min()).Within(0.001))
                Else
                    Assert.That(ct, Iz.EqualTo(0))
                    Assert.That(v.Vrd_trag.Value(Pointload.kN), Iz.GreaterThan(0).And.LessThanOrEqualTo(s + 0.001))
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Between two dowels, each dowel's influence width reaches to the midpoint of the gap, for
    ''' component 2 as for component 1 (the joint has no offset).
    ''' </summary>
    <Test>
    Public Sub BothComponentsReachToTheMidpointBetweenDowels()
        Dim dowels = Selected(Calculate(SlabPosition("DIN 1045-1", 50))).CalcList
        Assert.That(dowels.Count, Iz.GreaterThan(1))
        For i = 0 To dowels.Count - 2
            Dim halfGap = (dowels(i + 1).th_pl_X_dir - dowels(i).th_pl_X_dir) / 2
            Assert.That(dowels(i).CompValues2.iw_r, Iz.EqualTo(halfGap).Within(0.001))
            Assert.That(dowels(i + 1).CompValues2.iw_l, Iz.EqualTo(halfGap).Within(0.001))
        Next
    End Sub

    <Test>
    Public Sub ALargerLoadNeedsAtLeastAsManyDowels()
        Dim fewer = Selected(Calculate(SlabPosition("DIN 1045-1", 50))).CalcList.Count
        Dim more = Selected(Calculate(SlabPosition("DIN 1045-1", 150))).CalcList.Count
        Assert.That(more, Iz.GreaterThanOrEqualTo(fewer))
    End Sub

    ''' <summary>
    ''' A line load falling from 200 kN/m to 0 over the 2 m joint: in every layout the dowel loads
    ''' carry its resultant (200 kN) with its moment about the joint start (200 kN × 2/3 m).
    ''' </summary>
    <Test>
    Public Sub ATrapezoidalLineLoadIsCarriedInEquilibrium()
        Dim pos = SlabPosition("DIN 1045-1", 0)
        pos.Loads.LinearLoadList(0).LoadAtStart(Lineload.kN_m) = 200
        Dim calc = Calculate(pos)

        Assert.That(calc.ResultList, Has.Count.GreaterThan(0))
        For Each result In calc.ResultList
            Assert.That(result.CalcList.Sum(Function(o) o.V_existing.Value(Pointload.kN)), Iz.EqualTo(200).Within(0.01))
            Assert.That(result.CalcList.Sum(Function(o) o.V_existing.Value(Pointload.kN) * o.th_pl_X_dir / 1000), Iz.EqualTo(200 * 2 / 3.0).Within(0.01))
        Next
    End Sub

    ''' <summary>A uniform load on two equal slabs is spread by dowels evenly spaced and centred on the joint.</summary>
    <Test>
    Public Sub EvenDistributionSpacesTheDowelsEvenly()
        Dim calc = Calculate(SlabPosition("DIN 1045-1", 150))

        Assert.That(calc.ResultList.Max(Function(r) r.CalcList.Count), Iz.GreaterThanOrEqualTo(3))
        For Each result In calc.ResultList
            Dim x = result.CalcList.Select(Function(o) o.th_pl_X_dir).ToList()
            Assert.That(x.First() + x.Last(), Iz.EqualTo(2000).Within(0.5), result.CalcList(0).th_name)
            For i = 1 To x.Count - 1
                Assert.That(x(i) - x(i - 1), Iz.EqualTo(x(1) - x(0)).Within(0.5), result.CalcList(0).th_name)
            Next
        Next
    End Sub

    <Test, Timeout(60000)>
    Public Sub OptimisationEndsWithTheLeastUtilisedLayoutWhenNoneIsCertified()
        Dim pos = SlabPosition("DIN 1045-1", 150)
        pos.GeneralStatements.OptimationMode = GeneralStatements.OptimationType.optimalExtentOfUtilization
        Dim calc = Calculate(pos)

        Assert.That(calc.IsSuccessful, Iz.False)
        Assert.That(calc.EvaluationList.All(Function(ev) ev.Load_degree_max > 1.0), Iz.True)
        Assert.That(calc.EvaluationList(calc.selectedIndex).Load_degree_max, Iz.EqualTo(calc.EvaluationList.Min(Function(ev) ev.Load_degree_max)))
    End Sub

    <Test>
    Public Sub PlDesignCodeRunsItsOwnPath()
        Dim calc = Calculate(SlabPosition("PL", 50))

        Assert.That(calc.IsSuccessful, Iz.True)
        For Each dowel In Selected(calc).CalcList
            Assert.That(dowel.detLoadCarryingCapacities, Iz.InstanceOf(Of IResultValuesPL)())
            Dim values = CType(dowel.detLoadCarryingCapacities, IResultValuesPL)
            ' Dowel resistance over the lever arm e = joint width: 0.9 V_pl (1 - V_pl e / (8 f_yD,d W_pl)),
            ' V_pl = A f_yD,d / sqrt(3), f_yD,d = 750 / 1.1.
            Dim d = Diameter(dowel.th_name), f = 750 / 1.1
            Dim V_pl = Math.PI * d ^ 2 / 4 * f / Math.Sqrt(3)
            Dim F_Rd_1 = 0.9 * V_pl * (1 - V_pl * JointWidth / (8 * f * d ^ 3 / 6)) / 1000
            Assert.That(values.F_Rd_1.Value(Pointload.kN), Iz.EqualTo(F_Rd_1).Within(0.01))
            Dim governing = {values.F_Rd_1, values.F_Rd_2, values.F_Rd_c, values.F_Rd_s}.Min(Function(v) v.Value(Pointload.kN))
            Assert.That(values.Resul_F_Rd.Value(Pointload.kN), Iz.LessThanOrEqualTo(governing + 0.001))
        Next
    End Sub

    <Test>
    Public Sub ManualDowelListIsCheckedAsEntered()
        Dim pos = SlabPosition("DIN 1045-1", 50)
        pos.GeneralStatements.CalculatinMode = GeneralStatements.CalculationModeType.manual
        For Each x In {500.0, 1000.0, 1500.0}
            Dim thorn As New ThrustThorn With {.Designation = "HSD BELNONIA 124"}
            thorn.PlaceXDirection(Linear.mm) = x
            pos.Geometry.BounderyConditions.ThrustThornList.Add(thorn)
        Next
        Dim calc = Calculate(pos)

        Assert.That(calc.ResultList.Count, Iz.EqualTo(1))
        Dim result = Selected(calc)
        Assert.That(result.CalcList.Select(Function(o) o.th_pl_X_dir), Iz.EqualTo({500.0, 1000.0, 1500.0}))
        Assert.That(result.CalcList.All(Function(o) o.th_name = "HSD BELNONIA 124"), Iz.True)
        Assert.That(result.CalcList.Sum(Function(o) o.V_existing.Value(Pointload.kN)), Iz.EqualTo(100).Within(0.5))

        ' A dowel closer to the joint's end than the minimum edge distance is reported, not calculated.
        pos.Geometry.BounderyConditions.ThrustThornList(0).PlaceXDirection(Linear.mm) = 10
        calc.start()
        Assert.That(calc.status.IsOK, Iz.False)
        Assert.That(calc.ResultList, Iz.Empty)
        Assert.That(calc.status.ErrorList.Select(Function(e) e.Message), Has.Some.Contains("Dorn 1 muss nach"))
    End Sub

    <Test>
    Public Sub ManualModeWithoutDowelsReportsTheEmptyDowelList()
        Dim pos = SlabPosition("DIN 1045-1", 50)
        pos.GeneralStatements.CalculatinMode = GeneralStatements.CalculationModeType.manual
        Dim calc = Calculate(pos)

        Assert.That(calc.status.IsOK, Iz.False)
        Assert.That(calc.status.ErrorList.Select(Function(e) e.ID), Has.Member(113300))
    End Sub

    ''' <summary>
    ''' A joint too short for a dowel names the least joint length in mm: the dowel's least component
    ''' width (350 mm for the 140), or twice the edge distance (0.75 × its least height each for a slab).
    ''' </summary>
    <Test>
    Public Sub AShortJointNamesTheLeastJointLengthInMm()
        Dim pos = SlabPosition("DIN 1045-1", 50)
        For Each c In {pos.Geometry.Component1, pos.Geometry.Component2}
            c.len(Linear.mm) = 200
        Next
        pos.Geometry.UnitJoint.Length(Linear.mm) = 250
        pos.Loads.LinearLoadList(0).LoadEnd(Linear.mm) = 250
        Dim messages = Calculate(pos).status.ErrorList.Select(Function(e) e.Message).ToList()
        Assert.That(messages, Has.Some.Contains("BELNONIA 140").And.Contains("größer als 350 mm"), String.Join(" | ", messages))
        Assert.That(messages, Has.Some.Contains("BELNONIA 122").And.Contains("größer als 270 mm"), String.Join(" | ", messages))
    End Sub

    <Test>
    Public Sub InvalidGeometryStopsAtTheGuard()
        Dim pos = SlabPosition("DIN 1045-1", 50)
        pos.Geometry.Component1.Hight(Linear.mm) = 60
        pos.Geometry.UnitJoint.Hight(Linear.mm) = 60
        Dim calc = CType(Services.GetService(GetType(ICalculation)), ICalculation)
        Dim started As Integer = 0
        Dim handler As ICalculation.StartedEventHandler = Sub(s, e) started += 1
        AddHandler calc.Started, handler
        Calculate(pos)
        RemoveHandler calc.Started, handler

        Dim guard = CType(Services.GetService(GetType(IGuardService)), IGuardService)
        Dim blocking = guard.GuardInfoList.Where(Function(g) g.ID < 2000).Select(Function(g) g.Message).ToList()
        Assert.That(blocking, Iz.Not.Empty)
        Assert.That(started, Iz.EqualTo(0))
        Assert.That(calc.ResultList, Iz.Null)
        Assert.That(calc.status.IsOK, Iz.False)
        Assert.That(calc.status.ErrorList.Where(Function(e) e.ID = 7).Select(Function(e) e.Message), Iz.EqualTo(blocking))
    End Sub

    <Test>
    Public Sub ChoosingAnotherResultChangesTheSelectedValues()
        Dim calc = Calculate(SlabPosition("DIN 1045-1", 120))
        Dim changed As Integer = 0
        Dim handler As ICalculation.selectedIndexChangedEventHandler = Sub(s, e) changed += 1
        AddHandler calc.selectedIndexChanged, handler
        Dim successes As New List(Of Boolean)
        For i = 0 To calc.ResultList.Count - 1
            calc.selectedIndex = i
            ' The selected result decides whether the calculation counts as successful.
            Assert.That(calc.IsSuccessful, Iz.EqualTo(calc.EvaluationList(i).Load_degree_max < 1.0001))
            Assert.That(calc.ThornWihtHighestLoadDegree, Iz.LessThan(calc.ResultList(i).CalcList.Count))
            successes.Add(calc.IsSuccessful)
        Next
        Assert.That(successes, Has.Member(True).And.Member(False))
        Assert.That(changed, Iz.EqualTo(calc.ResultList.Count))

        ' An index beyond the results keeps the selection and records error 141300.
        calc.selectedIndex = calc.ResultList.Count
        RemoveHandler calc.selectedIndexChanged, handler
        Assert.That(calc.selectedIndex, Iz.EqualTo(calc.ResultList.Count - 1))
        Assert.That(calc.status.ErrorList.Select(Function(e) e.ID), Has.Member(141300))
    End Sub

    <Test>
    Public Sub DowelDataServiceComputesVrdsAndHasNoReinforcementTable()
        Dim data = CType(Services.GetService(GetType(IReinforcementDataService)), IReinforcementDataService)
        Assert.That(data.GetVrds("BELNONIA 128", 30), Iz.EqualTo(SteelResistance(28, 30)).Within(0.01))
        Assert.That(Function() data.GetVrds("BELNONIA 999", 30), Throws.InstanceOf(Of CalcException)().With.Property("ID").EqualTo(143616))
        Assert.That(Function() data.GetReinforcementValues("BELNONIA 128", 250), Throws.InstanceOf(Of NotSupportedException)())
    End Sub

    <Test>
    Public Sub PlResistancesUseTheNationalConcreteFactorAndTheSlabShearResistance()
        Calculate(SlabPosition("PL", 50))
        Dim thorn As New ThornData(True, 250, "HSD BELNONIA 122")
        ' h 250, thickness 1000, cover 25, C20/25
        Dim slab As New ComponentValues(250, 1000, 25, 25, 125, "C20/25", UnitKind.Slab)
        ' f_cd = alpha_cc f_ck / 1.5 with alpha_cc 0.85 in Italy, 1.0 in Poland; F_Rd_c is linear in f_cd.
        Dim ita = New F_Rd_c(16, "ITA").detF_Rd_c(thorn, slab)
        Dim pl = New F_Rd_c(16, "PL").detF_Rd_c(thorn, slab)
        Assert.That(ita / pl, Iz.EqualTo(0.85).Within(0.000001))

        ' Without stirrups the slab carries v_min = 0.035 k^1.5 sqrt(f_ck) over a_D,min · d, d = 250 - 25.
        Dim a As New a_D_min("PL", Nothing, Nothing)
        Dim d = 225.0, k = 1 + Math.Sqrt(200 / d)
        Dim v_min = 0.035 * k ^ 1.5 * Math.Sqrt(20)
        Assert.That(a.det_a_D_min(thorn, 60, slab, New StirrupList), Iz.EqualTo(60000 / (v_min * d)).Within(0.001))
        Assert.That(a.V_Rd_c, Iz.EqualTo(60).Within(0.001))
    End Sub

    <Test>
    Public Sub PlStrutCapacityTakesTheReductionFactorOfTheConcreteClass()
        Calculate(SlabPosition("PL", 50))
        Dim thorn As New ThornData(True, 250, "HSD BELNONIA 122")
        ' nu = 0.7 - f_ck / 200: 0.6 for C20/25, 0.55 for C30/37; F_Rd_c is linear in nu f_cd.
        Dim c20 = New F_Rd_c(16, "PL").detF_Rd_c(thorn, New ComponentValues(250, 1000, 25, 25, 125, "C20/25", UnitKind.Slab))
        Dim c30 = New F_Rd_c(16, "PL").detF_Rd_c(thorn, New ComponentValues(250, 1000, 25, 25, 125, "C30/37", UnitKind.Slab))
        Assert.That(c30 / c20, Iz.EqualTo(0.55 * 30 / (0.6 * 20)).Within(0.000001))
    End Sub

    <Test>
    Public Sub StandardReinforcementPlacesSixBarsWhereTheBandHasRoom()
        Dim pos = SlabPosition("DIN 1045-1", 50)
        Calculate(pos)
        Dim factory As New ReinforcementFactoryStandard
        factory.init(1, 10, New CalculationObject, pos.Geometry.Component1, 6, 2)
        Assert.That(factory.status.ErrorList.Select(Function(e) e.Message), Iz.Empty)
        Assert.That(factory.getBarlist.Count, Iz.EqualTo(6))
    End Sub

    ''' <summary>
    ''' A user dowel count beside a beam, which gets no sections and so takes a single dowel, is
    ''' refused with the counts it may have, not as an unexpected error.
    ''' </summary>
    <Test>
    Public Sub AUserDowelCountBesideABeamIsRefusedWithTheCountsItMayHave()
        Dim pos = SlabPosition("DIN 1045-1", 40)
        pos.Geometry.Component2.ConstrUnitKind = UnitKind.JoistSide
        pos.Geometry.BounderyConditions.NumberOfThornsChecked = True
        pos.Geometry.BounderyConditions.NumberOfThorns = 3
        Dim errors = Calculate(pos).status.ErrorList
        Assert.That(errors.Select(Function(e) e.Message), Has.Some.Contains("Dornanzahl kann zwischen 1 und 1 liegen."))
    End Sub

    ''' <summary>
    ''' Vrd,ct takes at most Maxneffds stirrups of the punching cone into the reinforcement ratio:
    ''' twelve stirrups close to the dowel give the ratio of nine.
    ''' </summary>
    <Test>
    Public Sub VrdCtTakesNoMoreStirrupsOfTheConeThanItsMaximum()
        Dim dowel = Selected(Calculate(SlabPosition("DIN 1045-1", 50))).CalcList(0)
        Dim slab As New ComponentValues(250, 1000, 25, 25, 125, "C20/25", UnitKind.Slab)
        Dim ratio = Function(count As Integer)
                        Dim stirrups As New StirrupList
                        For i = 1 To count
                            Dim stirrup As New Stirrup
                            stirrup.Diameter(Linear.mm) = 10
                            stirrup.AxleBase(Linear.mm) = If(i Mod 2 = 1, 20, -20) * ((i + 1) \ 2)
                            stirrups.Add(stirrup)
                        Next
                        dowel.CompValues1.stirrupList = stirrups
                        Return New Det_Vrd_ct(dowel, slab, New Concr_Data("C20/25"), 1, 0).RohX
                    End Function
        Assert.That(ratio(12), Iz.EqualTo(ratio(9)))
    End Sub
End Class
