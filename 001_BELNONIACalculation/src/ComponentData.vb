' Builds the per-joint input for the detailed reinforcement calculation from two components and
' the unit joint between them, then fills the bar lists, stirrup lists and influence depth of
' every entry in a shared calculation list. All the work happens in the constructor: it validates
' the inputs, reads joint and component sizes in millimetres, derives each component's reference
' height from the joint height and Y disalignment, then picks a route by design code and main
' options. The private list methods run in a fixed order: user lists first, then automatic lists,
' then a pass that puts one stirrup diameter in every entry. Failures never throw out of the
' class; they are collected in one error list shared with the calculation status.
Imports BELNONIA.Interfaces
Imports BELNONIA.DetCalcValue
Imports BELNONIA.Project
Imports SellaVia

''' <summary>
''' Everything is computed in the constructor, so callers must read status before trusting the
''' properties. If construction stops early, the fields set after that point keep their defaults: 0
''' for the joint sizes and Nothing for the component values.
''' </summary>
Public Class ComponentData
    Implements BELNONIA.Interfaces.IComponentData

#Region "Non Implemented Component Data properties (non BELNONIA.Interfaces)"
    'Non implemented, but necessaries properties for the calculation
    Private _Pos As BELNONIAPosition                                            'Position actual data
    ''' <summary>
    ''' Calculation list handed to the constructor. Every list method writes its results into the
    ''' CompValues1 and CompValues2 of each of its CalcList entries.
    ''' </summary>
    Private _locResult As BELNONIA.Interfaces.ICalculationList
    ''' <summary>
    ''' Joint sizes and disalignments are all read in millimetres. The joint width is also passed to
    ''' the reinforcement data factory for each component.
    ''' </summary>
    Private _UJ_width As Double                                             'width of the unit joint in millimeters
    Private _UJ_length As Double                                            'length of the unit joint in millimeters
    Private _UJ_hight As Double                                             'height of the unit joint in millimeters
    ''' <summary>
    ''' Disalignment in X is only stored and exposed through UJ_dx. Disalignment in Y decides how
    ''' each component's reference height is derived.
    ''' </summary>
    Private _UJ_DX As Double                                                'unit joint disalignment in X direction
    Private _UJ_DY As Double                                                'unit joint disalignment in Y direction
    ''' <summary>
    ''' One reinforcement data object per component, re-initialised for each calculation entry in
    ''' turn. It is cast to the DIN or PL data type according to the design code.
    ''' </summary>
    Private _ReinfData1 As IReinforcementData                               'member variable to get back the results of the main class reinforcementDataFactory
    Private _ReinfData2 As IReinforcementData                               'member variable to get back the results of the main class reinforcementDataFactory
    ''' <summary>
    ''' Per-component geometry, concrete class, unit kind and the derived reference height. These
    ''' are passed to every automatic init call for that component.
    ''' </summary>
    Private _CompValues1 As IComponentValues                                'component1 values needed for detailed calculation
    Private _CompValues2 As IComponentValues                                'component2 values needed for detailed calculation
    ''' <summary>
    ''' References to the input components, kept so the list methods can read
    ''' Armouring.UserReinforcementchecked and pass the component to the user factories.
    ''' </summary>
    Private _Comp1 As Component
    Private _Comp2 As Component
    ''' <summary>
    ''' Largest first-stirrup diameter found across all entries, or the joint's general diameter
    ''' when one is set. It is the target diameter for the re-initialisation passes.
    ''' </summary>
    Private _biggestSteal1 As Double                                        'needed for detailed calculation of component1
    Private _biggestSteal2 As Double                                        'needed for detailed calculation of component2
    ''' <summary>
    ''' Holds the factory created by whichever list method ran last. It is only assigned here.
    ''' </summary>
    Private _loc_reinfFact1 As IReinforcementListFactory1
    Private _loc_reinfFact2 As IReinforcementListFactory1
    Private _ErrString As String
#End Region

