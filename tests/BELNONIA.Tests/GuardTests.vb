Imports BELNONIA.Guards
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Measurement

Public Class GuardTests

    <Test>
    Public Sub GeometryGuardReportsAnInvalidGeometryAndPassesAValidOne()
        Dim infos As New List(Of IGuardInfo)
        ' The guard writes its findings into the list it is given, so the test reads them from
        ' infos after each CheckAll.
        Dim guard As New GeometryGuard(infos)
        Dim pos As New BELNONIAPosition("DIN 1045-1")

        guard.CheckAll(pos)
        Assert.That(infos, Iz.Empty)

        ' Component 2 shorter than 180 mm: it, and the joint over the overlap, are too short.
        pos.Geometry.Component2.len(Linear.mm) = 150
        guard.CheckAll(pos)
        Assert.That(infos.Select(Function(i) i.ID), Iz.EquivalentTo({1001, 1005}))
        Assert.That(infos.Cast(Of BelnoniaGuardInfo).Select(Function(i) i.Status), Has.All.EqualTo(BelnoniaGuardInfo.statustype.isError))
        Assert.That(infos.Select(Function(i) i.Message), Has.None.Empty)
        ' CheckAll is expected to also change the position: the joint is shortened to component
        ' 2's 150 mm, not only reported.
        Assert.That(pos.Geometry.UnitJoint.Length(Linear.mm), Iz.EqualTo(150))

        pos.Geometry.Component2.len(Linear.mm) = 500
        guard.CheckAll(pos)
        ' After a valid geometry the list must be empty again, so each CheckAll is expected to
        ' replace the earlier findings.
        Assert.That(infos, Iz.Empty)
    End Sub

    <Test>
    Public Sub ALineLoadPastTheEndOfAJointThatTheCheckShortensIsReported()
        Dim infos As New List(Of IGuardInfo)
        Dim guard As New GeometryGuard(infos)
        Dim pos As New BELNONIAPosition("DIN 1045-1")
        ' This first check runs before the joint length is read, so the load ends exactly where
        ' the guard leaves the joint.
        guard.CheckAll(pos)
        Dim load As New LinearLoad
        load.LoadEnd(Linear.mm) = pos.Geometry.UnitJoint.Length(Linear.mm)
        pos.Loads.LinearLoadList.Add(load)
        guard.CheckAll(pos)
        Assert.That(infos, Iz.Empty)

        ' The joint follows component 2 down to 500 mm, and the load now runs past its end.
        pos.Geometry.Component2.len(Linear.mm) = 500
        guard.CheckAll(pos)
        ' Has.Member allows other findings beside 2001.
        Assert.That(infos.Select(Function(i) i.ID), Has.Member(2001))
    End Sub

End Class
