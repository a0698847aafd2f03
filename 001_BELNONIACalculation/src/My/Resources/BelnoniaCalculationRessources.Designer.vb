Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Friend Class BelnoniaCalculationRessources

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("BELNONIA.Calculation.BelnoniaCalculationRessources", GetType(BelnoniaCalculationRessources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Bewehrungsdaten von Bauteil 1 fehlen (ComponentData.New)..
        '''</summary>
        Friend Shared ReadOnly Property ArmouringDataComp1IsNothingComponentDataNew() As String
            Get
                Return ResourceManager.GetString("ArmouringDataComp1IsNothingComponentDataNew", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Bewehrungsdaten von Bauteil 2 fehlen (ComponentData.New)..
        '''</summary>
        Friend Shared ReadOnly Property ArmouringDataComp2IsNothingComponentDataNew() As String
            Get
                Return ResourceManager.GetString("ArmouringDataComp2IsNothingComponentDataNew", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to {0} bei {1:0.#} mm: VRd,trag = {2:0.00} kN muss mindestens {3:0.00} kN sein..
        '''</summary>
        Friend Shared ReadOnly Property At10VrdTrag20MustBe30() As String
            Get
                Return ResourceManager.GetString("At10VrdTrag20MustBe30", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Position fehlt (StrategyBaseComp.init)..
        '''</summary>
        Friend Shared ReadOnly Property BELNONIAPositionObjectIsNothingInitStrategiCompBase() As String
            Get
                Return ResourceManager.GetString("BELNONIAPositionObjectIsNothingInitStrategiCompBase", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Stabliste ist leer..
        '''</summary>
        Friend Shared ReadOnly Property BarListIsEmpty() As String
            Get
                Return ResourceManager.GetString("BarListIsEmpty", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Stabliste fehlt..
        '''</summary>
        Friend Shared ReadOnly Property BarListIsNothing() As String
            Get
                Return ResourceManager.GetString("BarListIsNothing", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Das tragende Bauteil fehlt (ComponentData.New)..
        '''</summary>
        Friend Shared ReadOnly Property BearingComponentIsNothingComponentDataNew() As String
            Get
                Return ResourceManager.GetString("BearingComponentIsNothingComponentDataNew", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Berechnungsliste ist leer (Proof.init)..
        '''</summary>
        Friend Shared ReadOnly Property CalculationListIsEmptyProofInit() As String
            Get
                Return ResourceManager.GetString("CalculationListIsEmptyProofInit", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Berechnungsliste fehlt..
        '''</summary>
        Friend Shared ReadOnly Property CalculationListIsNothing() As String
            Get
                Return ResourceManager.GetString("CalculationListIsNothing", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Das Berechnungsobjekt an Stelle {0} fehlt..
        '''</summary>
        Friend Shared ReadOnly Property CalculationObjectAt0IsNothing() As String
            Get
                Return ResourceManager.GetString("CalculationObjectAt0IsNothing", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Das Berechnungsobjekt fehlt..
        '''</summary>
        Friend Shared ReadOnly Property CalculationObjectIsNothing() As String
            Get
                Return ResourceManager.GetString("CalculationObjectIsNothing", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Das getragene Bauteil fehlt (ComponentData.New)..
        '''</summary>
        Friend Shared ReadOnly Property CarryingComponentIsNothingComponentDataNew() As String
            Get
                Return ResourceManager.GetString("CarryingComponentIsNothingComponentDataNew", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CalculationList kann nur Objekte vom Typ CalculationObject vergleichen..
        '''</summary>
        Friend Shared ReadOnly Property CompareClassCalculationListCanOnlyCompareObjectsOfCalculationObjectType() As String
            Get
                Return ResourceManager.GetString("CompareClassCalculationListCanOnlyCompareObjectsOfCalculationObjectType", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CompareTo kann keine Objekte anderer Art vergleichen..
        '''</summary>
        Friend Shared ReadOnly Property CompareToFunctiontCannotCompareObjectsOfOtherKind() As String
            Get
                Return ResourceManager.GetString("CompareToFunctiontCannotCompareObjectsOfOtherKind", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 1 ist leer (Proof.init)..
        '''</summary>
        Friend Shared ReadOnly Property Component1IsEmptyProofInit() As String
            Get
                Return ResourceManager.GetString("Component1IsEmptyProofInit", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 1 fehlt (StrategyBaseComp.init)..
        '''</summary>
        Friend Shared ReadOnly Property Component1ObjectIsNothingInitStrategiCompBase() As String
            Get
                Return ResourceManager.GetString("Component1ObjectIsNothingInitStrategiCompBase", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 1 ist zu klein: .
        '''</summary>
        Friend Shared ReadOnly Property Component1TooSmall() As String
            Get
                Return ResourceManager.GetString("Component1TooSmall", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 2 fehlt (StrategyBaseComp.init)..
        '''</summary>
        Friend Shared ReadOnly Property Component2ObjectIsNothingInitStrategiCompBase() As String
            Get
                Return ResourceManager.GetString("Component2ObjectIsNothingInitStrategiCompBase", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 2 ist zu klein: .
        '''</summary>
        Friend Shared ReadOnly Property Component2TooSmall() As String
            Get
                Return ResourceManager.GetString("Component2TooSmall", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Bauteildaten fehlen..
        '''</summary>
        Friend Shared ReadOnly Property ComponentDataIsNothing() As String
            Get
                Return ResourceManager.GetString("ComponentDataIsNothing", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Das Bauteil ist zu klein..
        '''</summary>
        Friend Shared ReadOnly Property ComponentIsTooSmall() As String
            Get
                Return ResourceManager.GetString("ComponentIsTooSmall", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Tiefe muss mindestens {0:0.#} cm sein. Vergrößern Sie die Bauteiltiefe. .
        '''</summary>
        Friend Shared ReadOnly Property DepthMustBe0IncreaseTheBearingUnitDepht() As String
            Get
                Return ResourceManager.GetString("DepthMustBe0IncreaseTheBearingUnitDepht", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Abstand zwischen {0} - {1} ist zu groß, ist {2:0.#} cm, ≤ {3:0.#} cm möglich!.
        '''</summary>
        Friend Shared ReadOnly Property DistanceBetween0And1IsTooBigIs20CanOnlyBe30() As String
            Get
                Return ResourceManager.GetString("DistanceBetween0And1IsTooBigIs20CanOnlyBe30", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Abstand zwischen {0} - {1} ist zu klein, ist {2:0.#} cm, ≥ {3:0.#} cm muss sein!.
        '''</summary>
        Friend Shared ReadOnly Property DistanceBetween0And1IsTooSmallIs20MustBe30() As String
            Get
                Return ResourceManager.GetString("DistanceBetween0And1IsTooSmallIs20MustBe30", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Dornabstand {0}: ist {1:0.#} mm, möglich zwischen {2:0.#} mm und {3:0.#} mm..
        '''</summary>
        Friend Shared ReadOnly Property DistanceBetweenThorns0Is10CanBeBetween20And30() As String
            Get
                Return ResourceManager.GetString("DistanceBetweenThorns0Is10CanBeBetween20And30", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Randabstand des einzigen Dorns {0}: ist {1:0.#} mm, möglich höchstens {2:0.#} mm..
        '''</summary>
        Friend Shared ReadOnly Property EdgeDistanceForTheOnlyThorn0Is10CanOnlyBe20() As String
            Get
                Return ResourceManager.GetString("EdgeDistanceForTheOnlyThorn0Is10CanOnlyBe20", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Eingaben sind für eine Berechnung nicht geeignet..
        '''</summary>
        Friend Shared ReadOnly Property EntriesAreNotSuitableForACalculation() As String
            Get
                Return ResourceManager.GetString("EntriesAreNotSuitableForACalculation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Fehler: {0} ({1}, {2}).
        '''</summary>
        Friend Shared ReadOnly Property ErrorIn012() As String
            Get
                Return ResourceManager.GetString("ErrorIn012", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Fehler in den Bauteildaten: {0}.
        '''</summary>
        Friend Shared ReadOnly Property ErrorInComponentData0() As String
            Get
                Return ResourceManager.GetString("ErrorInComponentData0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Fehler in den Bauteildaten (einheitlicher Durchmesser): {0}.
        '''</summary>
        Friend Shared ReadOnly Property ErrorInComponentDataSetInAll0() As String
            Get
                Return ResourceManager.GetString("ErrorInComponentDataSetInAll0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Fehler in der Auswertung: {0}.
        '''</summary>
        Friend Shared ReadOnly Property ErrorInDataComposition0() As String
            Get
                Return ResourceManager.GetString("ErrorInDataComposition0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Fehler beim Bestimmen der Bewehrungslisten: {0}.
        '''</summary>
        Friend Shared ReadOnly Property ErrorInDetListsComponentData0() As String
            Get
                Return ResourceManager.GetString("ErrorInDetListsComponentData0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Fehler beim Bestimmen der benutzerdefinierten Bewehrungslisten: {0}.
        '''</summary>
        Friend Shared ReadOnly Property ErrorInDetUserdetListsComponentData0() As String
            Get
                Return ResourceManager.GetString("ErrorInDetUserdetListsComponentData0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Fehler im Nachweis: {0}.
        '''</summary>
        Friend Shared ReadOnly Property ErrorInProofGetResult0() As String
            Get
                Return ResourceManager.GetString("ErrorInProofGetResult0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Fehler in den Ergebniswerten: {0}.
        '''</summary>
        Friend Shared ReadOnly Property ErrorInResultValues0() As String
            Get
                Return ResourceManager.GetString("ErrorInResultValues0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Fehler beim Erstellen der Bauteildaten: {0}.
        '''</summary>
        Friend Shared ReadOnly Property ErrorWhileConstructingComponentData0() As String
            Get
                Return ResourceManager.GetString("ErrorWhileConstructingComponentData0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Fehler beim Bestimmen der Einflussbreite..
        '''</summary>
        Friend Shared ReadOnly Property ErrorWhileDeterminingInfluenceWidthStrategieBaseComp() As String
            Get
                Return ResourceManager.GetString("ErrorWhileDeterminingInfluenceWidthStrategieBaseComp", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Fehler beim Initialisieren der statischen Berechnung: {0}.
        '''</summary>
        Friend Shared ReadOnly Property ErrorWhileInitStaticCalculation0() As String
            Get
                Return ResourceManager.GetString("ErrorWhileInitStaticCalculation0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to , vorhandene Last: .
        '''</summary>
        Friend Shared ReadOnly Property ExistingLoad() As String
            Get
                Return ResourceManager.GetString("ExistingLoad", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to {0} fehlgeschlagen: .
        '''</summary>
        Friend Shared ReadOnly Property Failed() As String
            Get
                Return ResourceManager.GetString("Failed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Geometrie fehlt (StrategyBaseComp.init)..
        '''</summary>
        Friend Shared ReadOnly Property GeometryObjectIsNothingInitStrategiCompBase() As String
            Get
                Return ResourceManager.GetString("GeometryObjectIsNothingInitStrategiCompBase", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Es muss mindestens 1 Dorn vorhanden sein..
        '''</summary>
        Friend Shared ReadOnly Property ItMustBePresentAtLeast1Thorn() As String
            Get
                Return ResourceManager.GetString("ItMustBePresentAtLeast1Thorn", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Länge muss mindestens {0:0.#} cm sein. .
        '''</summary>
        Friend Shared ReadOnly Property LengthMustBe0() As String
            Get
                Return ResourceManager.GetString("LengthMustBe0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to , Auslastung: .
        '''</summary>
        Friend Shared ReadOnly Property LoadDegree() As String
            Get
                Return ResourceManager.GetString("LoadDegree", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Last des Systems stimmt nicht mit der Summe der Dornlasten überein..
        '''</summary>
        Friend Shared ReadOnly Property LoadOfTheSystemDoesNotAgreeWithSumOfTheLoadsOfTheThorns() As String
            Get
                Return ResourceManager.GetString("LoadOfTheSystemDoesNotAgreeWithSumOfTheLoadsOfTheThorns", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to , Einbaulage: .
        '''</summary>
        Friend Shared ReadOnly Property LocationOfInstallation() As String
            Get
                Return ResourceManager.GetString("LocationOfInstallation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Es ist keine Berechnungsstrategie verwendbar..
        '''</summary>
        Friend Shared ReadOnly Property NoStrategyUseable() As String
            Get
                Return ResourceManager.GetString("NoStrategyUseable", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bei nur 1 Dorn kann der Randabstand nicht eingehalten werden..
        '''</summary>
        Friend Shared ReadOnly Property Only1DowelEdgeSpacingCanNotAbide() As String
            Get
                Return ResourceManager.GetString("Only1DowelEdgeSpacingCanNotAbide", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Nur 1 Dorn: Torsionsmomente aus anderen Bauteilen müssen berücksichtigt werden..
        '''</summary>
        Friend Shared ReadOnly Property Only1DowelTwistingMomentsFromOtherComponentsMustBeIncluded() As String
            Get
                Return ResourceManager.GetString("Only1DowelTwistingMomentsFromOtherComponentsMustBeIncluded", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Es darf bei {0} nur 1 Dorn eingesetzt werden..
        '''</summary>
        Friend Shared ReadOnly Property Only1ThornUseable() As String
            Get
                Return ResourceManager.GetString("Only1ThornUseable", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to , zulässige Last: .
        '''</summary>
        Friend Shared ReadOnly Property PermissibleLoad() As String
            Get
                Return ResourceManager.GetString("PermissibleLoad", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Ergebnisliste fehlt (Calculation.selectedIndex)..
        '''</summary>
        Friend Shared ReadOnly Property ResultListIsNothingCalculationSelectedIndex() As String
            Get
                Return ResourceManager.GetString("ResultListIsNothingCalculationSelectedIndex", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Der gewählte Index ist größer als die Anzahl der Ergebnisse..
        '''</summary>
        Friend Shared ReadOnly Property SelectedIndexHigherThenResultListCount() As String
            Get
                Return ResourceManager.GetString("SelectedIndexHigherThenResultListCount", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Sortierart wurde nicht gefunden..
        '''</summary>
        Friend Shared ReadOnly Property SortModusNotFound() As String
            Get
                Return ResourceManager.GetString("SortModusNotFound", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Das statische System kann nicht berechnet werden..
        '''</summary>
        Friend Shared ReadOnly Property StaticSystemCannotBeComputed() As String
            Get
                Return ResourceManager.GetString("StaticSystemCannotBeComputed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Bügelliste ist leer..
        '''</summary>
        Friend Shared ReadOnly Property StirrupListIsEmpty() As String
            Get
                Return ResourceManager.GetString("StirrupListIsEmpty", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Der Randabstand {0:0.#} cm ist zu groß, möglich höchstens {1:0.#} cm..
        '''</summary>
        Friend Shared ReadOnly Property TheEdgeDistance00IsTooBigCanOnlyBe10() As String
            Get
                Return ResourceManager.GetString("TheEdgeDistance00IsTooBigCanOnlyBe10", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Der Randabstand {0:0.#} cm ist zu klein, er muss mindestens {1:0.#} cm sein..
        '''</summary>
        Friend Shared ReadOnly Property TheEdgeDistance00IsTooSmallMustBe10() As String
            Get
                Return ResourceManager.GetString("TheEdgeDistance00IsTooSmallMustBe10", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Der von Ihnen vorgegebene Zwischenabstand ist zu groß, möglich höchstens {0:0.#} cm..
        '''</summary>
        Friend Shared ReadOnly Property TheIntermediateDistanceSpecifiedByYouIsTooBigCanOnlyBe00() As String
            Get
                Return ResourceManager.GetString("TheIntermediateDistanceSpecifiedByYouIsTooBigCanOnlyBe00", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Der von Ihnen vorgegebene Zwischenabstand ist zu klein, er muss mindestens {0:0.#} cm sein..
        '''</summary>
        Friend Shared ReadOnly Property TheIntermediateDistanceSpecifiedByYouIsTooSmallMustBe00() As String
            Get
                Return ResourceManager.GetString("TheIntermediateDistanceSpecifiedByYouIsTooSmallMustBe00", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to {0}: die von Ihnen vorgegebene Dornanzahl kann zwischen {1} und {2} liegen..
        '''</summary>
        Friend Shared ReadOnly Property TheNumberOfThornSpecifiedByYouCanBeBetween1And2() As String
            Get
                Return ResourceManager.GetString("TheNumberOfThornSpecifiedByYouCanBeBetween1And2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Querkrafttragfähigkeit der Platte ohne Querkraftbewehrung ist nachzuweisen (a_D,min unterschritten)..
        '''</summary>
        Friend Shared ReadOnly Property TheShearResistanceOfTheSlabWithoutShearReinforcement() As String
            Get
                Return ResourceManager.GetString("TheShearResistanceOfTheSlabWithoutShearReinforcement", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Dorn {0} muss nach {1:0.#} cm liegen..
        '''</summary>
        Friend Shared ReadOnly Property Thorn0MustLieInTheRangeAfter10() As String
            Get
                Return ResourceManager.GetString("Thorn0MustLieInTheRangeAfter10", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Dorn {0} muss vor {1:0.#} cm liegen..
        '''</summary>
        Friend Shared ReadOnly Property Thorn0MustLieInTheRangeBefore10() As String
            Get
                Return ResourceManager.GetString("Thorn0MustLieInTheRangeBefore10", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Dorndaten fehlen..
        '''</summary>
        Friend Shared ReadOnly Property ThornDataIsNothing() As String
            Get
                Return ResourceManager.GetString("ThornDataIsNothing", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Schubdornliste ist leer..
        '''</summary>
        Friend Shared ReadOnly Property ThrustThornListIsEmpty() As String
            Get
                Return ResourceManager.GetString("ThrustThornListIsEmpty", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Schubdornliste fehlt..
        '''</summary>
        Friend Shared ReadOnly Property ThrustThornListIsNothing() As String
            Get
                Return ResourceManager.GetString("ThrustThornListIsNothing", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Der Schubdorn {0} konnte nicht gelesen werden..
        '''</summary>
        Friend Shared ReadOnly Property Thrustthorn0CouldNtBeParsed() As String
            Get
                Return ResourceManager.GetString("Thrustthorn0CouldNtBeParsed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Der Schubdornindex wurde nicht gefunden..
        '''</summary>
        Friend Shared ReadOnly Property ThrustthornindexCouldNtBeFound() As String
            Get
                Return ResourceManager.GetString("ThrustthornindexCouldNtBeFound", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Unerwarteter Fehler: {0} ({1}, {2}).
        '''</summary>
        Friend Shared ReadOnly Property UnexpectedErrorIn012() As String
            Get
                Return ResourceManager.GetString("UnexpectedErrorIn012", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Unerwarteter Fehler im Rechenkern: {0} ({1}).
        '''</summary>
        Friend Shared ReadOnly Property UnexpectedErrorInCalcKernel() As String
            Get
                Return ResourceManager.GetString("UnexpectedErrorInCalcKernel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Unerwarteter Fehler in der Berechnungssteuerung: {0} ({1}).
        '''</summary>
        Friend Shared ReadOnly Property UnexpectedErrorInCalcManager() As String
            Get
                Return ResourceManager.GetString("UnexpectedErrorInCalcManager", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Unerwarteter Fehler in der Berechnung: {0} ({1}).
        '''</summary>
        Friend Shared ReadOnly Property UnexpectedErrorInCalculation() As String
            Get
                Return ResourceManager.GetString("UnexpectedErrorInCalculation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Fugenhöhe ist unzulässig: sie muss mindestens 100 mm sein und darf das niedrigere Bauteil nicht überragen..
        '''</summary>
        Friend Shared ReadOnly Property UnitJointHightIsOutOfOrder() As String
            Get
                Return ResourceManager.GetString("UnitJointHightIsOutOfOrder", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Fugenhöhe muss mindestens {0:0.#} cm sein. Vergrößern Sie die Bauteilhöhe oder verringern Sie den Versatz..
        '''</summary>
        Friend Shared ReadOnly Property UnitJointHightMustBe0IncreaseTheConstructionUnitHeightOrReduceTheDisalignment() As String
            Get
                Return ResourceManager.GetString("UnitJointHightMustBe0IncreaseTheConstructionUnitHeightOrReduceTheDisalignment", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Fuge fehlt..
        '''</summary>
        Friend Shared ReadOnly Property UnitJointIsNothing() As String
            Get
                Return ResourceManager.GetString("UnitJointIsNothing", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Fugenlänge ist kleiner als 0..
        '''</summary>
        Friend Shared ReadOnly Property UnitJointLengthIsUnder0() As String
            Get
                Return ResourceManager.GetString("UnitJointLengthIsUnder0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Fugenlänge muss größer als {0:0.#} mm sein. Vergrößern Sie die Bauteillänge oder verringern Sie den Versatz..
        '''</summary>
        Friend Shared ReadOnly Property UnitJointLengthMustBe0IncreaseTheConstructionUnitLengthOrReduceTheDisalignment() As String
            Get
                Return ResourceManager.GetString("UnitJointLengthMustBe0IncreaseTheConstructionUnitLengthOrReduceTheDisalignment", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Fuge fehlt (StrategyBaseComp.init)..
        '''</summary>
        Friend Shared ReadOnly Property UnitJointObjectIsNothingInitStrategiCompBase() As String
            Get
                Return ResourceManager.GetString("UnitJointObjectIsNothingInitStrategiCompBase", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Unbekannte Bauteilart..
        '''</summary>
        Friend Shared ReadOnly Property UnknownUnitKind() As String
            Get
                Return ResourceManager.GetString("UnknownUnitKind", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to , x-Abstand: .
        '''</summary>
        Friend Shared ReadOnly Property XDistance() As String
            Get
                Return ResourceManager.GetString("XDistance", resourceCulture)
            End Get
        End Property

    End Class

End Namespace
