' Validates the geometry, concrete covers, reinforcement diameters and load positions of a
' two-element joint position, and keeps one shared list of guard entries in step with the results.
' CheckAll or Check first points _locPosition at a position and calls setComponentData. That
' method caches dimensions in millimetres and derives the joint band and the thorn band; the
' examine methods then read those cached fields or _locPosition, so this order is required. Each
' examine method turns a comparison into a Boolean and passes it, with its TestWorkOrder, to
' GuardInfoListManager, which adds or removes the entry keyed by ErrorID. The lateral and vertical
' allocation methods also write the derived joint length, height and start points back into the
' model.
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Common
Imports SellaVia.Measurement

Partial Public Class GeometryGuard
    Inherits GuardBase
#Region "Variables"
    Dim _Status As Boolean = False

    ''' <summary>
    ''' Shared list of guard entries. The constructor stores the caller's list reference, so
    ''' additions and removals made here are seen by whoever passed the list in;
    ''' GuardInfoListManager keeps at most one entry per ErrorID.
    ''' </summary>
    Dim _InfoList As List(Of IGuardInfo)

    ''' <summary>
    ''' Each TestWorkOrder pairs a name, a message and an ErrorID. The ID is the key in _InfoList,
    ''' and its range picks the entry's status in GuardInfoListManager.
    ''' </summary>
    Dim _UJ_lenTestWorkOrder As TestWorkOrder
    Dim _UJ_hightTestWorkOrder As TestWorkOrder
    Dim _BT1_lenTestWorkOrder As TestWorkOrder
    Dim _BT1_hightTestWorkOrder As TestWorkOrder
    Dim _BT1_lengthToHightLowTWO As TestWorkOrder
    Dim _BT1_lengthToHightBigTWO As TestWorkOrder
    Dim _BT1_WidthLowToHightTWO As TestWorkOrder
    Dim _BT1_WidthBigToHightTWO As TestWorkOrder
    Dim _BT2_lenTestWorkOrder As TestWorkOrder
    Dim _BT2_hightTestWorkOrder As TestWorkOrder
    Dim _BT2_lengthToHightBigTWO As TestWorkOrder
    Dim _BT2_lengthToHightLowTWO As TestWorkOrder
    Dim _BT2_WidthToHightLowTWO As TestWorkOrder
    Dim _BT2_WidthToHightBigTWO As TestWorkOrder
    ''' <summary>
    ''' The cover work orders are created anew in setComponentData on every check, not in the
    ''' constructor, because the minimum-cover messages end with text chosen by the design code.
    ''' </summary>
    Dim _BT1_CoCoUpMaxTWO As TestWorkOrder
    Dim _BT2_CoCoDownMaxTWO As TestWorkOrder
    Dim _BT2_CoCoUpMaxTWO As TestWorkOrder
    Dim _BT1_CoCoDownMaxTWO As TestWorkOrder
    Dim _BT1_CoCoDownTWO As TestWorkOrder
    Dim _BT2_CoCoDownTWO As TestWorkOrder
    Dim _BT1_CoCoUpTWO As TestWorkOrder
    Dim _BT2_CoCoUpTWO As TestWorkOrder
    Dim _BT1_CoCoFrontTWO As TestWorkOrder
    Dim _BT2_CoCoFrontTWO As TestWorkOrder
    Dim _lineLoadTWO As TestWorkOrder
    Dim _PointLoadTWO As TestWorkOrder
    Dim _BT1_ReinfBordAsx1TWO As TestWorkOrder
    Dim _BT2_ReinfBordAsx1TWO As TestWorkOrder
    Dim _BT1_ReinfBordAsx2TWO As TestWorkOrder
    Dim _BT2_ReinfBordAsx2TWO As TestWorkOrder
    Dim _BT1_ReinfBordGeneTWO As TestWorkOrder
    Dim _BT2_ReinfBordGeneTWO As TestWorkOrder
    Dim _BT1_ProportionDiamTWO As TestWorkOrder
    Dim _BT2_ProportionDiamTWO As TestWorkOrder


    ''' <summary>
    ''' Limits in millimetres: element and joint length and height must reach 180, and each concrete
    ''' cover must reach 25. minErrorExaminer flags values below these limits.
    ''' </summary>
    Private _minlength As Integer = 180
    Private _minhight As Integer = 180
    Private _minCoCovering As Integer = 25
    ''' <summary>
    ''' Position under test. CheckAll or Check sets it before setComponentData runs, and most
    ''' examine methods read it directly, so they depend on one of those two having run first.
    ''' </summary>
    Private _locPosition As BELNONIAPosition

    ''' <summary>
    ''' Horizontal extent of the joint in element 1's coordinates. It is the overlap of element 1 (0
    ''' to its length) with element 2 shifted by the X disalignment.
    ''' </summary>
    Private _UnitJointMaxX As Double
    Dim _UnitJointMinX As Double
    ''' <summary>
    ''' Disalignment of element 2 against element 1 in X and Y, in millimetres.
    ''' </summary>
    Dim _UJ_DX As Double
    Dim _UJ_DY As Double
    ''' <summary>
    ''' Vertical extent of the joint. It is the overlap of element 1 (0 to its height) with element
    ''' 2 shifted by the Y disalignment.
    ''' </summary>
    Dim _UJ_MaxY As Double
    Dim _UJ_MinY As Double

    Dim _BT1_length As Double
    Dim _BT1_width As Double
    Dim _BT1_hight As Double
    Dim _BT1_Kind As UnitKind
    Dim _BT2_Length As Double
    Dim _BT2_width As Double
    ''' <summary>
    ''' X range used as the allowed load span. setComponentData reads it from the model, and
    ''' UJ_ExamineLateralAllocation overwrites it with the recomputed overlap.
    ''' </summary>
    Dim _BT2_startX As Double
    Dim _BT2_EndX As Double
    Dim _BT2_hight As Double
    Dim _BT2_Kind As UnitKind

    ''' <summary>
    ''' Midline of the vertical joint band, with a band of 65 mm on each side of it. The maximum
    ''' cover checks compare each cover with the room left outside this band.
    ''' </summary>
    Dim _ThornAxis As Double
    Dim _ThornMaxY As Double
    Dim _ThornMinY As Double


    ''' <summary>
    ''' setComponentData replaces both lists with the position's own lists; the initial empty lists
    ''' only serve until the first check.
    ''' </summary>
    Private _LinLoadList As New LinearLoadList

    Private _PointLoadList As New PointLoadList

    ''' <summary>
    ''' Bar diameters in millimetres taken from Armouring items 0, 1 and 2 of each element. They
    ''' feed the border-diameter and proportion checks.
    ''' </summary>
    Dim _BT1_Asx1 As Double
    Dim _BT2_Asx1 As Double
    Dim _BT1_Asy As Double
    Dim _BT2_Asy As Double
    Dim _BT2_Asx2 As Double
    Dim _BT1_Asx2 As Double

    ''' <summary>
    ''' General reinforcement diameter of the joint. It is checked against the same height-based
    ''' maximum as Asx1 and Asx2, once for each element.
    ''' </summary>
    Dim _genReinfDiam As Double