#Region "BELNONIA.Interfaces Component Data properties"
    'BELNONIA.Interfaces.IComponentData Member
    Private _CompDataException As CalcException
    ''' <summary>
    ''' Set in the constructor to the status object's own ErrorList, so adding to it fills the list
    ''' that callers see through status.
    ''' </summary>
    Private _CompDataErrorList As List(Of CalcException)
    ''' <summary>
    ''' The status starts as OK. Any OnError call flips it to not OK for good, because nothing here
    ''' sets it back.
    ''' </summary>
    Private _CompDataStatus As CalculationStatus = New CalculationStatus(True)  'initialize the CalculationStatus with true as argument
    ''' <summary>
    ''' Supplies the active factory for the database-only route.
    ''' </summary>
    Private _ReinfFactorySwitch As ReinfFactorySwitch = New ReinfFactorySwitch
#End Region

#Region "Non Interface Component Data method calls and class initializations"
    ''' <summary>
    ''' Creates the reinforcement data object for each component from the component and the joint
    ''' width.
    ''' </summary>
    Private _ReinfDataFactory As ReinforcementDataFactory = New ReinforcementDataFactory

#End Region
    ''' <summary>
    ''' Main options read from the application services. AutoReinforcementFactory selects the
    ''' automatic route.
    ''' </summary>
    Private _sMainoptions As MainOptions
#Region "Constructor/sub New"

    'The Constructor needs two Components and one UnitJoint in order to get the Component Values for the Calculation
    'It also needs the main calculation list to fill and complete its property values
    Public Sub New(ByVal Comp1 As Component, ByVal Comp2 As Component, ByVal UnitJoint As UnitJoint, ByVal result As ICalculationList)
        ' Any exception from here on is caught at the bottom and turned into an error entry, so
        ' the constructor itself does not throw past this block.
        Try
            ' The view controller's model gives access to GeneralStatements.DesignCode, which
            ' every branch below switches on.
            _Pos = CType(ApplicationServices.GetInstance.GetService(GetType(Common.IViewController)), Common.IViewController).Model

            _sMainoptions = CType(BELNONIA.Project.ApplicationServices.GetInstance.GetService(GetType(IMainOptions)), MainOptions)

            ' Must run before any OnError call, because OnError adds to this list.
            _CompDataErrorList = _CompDataStatus.ErrorList
            ' Each guard reports one error and returns. Only the first missing input is ever
            ' reported, and none of the later fields are filled.
            If Comp1 Is Nothing Then
                OnError(My.Resources.BelnoniaCalculationRessources.BearingComponentIsNothingComponentDataNew)
                Return
            End If

            If Comp2 Is Nothing Then
                OnError(My.Resources.BelnoniaCalculationRessources.CarryingComponentIsNothingComponentDataNew)
                Return
            End If
            _Comp1 = Comp1
            _Comp2 = Comp2

            ' Concrete class names are read before the Armouring checks, so a component whose
            ' ConcreteClass is Nothing ends up in the generic catch instead of a specific message.
            Dim ConcClass As String = Comp1.ConcreteClass.Name
            Dim ConcClass2 As String = Comp2.ConcreteClass.Name
            If Comp1.Armouring Is Nothing Then
                OnError(My.Resources.BelnoniaCalculationRessources.ArmouringDataComp1IsNothingComponentDataNew)
                Return
            End If
            If Comp2.Armouring Is Nothing Then
                OnError(My.Resources.BelnoniaCalculationRessources.ArmouringDataComp2IsNothingComponentDataNew)
                Return
            End If


            If result Is Nothing Then
                OnError(My.Resources.BelnoniaCalculationRessources.CalculationListIsNothing)
                Return
            End If
            ' Stored before the joint check so the calculation list is already referenced even if
            ' the joint is missing.
            _locResult = result

            If UnitJoint Is Nothing Then
                OnError(My.Resources.BelnoniaCalculationRessources.UnitJointIsNothing)
                Return
            End If

            ' The joint values must be read before the factory calls below, which take _UJ_width.
            _UJ_width = UnitJoint.Width(Measurement.Linear.mm)
            _UJ_length = UnitJoint.Length(Measurement.Linear.mm)
            _UJ_hight = UnitJoint.Hight(Measurement.Linear.mm)
            _UJ_DX = UnitJoint.JointDisalignmentX(Measurement.Linear.mm)
            _UJ_DY = UnitJoint.JointDisalignmentY(Measurement.Linear.mm)

            'Component 1: Create new ReinforcementData instance and put the Values of the Component in 
            '_reinfdata in order to get back some statuses and values
            _ReinfData1 = _ReinfDataFactory.GetResultValues(Comp1, _UJ_width)
            ' On a failed factory status only the first error message is reported, even if the
            ' status holds several.
            If Not _ReinfData1.status.IsOK Then
                OnError(_ReinfData1.status.ErrorList(0).Message)
                Return
            End If

            'create new componentValue instance and put the values of the component into it
            'Component 1
            Dim hight As Double = Comp1.Hight(Measurement.Linear.mm)
            ' Component 1 dimensions, all in millimetres, go into ComponentValues together with
            ' the derived reference height.
            Dim width As Double = Comp1.Width(Measurement.Linear.mm)
            Dim coverDown As Double = Comp1.ConcreteCoveringDown(Measurement.Linear.mm)
            Dim cover As Double = Comp1.ConcreteCovering(Measurement.Linear.mm)
            Dim unitKind1 As Interfaces.UnitKind = Comp1.ConstrUnitKind

            'Component 2: Create new ReinforcementData instance and put the Values of the Component in 
            '_reinfdata in order to get back some statuses and values
            _ReinfData2 = _ReinfDataFactory.GetResultValues(Comp2, _UJ_width)
            ' Same check as for component 1. Component 1's data has already been created, but
            ' construction still stops here.
            If Not _ReinfData2.status.IsOK Then
                OnError(_ReinfData2.status.ErrorList(0).Message)
                Return
            End If

            'Component 2
            Dim hight2 As Double = Comp2.Hight(Measurement.Linear.mm)
            ' Component 2 dimensions, read the same way as for component 1.
            Dim width2 As Double = Comp2.Width(Measurement.Linear.mm)
            Dim coverDown2 As Double = Comp2.ConcreteCoveringDown(Measurement.Linear.mm)
            Dim cover2 As Double = Comp2.ConcreteCovering(Measurement.Linear.mm)
            Dim unitKind2 As Interfaces.UnitKind = Comp2.ConstrUnitKind


            ' The joint height must be at least 100 and at most the lower component height plus 1.
            ' With component heights of 400 and 300, a joint of 301 passes but 302 or 99 fails. Or
            ' evaluates both sides, which is harmless here.
            If _UJ_hight < 100 Or _UJ_hight > Math.Min(hight, hight2) + 1 Then
                OnError(My.Resources.BelnoniaCalculationRessources.UnitJointHightIsOutOfOrder)
                Return
            End If
            'Relation between the height of the unit joint and the height of the original part is to be observed!
            Dim locHightCc1 As Double
            ' The reference height depends on the sign of DY and on whether component 1 rises
            ' above component 2 plus DY.
            Dim locHightCc2 As Double
            ' Negative DY example: heights 400 and 300, joint 200, DY -20 give 400 - 100 = 300 for
            ' component 1 and 300 - 200 + 100 = 200 for component 2. DY itself is not used in this
            ' branch.
            If _UJ_DY < 0 Then
                'Component 1
                locHightCc1 = hight - _UJ_hight / 2
                'Component 2
                locHightCc2 = hight2 - _UJ_hight + _UJ_hight / 2
            Else
                ' Example: heights 400 and 300, joint 200, DY 50 gives 400 > 350, so component 1
                ' gets 400 - 100 - 50 = 250 and component 2 gets 100. With equal heights 300 and
                ' DY 0 the test fails, and both components get half the joint height, 100.
                If hight > hight2 + _UJ_DY Then
                    'Component 1
                    locHightCc1 = hight - _UJ_hight / 2 - _UJ_DY

                    'Component 2
                    locHightCc2 = _UJ_hight / 2
                Else
                    'Component 1
                    locHightCc1 = _UJ_hight / 2

                    'Component 2
                    locHightCc2 = _UJ_hight / 2
                End If
            End If

            'create a new ComponentValues instance and fill the Values of the component1 & component2 into 
            'that instance
            'Component 1
            _CompValues1 = New ComponentValues(hight, width, coverDown, cover, locHightCc1, ConcClass, unitKind1)
            'Component 2
            _CompValues2 = New ComponentValues(hight2, width2, coverDown2, cover2, locHightCc2, ConcClass2, unitKind2)

            'UserReinforcementchecked: in the Structure Dialog the user could define its own reinforcement Quantities and units
            If Comp1.Armouring.UserReinforcementchecked Or Comp2.Armouring.UserReinforcementchecked Then
                ' Design codes outside both case lists build no user lists, and construction goes
                ' straight on to the automatic route. The DIN codes use the user-default factory;
                ' the other listed codes use the PL factory.
                Select Case _Pos.GeneralStatements.DesignCode
                    Case "DIN 1045-1", "DIN 1045-1 (2006)"
                        ' Returns only when both components have user reinforcement, since nothing
                        ' is left for the automatic route. If only one does, execution falls
                        ' through and the automatic methods fill the other component, because they
                        ' skip user-defined ones.
                        If Not Det_userdetListsDIN() Then Return
                        If Comp1.Armouring.UserReinforcementchecked And Comp2.Armouring.UserReinforcementchecked Then Return
                    ' Same pattern for the other listed codes, using the PL-based user factory.
                    Case "PL", "ITA", "A", "NL"
                        If Not Det_userdetListsEC2() Then Return
                        If Comp1.Armouring.UserReinforcementchecked And Comp2.Armouring.UserReinforcementchecked Then Return
                End Select
            End If

            'the detailed calculation will go the automatic reinforcement calculation way
            Select Case _sMainoptions.AutoReinforcementFactory
                ' optimiced and optimicedWithDataBase take the same route. Without a general diameter on the
                ' joint, each entry is computed first and then recomputed so that all entries
                ' share the largest stirrup diameter. With a general diameter, every entry is
                ' computed straight away with it for both components.
                Case MainOptions.AutoReinforcementFactoryType.optimiced, MainOptions.AutoReinforcementFactoryType.optimicedWithDataBase
                    ' Det_Lists returns False only when it catches an exception. Per-entry
                    ' failures are recorded and it still returns True, so the diameter-unifying
                    ' pass runs after them too.
                    If Not UnitJoint.GeneralReinfChecked Then
                        If Not Det_Lists() Then Return
                        Select Case _Pos.GeneralStatements.DesignCode
                            Case "DIN 1045-1", "DIN 1045-1 (2006)"
                                ' The unifying pass re-initialises only entries whose first
                                ' stirrup diameter differs from _biggestSteal1 or _biggestSteal2.
                                SetInAllListsTheSameDiameterOfArmouringDIN()
                            Case "PL", "ITA", "A", "NL"
                                SetInAllListsTheSameDiameterOfArmouringEC2()
                        End Select
                    Else
                        ' The general diameter applies to both components and is used directly as
                        ' the stirrup diameter for every entry. No first pass is needed.
                        _biggestSteal1 = UnitJoint.GeneralReinfDiameter(Measurement.Linear.mm)
                        _biggestSteal2 = UnitJoint.GeneralReinfDiameter(Measurement.Linear.mm)
                        SetInAllListsToDefaultDiameter()
                    End If
                ' Any AutoReinforcementFactory value not listed in this Select Case leaves the
                ' automatic lists unfilled without reporting an error.
                Case MainOptions.AutoReinforcementFactoryType.onlyDataBase
                    ' The Boolean result is ignored. Failures still reach the status through
                    ' OnError inside the method.
                    Det_DBLists()

            End Select

        Catch ex As CalcException
            ' Both handlers wrap the message in the same resource text and keep the original
            ' exception as the inner cause.
            OnError(String.Format(My.Resources.BelnoniaCalculationRessources.ErrorWhileConstructingComponentData0, ex.Message), ex)
        Catch ex2 As Exception
            OnError(String.Format(My.Resources.BelnoniaCalculationRessources.ErrorWhileConstructingComponentData0, ex2.Message), ex2)
        End Try

    End Sub

#End Region

#Region "Private member functions"
    ''' <summary>
    ''' Fills the user-defined lists of each calculation entry for the EC2-style design codes, using
    ''' one PL factory per component. Each user-defined component is initialised per entry with its
    ''' index 1 or 2. On failure the messages are joined, and that entry's values stay untouched.
    ''' Returns False only if an exception occurs.
    ''' </summary>
    Private Function Det_userdetListsEC2() As Boolean

        Try

            'Done when either the Component1 and/or Component2 has User prescribe reinforcement
            Dim factoryReinfListComp1 As ReinforcementFactoryPL = New ReinforcementFactoryPL
            ' The factory is kept in the field and also used through the local variable for the
            ' loop.
            _loc_reinfFact1 = factoryReinfListComp1

            Dim factoryReinfListComp2 As ReinforcementFactoryPL = New ReinforcementFactoryPL
            _loc_reinfFact2 = factoryReinfListComp2

            'complete the List and get back the status, if everything was ok
            'We will put the calculated values into _locResult List (CalculationList) from the Structure
            For i = 0 To _locResult.CalcList.Count - 1
                'Set Component1's values
                If _Comp1.Armouring.UserReinforcementchecked Then               'User reinforcement defined

                    ' The first argument, 1 or 2, tells the factory which component of the entry
                    ' it is working on.
                    factoryReinfListComp1.init(1, _locResult.CalcList(i), _Comp1)
                    'Get back the Status from Calculation if something went wrong
                    If Not factoryReinfListComp1.status.IsOK Then
                        ' Messages are joined with no separator: errors "A" and "B" are reported
                        ' as one error "AB". The loop then moves on to the next entry.
                        Dim errMsg As String = String.Empty
                        For u As Integer = 0 To factoryReinfListComp1.status.ErrorList.Count - 1
                            errMsg = errMsg & factoryReinfListComp1.status.ErrorList(u).Message
                        Next
                        OnError(errMsg)
                    Else
                        ' Only a successful init writes into the entry. A failed entry keeps
                        ' whatever lists it held before.
                        _locResult.CalcList(i).CompValues1.barList = factoryReinfListComp1.getBarlist()
                        _locResult.CalcList(i).CompValues1.stirrupList = factoryReinfListComp1.getStiorrupList()
                        _locResult.CalcList(i).CompValues1.infl_depht = factoryReinfListComp1.infl_depht

                    End If


                End If
                'Set Component2's values
                If _Comp2.Armouring.UserReinforcementchecked Then               'User reinforcement defined

                    ' Component 2 uses its own factory instance, initialised with index 2 and the
                    ' same entry.
                    factoryReinfListComp2.init(2, _locResult.CalcList(i), _Comp2)
                    'Get back the Status from Calculation if something went wrong
                    If Not factoryReinfListComp2.status.IsOK Then
                        ' Same message joining as for component 1, without a separator.
                        Dim errMsg As String = String.Empty
                        For u As Integer = 0 To factoryReinfListComp2.status.ErrorList.Count - 1
                            errMsg = errMsg & factoryReinfListComp2.status.ErrorList(u).Message
                        Next
                        OnError(errMsg)
                    Else
                        ' Component 2 results go into CompValues2 of the same entry.
                        _locResult.CalcList(i).CompValues2.barList = factoryReinfListComp2.getBarlist()
                        _locResult.CalcList(i).CompValues2.stirrupList = factoryReinfListComp2.getStiorrupList()
                        _locResult.CalcList(i).CompValues2.infl_depht = factoryReinfListComp2.infl_depht

                    End If

                End If
            Next
            ' Reached even when some entries failed. Callers check status rather than this value.
            Return True

        Catch ex As Exception
            OnError(String.Format(My.Resources.BelnoniaCalculationRessources.ErrorInDetUserdetListsComponentData0, ex.Message), ex)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' DIN version of the user-list method. It has the same per-entry loop, but uses the
    ''' user-default factory for both components.
    ''' </summary>
    Private Function Det_userdetListsDIN() As Boolean

        Try

            'Done when either the Component1 and/or Component2 has User prescribe reinforcement
            Dim factoryReinfListComp1 As ReinforcementFactoryUserDefault = New ReinforcementFactoryUserDefault
            ' Stored in the field and used through the local variable in the loop.
            _loc_reinfFact1 = factoryReinfListComp1

            Dim factoryReinfListComp2 As ReinforcementFactoryUserDefault = New ReinforcementFactoryUserDefault
            _loc_reinfFact2 = factoryReinfListComp2

            'complete the List and get back the status, if everything was ok
            'We will put the calculated values into _locResult List (CalculationList) from the Structure
            For i = 0 To _locResult.CalcList.Count - 1
                'Set Component1's values
                If _Comp1.Armouring.UserReinforcementchecked Then               'User reinforcement defined

                    ' Index 1 marks component 1 of the entry.
                    factoryReinfListComp1.init(1, _locResult.CalcList(i), _Comp1)
                    'Get back the Status from Calculation if something went wrong
                    If Not factoryReinfListComp1.status.IsOK Then
                        ' Errors are joined without a separator and logged as one OnError call.
                        Dim errMsg As String = String.Empty
                        For u As Integer = 0 To factoryReinfListComp1.status.ErrorList.Count - 1
                            errMsg = errMsg & factoryReinfListComp1.status.ErrorList(u).Message
                        Next
                        OnError(errMsg)
                    Else
                        ' Written only when the factory reports OK.
                        _locResult.CalcList(i).CompValues1.barList = factoryReinfListComp1.getBarlist()
                        _locResult.CalcList(i).CompValues1.stirrupList = factoryReinfListComp1.getStiorrupList()
                        _locResult.CalcList(i).CompValues1.infl_depht = factoryReinfListComp1.infl_depht

                    End If


                End If
                'Set Component2's values
                If _Comp2.Armouring.UserReinforcementchecked Then               'User reinforcement defined

                    ' Index 2 marks component 2 of the entry.
                    factoryReinfListComp2.init(2, _locResult.CalcList(i), _Comp2)
                    'Get back the Status from Calculation if something went wrong
                    If Not factoryReinfListComp2.status.IsOK Then
                        ' Same joining of messages as above.
                        Dim errMsg As String = String.Empty
                        For u As Integer = 0 To factoryReinfListComp2.status.ErrorList.Count - 1
                            errMsg = errMsg & factoryReinfListComp2.status.ErrorList(u).Message
                        Next
                        OnError(errMsg)
                    Else
                        ' Component 2 results go into the same entry's CompValues2.
                        _locResult.CalcList(i).CompValues2.barList = factoryReinfListComp2.getBarlist()
                        _locResult.CalcList(i).CompValues2.stirrupList = factoryReinfListComp2.getStiorrupList()
                        _locResult.CalcList(i).CompValues2.infl_depht = factoryReinfListComp2.infl_depht

                    End If

                End If
            Next
            ' True means no exception occurred, not that every entry succeeded.
            Return True

        Catch ex As Exception
            OnError(String.Format(My.Resources.BelnoniaCalculationRessources.ErrorInDetUserdetListsComponentData0, ex.Message), ex)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Database-only route. For each entry, any component without user reinforcement is initialised
    ''' by the active factory with a fixed stirrup diameter of 8. The two trailing zero arguments
    ''' are always passed as zero here.
    ''' </summary>
    Private Function Det_DBLists() As Boolean
        Try
            ' Every automatic entry on this route gets the same diameter, so no unifying pass
            ' follows.
            Const defaultStirrupDiameter As Double = 8
            ' GetActFactory is called once per component. Each component then reuses its factory
            ' for all entries.
            Dim factoryReinfListComp1 As ReinfFactBase = _ReinfFactorySwitch.GetActFactory()
            _loc_reinfFact1 = factoryReinfListComp1

            Dim factoryReinfListComp2 As ReinfFactBase = _ReinfFactorySwitch.GetActFactory()
            _loc_reinfFact2 = factoryReinfListComp2

            'complete the List and get back the status, if everything was ok
            'We will put the calculated values into _locResult List (CalculationList) from the Structure
            For i = 0 To _locResult.CalcList.Count - 1
                'Set Component1's values
                If Not _Comp1.Armouring.UserReinforcementchecked Then   'Automatic reinforcement
                    ' Skips user-defined components, so a mix of user and automatic reinforcement
                    ' works on this route too.
                    factoryReinfListComp1.init(1, defaultStirrupDiameter, _locResult.CalcList(i), _Comp1, 0, 0)
                    'Get back the Status from Calculation if something went wrong
                    If Not factoryReinfListComp1.status.IsOK Then
                        ' Messages are joined without a separator.
                        Dim errMsg As String = String.Empty
                        For u As Integer = 0 To factoryReinfListComp1.status.ErrorList.Count - 1
                            errMsg = errMsg & factoryReinfListComp1.status.ErrorList(u).Message
                        Next
                        OnError(errMsg)
                    Else
                        ' The factory's lists are written straight into the entry on success.
                        _locResult.CalcList(i).CompValues1.barList = factoryReinfListComp1.getBarlist()
                        _locResult.CalcList(i).CompValues1.stirrupList = factoryReinfListComp1.getStiorrupList()
                        _locResult.CalcList(i).CompValues1.infl_depht = factoryReinfListComp1.infl_depht
                    End If
                End If

                'Set Component2's values
                If Not _Comp2.Armouring.UserReinforcementchecked Then   'Automatic reinforcement
                    ' Same call for component 2 with index 2.
                    factoryReinfListComp2.init(2, defaultStirrupDiameter, _locResult.CalcList(i), _Comp2, 0, 0)
                    'Get back the Status from Calculation if something went wrong
                    If Not factoryReinfListComp2.status.IsOK Then
                        ' Same joining of messages for component 2.
                        Dim errMsg As String = String.Empty
                        For u As Integer = 0 To factoryReinfListComp2.status.ErrorList.Count - 1
                            errMsg = errMsg & factoryReinfListComp2.status.ErrorList(u).Message
                        Next
                        OnError(errMsg)
                    Else
                        ' Component 2 results go into CompValues2.
                        _locResult.CalcList(i).CompValues2.barList = factoryReinfListComp2.getBarlist()
                        _locResult.CalcList(i).CompValues2.stirrupList = factoryReinfListComp2.getStiorrupList()
                        _locResult.CalcList(i).CompValues2.infl_depht = factoryReinfListComp2.infl_depht
                    End If
                End If

            Next
            ' Returned even if some entries failed. Those failures are already in the status.
            Return True

        Catch ex As Exception
            OnError(String.Format(My.Resources.BelnoniaCalculationRessources.ErrorInDetUserdetListsComponentData0, ex.Message), ex)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' First pass of the optimised route. Each automatic component is initialised per entry with
    ''' its ComponentValues, and the entry receives the resulting lists. Along the way it tracks the
    ''' largest first-stirrup diameter per component, for the unifying pass that follows.
    ''' </summary>
    Private Function Det_Lists() As Boolean

        Try

            'We will put the calculated values into _locResult List (CalculationList) from the Structure
            For i = 0 To _locResult.CalcList.Count - 1

                If Not _Comp1.Armouring.UserReinforcementchecked Then           'no User reinforcement defined

                    ' The cast must match the type the data factory produced for this design code.
                    ' A mismatch raises an exception that is caught below, and the method returns
                    ' False.
                    Select Case _Pos.GeneralStatements.DesignCode
                        Case "DIN 1045-1", "DIN 1045-1 (2006)"
                            CType(_ReinfData1, ReinforcementDataDIN).init(1, _CompValues1, _locResult.CalcList(i))
                        Case "PL", "ITA", "A", "NL"
                            CType(_ReinfData1, ReinforcementDataPL).init(1, _CompValues1, _locResult.CalcList(i))
                    End Select

                    'Get back the Status from Calculation if something went wrong
                    If Not _ReinfData1.status.IsOK Then
                        ' Messages are joined without a separator, and the entry is left as it
                        ' was.
                        Dim errMsg As String = String.Empty
                        For u As Integer = 0 To _ReinfData1.status.ErrorList.Count - 1
                            errMsg = errMsg & _ReinfData1.status.ErrorList(u).Message
                        Next
                        OnError(errMsg)

                    Else        'No Error Reinforcement Datacalculation was ok

                        ' Each entry receives the result of Clone, not the list object held by
                        ' _ReinfData1, which is re-initialised for the next entry.
                        _locResult.CalcList(i).CompValues1.barList = _ReinfData1.barList.Clone()
                        _locResult.CalcList(i).CompValues1.stirrupList = _ReinfData1.stirrupList.Clone()
                        _locResult.CalcList(i).CompValues1.infl_depht = _ReinfData1.infl_depht

                    End If

                    ' The tracking reads _ReinfData1 even when init failed. An entry with no
                    ' stirrups leaves the maximum unchanged.
                    If _ReinfData1.stirrupList.Count > 0 Then
                        ' Entry 0 seeds the maximum. Example: first stirrups of 8, 10 and 8 across
                        ' three entries give 10.
                        If i = 0 Then
                            _biggestSteal1 = _ReinfData1.stirrupList(0).Diameter(Measurement.Linear.mm)
                        Else
                            ' Later entries only raise the maximum. If entry 0 had no stirrups,
                            ' the field still starts at its default of 0, so the comparison works.
                            If _biggestSteal1 < _ReinfData1.stirrupList(0).Diameter(Measurement.Linear.mm) Then
                                _biggestSteal1 = _ReinfData1.stirrupList(0).Diameter(Measurement.Linear.mm)
                            End If
                        End If
                    End If

                End If

                If Not _Comp2.Armouring.UserReinforcementchecked Then           'no User reinforcement defined

                    ' Same design-code dispatch for component 2, on its own data object.
                    Select Case _Pos.GeneralStatements.DesignCode
                        Case "DIN 1045-1", "DIN 1045-1 (2006)"
                            CType(_ReinfData2, ReinforcementDataDIN).init(2, _CompValues2, _locResult.CalcList(i))
                        Case "PL", "ITA", "A", "NL"
                            CType(_ReinfData2, ReinforcementDataPL).init(2, _CompValues2, _locResult.CalcList(i))
                    End Select

                    'Get back the Status from Calculation if something went wrong
                    If Not _ReinfData2.status.IsOK Then
                        ' Messages are joined without a separator.
                        Dim errMsg As String = String.Empty
                        For u As Integer = 0 To _ReinfData2.status.ErrorList.Count - 1
                            errMsg = errMsg & _ReinfData2.status.ErrorList(u).Message
                        Next
                        OnError(errMsg)
                    Else
                        ' Component 2 receives its lists through Clone as well.
                        _locResult.CalcList(i).CompValues2.barList = _ReinfData2.barList.Clone()
                        _locResult.CalcList(i).CompValues2.stirrupList = _ReinfData2.stirrupList.Clone()
                        _locResult.CalcList(i).CompValues2.infl_depht = _ReinfData2.infl_depht
                    End If

                    ' Tracks component 2's maximum on its own, independent of component 1.
                    If _ReinfData2.stirrupList.Count > 0 Then
                        If i = 0 Then
                            ' Entry 0 seeds component 2's maximum.
                            _biggestSteal2 = _ReinfData2.stirrupList(0).Diameter(Measurement.Linear.mm)
                        Else
                            ' Later entries only raise component 2's maximum.
                            If _biggestSteal2 < _ReinfData2.stirrupList(0).Diameter(Measurement.Linear.mm) Then
                                _biggestSteal2 = _ReinfData2.stirrupList(0).Diameter(Measurement.Linear.mm)
                            End If
                        End If
                    End If

                End If

            Next

            ' True even if some entries reported errors.
            Return True

        Catch ex As Exception
            ' The resource text differs from the user-list methods, so the message shows which
            ' stage failed.
            OnError(String.Format(My.Resources.BelnoniaCalculationRessources.ErrorInDetListsComponentData0, ex.Message), ex)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Second pass for the EC2-style codes. Each automatic entry whose first stirrup diameter
    ''' differs from the component's maximum is re-initialised with that maximum as the fourth
    ''' argument, so all entries share it. Entries already at the maximum are left alone. Example:
    ''' with entries at 8, 10 and 8, entries 0 and 2 are recomputed with 10.
    ''' </summary>
    Private Function SetInAllListsTheSameDiameterOfArmouringEC2() As Boolean

        Try

            For i = 0 To _locResult.CalcList.Count - 1

                If Not _Comp1.Armouring.UserReinforcementchecked Then           'no User reinforcement defined
                    ' Entries with an empty stirrup list are skipped, because there is no first
                    ' diameter to compare.
                    If _locResult.CalcList(i).CompValues1.stirrupList.Count > 0 Then
                        ' An exact Double comparison. This works because the maximum was copied
                        ' from one of these same diameters.
                        If _locResult.CalcList(i).CompValues1.stirrupList(0).Diameter(Measurement.Linear.mm) <> _biggestSteal1 Then
                            CType(_ReinfData1, ReinforcementDataPL).init(1, _CompValues1, _locResult.CalcList(i), _biggestSteal1)
                            If Not _ReinfData1.status.IsOK Then
                                ' Messages are joined without a separator. A failed
                                ' re-initialisation keeps the first-pass lists.
                                Dim errMsg As String = String.Empty
                                For u As Integer = 0 To _ReinfData1.status.ErrorList.Count - 1
                                    errMsg = errMsg & _ReinfData1.status.ErrorList(u).Message
                                Next
                                OnError(errMsg)
                            Else
                                ' On success the recomputed lists replace the entry's first-pass
                                ' results.
                                _locResult.CalcList(i).CompValues1.barList = _ReinfData1.barList.Clone()
                                _locResult.CalcList(i).CompValues1.stirrupList = _ReinfData1.stirrupList.Clone()
                                _locResult.CalcList(i).CompValues1.infl_depht = _ReinfData1.infl_depht
                            End If
                        End If
                    End If
                End If
                If Not _Comp2.Armouring.UserReinforcementchecked Then           'no User reinforcement defined
                    ' Same empty-list skip for component 2.
                    If _locResult.CalcList(i).CompValues2.stirrupList.Count > 0 Then
                        If _locResult.CalcList(i).CompValues2.stirrupList(0).Diameter(Measurement.Linear.mm) <> _biggestSteal2 Then
                            ' The With block holds the cast once and uses it for init, the status
                            ' check and the copying.
                            With CType(_ReinfData2, ReinforcementDataPL)
                                .init(2, _CompValues2, _locResult.CalcList(i), _biggestSteal2)
                                If Not .status.IsOK Then
                                    ' Same joining of messages as for component 1.
                                    Dim errMsg As String = String.Empty
                                    For u As Integer = 0 To .status.ErrorList.Count - 1
                                        errMsg = errMsg & .status.ErrorList(u).Message
                                    Next
                                    OnError(errMsg)
                                Else
                                    ' On success component 2's lists are replaced.
                                    _locResult.CalcList(i).CompValues2.barList = .barList.Clone()
                                    _locResult.CalcList(i).CompValues2.stirrupList = .stirrupList.Clone()
                                    _locResult.CalcList(i).CompValues2.infl_depht = .infl_depht
                                End If
                            End With
                        End If
                    End If
                End If
            Next

            ' True means no exception was thrown.
            Return True

        Catch ex As Exception
            ' Shares its resource text with the other unifying passes.
            OnError(String.Format(My.Resources.BelnoniaCalculationRessources.ErrorInComponentDataSetInAll0, ex.Message), ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' DIN counterpart of the unifying pass. It makes the same comparison with the maximum and
    ''' re-initialises through the DIN data type.
    ''' </summary>
    Private Function SetInAllListsTheSameDiameterOfArmouringDIN() As Boolean

        Try

            For i = 0 To _locResult.CalcList.Count - 1

                If Not _Comp1.Armouring.UserReinforcementchecked Then           'no User reinforcement defined
                    ' Entries with no stirrups are skipped.
                    If _locResult.CalcList(i).CompValues1.stirrupList.Count > 0 Then
                        ' Only entries that differ from the maximum are recomputed.
                        If _locResult.CalcList(i).CompValues1.stirrupList(0).Diameter(Measurement.Linear.mm) <> _biggestSteal1 Then
                            ' The fourth argument forces the stirrup diameter to _biggestSteal1.
                            CType(_ReinfData1, ReinforcementDataDIN).init(1, _CompValues1, _locResult.CalcList(i), _biggestSteal1)
                            If Not _ReinfData1.status.IsOK Then
                                ' Messages are joined without a separator.
                                Dim errMsg As String = String.Empty
                                For u As Integer = 0 To _ReinfData1.status.ErrorList.Count - 1
                                    errMsg = errMsg & _ReinfData1.status.ErrorList(u).Message
                                Next
                                OnError(errMsg)
                            Else
                                ' Recomputed lists replace the entry's first-pass results.
                                _locResult.CalcList(i).CompValues1.barList = _ReinfData1.barList.Clone()
                                _locResult.CalcList(i).CompValues1.stirrupList = _ReinfData1.stirrupList.Clone()
                                _locResult.CalcList(i).CompValues1.infl_depht = _ReinfData1.infl_depht
                            End If
                        End If
                    End If
                End If
                If Not _Comp2.Armouring.UserReinforcementchecked Then           'no User reinforcement defined
                    ' Same empty-list skip for component 2.
                    If _locResult.CalcList(i).CompValues2.stirrupList.Count > 0 Then
                        ' Only component 2 entries that differ from its own maximum are
                        ' recomputed.
                        If _locResult.CalcList(i).CompValues2.stirrupList(0).Diameter(Measurement.Linear.mm) <> _biggestSteal2 Then
                            ' The cast is held once for the whole With block.
                            With CType(_ReinfData2, ReinforcementDataDIN)
                                .init(2, _CompValues2, _locResult.CalcList(i), _biggestSteal2)
                                If Not .status.IsOK Then
                                    ' Same joining of messages.
                                    Dim errMsg As String = String.Empty
                                    For u As Integer = 0 To .status.ErrorList.Count - 1
                                        errMsg = errMsg & .status.ErrorList(u).Message
                                    Next
                                    OnError(errMsg)
                                Else
                                    ' On success component 2's lists are replaced.
                                    _locResult.CalcList(i).CompValues2.barList = .barList.Clone()
                                    _locResult.CalcList(i).CompValues2.stirrupList = .stirrupList.Clone()
                                    _locResult.CalcList(i).CompValues2.infl_depht = .infl_depht
                                End If
                            End With
                        End If
                    End If
                End If
            Next

            ' True even if individual entries failed.
            Return True

        Catch ex As Exception
            ' The resource text is shared with the EC2 unifying pass.
            OnError(String.Format(My.Resources.BelnoniaCalculationRessources.ErrorInComponentDataSetInAll0, ex.Message), ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Route used when the joint has a general diameter. Every automatic entry is initialised once,
    ''' with _biggestSteal1 and _biggestSteal2 both set to that diameter. Unlike the unifying
    ''' passes, it does not compare with existing lists. Design codes outside both case lists skip
    ''' init, and the status check then runs on the data object as it already stands.
    ''' </summary>
    Private Function SetInAllListsToDefaultDiameter() As Boolean

        Try

            For i = 0 To _locResult.CalcList.Count - 1

                ' User-defined components are skipped, so their lists are left as the user-list
                ' methods wrote them.
                If Not _Comp1.Armouring.UserReinforcementchecked Then           'no User reinforcement defined
                    Select Case _Pos.GeneralStatements.DesignCode
                        Case "DIN 1045-1", "DIN 1045-1 (2006)"
                            CType(_ReinfData1, ReinforcementDataDIN).init(1, _CompValues1, _locResult.CalcList(i), _biggestSteal1)
                        Case "PL", "ITA", "A", "NL"
                            CType(_ReinfData1, ReinforcementDataPL).init(1, _CompValues1, _locResult.CalcList(i), _biggestSteal1)
                    End Select
                    ' Messages are joined without a separator when the status is not OK.
                    If Not _ReinfData1.status.IsOK Then
                        Dim errMsg As String = String.Empty
                        For u As Integer = 0 To _ReinfData1.status.ErrorList.Count - 1
                            errMsg = errMsg & _ReinfData1.status.ErrorList(u).Message
                        Next
                        OnError(errMsg)
                    Else
                        ' Each entry receives the result of Clone rather than the data object's
                        ' own list.
                        _locResult.CalcList(i).CompValues1.barList = _ReinfData1.barList.Clone()
                        _locResult.CalcList(i).CompValues1.stirrupList = _ReinfData1.stirrupList.Clone()
                        _locResult.CalcList(i).CompValues1.infl_depht = _ReinfData1.infl_depht
                    End If

                End If

                ' Component 2 goes through the same steps with its own data object.
                If Not _Comp2.Armouring.UserReinforcementchecked Then           'no User reinforcement defined

                    ' Same design-code dispatch, using _biggestSteal2.
                    Select Case _Pos.GeneralStatements.DesignCode
                        Case "DIN 1045-1", "DIN 1045-1 (2006)"
                            CType(_ReinfData2, ReinforcementDataDIN).init(2, _CompValues2, _locResult.CalcList(i), _biggestSteal2)
                        Case "PL", "ITA", "A", "NL"
                            CType(_ReinfData2, ReinforcementDataPL).init(2, _CompValues2, _locResult.CalcList(i), _biggestSteal2)
                    End Select

                    ' Same joining of messages for component 2.
                    If Not _ReinfData2.status.IsOK Then
                        Dim errMsg As String = String.Empty
                        For u As Integer = 0 To _ReinfData2.status.ErrorList.Count - 1
                            errMsg = errMsg & _ReinfData2.status.ErrorList(u).Message
                        Next
                        OnError(errMsg)
                    Else
                        ' Component 2's lists are written to the entry on success.
                        _locResult.CalcList(i).CompValues2.barList = _ReinfData2.barList.Clone()
                        _locResult.CalcList(i).CompValues2.stirrupList = _ReinfData2.stirrupList.Clone()
                        _locResult.CalcList(i).CompValues2.infl_depht = _ReinfData2.infl_depht
                    End If

                End If
            Next

            ' True means no exception occurred during the loop.
            Return True

        Catch ex As Exception
            ' The exception is kept as the inner cause of the recorded error.
            OnError(String.Format(My.Resources.BelnoniaCalculationRessources.ErrorInComponentDataSetInAll0, ex.Message), ex)
            Return False
        End Try
    End Function

    'Two OnError methods will handle the error thrown by the class
    Private Sub OnError(ByVal str As String, ByVal ex As Exception)
        ' Every error from this class carries the same fixed code and differs only by message.
        ' Adding to this list also fills the status's ErrorList, because both refer to the same
        ' list.
        _CompDataErrorList.Add(New CalcException(143140, str, ex))
        ' Once set to False, nothing in this class sets it back to True.
        _CompDataStatus.SetOk = False
    End Sub
    ''' <summary>
    ''' Overload for failures without an exception, such as missing inputs or failed factory
    ''' statuses.
    ''' </summary>
    Private Sub OnError(ByVal str As String)
        ' Uses the same fixed code as the overload with an exception.
        _CompDataErrorList.Add(New CalcException(143140, str))
        _CompDataStatus.SetOk = False
    End Sub
#End Region

#Region "Public properties from Interface IComponentData"
    'From interface IComponentData
    Public ReadOnly Property UJ_width As Double Implements IComponentData.UJ_width
        Get
            ' Joint width in millimetres. It is 0 if construction stopped before the joint was
            ' read.
            Return _UJ_width
        End Get

    End Property

    Public ReadOnly Property UJ_length As Double Implements IComponentData.UJ_length
        Get
            ' Joint length in millimetres. It is read in the constructor and exposed only through
            ' this property.
            Return _UJ_length
        End Get
    End Property

    ''' <summary>
    ''' Check IsOK here before using the other properties, because construction failures are
    ''' recorded rather than thrown.
    ''' </summary>
    Public ReadOnly Property status() As ICalculationStatus Implements IComponentData.status
        Get
            Return _CompDataStatus
        End Get
    End Property

    Public ReadOnly Property CompValues1 As IComponentValues Implements IComponentData.CompValues1
        Get
            ' Nothing if construction stopped before the reference heights were derived.
            Return _CompValues1
        End Get
    End Property

    Public ReadOnly Property CompValues2 As IComponentValues Implements IComponentData.CompValues2
        Get
            ' Nothing under the same conditions as CompValues1.
            Return _CompValues2
        End Get
    End Property

    Public ReadOnly Property UJ_dx As Double Implements IComponentData.UJ_dx
        Get
            ' X disalignment in millimetres. It plays no part in the calculation shown here.
            Return _UJ_DX
        End Get
    End Property

    Public ReadOnly Property UJ_dy As Double Implements IComponentData.UJ_dy
        Get
            ' Y disalignment in millimetres. Its sign chose how the reference heights were split.
            Return _UJ_DY
        End Get
    End Property

    Public ReadOnly Property UJ_hight As Double Implements IComponentData.UJ_hight
        Get
            ' Joint height in millimetres. Construction checks it against the range from 100 to
            ' the lower component height plus 1.
            Return _UJ_hight
        End Get
    End Property

#End Region

End Class
