Imports System.ComponentModel
Imports System.Xml
Imports BELNONIA.Guards
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Common
Imports SellaVia.Measurement
Imports SellaVia.TestWriter.Contracts

''' <summary>
''' Tests for the position model's XML save/load, the design-code service, service lookup through
''' ApplicationServices, and the view controller's forwarding of model changes.
''' </summary>
Public Class ProjectTests

    ''' <summary>Records the property names the controller passes on.</summary>
    Private Class RecordingView
        Implements IView
        ''' <summary>
        ''' Entries are appended in arrival order, one per notification, so a test can check both
        ''' how many notifications came and what each one carried.
        ''' </summary>
        Public ReadOnly Names As New List(Of String)
        Public Sub ModelPropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements IView.ModelPropertyChanged
            Names.Add(e.PropertyName)
        End Sub
    End Class

    ''' <summary>
    ''' Builds a position that touches geometry, reinforcement, a dowel, and both kinds of load,
    ''' then checks that saving and reloading changes nothing.
    ''' </summary>
    <Test>
    Public Sub PositionSurvivesGetXmlValuesAndSetXmlValuesUnchanged()
        Dim pos As New BELNONIAPosition("DIN 1045-1")
        pos.Position = "Pos 7"
        ' The comment holds <, >, & and double quotes, so the round trip also checks that these
        ' characters are escaped on save and restored on load.
        pos.Comment = "Decke <EG> & ""Wand"""
        pos.Count = 3
        pos.GeneralStatements.CalculatinMode = GeneralStatements.CalculationModeType.manual
        With pos.Geometry
            .Component1.ConstrUnitKind = UnitKind.JoistSide
            .Component1.len(Linear.mm) = 1200
            .Component1.Hight(Linear.mm) = 320
            .Component2.Width(Linear.mm) = 450
            .Component2.ConcreteClass = New Concrete("C30/37", 31900)
            .Component2.ConcreteCoveringUp(Linear.mm) = 35
            .UnitJoint.JointDisalignmentY(Linear.mm) = 40
            .UnitJoint.FireResistance = UnitJoint.FireResistanceType.ohne
            ' user reinforcement
            .Component1.Armouring.UserReinforcementchecked = True
            .Component1.Armouring(1).Diameter(Linear.mm) = 10
            .Component1.Armouring(1).NumberOfItems = 4
            ' manual dowel list
            .BounderyConditions.NumberOfThornsChecked = True
            Dim thorn As New ThrustThorn
            thorn.Designation = "HSD BELNONIA 124"
            thorn.PlaceXDirection(Linear.mm) = 250
            thorn.PlaceYDirection(Linear.mm) = 160
            thorn.ExistingLoad(Pointload.kN) = 30
            .BounderyConditions.ThrustThornList.Add(thorn)
        End With
        Dim line As New LinearLoad
        line.LoadStart(Linear.mm) = 100
        line.LoadEnd(Linear.mm) = 900
        line.LoadAtStart(Lineload.kN_m) = 12.5
        line.LoadAtEnd(Lineload.kN_m) = 20
        pos.Loads.LinearLoadList.Add(line)
        Dim point As New BELNONIAPointLoad
        point.LoadPoint(Linear.mm) = 300
        point.LoadAtPoint(Pointload.kN) = 45
        pos.Loads.IndividualLoadList.Add(point)

        ' GetXMLValues returns only the inner elements, so they are wrapped in one root element,
        ' because XmlDocument.LoadXml accepts a document with only a single root.
        Dim saved As String = pos.GetXMLValues()
        Dim doc As New XmlDocument
        doc.LoadXml("<BELNONIAPosition>" & saved & "</BELNONIAPosition>")
        ' The target is built with a different code string than the source, so the XML equality
        ' below cannot come from both objects sharing the same constructor argument.
        Dim loaded As New BELNONIAPosition("PL")
        loaded.SetXMLValues(doc.DocumentElement)

        ' Comparing the whole saved text catches any value that is lost or reformatted, while the
        ' asserts after it read nested values back as typed numbers and enums.
        Assert.That(loaded.GetXMLValues(), Iz.EqualTo(saved))
        Assert.That(loaded.Comment, Iz.EqualTo(pos.Comment))
        Assert.That(loaded.Geometry.Component1.ConstrUnitKind, Iz.EqualTo(UnitKind.JoistSide))
        Assert.That(loaded.Geometry.Component1.Armouring.UserReinforcementchecked, Iz.True)
        Assert.That(loaded.Geometry.Component1.Armouring(1).Diameter(Linear.mm), Iz.EqualTo(10))
        Assert.That(loaded.Geometry.BounderyConditions.ThrustThornList(0).PlaceYDirection(Linear.mm), Iz.EqualTo(160))
        Assert.That(loaded.Loads.LinearLoadList(0).LoadEnd(Linear.mm), Iz.EqualTo(900))
        Assert.That(loaded.Loads.IndividualLoadList(0).LoadAtPoint(Pointload.kN), Iz.EqualTo(45))
    End Sub

    <Test>
    Public Sub StirrupsAndBarsOfADowelArmSurviveSaveAndLoad()
        Dim thorn As New ThrustThorn
        Dim stirrup As New Stirrup
        stirrup.OverallLength(Linear.mm) = 900
        thorn.ArmCarrying.StirrupList.Add(stirrup)
        Dim bar As New Bar
        bar.OverallLength(Linear.mm) = 800
        thorn.ArmCarrying.BarList.Add(bar)

        Dim doc As New XmlDocument
        ' Unlike the position, a dowel's XML already has its own root element, so it loads
        ' directly without wrapping.
        doc.LoadXml(thorn.GetXMLValues())
        Dim loaded As New ThrustThorn
        loaded.SetXMLValues(doc.DocumentElement)

        Assert.That(loaded.ArmCarrying.StirrupList(0).OverallLength(Linear.mm), Iz.EqualTo(900))
        Assert.That(loaded.ArmCarrying.BarList(0).OverallLength(Linear.mm), Iz.EqualTo(800))
    End Sub

    <Test>
    Public Sub DesignCodeServiceFindsTheMarkedCodesAndSwitchesCodeAndUnits()
        Dim service As New BELNONIADesignCode()
        ' Every class with an indicating BELNONIADesignCodeAttribute, ordered by its range.
        Assert.That(service.AvailableCodes.Select(Function(c) c.ID), Iz.EqualTo({"DIN 1045-1", "PL", "ITA", "A", "NL"}))

        ' The service is cast to AppMeasureUnit to set its unit, and that unit is set to mm first
        ' so the later switch to cm can be observed.
        Dim units = CType(ApplicationServices.GetInstance().GetService(GetType(IMeasureUnitService)), AppMeasureUnit)
        units.MainLinearUnit = Linear.mm
        Dim changes As Integer = 0
        AddHandler service.DesignCodeChanged, Sub(s, e) changes += 1

        ' A switch raises DesignCodeChanged once and makes the unit service hold the very instance
        ' the new code names; for "PL" that is Linear.cm.
        service.SetCodeAsString("PL")
        Assert.That(service.Code.ID, Iz.EqualTo("PL"))
        Assert.That(changes, Iz.EqualTo(1))
        Assert.That(units.MainLinearUnit, Iz.SameAs(service.Code.MainLinearUnit))
        Assert.That(units.MainLinearUnit, Iz.SameAs(Linear.cm))

        ' An unknown ID falls back to the first code.
        service.SetCodeAsString("XX")
        ' "XX" matches no ID, so the first code in the ordered list, "DIN 1045-1", becomes the
        ' current code.
        Assert.That(service.Code.ID, Iz.EqualTo("DIN 1045-1"))
    End Sub

    <Test>
    Public Sub ApplicationServicesCreatesTheServicesThatTheServicesSectionNames()
        ' Neither service lives in BELNONIA.Project, so only the section's factories can supply them.
        Dim services = ApplicationServices.GetInstance()
        ' SameAs requires the registered objects to be the exact singleton instances, not merely
        ' objects of the same type.
        Assert.That(services.GetService(GetType(IGuardService)), Iz.SameAs(MainBelnoniaGuard.GetInstance()))
        Assert.That(services.GetService(GetType(IHiddenplusService)), Iz.SameAs(BELNONIA.HiddenPlus.HiddenPlusService.GetInstance()))
    End Sub

    <Test>
    Public Sub ApplicationServicesFallsBackToTheImplementationsInBelnoniaProject()
        Dim services = ApplicationServices.GetInstance()
        Assert.That(services.GetService(GetType(IViewController)), Iz.InstanceOf(Of ViewController))
        Assert.That(services.GetService(GetType(IDesignCodeService)), Iz.InstanceOf(Of BELNONIADesignCode))
        Assert.That(services.GetService(GetType(IMainOptions)), Iz.InstanceOf(Of MainOptions))
        Assert.That(services.GetService(GetType(IMeasureUnitService)), Iz.InstanceOf(Of AppMeasureUnit))
        Assert.That(services.GetService(GetType(ITraceSwitch)), Iz.InstanceOf(Of BELNONIATraceSwitch))
        Dim reporting = services.GetService(GetType(IReportingService))
        Assert.That(reporting.GetType().Name, Iz.EqualTo("DebugReportingService"))
        Assert.That(ReportingServiceFactory.GetReportingService(), Iz.SameAs(reporting))
        ' Found once, then kept.
        Assert.That(services.GetService(GetType(IMainOptions)), Iz.SameAs(services.GetService(GetType(IMainOptions))))
    End Sub

    <Test>
    Public Sub ViewControllerForwardsAModelChangeThroughTheGuardToAnAttachedView()
        Dim controller As New ViewController()
        Dim view As New RecordingView
        controller.Attach(view)
        ' The controller creates its own model, and the test changes that model directly instead
        ' of going through the view.
        Dim pos = CType(controller.Model, BELNONIAPosition)

        pos.Geometry.Component1.Hight(Linear.mm) = 100

        ' While checking, the guard fits the joint height to the new overlap; that change comes in
        ' the same notification.
        Assert.That(view.Names, Iz.EqualTo({"Component.Hight|UnitJoint.hight"}))
        Assert.That(pos.Geometry.UnitJoint.Hight(Linear.mm), Iz.EqualTo(100))
        Dim guard = CType(ApplicationServices.GetInstance().GetService(GetType(IGuardService)), IGuardService)
        ' The guard's check of this change leaves an entry with ID 1004 in its info list.
        Assert.That(guard.GuardInfoList.Select(Function(i) i.ID), Has.Member(1004))

        controller.Detach(view)
        pos.Comment = "x"
        ' After Detach, the Comment change reaches no view, so the count stays at the single
        ' earlier entry.
        Assert.That(view.Names.Count, Iz.EqualTo(1))
    End Sub

End Class
