' Provides shared setup and post-processing for strategies that place dowels along the unit joint
' between two components. init reads the position geometry and derives the dowel-size limits from
' the dowel name. It then checks the edge distance, the intermediate spacing, the component sizes
' and an optional user dowel count, adding each problem as a CalcException to the error list.
' Subclasses supply CalcList, and GetResult calls it and then computes the left and right
' influence widths of every dowel for both components. init must run before GetResult, because the
' cover, joint offset and free length used there are only set in init.
Imports System
Imports System.Collections.Generic
Imports SellaVia.TestWriter
Imports BELNONIA.Project
Imports SellaVia.Measurement
Imports BELNONIA.Interfaces
Imports BELNONIA.DetCalcValue

''' <summary>
''' Errors are collected rather than thrown, so callers read StrategyErrorList after init and after
''' GetResult.
''' </summary>
Public MustInherit Class StrategyBaseComp
    Implements IStrategy


    ''' <summary>
    ''' Dowel-type limits in mm, set by det_certainMinimum from the dowel name: minimum and maximum
    ''' height, minimum depth and minimum width.
    ''' </summary>
    Protected _Comp_minHight As Double
    Protected _Comp_maxHight As Double
    Protected _Comp_minDepth As Double
    Protected _Comp_minWidth As Double

    ''' <summary>
    ''' Larger concrete cover of the two components in mm, used as the margin at the outer ends when
    ''' influence widths are computed.
    ''' </summary>
    Protected _max_ConcrCov As Double

    Protected _Comp1 As Component
    Protected _Comp2 As Component

    ''' <summary>
    ''' _dist_edge is the user edge distance when that check applies, otherwise the minimum found
    ''' for the component kind or dowel size.
    ''' </summary>
    Protected _dist_edge As Double
    Protected _dist_edge_min As Double
    ''' <summary>
    ''' Chosen spacing, its largest value (_distFact times joint height) and its smallest value (1.5
    ''' times the minimum height). _dist_int_0pt is three times the height of component 1.
    ''' </summary>
    Protected _dist_int As Double
    Protected _dist_int_max As Double
    Protected _dist_int_min As Double
    Protected _dist_int_0pt As Double
    ''' <summary>
    ''' Count of whole spacing intervals that fit in _l_int, or the user dowel count minus one.
    ''' </summary>
    Protected _Numb_OfSections As Integer

    ''' <summary>
    ''' Free joint length between the two edge distances; it stays -1 until init reaches that step.
    ''' </summary>
    Protected _l_int As Double = -1

    ''' <summary>
    ''' Joint length, height, offsets and start point, copied in mm during init.
    ''' </summary>
    Protected _UJ_length As Double
    Protected _UJ_hight As Double
    Protected _UJ_DX As Double
    Protected _UJ_DY As Double
    Protected _UJ_StartX As Double
    Protected _UJ_StartY As Double
    Protected _UJ As UnitJoint

    Protected _ThornList As ThrustThornList


    Protected _th_name As String


    ''' <summary>
    ''' Starts true and is changed here only through the useable property.
    ''' </summary>
    Protected _useable As Boolean = True

    Protected _locPos As BELNONIAPosition

    Protected _th_data As Detcalcvalue.ThornData
    Protected _locResult As ICalculationList

    Protected _StratEx As CalcException
    Protected _Comp1ExList As List(Of String)
    Protected _Comp2ExList As List(Of String)

    ''' <summary>
    ''' Taken from _stratStatus.ErrorList in the constructor. Every error path adds to this list and
    ''' clears SetOk on the status.
    ''' </summary>
    Protected _stratExList As List(Of CalcException)
    Protected _stratStatus As New CalculationStatus(True)

    ''' <summary>
    ''' Distance factor, never below 5. Multiplied by the joint height it gives the largest dowel
    ''' spacing.
    ''' </summary>
    Protected _distFact As Integer

    '2_7
    Public Sub New()

        ' The reporting service resolved here receives the trace lines written by getComp_iw_New.
        _stratExList = _stratStatus.ErrorList
        m_Reporting = CType(ApplicationServices.GetInstance().GetService(GetType(SellaVia.TestWriter.Contracts.IReportingService)),
                            SellaVia.TestWriter.Contracts.IReportingService)

    End Sub
    ''' <summary>
    ''' Validates the position and fills the derived fields. On a failure it records a CalcException
    ''' and returns early, so later fields keep their earlier values.
    ''' </summary>
    Public Overridable Sub init(ByVal locPos As BELNONIAPosition, th_name As String)

        ' Clearing first stops errors from an earlier init call from carrying over into this run.
        _stratExList.Clear()
        Try

            ' A missing position, geometry, component or unit joint ends init with code 172200 and
            ' a false status.
            If locPos Is Nothing Then

                _stratExList.Add(New CalcException(172200, My.Resources.BelnoniaCalculationRessources.BELNONIAPositionObjectIsNothingInitStrategiCompBase))
                _stratStatus.SetOk = False
                Exit Sub
            Else

                _locPos = locPos

            End If

            If locPos.Geometry Is Nothing Then

                _stratExList.Add(New CalcException(172200, My.Resources.BelnoniaCalculationRessources.GeometryObjectIsNothingInitStrategiCompBase))
                _stratStatus.SetOk = False
                Exit Sub
            End If

            If locPos.Geometry.Component1 Is Nothing Then

                _stratExList.Add(New CalcException(172200, My.Resources.BelnoniaCalculationRessources.Component1ObjectIsNothingInitStrategiCompBase))
                _stratStatus.SetOk = False
                Exit Sub
            Else
                _Comp1 = locPos.Geometry.Component1
            End If

            If locPos.Geometry.Component2 Is Nothing Then

                _stratExList.Add(New CalcException(172200, My.Resources.BelnoniaCalculationRessources.Component2ObjectIsNothingInitStrategiCompBase))
                _stratStatus.SetOk = False
                Exit Sub
            Else
                _Comp2 = locPos.Geometry.Component2
            End If


            ' For example, covers of 25 and 30 mm give 30.
            _max_ConcrCov = Math.Max(_Comp1.ConcreteCovering(Linear.mm), _Comp2.ConcreteCovering(Linear.mm))

            If locPos.Geometry.UnitJoint Is Nothing Then

                _stratExList.Add(New CalcException(172200, My.Resources.BelnoniaCalculationRessources.UnitJointObjectIsNothingInitStrategiCompBase))
                _stratStatus.SetOk = False
                Exit Sub
            Else
                'check Distance factor, set to 5 if smaller
                If _locPos.Geometry.BounderyConditions.DistanceFactor < 5 Then
                    _distFact = 5
                Else
                    _distFact = _locPos.Geometry.BounderyConditions.DistanceFactor
                End If
                _UJ = locPos.Geometry.UnitJoint
                _UJ_length = _UJ.Length(Linear.mm)
                _UJ_DX = _UJ.JointDisalignmentX(Linear.mm)
                _UJ_DY = _UJ.JointDisalignmentY(Linear.mm)

                _UJ_StartX = _UJ.StartPointX(Linear.mm)
                _UJ_StartY = _UJ.StartPointY(Linear.mm)

            End If
            _stratExList.Clear()

            _UJ_hight = _locPos.Geometry.UnitJoint.Hight(Linear.mm)
            _th_name = th_name

            ' The dowel data is built from the joint height and the name, and its Th_d_dorn value
            ' picks the edge minimum below.
            _th_data = New ThornData(True, _UJ_hight, th_name)

            ' Without a dowel name, init ends here with no error, so the limits, distances and
            ' section count are left unset.
            If Not _th_name Is Nothing Then
                det_certainMinimum()
            Else
                Exit Sub
            End If

            'Hier hole ich mir die Mindestkantenabstaende nach der EN 1992-1-1
            Select Case (locPos.Geometry.Component1.ConstrUnitKind)

                Case UnitKind.Slab, _
                     UnitKind.WallFace

                    ' For example, BELNONIA 124 has a minimum height of 200, so the edge minimum is
                    ' 150.
                    _dist_edge_min = 0.75 * _Comp_minHight

                Case Else

                    ' For component kinds other than Slab and WallFace, Th_d_dorn selects a fixed
                    ' minimum in mm. Unlisted values take the smallest one, 90.
                    Select Case (_th_data.Th_d_dorn)
                        Case 122
                            _dist_edge_min = 90
                        Case 124
                            _dist_edge_min = 100
                        Case 128
                            _dist_edge_min = 125
                        Case 134
                            _dist_edge_min = 150
                        Case 140
                            _dist_edge_min = 175
                        Case Else
                            _dist_edge_min = 90
                    End Select

            End Select


            ' A user edge distance is checked only when it is enabled and the mode is not
            ' manual. Otherwise the minimum is used as is.
            If locPos.Geometry.BounderyConditions.EdgeDistanceChecked And _
               locPos.GeneralStatements.CalculatinMode <> GeneralStatements.CalculationModeType.manual Then

                _dist_edge = locPos.Geometry.BounderyConditions.EdgeDistance(Linear.mm)

                ' Values are divided by 10 for the message, so 80 against 90 is shown as 8 and 9.
                If _dist_edge < _dist_edge_min Then

                    OnError(116100, String.Format(My.Resources.BelnoniaCalculationRessources.TheEdgeDistance00IsTooSmallMustBe10,
                                                                      (_dist_edge / 10),
                                                                       (_dist_edge_min / 10)), "init")
                    Exit Sub


                ElseIf _dist_edge > Math.Min(_UJ_length / 2, 0.5 * _distFact * _UJ_hight + _dist_edge_min) Then

                    Dim temp As Double
                    temp = Math.Min(_UJ_length / 2, 0.5 * _distFact * _UJ_hight + _dist_edge_min)

                    OnError(116100, String.Format(My.Resources.BelnoniaCalculationRessources.TheEdgeDistance00IsTooBigCanOnlyBe10,
                                                                      (_dist_edge / 10),
                                                                       (temp / 10)), "init")
                    Exit Sub

                End If

            Else
                _dist_edge = _dist_edge_min
            End If

            ' Any error recorded so far ends init before the spacing values are derived.
            If _stratExList.Count > 0 Then
                Exit Sub
            End If

            ' For example, a minimum height of 200 gives a smallest spacing of 300 mm.
            _dist_int_min = 1.5 * _Comp_minHight

            _dist_int_0pt = 3 * _Comp1.Hight(Linear.mm)

            ' For example, 3000 - 2 * 90 = 2820. A result of zero or less is reported, but init
            ' goes on to the component checks.
            _l_int = _UJ_length - 2 * _dist_edge
            If _l_int <= 0 Then
                OnError(116100, String.Format(My.Resources.BelnoniaCalculationRessources.UnitJointLengthMustBe0IncreaseTheConstructionUnitLengthOrReduceTheDisalignment, 2 * _dist_edge), "init")

            End If

            ' checkComponents records its own errors. A false result ends init without setting a
            ' section count.
            If Not checkComponents(_Comp1, _Comp2) Then
                Exit Sub
            Else
                ' Only WallFace, Slab or Support for component 1 paired with Slab or WallFace for
                ' component 2 get sections. Support is accepted only as component 1.
                If checkConstrUnitKind(_Comp1, _Comp2) Then

                    ' For example, factor 5 and joint height 250 give 1250 mm.
                    _dist_int_max = _distFact * _UJ_hight

                    If locPos.Geometry.BounderyConditions.InterDistChecked Then

                        ' Both bounds are tested before stopping, so one run can report both a
                        ' too-small and a too-large value.
                        If locPos.Geometry.BounderyConditions.IntermediateDistance(Linear.mm) < _dist_int_min Then
                            OnError(116100, String.Format(My.Resources.BelnoniaCalculationRessources.TheIntermediateDistanceSpecifiedByYouIsTooSmallMustBe00,
                                                          (_dist_int_min / 10)), "init")

                        End If

                        If locPos.Geometry.BounderyConditions.IntermediateDistance(Linear.mm) > _dist_int_max Then
                            OnError(116100, String.Format(My.Resources.BelnoniaCalculationRessources.TheIntermediateDistanceSpecifiedByYouIsTooBigCanOnlyBe00,
                                                                         (_dist_int_max / 10)), "init")

                        End If

                        If _stratExList.Count > 0 Then
                            Exit Sub
                        End If

                        _dist_int = locPos.Geometry.BounderyConditions.IntermediateDistance(Linear.mm)

                    Else
                        _dist_int = _dist_int_max
                    End If

                    ' Integer division drops the remainder, so 2820 \ 1000 gives 2 sections.
                    _Numb_OfSections = _l_int \ _dist_int
                Else
                    ' Other kind pairs get no sections. _dist_int_max keeps its earlier value
                    ' here, which is 0 on a new object, and NumberOfThornsisChecked reads 0 as the
                    ' single-dowel case.
                    _Numb_OfSections = 0
                End If

            End If


            ' A user dowel count is checked only in automatic mode. It runs last because it
            ' replaces _Numb_OfSections and relies on _l_int and both spacing limits.
            If _locPos.GeneralStatements.CalculatinMode = GeneralStatements.CalculationModeType.automatic Then
                If _locPos.Geometry.BounderyConditions.NumberOfThornsChecked Then

                    NumberOfThornsisChecked()

                End If
            End If


        Catch ex As Exception

            ' Any exception becomes code 115000 in the error list instead of leaving init.
            OnUnexpectedError(ex, "init")
        End Try


    End Sub

    ''' <summary>
    ''' True only for an allowed pair of unit kinds. The check is not symmetric, since Support
    ''' passes for comp1 only.
    ''' </summary>
    Protected Function checkConstrUnitKind(comp1 As Component, comp2 As Component) As Boolean

        Dim result1, result2 As Boolean

        Select Case (comp1.ConstrUnitKind)

            Case UnitKind.WallFace, UnitKind.Slab, _
                 UnitKind.Support

                result1 = True

            Case Else
                result1 = False
        End Select

        Select Case (comp2.ConstrUnitKind)

            Case UnitKind.Slab, _
                 UnitKind.WallFace

                result2 = True

            Case Else
                result2 = False
        End Select

        ' Both kinds must be allowed; the first check alone is not enough.
        If result1 And result2 Then
            Return True
        Else
            Return False

        End If


    End Function


    '2_7_2
    Private Sub det_certainMinimum()

        ' The "HSD " prefix is removed first, so "HSD BELNONIA 124" and "BELNONIA 124" get the same
        ' limits. Unknown names fall back to the BELNONIA 122 limits.
        Select Case (_th_name.Replace("HSD ", ""))

            ' All values are in mm, and every group sets the four limits together.
            Case "BELNONIA 122", "BELNONIA 122 V"
                _Comp_minHight = 180
                _Comp_maxHight = 250
                _Comp_minDepth = 200
                _Comp_minWidth = 180

            Case "BELNONIA 124", "BELNONIA 124 V", "BELNONIA 126", "BELNONIA 126 V"
                _Comp_minHight = 200
                _Comp_maxHight = 280
                _Comp_minDepth = 220
                _Comp_minWidth = 200

            Case "BELNONIA 128", "BELNONIA 128 V", "BELNONIA 130", "BELNONIA 130 V", "BELNONIA 132", "BELNONIA 132 V"
                _Comp_minHight = 240
                _Comp_maxHight = 340
                _Comp_minDepth = 250
                _Comp_minWidth = 250

            Case "BELNONIA 134", "BELNONIA 134 V", "BELNONIA 136", "BELNONIA 136 V", "BELNONIA 138", "BELNONIA 138 V"
                _Comp_minHight = 300
                _Comp_maxHight = 360
                _Comp_minDepth = 280
                _Comp_minWidth = 300

            Case "BELNONIA 140", "BELNONIA 140 V"
                _Comp_minHight = 350
                _Comp_maxHight = 450
                _Comp_minDepth = 300
                _Comp_minWidth = 350

            Case Else
                _Comp_minHight = 180
                _Comp_maxHight = 250
                _Comp_minDepth = 200
                _Comp_minWidth = 180

        End Select


    End Sub

    ''' <summary>
    ''' Checks joint and component sizes against the dowel limits. A joint that is too short or too
    ''' low stops at once with code 111510. Length and width shortfalls are collected per component
    ''' and joined into one error, 111100 for component 1 or 111200 for component 2. Component 2 is
    ''' only reported when component 1 passed.
    ''' </summary>
    Private Function checkComponents(Comp1 As Component, Comp2 As Component) As Boolean

        Dim Height1 As Double = Comp1.Hight(Linear.mm)
        Dim Length1 As Double = Comp1.len(Linear.mm)
        Dim Width1 As Double = Comp1.Width(Linear.mm)

        Dim Height2 As Double = Comp2.Hight(Linear.mm)
        Dim Length2 As Double = Comp2.len(Linear.mm)
        Dim Width2 As Double = Comp2.Width(Linear.mm)

        ' The lists are recreated on each call, so messages from an earlier run are not repeated.
        _Comp1ExList = New List(Of String)
        _Comp2ExList = New List(Of String)


        If _UJ_length < _Comp_minWidth Then

            OnError(111510, String.Format(My.Resources.BelnoniaCalculationRessources.UnitJointLengthMustBe0IncreaseTheConstructionUnitLengthOrReduceTheDisalignment,
                                          _Comp_minWidth), "Checkkomponents")
            Return False

        End If

        If _UJ_hight < _Comp_minHight Then
            OnError(111510, String.Format(My.Resources.BelnoniaCalculationRessources.UnitJointHightMustBe0IncreaseTheConstructionUnitHeightOrReduceTheDisalignment,
                                         _Comp_minHight / 10), "Checkkomponents")
            Return False

        End If


        ' Component length is compared with the minimum width, and component width with the
        ' minimum depth.
        If Length1 < _Comp_minWidth Then
            _Comp1ExList.Add(String.Format(My.Resources.BelnoniaCalculationRessources.LengthMustBe0,
                                      _Comp_minWidth / 10))
        End If
        If Length2 < _Comp_minWidth Then
            _Comp2ExList.Add(String.Format(My.Resources.BelnoniaCalculationRessources.LengthMustBe0,
                                       _Comp_minWidth / 10))
        End If

        If Width1 < _Comp_minDepth Then
            _Comp1ExList.Add(String.Format(My.Resources.BelnoniaCalculationRessources.DepthMustBe0IncreaseTheBearingUnitDepht,
                                       _Comp_minDepth / 10))
        End If

        If Width2 < _Comp_minDepth Then
            _Comp2ExList.Add(String.Format(My.Resources.BelnoniaCalculationRessources.DepthMustBe0IncreaseTheBearingUnitDepht,
                                      _Comp_minDepth / 10))
        End If


        ' Messages are appended straight after the heading string, with nothing in between.
        If _Comp1ExList.Count > 0 Then

            Dim str1 As String = My.Resources.BelnoniaCalculationRessources.Component1TooSmall
            For j As Integer = 0 To _Comp1ExList.Count - 1

                str1 &= _Comp1ExList(j)

            Next

            _StratEx = New CalcException(111100, str1)

            _stratExList.Add(_StratEx)


            Return False


        End If

        If _Comp2ExList.Count > 0 Then

            Dim str2 As String = My.Resources.BelnoniaCalculationRessources.Component2TooSmall

            For j As Integer = 0 To _Comp2ExList.Count - 1

                str2 &= _Comp2ExList(j)
            Next

            _StratEx = New CalcException(111200, str2)

            _stratExList.Add(_StratEx)

            Return False


        End If

        Return True

    End Function


    Protected Sub getComp_iw(ByVal locCalcList As ICalculationList, ByVal i As Integer)

        ' Routes to getComp_iw_New; getComp_iw_OLD is not called from here.
        getComp_iw_New(locCalcList, i)

    End Sub

    ''' <summary>
    ''' Sets the left and right influence widths of dowel i for both components. Between neighbours,
    ''' the boundary is the midpoint of their x positions. The first dowel is bounded by the cover,
    ''' and by the joint offset for component 2. The last dowel is bounded by each component's
    ''' length minus the cover. With a single dowel, both end cases apply.
    ''' </summary>
    Protected Sub getComp_iw_New(ByVal locCalcList As ICalculationList, ByVal i As Integer)

        Try

            Dim dist_l_1 As Double
            Dim dist_l_2 As Double

            Dim dist_r_2 As Double
            Dim dist_r_1 As Double

            Dim th_x As Double

            th_x = locCalcList.CalcList(i).th_pl_X_dir

            If i = 0 Then

                ' For the first dowel with DX >= 0, dist_r_2 = DX + cover. For example, DX 100 and
                ' cover 30 give 130, so with th_x 500 the component 2 left width is 370.
                dist_l_1 = _max_ConcrCov
                ' With a negative offset, dist_r_2 = -(DX + cover). DX -50 and cover 30 give 20,
                ' and the branch below adds it: 500 + 20 = 520.
                If _UJ_DX < 0 Then
                    'dist_r_2ar bei negativer Verschiebung des oberen eckigen Bauteils
                    dist_r_2 = -(_UJ_DX + _max_ConcrCov)
                Else
                    dist_r_2 = _UJ_DX + _max_ConcrCov
                End If

            Else

                ' Interior left boundary is the midpoint to the previous dowel. Positions 200 and
                ' 600 give 400, so both components get a left width of 200.
                dist_l_1 = (locCalcList.CalcList(i - 1).th_pl_X_dir)

                dist_r_2 = th_x - (th_x - dist_l_1) / 2
                dist_l_1 = th_x - (th_x - dist_l_1) / 2

            End If

            ' Last dowel: component 1 ends at its length minus the cover, and component 2 is
            ' shifted by DX. Lengths 3000, cover 30 and DX 100 give bounds 2970 and 3070.
            If i = locCalcList.CalcList.Count - 1 Then

                dist_r_1 = _Comp1.len(Linear.mm) - _max_ConcrCov
                dist_l_2 = _UJ_DX + _Comp2.len(Linear.mm) - _max_ConcrCov

            Else
                ' Interior right boundary is the midpoint to the next dowel. Positions 600 and
                ' 1000 give 800, a right width of 200 for both components.
                dist_r_1 = (locCalcList.CalcList(i + 1).th_pl_X_dir)
                dist_l_2 = th_x + (dist_r_1 - th_x) / 2

                dist_r_1 = th_x + (dist_r_1 - th_x) / 2

            End If

            ' CompValues2 is used without its own null check, so it must be set whenever
            ' CompValues1 is.
            If Not locCalcList.CalcList(i).CompValues1 Is Nothing Then

                'TEST_WRITER#1_0 BT1.iw_r
                locCalcList.CalcList(i).CompValues1.iw_r = dist_r_1 - th_x
                ' Each value that is set is also written to the reporting service as "name =
                ' value".
                Reporting.WriteLine(String.Format("{0} = {1}", "BT1.iw_r", dist_r_1 - th_x))
                'TEST_WRITER#1_0 BT1.iw_l
                locCalcList.CalcList(i).CompValues1.iw_l = th_x - dist_l_1
                Reporting.WriteLine(String.Format("{0} = {1}", "BT1.iw_l", th_x - dist_l_1))

                'TEST_WRITER#1_0 BT2.iw_r
                locCalcList.CalcList(i).CompValues2.iw_r = dist_l_2 - th_x
                Reporting.WriteLine(String.Format("{0} = {1}", "BT2.iw_r", dist_l_2 - th_x))
                'TEST_WRITER#1_0 BT2.iw_l
                If _UJ_DX < 0 And i < 1 Then
                    locCalcList.CalcList(i).CompValues2.iw_l = th_x + dist_r_2
                    Reporting.WriteLine(String.Format("{0} = {1}", "BT2.iw_l", th_x + dist_r_2))

                Else
                    'at least for i = 0 dist_l_2 = 0 formula below gives negative value
                    locCalcList.CalcList(i).CompValues2.iw_l = th_x - dist_r_2
                    Reporting.WriteLine(String.Format("{0} = {1}", "BT2.iw_l", th_x - dist_r_2))

                End If


            End If

        Catch ex As Exception

            ' A failure for one dowel adds code 11400 but does not stop GetResult from handling
            ' the next dowel.
            _StratEx = New CalcException(11400, My.Resources.BelnoniaCalculationRessources.ErrorWhileDeterminingInfluenceWidthStrategieBaseComp, ex)
            _stratExList.Add(_StratEx)

        End Try

    End Sub

    ''' <summary>
    ''' Alternative calculation where both components share the same bounds. The first dowel starts
    ''' at joint start plus cover, the last ends at joint start plus length minus cover, and
    ''' interior bounds are midpoints.
    ''' </summary>
    Protected Sub getComp_iw_OLD(ByVal locCalcList As ICalculationList, ByVal i As Integer)

        Try

            Dim dist_l As Double
            Dim dist_r As Double
            Dim th_x As Double

            th_x = locCalcList.CalcList(i).th_pl_X_dir

            If i = 0 Then

                dist_l = _UJ_StartX + _max_ConcrCov

            Else

                dist_l = (locCalcList.CalcList(i - 1).th_pl_X_dir)

                dist_l = th_x - (th_x - dist_l) / 2

            End If

            If i = locCalcList.CalcList.Count - 1 Then

                dist_r = _UJ_StartX + _UJ_length - _max_ConcrCov

            Else
                dist_r = (locCalcList.CalcList(i + 1).th_pl_X_dir)
                dist_r = th_x + (dist_r - th_x) / 2

            End If

            If Not locCalcList.CalcList(i).CompValues1 Is Nothing Then

                locCalcList.CalcList(i).CompValues1.iw_r = dist_r - th_x

                locCalcList.CalcList(i).CompValues1.iw_l = th_x - dist_l


                locCalcList.CalcList(i).CompValues2.iw_r = dist_r - th_x

                locCalcList.CalcList(i).CompValues2.iw_l = th_x - dist_l


            End If

        Catch ex As Exception

            _StratEx = New CalcException(11400, My.Resources.BelnoniaCalculationRessources.ErrorWhileDeterminingInfluenceWidthStrategieBaseComp, ex)
            _stratExList.Add(_StratEx)

        End Try

    End Sub
    ''' <summary>
    ''' Each strategy places its dowels here. It may return Nothing, and it can read _locResult,
    ''' which GetResult sets first.
    ''' </summary>
    Protected MustOverride Function CalcList() As ICalculationList


    '2_7_1 
    Public Overridable Function GetResult(currentResult As ICalculationList) As ICalculationList Implements IStrategy.GetResult

        Try

            ' Stored before CalcList runs, so the subclass can see the incoming result.
            _locResult = currentResult
            Dim locCalcList As ICalculationList = New CalculationList()

            ' The empty list created above is replaced right away by the subclass result.
            locCalcList = CalcList()

            If Not locCalcList Is Nothing Then


                ' Influence widths are filled in list order, since each entry reads its
                ' neighbours' x positions.
                For cnt As Integer = 0 To locCalcList.CalcList.Count - 1

                    getComp_iw(locCalcList, cnt)

                Next

            End If

            Return locCalcList

        Catch ex As Exception
            ' An exception is logged as code 115000, and Nothing is returned.
            OnUnexpectedError(ex, "GetResult")

            Return Nothing

        End Try

    End Function


    ''' <summary>
    ''' Checks the user dowel count against bounds derived from the free length. For example, _l_int
    ''' 2820, minimum spacing 300 and maximum 1000 give Fix(9.4) = 9 as the maximum and Fix(2.82) +
    ''' 1 = 3 as the minimum. Kinds that get no sections allow exactly one.
    ''' </summary>
    Protected Function NumberOfThornsisChecked() As Boolean

        Dim NumberOfThorns As Integer = _locPos.Geometry.BounderyConditions.NumberOfThorns
        ' Kinds that get no sections (no largest spacing, 0) take a single dowel.
        Dim NumberOfThornsMax As Integer = If(_dist_int_max > 0, CInt(Fix(_l_int / _dist_int_min)), 1)
        Dim NumberOfThornsMin As Integer = If(_dist_int_max > 0, CInt(Fix(_l_int / _dist_int_max)) + 1, 1)

        ' Two or more dowels must lie within the bounds. An accepted count sets sections to count
        ' minus one, so 5 dowels give 4.
        If NumberOfThorns > 1 Then

            If Not (NumberOfThornsMin <= NumberOfThorns And NumberOfThornsMax >= NumberOfThorns) Then

                OnError(116200, String.Format(My.Resources.BelnoniaCalculationRessources.TheNumberOfThornSpecifiedByYouCanBeBetween1And2,
                                              _th_name, NumberOfThornsMin, NumberOfThornsMax), "NumberOfThornIsChecked")

                Return False
            Else

                _Numb_OfSections = NumberOfThorns - 1
                Return True
            End If

        ElseIf NumberOfThorns > 0 Then

            ' A single dowel gets half the free length as spacing; for example, 2820 gives 1410.
            _dist_int = _l_int / 2

            ' The minimum is 1 only when _l_int is below the largest spacing, or for kinds with no
            ' sections.
            If NumberOfThornsMin <= NumberOfThorns Then

                ' One dowel cannot keep a user edge distance, so that combination is rejected.
                If _locPos.Geometry.BounderyConditions.EdgeDistanceChecked Then

                    OnError(116200, My.Resources.BelnoniaCalculationRessources.Only1DowelEdgeSpacingCanNotAbide, "NumberOfThornIsChecked")

                    Return False

                Else
                    Return True

                End If

            Else

                OnError(116200, String.Format(My.Resources.BelnoniaCalculationRessources.TheNumberOfThornSpecifiedByYouCanBeBetween1And2,
                                               _th_name, NumberOfThornsMin, NumberOfThornsMax), "NumberOfDowelsIsChecked")
                Return False

            End If

        Else

            ' A count of zero or less is rejected.
            OnError(116200, My.Resources.BelnoniaCalculationRessources.ItMustBePresentAtLeast1Thorn, "NumberOfThornIsChecked")
            Return False

        End If

    End Function

    Protected ReadOnly Property Reporting As SellaVia.TestWriter.Contracts.IReportingService
        Get
            Return m_Reporting
        End Get
    End Property

    Private m_Reporting As SellaVia.TestWriter.Contracts.IReportingService

    '1_3_0
    Public Property useable() As Boolean Implements IStrategy.useable
        Get
            Return _useable
        End Get
        Set(value As Boolean)

            _useable = value

        End Set
    End Property

    '1_3_0
    Public ReadOnly Property Name() As String Implements IStrategy.Name
        Get

            ' Returns the runtime type name, so each subclass reports its own class name.
            Return Me.GetType().Name

        End Get
    End Property


    Public ReadOnly Property StrategyErrorList() As List(Of CalcException) Implements IStrategy.StrategyErrorList
        Get
            ' Returns the list itself, so callers see errors added later.
            Return _stratExList
        End Get
    End Property

    ''' <summary>
    ''' Wraps the message with the type and method name, adds it and marks the status not OK. It
    ''' does not stop the caller, so each call site exits on its own.
    ''' </summary>
    Protected Sub OnError(ByVal errorcode As Integer, ByVal Errorstring As String, ByVal ErrorOccuredIn As String)

        Dim formated As String
        formated = String.Format(My.Resources.BelnoniaCalculationRessources.ErrorIn012, Errorstring, Me.GetType(), ErrorOccuredIn)

        _StratEx = New CalcException(errorcode, formated)

        _stratExList.Add(_StratEx)
        _stratStatus.SetOk = False


    End Sub


    ''' <summary>
    ''' Works like OnError, but with the fixed code 115000 and the caught exception passed to the
    ''' CalcException.
    ''' </summary>
    Protected Sub OnUnexpectedError(ex As Exception, ErrorOccuredIn As String)

        Dim formated As String

        formated = String.Format(My.Resources.BelnoniaCalculationRessources.UnexpectedErrorIn012, ex.Message, Me.GetType(), ErrorOccuredIn)

        _StratEx = New CalcException(115000, formated, ex)

        _stratExList.Add(_StratEx)

        _stratStatus.SetOk = False


    End Sub


End Class