#End Region

#Region "constructor"
    ''' <summary>
    ''' Leaves _InfoList and all work orders unset; only the other constructor prepares an instance
    ''' for CheckAll or Check.
    ''' </summary>
    Protected Sub New()
    End Sub
    ''' <summary>
    ''' Builds the work orders whose messages do not depend on the design code. The cover work
    ''' orders are built per check in setComponentData instead.
    ''' </summary>
    Public Sub New(infoList As List(Of IGuardInfo))

        _InfoList = infoList

        ' The length and height checks of the joint and elements use IDs 1001 to 1006, and the
        ' ratio checks use 1030 to 1037. All are below 2000, so their entries get the default
        ' status.
        _UJ_lenTestWorkOrder = New TestWorkOrder("UnitJointLen", My.Resources.BelnoniaGuardResx.JointLengthToSmall, 1001)
        _UJ_hightTestWorkOrder = New TestWorkOrder("UnitJointhight", My.Resources.BelnoniaGuardResx.JointHeigthIsToSmall, 1002)

        _BT1_lenTestWorkOrder = New TestWorkOrder("BT1Len", My.Resources.BelnoniaGuardResx.ConstruktionElement1LengthToSmall, 1003)
        _BT1_hightTestWorkOrder = New TestWorkOrder("BT1hight", My.Resources.BelnoniaGuardResx.ConstruktionElement1HightTooLow, 1004)
        _BT1_lengthToHightBigTWO = New TestWorkOrder("BT1LenToHightBig", "Construction Element 1:The ratio of length to height is greater than 2", 1030)
        _BT1_lengthToHightLowTWO = New TestWorkOrder("BT1LenToHightLow", "Construction Element 1:The ratio of length to height is less than 2", 1031)
        _BT1_WidthBigToHightTWO = New TestWorkOrder("BT1WidthToHightBig", "Construction Element 1:The ratio of width to height is greater than 2", 1032)
        _BT1_WidthLowToHightTWO = New TestWorkOrder("BT1WidthToHightLow", "Construction Element 1:The ratio of width to height is less than 2", 1033)
        _BT2_lenTestWorkOrder = New TestWorkOrder("BT2Len", My.Resources.BelnoniaGuardResx.ConstruktionElement2LengthTooLow, 1005)
        _BT2_hightTestWorkOrder = New TestWorkOrder("BT2hight", My.Resources.BelnoniaGuardResx.ConstruktionElement2HightTooLow, 1006)
        _BT2_lengthToHightBigTWO = New TestWorkOrder("BT2LenToHightBig", "Construction Element 2:The ratio of length to height is greater than 2", 1034)
        _BT2_lengthToHightLowTWO = New TestWorkOrder("BT2LenToHightLow", "Construction Element 2:The ratio of length to height is less than 2", 1035)

        _BT2_WidthToHightBigTWO = New TestWorkOrder("BT2WidthToHightBig", "Construction Element 2:The ratio of width to height is greater than 2", 1036)
        _BT2_WidthToHightLowTWO = New TestWorkOrder("BT2WidthToHightLow", "Construction Element 2:The ratio of width to height is less than 2", 1037)

        ' The load work orders are 2001 and 2002, so GuardInfoListManager files their entries as
        ' Warnings.
        _lineLoadTWO = New TestWorkOrder("LineLoads", My.Resources.BelnoniaGuardResx.LineLoadSRiseSOverTheSupportingElement, 2001)

        _PointLoadTWO = New TestWorkOrder("PointLoads", My.Resources.BelnoniaGuardResx.SingleLoadSRiseSOverTheSupportingElement, 2002)
        _BT1_ReinfBordAsx1TWO = New TestWorkOrder("BT1ReinfBordAsx1TWO", My.Resources.BelnoniaGuardResx.DiameterOfAsx1InConstructionElement1IsToBig, 1017)
        _BT2_ReinfBordAsx1TWO = New TestWorkOrder("BT2_ReinfBordAsx1TWO", My.Resources.BelnoniaGuardResx.DiameterOfAsx1InConstructionElement2IsToBig, 1018)
        _BT1_ReinfBordAsx2TWO = New TestWorkOrder("BT1ReinfBordAsx2TWO", My.Resources.BelnoniaGuardResx.DiameterOfAsx2InConstructionElement1IsToBig, 1021)
        _BT2_ReinfBordAsx2TWO = New TestWorkOrder("BT2ReinfBordAsx2TWO", My.Resources.BelnoniaGuardResx.DiameterOfAsx2InConstructionElement2IsToBig, 1022)
        _BT1_ReinfBordGeneTWO = New TestWorkOrder("BT1ReinfBordGeneTWO", My.Resources.BelnoniaGuardResx.GeneralChoosenReinforcementDiameterInConstructionElement1IsToBig, 1023)
        _BT2_ReinfBordGeneTWO = New TestWorkOrder("BT2ReinfBordGeneTWO", My.Resources.BelnoniaGuardResx.GeneralChoosenReinforcementDiameterInConstructionElement2IsToBig, 1024)
        _BT1_ProportionDiamTWO = New TestWorkOrder("BT1ProportionDiamTWO", My.Resources.BelnoniaGuardResx.ConstructionElement1ReineforcementDiameterAsyIsSmallerThanAsx1, 1019)
        _BT2_ProportionDiamTWO = New TestWorkOrder("BT2ProportionDiamTWO", My.Resources.BelnoniaGuardResx.ConstructionElement2ReineforcementDiameterAsyIsSmallerThanAsx1, 1020)

    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Snapshots the position into fields, in millimetres, and derives the joint bands. Example:
    ''' BT1 height 300, BT2 height 250 and Y disalignment 20 give MaxY = min(270, 300) = 270, MinY =
    ''' 20, axis 145 and thorn band 80 to 210. X works the same way: BT1 length 1000, BT2 length 800
    ''' and X disalignment 300 give a joint from 300 to min(1100, 1000) = 1000.
    ''' </summary>
    Private Sub setComponentData()
        Dim DesignCode As String
        ' Exact string match on the design code; any other value takes the EN 1992 text.
        If _locPosition.GeneralStatements.DesignCode = "DIN 1045-1" Then
            DesignCode = My.Resources.BelnoniaGuardResx.MinimumConcreteCoverCMinAccToDIN10451
        Else
            DesignCode = My.Resources.BelnoniaGuardResx.MinimumConcreteCoverEN1992112008
        End If
        _BT1_CoCoUpMaxTWO = New TestWorkOrder("BT1UpMaxConcreteCovering", My.Resources.BelnoniaGuardResx.UpperConcreteCoverInConstructionElement1IsNotPossible, 1007)
        _BT2_CoCoUpMaxTWO = New TestWorkOrder("BT2UpMaxConcreteCovering", My.Resources.BelnoniaGuardResx.UpperConcreteCoverInConstructionElement2NotPossible, 1008)
        _BT1_CoCoDownMaxTWO = New TestWorkOrder("BT1DownMaxConcreteCovering", My.Resources.BelnoniaGuardResx.LowerConcreteCoverInConstructionElement1NotPossible, 1015)
        _BT2_CoCoDownMaxTWO = New TestWorkOrder("BT2DownMaxConcreteCovering", My.Resources.BelnoniaGuardResx.LowerConcreteCoverInConstructionElement2NotPossible, 1016)

        ' The minimum cover work orders 2009 to 2014 are Warnings and end with the design-code
        ' text. The maximum cover work orders 1007, 1008, 1015 and 1016 do not carry that text.
        _BT1_CoCoDownTWO = New TestWorkOrder("BT1DownConcreteCovering", $"{My.Resources.BelnoniaGuardResx.LowerConcreteCoverInConstructionElement1ToSmall} {DesignCode}", 2009)
        _BT2_CoCoDownTWO = New TestWorkOrder("BT2DownConcreteCovering", $"{My.Resources.BelnoniaGuardResx.LowerConcreteCoverInConstructionElement2ToSmall} {DesignCode}", 2010)
        _BT1_CoCoUpTWO = New TestWorkOrder("BT1UpConcreteCovering", $"{My.Resources.BelnoniaGuardResx.UpperConcreteCoverInConstructionElement1ToSmall} {DesignCode}", 2011)
        _BT2_CoCoUpTWO = New TestWorkOrder("BT2UpConcreteCovering", $"{My.Resources.BelnoniaGuardResx.UpperConcreteCoverInConstructionElement2ToSmall} {DesignCode}", 2012)
        _BT1_CoCoFrontTWO = New TestWorkOrder("BT1FrontConcreteCovering", $"{My.Resources.BelnoniaGuardResx.LateralConcreteCoverInConstructionElement1IsToSmall} {DesignCode}", 2013)
        _BT2_CoCoFrontTWO = New TestWorkOrder("BT2FrontConcreteCovering", $"{My.Resources.BelnoniaGuardResx.LateralConcreteCoverInConstructionElement2IsToSmall} {DesignCode}", 2014)

        _BT1_length = _locPosition.Geometry.Component1.len(Linear.mm)
        _BT1_hight = _locPosition.Geometry.Component1.Hight(Linear.mm)
        _BT1_width = _locPosition.Geometry.Component1.Width(Linear.mm)
        _BT1_Kind = _locPosition.Geometry.Component1.ConstrUnitKind
        _BT2_Length = _locPosition.Geometry.Component2.len(Linear.mm)
        _BT2_hight = _locPosition.Geometry.Component2.Hight(Linear.mm)
        _BT2_width = _locPosition.Geometry.Component2.Width(Linear.mm)
        _BT2_Kind = _locPosition.Geometry.Component2.ConstrUnitKind
        _BT2_startX = _locPosition.Geometry.UnitJoint.StartPointX(Linear.mm)
        ' Provisional load span built from the model's joint start and length.
        ' UJ_ExamineLateralAllocation may recompute it from the overlap.
        _BT2_EndX = _BT2_startX + _locPosition.Geometry.UnitJoint.Length(Linear.mm)

        _LinLoadList = _locPosition.Loads.LinearLoadList
        _PointLoadList = _locPosition.Loads.IndividualLoadList
        _UJ_DX = _locPosition.Geometry.UnitJoint.JointDisalignmentX(Linear.mm)
        _UJ_DY = _locPosition.Geometry.UnitJoint.JointDisalignmentY(Linear.mm)

        ' The band is the overlap of element 1's range, 0 to its height, with element 2's range
        ' shifted by DY. Example: DY -40 with heights 300 and 250 gives 0 to min(210, 300) = 210.
        ' If the ranges do not overlap, MaxY falls below MinY and the height check flags the
        ' result.
        _UJ_MaxY = Math.Min(_BT2_hight + _UJ_DY, _BT1_hight)
        _UJ_MinY = Math.Max(0.0#, _UJ_DY)
        _ThornAxis = (_UJ_MaxY + _UJ_MinY) / 2.0#
        ' 65 mm on each side of the axis gives a 130 mm band that the covers must leave room for.
        _ThornMaxY = _ThornAxis + 65
        _ThornMinY = _ThornAxis - 65

        _UnitJointMinX = Math.Max(0.0#, _UJ_DX)
        _UnitJointMaxX = Math.Min(_BT2_Length + _UJ_DX, _BT1_length)

        ' Armouring is read by position: item 0 as Asx1, item 1 as Asy and item 2 as Asx2. Each
        ' element therefore needs at least three entries.
        _BT1_Asx1 = _locPosition.Geometry.Component1.Armouring.Item(0).Diameter(Linear.mm)
        _BT2_Asx1 = _locPosition.Geometry.Component2.Armouring.Item(0).Diameter(Linear.mm)
        _BT1_Asy = _locPosition.Geometry.Component1.Armouring.Item(1).Diameter(Linear.mm)
        _BT2_Asy = _locPosition.Geometry.Component2.Armouring.Item(1).Diameter(Linear.mm)
        _BT2_Asx2 = _locPosition.Geometry.Component2.Armouring.Item(2).Diameter(Linear.mm)
        _BT1_Asx2 = _locPosition.Geometry.Component1.Armouring.Item(2).Diameter(Linear.mm)
        _genReinfDiam = _locPosition.Geometry.UnitJoint.GeneralReinfDiameter(Linear.mm)

    End Sub

    ''' <summary>
    ''' Full run that rebuilds the list from scratch in a fixed order. The allocation checks come
    ''' first because UJ_ExamineLateralAllocation resets the load span that the load checks use.
    ''' They also write the joint length back before SetComponentLen reads it.
    ''' </summary>
    Public Sub CheckAll(MainBelnoniaGuardPosition As BELNONIAPosition)
        ' The Slab branches, the BT2 WallFace branches and Free never remove their ratio entries.
        ' Clearing here is what drops them when the kind changes.
        _InfoList.Clear() ' unbedingt notwendig!
        _locPosition = MainBelnoniaGuardPosition
        ' Must follow the assignment above, since setComponentData reads everything from
        ' _locPosition.
        setComponentData()
        UJ_ExamineLateralAllocation(_UJ_lenTestWorkOrder)
        UJ_ExamineElevatormoderateAllocation(_UJ_hightTestWorkOrder)
        BT1_examineLength(_BT1_lenTestWorkOrder)
        BT2_examineLength(_BT2_lenTestWorkOrder)
        BT1_examineHight(_BT1_hightTestWorkOrder)
        BT2_examineHight(_BT2_hightTestWorkOrder)
        ' The ratio checks run only here; Check never re-runs them. After a single property
        ' change, their entries therefore reflect the last CheckAll, or are gone if Check cleared
        ' the list.
        BT1_examineLengthToHight()
        BT2_examineLengthToHight()
        BT2_examineWidthToHight()
        BT1_examineWidthToHight()

        LineLoadExamine(_lineLoadTWO)

        PointLoadExamine(_PointLoadTWO)

        ' Re-evaluates ErrorID 1001 against the joint length stored in the model, which the
        ' lateral allocation has just written, so both checks agree.
        SetComponentLen(_UJ_lenTestWorkOrder)
        BT1_CoCoUpMaxExamine(_BT1_CoCoUpMaxTWO)
        BT1_CoCoDownMaxExamine(_BT1_CoCoDownMaxTWO)
        BT2_CoCoUpMaxExamine(_BT2_CoCoUpMaxTWO)
        BT2_CoCoDownMaxExamine(_BT2_CoCoDownMaxTWO)

        BT1_CoCoDownExamine(_BT1_CoCoDownTWO)
        BT2_CoCoDownExamine(_BT2_CoCoDownTWO)
        BT1_CoCoFrontExamine(_BT1_CoCoFrontTWO)
        BT2_CoCoFrontExamine(_BT2_CoCoFrontTWO)
        BT1_CoCoUpExamine(_BT1_CoCoUpTWO)
        BT2_CoCoUpExamine(_BT2_CoCoUpTWO)
        ' Asx1 and Asx2 of each element go through the same height-based limit but use separate
        ' work orders, so each keeps its own entry.
        BT1_ReinfBordDiam(_BT1_ReinfBordAsx1TWO, _BT1_Asx1)
        BT2_ReinfBordDiam(_BT2_ReinfBordAsx1TWO, _BT2_Asx1)
        BT1_ReinfBordDiam(_BT1_ReinfBordAsx2TWO, _BT1_Asx2)
        BT2_ReinfBordDiam(_BT2_ReinfBordAsx2TWO, _BT2_Asx2)
        ' The Asy-to-Asx proportion is checked only under DIN 1045-1. Under another code its
        ' entries are neither added nor removed here, and the list has just been cleared.
        If _locPosition.GeneralStatements.DesignCode = "DIN 1045-1" Then
            BT2_ProportionDiam(_BT2_ProportionDiamTWO)
            BT1_ProportionDiam(_BT1_ProportionDiamTWO)
        End If
        BT1_ReinfBordDiam(_BT1_ReinfBordGeneTWO, _genReinfDiam)
        BT2_ReinfBordDiam(_BT2_ReinfBordGeneTWO, _genReinfDiam)

    End Sub

    ''' <summary>
    ''' Re-runs only the checks that depend on the changed property. The position comes from the
    ''' MainBelnoniaGuard instance, not from a parameter. Any other property name just refreshes the
    ''' cached data.
    ''' </summary>
    Public Sub Check(propertyName As String)
        _locPosition = MainBelnoniaGuard.GetInstance().Position
        setComponentData()

        Select Case propertyName
            ' These changes can affect everything, so the list is cleared and every check re-runs
            ' except the ratio checks and SetComponentLen. Their entries stay out until the next
            ' CheckAll.
            Case "IModel", "Component.ConstrUnitKind", "GeneralStatements.DesignCode"
                _InfoList.Clear()
                UJ_ExamineLateralAllocation(_UJ_lenTestWorkOrder)
                UJ_ExamineElevatormoderateAllocation(_UJ_hightTestWorkOrder)
                BT1_examineHight(_BT1_hightTestWorkOrder)
                BT2_examineHight(_BT2_hightTestWorkOrder)
                BT1_examineLength(_BT1_lenTestWorkOrder)
                BT2_examineLength(_BT2_lenTestWorkOrder)
                PointLoadExamine(_PointLoadTWO)

                LineLoadExamine(_lineLoadTWO)

                BT1_CoCoUpMaxExamine(_BT1_CoCoUpMaxTWO)
                BT1_CoCoDownMaxExamine(_BT1_CoCoDownMaxTWO)
                BT2_CoCoUpMaxExamine(_BT2_CoCoUpMaxTWO)
                BT2_CoCoDownMaxExamine(_BT2_CoCoDownMaxTWO)

                BT1_CoCoDownExamine(_BT1_CoCoDownTWO)
                BT2_CoCoDownExamine(_BT2_CoCoDownTWO)
                BT1_CoCoFrontExamine(_BT1_CoCoFrontTWO)
                BT2_CoCoFrontExamine(_BT2_CoCoFrontTWO)
                BT1_CoCoUpExamine(_BT1_CoCoUpTWO)
                BT2_CoCoUpExamine(_BT2_CoCoUpTWO)
                BT1_ReinfBordDiam(_BT1_ReinfBordAsx1TWO, _BT1_Asx1)
                BT2_ReinfBordDiam(_BT2_ReinfBordAsx1TWO, _BT2_Asx1)
                BT1_ReinfBordDiam(_BT1_ReinfBordAsx2TWO, _BT1_Asx2)
                BT2_ReinfBordDiam(_BT2_ReinfBordAsx2TWO, _BT2_Asx2)
                If _locPosition.GeneralStatements.DesignCode = "DIN 1045-1" Then
                    BT2_ProportionDiam(_BT2_ProportionDiamTWO)
                    BT1_ProportionDiam(_BT1_ProportionDiamTWO)
                End If
                BT1_ReinfBordDiam(_BT1_ReinfBordGeneTWO, _genReinfDiam)
                BT2_ReinfBordDiam(_BT2_ReinfBordGeneTWO, _genReinfDiam)

            ' Height and Y disalignment move the joint band, the thorn band and the diameter
            ' limit. So the vertical allocation, height, maximum cover and diameter checks re-run;
            ' the minimum cover checks do not depend on these values.
            Case "Component.Hight", "UnitJoint.JointDisalignmentY"
                UJ_ExamineElevatormoderateAllocation(_UJ_hightTestWorkOrder)
                BT1_examineHight(_BT1_hightTestWorkOrder)
                BT2_examineHight(_BT2_hightTestWorkOrder)
                BT1_CoCoUpMaxExamine(_BT1_CoCoUpMaxTWO)
                BT1_CoCoDownMaxExamine(_BT1_CoCoDownMaxTWO)
                BT2_CoCoUpMaxExamine(_BT2_CoCoUpMaxTWO)
                BT2_CoCoDownMaxExamine(_BT2_CoCoDownMaxTWO)
                BT1_ReinfBordDiam(_BT1_ReinfBordAsx1TWO, _BT1_Asx1)
                BT2_ReinfBordDiam(_BT2_ReinfBordAsx1TWO, _BT2_Asx1)
                BT1_ReinfBordDiam(_BT1_ReinfBordAsx2TWO, _BT1_Asx2)
                BT2_ReinfBordDiam(_BT2_ReinfBordAsx2TWO, _BT2_Asx2)
                If _locPosition.GeneralStatements.DesignCode = "DIN 1045-1" Then
                    BT2_ProportionDiam(_BT2_ProportionDiamTWO)
                    BT1_ProportionDiam(_BT1_ProportionDiamTWO)
                End If
                BT1_ReinfBordDiam(_BT1_ReinfBordGeneTWO, _genReinfDiam)
                BT2_ReinfBordDiam(_BT2_ReinfBordGeneTWO, _genReinfDiam)
            ' A width change triggers only the data refresh made above.
            Case "Component.Width"
            ' The lateral allocation must run before the load checks, because it resets
            ' _BT2_startX and _BT2_EndX from the new overlap.
            Case "Component.len", "UnitJoint.JointDisalignmentX"
                UJ_ExamineLateralAllocation(_UJ_lenTestWorkOrder)
                BT1_examineLength(_BT1_lenTestWorkOrder)
                BT2_examineLength(_BT2_lenTestWorkOrder)
                PointLoadExamine(_PointLoadTWO)

                LineLoadExamine(_lineLoadTWO)

            ' Here the load span comes straight from the model's joint start and new length, as
            ' read in setComponentData, without recomputing the overlap.
            Case "UnitJoint.Length"
                SetComponentLen(_UJ_lenTestWorkOrder)
                PointLoadExamine(_PointLoadTWO)
                LineLoadExamine(_lineLoadTWO)

            Case "PointLoadList.RemoveAt", "BELNONIAPointLoad.LoadPoint", "PointLoadList.Add"
                PointLoadExamine(_PointLoadTWO)

            Case "LinearLoadList.Add", "LinearLoad.LoadStart", "LinearLoad.LoadEnd", "LinearLoadList.RemoveAt"
                LineLoadExamine(_lineLoadTWO)

            Case "Geometry.isConcreteCoveringEqual", "Component.ConcreteCoveringUp", "Component.ConcreteCoveringDown", "Component.ConcreteCovering"
                BT1_CoCoUpMaxExamine(_BT1_CoCoUpMaxTWO)
                BT1_CoCoDownMaxExamine(_BT1_CoCoDownMaxTWO)
                BT2_CoCoUpMaxExamine(_BT2_CoCoUpMaxTWO)
                BT2_CoCoDownMaxExamine(_BT2_CoCoDownMaxTWO)

                BT1_CoCoDownExamine(_BT1_CoCoDownTWO)
                BT2_CoCoDownExamine(_BT2_CoCoDownTWO)
                BT1_CoCoFrontExamine(_BT1_CoCoFrontTWO)
                BT2_CoCoFrontExamine(_BT2_CoCoFrontTWO)
                BT1_CoCoUpExamine(_BT1_CoCoUpTWO)
                BT2_CoCoUpExamine(_BT2_CoCoUpTWO)

            ' Covers Asx1, Asx2 and the proportion; the general joint diameter has its own case
            ' below.
            Case "ReinforcementPosition.Diameter", "UserReinforcementPosList.UserReinforcementchecked"
                BT1_ReinfBordDiam(_BT1_ReinfBordAsx1TWO, _BT1_Asx1)
                BT2_ReinfBordDiam(_BT2_ReinfBordAsx1TWO, _BT2_Asx1)
                BT1_ReinfBordDiam(_BT1_ReinfBordAsx2TWO, _BT1_Asx2)
                BT2_ReinfBordDiam(_BT2_ReinfBordAsx2TWO, _BT2_Asx2)
                If _locPosition.GeneralStatements.DesignCode = "DIN 1045-1" Then
                    BT2_ProportionDiam(_BT2_ProportionDiamTWO)
                    BT1_ProportionDiam(_BT1_ProportionDiamTWO)
                End If
            Case "UnitJoint.GeneralReinfChecked", "UnitJoint.GeneralReinfDiameter"
                BT1_ReinfBordDiam(_BT1_ReinfBordGeneTWO, _genReinfDiam)
                BT2_ReinfBordDiam(_BT2_ReinfBordGeneTWO, _genReinfDiam)
        End Select

    End Sub
    ''' <summary>
    ''' The maximum bar diameter steps with element 1's height: under 300 mm allows 16, under 400
    ''' allows 20, and anything higher allows 25. Example: height 350 gives 20, so a 20 mm bar
    ''' passes and 22 is flagged; a bar equal to the limit never flags. The same method serves Asx1,
    ''' Asx2 and the general diameter, each with its own work order.
    ''' </summary>
    Public Sub BT1_ReinfBordDiam(locTestWorkOrder As TestWorkOrder, reinfDiam As Double)
        Dim max As Double
        If _BT1_hight < 300 Then
            max = 16
        ElseIf _BT1_hight < 400 Then
            max = 20
        Else
            max = 25
        End If
        If max < reinfDiam Then

            GuardInfoListManager(locTestWorkOrder, True)
        Else
            GuardInfoListManager(locTestWorkOrder, False)
        End If
    End Sub

    ''' <summary>
    ''' Flags when Asy is smaller than the larger of Asx1 and Asx2. Example: Asx1 12, Asx2 16 and
    ''' Asy 14 is flagged, while Asy 16 passes.
    ''' </summary>
    Public Sub BT1_ProportionDiam(locTestWorkOrder As TestWorkOrder)
        Dim AsMin As Double = Math.Max(_BT1_Asx1, _BT1_Asx2)
        If _BT1_Asy < AsMin Then

            GuardInfoListManager(locTestWorkOrder, True)
        Else
            GuardInfoListManager(locTestWorkOrder, False)
        End If
    End Sub

    ''' <summary>
    ''' Same rule as BT1_ProportionDiam, using element 2's diameters.
    ''' </summary>
    Public Sub BT2_ProportionDiam(locTestWorkOrder As TestWorkOrder)
        Dim AsMin As Double = Math.Max(_BT2_Asx1, _BT2_Asx2)
        If _BT2_Asy < AsMin Then
            GuardInfoListManager(locTestWorkOrder, True)
        Else
            GuardInfoListManager(locTestWorkOrder, False)
        End If
    End Sub

    ''' <summary>
    ''' Same height steps as BT1_ReinfBordDiam, using element 2's height.
    ''' </summary>
    Public Sub BT2_ReinfBordDiam(locTestWorkOrder As TestWorkOrder, reinfDiam As Double)
        Dim max As Double
        If _BT2_hight < 300 Then
            max = 16
        ElseIf _BT2_hight < 400 Then
            max = 20
        Else
            max = 25
        End If
        If max < reinfDiam Then

            GuardInfoListManager(locTestWorkOrder, True)
        Else
            GuardInfoListManager(locTestWorkOrder, False)
        End If
    End Sub

    ''' <summary>
    ''' Element 1's upper cover must fit between 0 and ThornMinY, the band edge nearest 0. With the
    ''' band at 80 to 210, a cover of 80 passes and 85 is flagged.
    ''' </summary>
    Public Sub BT1_CoCoUpMaxExamine(locTestWorkOrder As TestWorkOrder)

        Dim BTConCoverUp As Double = _locPosition.Geometry.Component1.ConcreteCoveringUp(Linear.mm)

        If _ThornMinY < BTConCoverUp Then
            GuardInfoListManager(locTestWorkOrder, True)
        Else
            GuardInfoListManager(locTestWorkOrder, False)
        End If

    End Sub
    ''' <summary>
    ''' The room between the far band edge and element 1's far face is its height minus ThornMaxY.
    ''' Example: 300 - 210 = 90, so a lower cover above 90 is flagged.
    ''' </summary>
    Public Sub BT1_CoCoDownMaxExamine(locTestWorkOrder As TestWorkOrder)

        Dim BTConCoverDown As Double = _locPosition.Geometry.Component1.ConcreteCoveringDown(Linear.mm)

        If _BT1_hight - _ThornMaxY < BTConCoverDown Then
            GuardInfoListManager(locTestWorkOrder, True)
        Else
            GuardInfoListManager(locTestWorkOrder, False)
        End If

    End Sub
    ''' <summary>
    ''' Element 2's coordinates are offset by the Y disalignment, so its room is ThornMinY - DY.
    ''' With 80 and DY 20 that leaves 60 mm.
    ''' </summary>
    Public Sub BT2_CoCoUpMaxExamine(locTestWorkOrder As TestWorkOrder)

        Dim BTConCoverUp As Double = _locPosition.Geometry.Component2.ConcreteCoveringUp(Linear.mm)

        If _ThornMinY - _UJ_DY < BTConCoverUp Then
            GuardInfoListManager(locTestWorkOrder, True)
        Else
            GuardInfoListManager(locTestWorkOrder, False)
        End If
    End Sub
    ''' <summary>
    ''' Element 2's far face lies at its height plus DY in element 1's coordinates. Example: 250 +
    ''' 20 - 210 = 60 mm of room for the lower cover.
    ''' </summary>
    Public Sub BT2_CoCoDownMaxExamine(locTestWorkOrder As TestWorkOrder)

        Dim BTConCoverDown As Double = _locPosition.Geometry.Component2.ConcreteCoveringDown(Linear.mm)

        If _BT2_hight + _UJ_DY - _ThornMaxY < BTConCoverDown Then
            GuardInfoListManager(locTestWorkOrder, True)
        Else
            GuardInfoListManager(locTestWorkOrder, False)
        End If

    End Sub

    ''' <summary>
    ''' Flags a lower cover under 25 mm under either design code; the code only changes the message
    ''' text fixed in setComponentData.
    ''' </summary>
    Public Sub BT1_CoCoDownExamine(locTestWorkOrder As TestWorkOrder)
        Dim BTCoCoDown As Double = _locPosition.Geometry.Component1.ConcreteCoveringDown(Linear.mm)

        If minErrorExaminer(_minCoCovering, BTCoCoDown) Then

            If _locPosition.GeneralStatements.DesignCode = "DIN 1045-1" Then
                GuardInfoListManager(locTestWorkOrder, True)
            Else
                GuardInfoListManager(locTestWorkOrder, True)
            End If
        Else
            GuardInfoListManager(locTestWorkOrder, False)
        End If

    End Sub
    ''' <summary>
    ''' Same 25 mm rule, applied to element 2's lower cover.
    ''' </summary>
    Public Sub BT2_CoCoDownExamine(locTestWorkOrder As TestWorkOrder)
        Dim BTCoCoDown As Double = _locPosition.Geometry.Component2.ConcreteCoveringDown(Linear.mm)

        If minErrorExaminer(_minCoCovering, BTCoCoDown) Then

            If _locPosition.GeneralStatements.DesignCode = "DIN 1045-1" Then
                GuardInfoListManager(locTestWorkOrder, True)
            Else
                GuardInfoListManager(locTestWorkOrder, True)
            End If
        Else
            GuardInfoListManager(locTestWorkOrder, False)
        End If
    End Sub
    ''' <summary>
    ''' Same 25 mm rule, applied to element 1's upper cover.
    ''' </summary>
    Public Sub BT1_CoCoUpExamine(locTestWorkOrder As TestWorkOrder)
        Dim BTCoCoUp As Double = _locPosition.Geometry.Component1.ConcreteCoveringUp(Linear.mm)

        If minErrorExaminer(_minCoCovering, BTCoCoUp) Then

            If _locPosition.GeneralStatements.DesignCode = "DIN 1045-1" Then
                GuardInfoListManager(locTestWorkOrder, True)
            Else
                GuardInfoListManager(locTestWorkOrder, True)
            End If
        Else
            GuardInfoListManager(locTestWorkOrder, False)
        End If


    End Sub

    ''' <summary>
    ''' Same 25 mm rule, applied to element 2's upper cover.
    ''' </summary>
    Public Sub BT2_CoCoUpExamine(locTestWorkOrder As TestWorkOrder)
        Dim BTCoCoUp As Double = _locPosition.Geometry.Component2.ConcreteCoveringUp(Linear.mm)

        If minErrorExaminer(_minCoCovering, BTCoCoUp) Then

            If _locPosition.GeneralStatements.DesignCode = "DIN 1045-1" Then
                GuardInfoListManager(locTestWorkOrder, True)
            Else
                GuardInfoListManager(locTestWorkOrder, True)
            End If
        Else
            GuardInfoListManager(locTestWorkOrder, False)
        End If

    End Sub

    ''' <summary>
    ''' The lateral cover is read from ConcreteCovering and held to the same 25 mm rule.
    ''' </summary>
    Public Sub BT1_CoCoFrontExamine(locTestWorkOrder As TestWorkOrder)
        Dim BTCoCoFront As Double = _locPosition.Geometry.Component1.ConcreteCovering(Linear.mm)


        If minErrorExaminer(_minCoCovering, BTCoCoFront) Then

            If _locPosition.GeneralStatements.DesignCode = "DIN 1045-1" Then
                GuardInfoListManager(locTestWorkOrder, True)
            Else
                GuardInfoListManager(locTestWorkOrder, True)
            End If
        Else

            GuardInfoListManager(locTestWorkOrder, False)
        End If


    End Sub
    ''' <summary>
    ''' Same lateral 25 mm rule, applied to element 2.
    ''' </summary>
    Public Sub BT2_CoCoFrontExamine(locTestWorkOrder As TestWorkOrder)
        Dim BTCoCoFront As Double = _locPosition.Geometry.Component2.ConcreteCovering(Linear.mm)


        If minErrorExaminer(_minCoCovering, BTCoCoFront) Then

            If _locPosition.GeneralStatements.DesignCode = "DIN 1045-1" Then
                GuardInfoListManager(locTestWorkOrder, True)
            Else
                GuardInfoListManager(locTestWorkOrder, True)
            End If
        Else

            GuardInfoListManager(locTestWorkOrder, False)
        End If


    End Sub

    ''' <summary>
    ''' A line load passes only if it starts at or after _BT2_startX and ends at or before
    ''' _BT2_EndX. The first load outside the span flags the entry and stops the loop; an empty
    ''' list, or all loads inside, removes the entry. Example: with a span of 300 to 1000, a load
    ''' from 250 to 900 is flagged.
    ''' </summary>
    Public Sub LineLoadExamine(locTestWorkOrder As TestWorkOrder)

        Dim pCount As Integer = _LinLoadList.Count - 1
        For index As Integer = 0 To pCount
            If _BT2_startX > _LinLoadList(index).LoadStart(Linear.mm) Then
                GuardInfoListManager(locTestWorkOrder, True)
                Exit Sub
            ElseIf _BT2_EndX < _LinLoadList(index).LoadEnd(Linear.mm) Then
                GuardInfoListManager(locTestWorkOrder, True)
                Exit Sub
            End If
        Next
        GuardInfoListManager(locTestWorkOrder, False)

    End Sub

    ''' <summary>
    ''' A point load passes when its position lies within the span, ends included. Example: with a
    ''' span of 300 to 1000, a load at 1000 passes and a load at 1001 is flagged.
    ''' </summary>
    Public Sub PointLoadExamine(locTestWorkOrder As TestWorkOrder)

        Dim pCount As Integer = _PointLoadList.Count - 1
        For index As Integer = 0 To pCount
            If _BT2_startX > _PointLoadList(index).LoadPoint(Linear.mm) Then

                GuardInfoListManager(locTestWorkOrder, True)
                Exit Sub
            ElseIf _BT2_EndX < _PointLoadList(index).LoadPoint(Linear.mm) Then
                GuardInfoListManager(locTestWorkOrder, True)
                Exit Sub
            End If
        Next
        GuardInfoListManager(locTestWorkOrder, False)

    End Sub

    ''' <summary>
    ''' Flags element 1 when its length is under 180 mm.
    ''' </summary>
    Public Sub BT1_examineLength(locTestWorkOrder As TestWorkOrder)
        GuardInfoListManager(locTestWorkOrder, minErrorExaminer(_minlength, _BT1_length))
    End Sub
    ''' <summary>
    ''' Limits by kind: JoistSide (the beam) and Support (the column) are flagged above 4, WallFace
    ''' (the wall) below 2 and WallSide (the wall console) below 4; Free has no limit. A zero
    ''' height gives Infinity, or NaN if the length is also zero, and both count as above a max
    ''' limit.
    ''' </summary>
    Public Sub BT1_examineLengthToHight()
        Select Case _BT1_Kind
            Case UnitKind.Free
            Case UnitKind.JoistSide
                GuardInfoListManager(_BT1_lengthToHightBigTWO, maxErrorExaminer(4, _BT1_length / _BT1_hight))
            ' A Slab is never reclassified: no ratio is both at most 2 and above 4, so the kind
            ' stays and no entry is added.
            Case UnitKind.Slab
                If Not maxErrorExaminer(2, _BT1_length / _BT1_hight) Then
                    If maxErrorExaminer(4, _BT1_length / _BT1_hight) Then
                        _locPosition.Geometry.Component1.ConstrUnitKind = UnitKind.JoistSide
                    End If
                End If
            Case UnitKind.JoistSide
                GuardInfoListManager(_BT1_lengthToHightBigTWO, maxErrorExaminer(4, _BT1_length / _BT1_hight))
            Case UnitKind.Free
                GuardInfoListManager(_BT1_lengthToHightBigTWO, maxErrorExaminer(4, _BT1_length / _BT1_hight))
            Case UnitKind.Support
                GuardInfoListManager(_BT1_lengthToHightBigTWO, maxErrorExaminer(4, _BT1_length / _BT1_hight))
            Case UnitKind.WallFace
                GuardInfoListManager(_BT1_lengthToHightLowTWO, minErrorExaminer(2, _BT1_length / _BT1_hight))
            Case UnitKind.WallSide
                GuardInfoListManager(_BT1_lengthToHightLowTWO, minErrorExaminer(4, _BT1_length / _BT1_hight))
            Case Else

        End Select

    End Sub
    ''' <summary>
    ''' Uses the same ratio limits as element 1, except WallFace, which has no check here. A
    ''' WallFace element 2 therefore never adds or removes ID 1035.
    ''' </summary>
    Public Sub BT2_examineLengthToHight()

        Select Case _BT2_Kind
            Case UnitKind.Free
            Case UnitKind.JoistSide
                GuardInfoListManager(_BT2_lengthToHightBigTWO, maxErrorExaminer(4, _BT2_Length / _BT2_hight))
            ' As for element 1, no ratio is both at most 2 and above 4, so this branch never
            ' changes the kind.
            Case UnitKind.Slab
                If Not maxErrorExaminer(2, _BT2_Length / _BT2_hight) Then
                    If maxErrorExaminer(4, _BT2_Length / _BT2_hight) Then
                        _locPosition.Geometry.Component2.ConstrUnitKind = UnitKind.JoistSide
                    End If
                End If
            Case UnitKind.JoistSide
                GuardInfoListManager(_BT2_lengthToHightBigTWO, maxErrorExaminer(4, _BT2_Length / _BT2_hight))
            Case UnitKind.Free
                GuardInfoListManager(_BT2_lengthToHightBigTWO, maxErrorExaminer(4, _BT2_Length / _BT2_hight))
            Case UnitKind.Support
                GuardInfoListManager(_BT2_lengthToHightBigTWO, maxErrorExaminer(4, _BT2_Length / _BT2_hight))
            Case UnitKind.WallFace
            Case UnitKind.WallSide
                GuardInfoListManager(_BT2_lengthToHightLowTWO, minErrorExaminer(4, _BT2_Length / _BT2_hight))
            Case Else

        End Select

    End Sub
    ''' <summary>
    ''' Width-to-height limits: JoistSide and Support are flagged above 4 and WallSide below 4,
    ''' while WallFace, Free and Slab add nothing. A zero height gives Infinity, which flags an
    ''' upper limit, or NaN, which flags either limit.
    ''' </summary>
    Public Sub BT1_examineWidthToHight()

        Select Case _BT1_Kind
            Case UnitKind.Free
            Case UnitKind.JoistSide
                GuardInfoListManager(_BT1_WidthBigToHightTWO, maxErrorExaminer(4, _BT1_width / _BT1_hight))
            Case UnitKind.Slab
                If Not maxErrorExaminer(2, _BT1_width / _BT1_hight) Then
                    If maxErrorExaminer(4, _BT1_width / _BT1_hight) Then
                        _locPosition.Geometry.Component1.ConstrUnitKind = UnitKind.JoistSide
                    End If
                End If
            Case UnitKind.JoistSide
                GuardInfoListManager(_BT1_WidthBigToHightTWO, maxErrorExaminer(4, _BT1_width / _BT1_hight))
            Case UnitKind.Free
                GuardInfoListManager(_BT1_WidthBigToHightTWO, maxErrorExaminer(4, _BT1_width / _BT1_hight))
            Case UnitKind.Support
                GuardInfoListManager(_BT1_WidthBigToHightTWO, maxErrorExaminer(4, _BT1_width / _BT1_hight))
            Case UnitKind.WallFace
            Case UnitKind.WallSide
                GuardInfoListManager(_BT1_WidthLowToHightTWO, minErrorExaminer(4, _BT1_width / _BT1_hight))
            Case Else

        End Select

    End Sub
    ''' <summary>
    ''' Mirrors BT1_examineWidthToHight for element 2, using IDs 1036 and 1037.
    ''' </summary>
    Public Sub BT2_examineWidthToHight()
        Select Case _BT2_Kind
            Case UnitKind.Free
            Case UnitKind.JoistSide
                GuardInfoListManager(_BT2_WidthToHightBigTWO, maxErrorExaminer(4, _BT2_width / _BT2_hight))
            Case UnitKind.Slab
                If Not maxErrorExaminer(2, _BT2_width / _BT2_hight) Then
                    If maxErrorExaminer(4, _BT2_width / _BT2_hight) Then
                        _locPosition.Geometry.Component2.ConstrUnitKind = UnitKind.JoistSide
                    End If
                End If
            Case UnitKind.JoistSide
                GuardInfoListManager(_BT2_WidthToHightBigTWO, maxErrorExaminer(4, _BT2_width / _BT2_hight))
            Case UnitKind.Free
                GuardInfoListManager(_BT2_WidthToHightBigTWO, maxErrorExaminer(4, _BT2_width / _BT2_hight))
            Case UnitKind.Support
                GuardInfoListManager(_BT2_WidthToHightBigTWO, maxErrorExaminer(4, _BT2_width / _BT2_hight))
            Case UnitKind.WallFace
            Case UnitKind.WallSide
                GuardInfoListManager(_BT2_WidthToHightLowTWO, minErrorExaminer(4, _BT2_width / _BT2_hight))
            Case Else

        End Select

    End Sub
    ''' <summary>
    ''' Flags element 1 when its height is under 180 mm.
    ''' </summary>
    Public Sub BT1_examineHight(locTestWorkOrder As TestWorkOrder)

        GuardInfoListManager(locTestWorkOrder, minErrorExaminer(_minhight, _BT1_hight))
    End Sub

    ''' <summary>
    ''' Flags element 2 when its length is under 180 mm.
    ''' </summary>
    Public Sub BT2_examineLength(locTestWorkOrder As TestWorkOrder)

        GuardInfoListManager(locTestWorkOrder, minErrorExaminer(_minlength, _BT2_Length))

    End Sub

    ''' <summary>
    ''' Flags element 2 when its height is under 180 mm.
    ''' </summary>
    Public Sub BT2_examineHight(locTestWorkOrder As TestWorkOrder)


        GuardInfoListManager(locTestWorkOrder, minErrorExaminer(_minhight, _BT2_hight))
    End Sub

    ''' <summary>
    ''' Flags ID 1001 when the joint's stored length is under 180 mm. It shares that ID with
    ''' UJ_ExamineLateralAllocation, so whichever of the two runs last decides the entry.
    ''' </summary>
    Public Sub SetComponentLen(locTestWorkOrder As TestWorkOrder)
        With _locPosition.Geometry.UnitJoint

            Dim len As Double = .Length(Linear.mm)
            Dim JointDisalignmentX As Double = .JointDisalignmentX(Linear.mm)
            GuardInfoListManager(locTestWorkOrder, minErrorExaminer(180, len))
        End With

    End Sub

    ''' <summary>
    ''' Writes the overlap length and start into the model, only where they differ, then takes the
    ''' load span from those model values. Example: BT1 length 1000, BT2 length 800 and X
    ''' disalignment -100 give start 0, end min(700, 1000) = 700 and length 700. Without any overlap
    ''' the length turns negative and is flagged.
    ''' </summary>
    Public Sub UJ_ExamineLateralAllocation(locTestWorkOrder As TestWorkOrder)

        Dim unitJoint = _locPosition.Geometry.UnitJoint

        Dim unitJointLen As Double = _UnitJointMaxX - _UnitJointMinX
        If unitJoint.Length(Linear.mm) <> unitJointLen Then
            unitJoint.Length(Linear.mm) = unitJointLen
        End If
        If unitJoint.StartPointX(Linear.mm) <> _UnitJointMinX Then
            unitJoint.StartPointX(Linear.mm) = _UnitJointMinX
        End If

        _BT2_startX = unitJoint.StartPointX(Linear.mm)
        _BT2_EndX = _BT2_startX + unitJoint.Length(Linear.mm)

        GuardInfoListManager(locTestWorkOrder, minErrorExaminer(_minlength, unitJointLen))

    End Sub

    ''' <summary>
    ''' Writes the height of the joint band and its start back to the model. Example: a band from 20
    ''' to 270 gives height 250 and start 20. An overlap under 180 mm, or none at all, is flagged.
    ''' </summary>
    Public Sub UJ_ExamineElevatormoderateAllocation(locTestWorkOrder As TestWorkOrder)

        Dim unitJointhight As Double = _UJ_MaxY - _UJ_MinY
        Dim unitJoint = _locPosition.Geometry.UnitJoint
        If unitJoint.Hight(Linear.mm) <> unitJointhight Then
            unitJoint.Hight(Linear.mm) = unitJointhight
        End If

        If unitJoint.StartPointY(Linear.mm) <> _UJ_MinY Then
            unitJoint.StartPointY(Linear.mm) = _UJ_MinY
        End If

        GuardInfoListManager(locTestWorkOrder, minErrorExaminer(_minhight, unitJointhight))

    End Sub


    ''' <summary>
    ''' Linear search that returns the first entry with the ID, or Nothing when no entry has it.
    ''' </summary>
    Public Function GetGuardInfo(id As Integer) As IGuardInfo

        For index As Integer = 0 To _InfoList.Count - 1
            If _InfoList(index).ID = id Then : Return _InfoList(index) : End If
        Next index
        Return Nothing
    End Function
    ''' <summary>
    ''' Keeps at most one entry per ErrorID. It adds only when flagged and absent, removes only when
    ''' clear and present, and calls OnListChanged only on an actual change, so repeated checks with
    ''' the same result raise nothing.
    ''' </summary>
    Public Sub GuardInfoListManager(locTestWorkOrder As TestWorkOrder, ErrorStatus As Boolean)

        If ErrorStatus Then

            If GetGuardInfo(locTestWorkOrder.ErrorID) Is Nothing Then ' Only add the entry if its ID is not in the list yet
                ' IDs below 2000 use the constructor's default status, 2000 to 2999 become
                ' Warning, and anything higher becomes info. Example: 2011 becomes a Warning.
                If locTestWorkOrder.ErrorID < 2000 Then
                    _InfoList.Add(New BelnoniaGuardInfo(locTestWorkOrder.ErrorID, locTestWorkOrder.ErrorMessage))
                ElseIf locTestWorkOrder.ErrorID < 3000 Then
                    _InfoList.Add(New BelnoniaGuardInfo(locTestWorkOrder.ErrorID, locTestWorkOrder.ErrorMessage, BelnoniaGuardInfo.statustype.Warning))
                Else
                    _InfoList.Add(New BelnoniaGuardInfo(locTestWorkOrder.ErrorID, locTestWorkOrder.ErrorMessage, BelnoniaGuardInfo.statustype.info))
                End If
                OnListChanged()
            End If

        Else
            If GetGuardInfo(locTestWorkOrder.ErrorID) IsNot Nothing Then
                _InfoList.Remove(GetGuardInfo(locTestWorkOrder.ErrorID))
                OnListChanged()
            End If
        End If

    End Sub

    ''' <summary>
    ''' True means flagged, that is, the actual value is below the limit. NaN fails the &gt;= test
    ''' and is therefore flagged; positive Infinity is not.
    ''' </summary>
    Public Function minErrorExaminer(LimitValue As Double, ActualValue As Double) As Boolean

        Return If(ActualValue >= LimitValue, False, True)

    End Function

    ''' <summary>
    ''' True when the actual value exceeds the limit. NaN fails the &lt;= test and is flagged too,
    ''' as is positive Infinity.
    ''' </summary>
    Public Function maxErrorExaminer(LimitValue As Double, ActualValue As Double) As Boolean

        Return If(ActualValue <= LimitValue, False, True)

    End Function

#End Region


End Class
