Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Friend Class BELNONIAPrintingResx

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
                    resourceMan = New Global.System.Resources.ResourceManager("BELNONIA.Printing.BELNONIAPrintingResx", GetType(BELNONIAPrintingResx).Assembly)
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
        '''  Looks up a localized string similar to und Bewehrung gemäß Biegebemessung:.
        '''</summary>
        Friend Shared ReadOnly Property AccordingToTheBendingDesign() As String
            Get
                Return ResourceManager.GetString("AccordingToTheBendingDesign", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bewehrung gemäß Dübelbemessung.
        '''</summary>
        Friend Shared ReadOnly Property AccordingToTheDowelDesign() As String
            Get
                Return ResourceManager.GetString("AccordingToTheDowelDesign", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Eine zusätzliche Rissüberdrückungsbewehrung in der Platte.
        '''</summary>
        Friend Shared ReadOnly Property AnAdditionalSlabShearReinforcement_1() As String
            Get
                Return ResourceManager.GetString("AnAdditionalSlabShearReinforcement_1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to wird empfohlen..
        '''</summary>
        Friend Shared ReadOnly Property AnAdditionalSlabShearReinforcement_2() As String
            Get
                Return ResourceManager.GetString("AnAdditionalSlabShearReinforcement_2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Anordnung.
        '''</summary>
        Friend Shared ReadOnly Property Arangement() As String
            Get
                Return ResourceManager.GetString("Arangement", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bereich .
        '''</summary>
        Friend Shared ReadOnly Property Area() As String
            Get
                Return ResourceManager.GetString("Area", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to am Dübel {0}.
        '''</summary>
        Friend Shared ReadOnly Property AtDowel0() As String
            Get
                Return ResourceManager.GetString("AtDowel0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to automatisch, max. {0:0.0} cm.
        '''</summary>
        Friend Shared ReadOnly Property Automatic000Cm() As String
            Get
                Return ResourceManager.GetString("Automatic000Cm", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Aufnahmebauteil ({0}).
        '''</summary>
        Friend Shared ReadOnly Property BearingComp0() As String
            Get
                Return ResourceManager.GetString("BearingComp0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Aufnahmebauteil.
        '''</summary>
        Friend Shared ReadOnly Property BearingComponent() As String
            Get
                Return ResourceManager.GetString("BearingComponent", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Tragbauteil ({0}).
        '''</summary>
        Friend Shared ReadOnly Property CarryingComp0() As String
            Get
                Return ResourceManager.GetString("CarryingComp0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Tragbauteil.
        '''</summary>
        Friend Shared ReadOnly Property CarryingComponent() As String
            Get
                Return ResourceManager.GetString("CarryingComponent", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Gewählt.
        '''</summary>
        Friend Shared ReadOnly Property Choosen() As String
            Get
                Return ResourceManager.GetString("Choosen", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Zusammenstellung nach Positionen.
        '''</summary>
        Friend Shared ReadOnly Property CompilationByPositions() As String
            Get
                Return ResourceManager.GetString("CompilationByPositions", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Zusammenstellung der benötigten Elemente.
        '''</summary>
        Friend Shared ReadOnly Property CompilationOfTheRequiredElements() As String
            Get
                Return ResourceManager.GetString("CompilationOfTheRequiredElements", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 1 (Aufnahme).
        '''</summary>
        Friend Shared ReadOnly Property Component1Bearing() As String
            Get
                Return ResourceManager.GetString("Component1Bearing", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 2 (Trag).
        '''</summary>
        Friend Shared ReadOnly Property Component2Carrying() As String
            Get
                Return ResourceManager.GetString("Component2Carrying", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil überlastet!.
        '''</summary>
        Friend Shared ReadOnly Property ComponentOverloaded() As String
            Get
                Return ResourceManager.GetString("ComponentOverloaded", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Berechnungslistung fehlt.
        '''</summary>
        Friend Shared ReadOnly Property ComputerListingMissing() As String
            Get
                Return ResourceManager.GetString("ComputerListingMissing", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Betondeckung.
        '''</summary>
        Friend Shared ReadOnly Property ConcreteCover() As String
            Get
                Return ResourceManager.GetString("ConcreteCover", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DALNONO Schubdornsystem HSD.
        '''</summary>
        Friend Shared ReadOnly Property DALNONOShareDowelSystemHSD() As String
            Get
                Return ResourceManager.GetString("DALNONOShareDowelSystemHSD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DALNONO Schubdornsystem HSD, Zulassungs-Nr. {0}.
        '''</summary>
        Friend Shared ReadOnly Property DALNONOShareDowelSystemHSDAdmNoZ157253() As String
            Get
                Return ResourceManager.GetString("DALNONOShareDowelSystemHSDAdmNoZ157253", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Längsbewehrungsgrad.
        '''</summary>
        Friend Shared ReadOnly Property DegreeOfReinforcement() As String
            Get
                Return ResourceManager.GetString("DegreeOfReinforcement", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Tiefe.
        '''</summary>
        Friend Shared ReadOnly Property Depth() As String
            Get
                Return ResourceManager.GetString("Depth", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Detail Schnitt A-A.
        '''</summary>
        Friend Shared ReadOnly Property DetailCutAA() As String
            Get
                Return ResourceManager.GetString("DetailCutAA", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Abmessungen der Anschlussfuge.
        '''</summary>
        Friend Shared ReadOnly Property DimensionOfTheUnitJoint() As String
            Get
                Return ResourceManager.GetString("DimensionOfTheUnitJoint", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Abmessungen der Bauteile.
        '''</summary>
        Friend Shared ReadOnly Property DimensionsOfTheComponents() As String
            Get
                Return ResourceManager.GetString("DimensionsOfTheComponents", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Verteilung manuell.
        '''</summary>
        Friend Shared ReadOnly Property DistributiomManual() As String
            Get
                Return ResourceManager.GetString("DistributiomManual", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Verteilung gleichmäßig.
        '''</summary>
        Friend Shared ReadOnly Property DistributionEvenly() As String
            Get
                Return ResourceManager.GetString("DistributionEvenly", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Dübel {0} zum Rand.
        '''</summary>
        Friend Shared ReadOnly Property Dowel0ToEdge() As String
            Get
                Return ResourceManager.GetString("Dowel0ToEdge", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Dübel {0} zu Dübel {1}.
        '''</summary>
        Friend Shared ReadOnly Property Dowel0ZuDowel1() As String
            Get
                Return ResourceManager.GetString("Dowel0ZuDowel1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Dübelabstand.
        '''</summary>
        Friend Shared ReadOnly Property DowelDistance() As String
            Get
                Return ResourceManager.GetString("DowelDistance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to unten.
        '''</summary>
        Friend Shared ReadOnly Property Down() As String
            Get
                Return ResourceManager.GetString("Down", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Element.
        '''</summary>
        Friend Shared ReadOnly Property Element() As String
            Get
                Return ResourceManager.GetString("Element", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Endpunkt [cm].
        '''</summary>
        Friend Shared ReadOnly Property EndPointCm() As String
            Get
                Return ResourceManager.GetString("EndPointCm", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to F 90 mit DALNONO Brandschutzmanschette.
        '''</summary>
        Friend Shared ReadOnly Property F90WithDALNONOFireResistanceCuff() As String
            Get
                Return ResourceManager.GetString("F90WithDALNONOFireResistanceCuff", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Eigenschaften der Bauteile.
        '''</summary>
        Friend Shared ReadOnly Property FeaturesOfTheComponents() As String
            Get
                Return ResourceManager.GetString("FeaturesOfTheComponents", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Feuerwiderstand: {0}.
        '''</summary>
        Friend Shared ReadOnly Property FireResistance0() As String
            Get
                Return ResourceManager.GetString("FireResistance0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Freies Bauteil.
        '''</summary>
        Friend Shared ReadOnly Property FreeComponent() As String
            Get
                Return ResourceManager.GetString("FreeComponent", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Grafische Darstellung der Anschlussvariante.
        '''</summary>
        Friend Shared ReadOnly Property GraphicRepresentationOfTheConnectionVariant() As String
            Get
                Return ResourceManager.GetString("GraphicRepresentationOfTheConnectionVariant", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Grafische Darstellung der Lasten.
        '''</summary>
        Friend Shared ReadOnly Property GraphicRepresentationOfTheLoads() As String
            Get
                Return ResourceManager.GetString("GraphicRepresentationOfTheLoads", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Grafische Darstellung der Bewehrungsdetails.
        '''</summary>
        Friend Shared ReadOnly Property GraphicRepresentationOfTheReinforcementDetails() As String
            Get
                Return ResourceManager.GetString("GraphicRepresentationOfTheReinforcementDetails", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bemessungsprogramm HSD, Version {0}.
        '''</summary>
        Friend Shared ReadOnly Property HALFENDEHASizingProgrammHSDVersion0() As String
            Get
                Return ResourceManager.GetString("HALFENDEHASizingProgrammHSDVersion0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Aufhängebewehrung.
        '''</summary>
        Friend Shared ReadOnly Property HangerReinforcement() As String
            Get
                Return ResourceManager.GetString("HangerReinforcement", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Höhe.
        '''</summary>
        Friend Shared ReadOnly Property Hight() As String
            Get
                Return ResourceManager.GetString("Hight", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Höhenversatz.
        '''</summary>
        Friend Shared ReadOnly Property HightDisalignment() As String
            Get
                Return ResourceManager.GetString("HightDisalignment", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Höhe h&lt;/bot/F/&gt;.
        '''</summary>
        Friend Shared ReadOnly Property HightHBotF() As String
            Get
                Return ResourceManager.GetString("HightHBotF", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Einzellasten.
        '''</summary>
        Friend Shared ReadOnly Property IndividualLoads() As String
            Get
                Return ResourceManager.GetString("IndividualLoads", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Es gibt keine Zusammenstellung der Elemente..
        '''</summary>
        Friend Shared ReadOnly Property ItIsNotACompilationOfTheElementsExist() As String
            Get
                Return ResourceManager.GetString("ItIsNotACompilationOfTheElementsExist", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Balkenseite.
        '''</summary>
        Friend Shared ReadOnly Property JoistSide() As String
            Get
                Return ResourceManager.GetString("JoistSide", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Längenversatz.
        '''</summary>
        Friend Shared ReadOnly Property LengtDisalignment() As String
            Get
                Return ResourceManager.GetString("LengtDisalignment", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Länge am Anschluss.
        '''</summary>
        Friend Shared ReadOnly Property LengthAtTheJoint() As String
            Get
                Return ResourceManager.GetString("LengthAtTheJoint", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Länge l&lt;/bot/F/&gt;.
        '''</summary>
        Friend Shared ReadOnly Property LengthLBotF() As String
            Get
                Return ResourceManager.GetString("LengthLBotF", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Begrenzung durch den max. Biegewiderstand im Abstand.
        '''</summary>
        Friend Shared ReadOnly Property LimitationByTheMaximumBendingResistanceAtDistance() As String
            Get
                Return ResourceManager.GetString("LimitationByTheMaximumBendingResistanceAtDistance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Begrenzung durch die Momenten-Querkraft-Interaktion.
        '''</summary>
        Friend Shared ReadOnly Property LimitationByTheMomentShearInteraction() As String
            Get
                Return ResourceManager.GetString("LimitationByTheMomentShearInteraction", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Begrenzung durch die zusätzliche Plattenrandbewehrung.
        '''</summary>
        Friend Shared ReadOnly Property LimitationForceAdditionalSlabBorderReinforcement() As String
            Get
                Return ResourceManager.GetString("LimitationForceAdditionalSlabBorderReinforcement", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Begrenzung durch die Betondruckstreben.
        '''</summary>
        Friend Shared ReadOnly Property LimitationResistanceConcreteCompressionStruts() As String
            Get
                Return ResourceManager.GetString("LimitationResistanceConcreteCompressionStruts", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Linienlasten.
        '''</summary>
        Friend Shared ReadOnly Property LineLoads() As String
            Get
                Return ResourceManager.GetString("LineLoads", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Last.
        '''</summary>
        Friend Shared ReadOnly Property Load() As String
            Get
                Return ResourceManager.GetString("Load", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Lastbereich.
        '''</summary>
        Friend Shared ReadOnly Property LoadAreas() As String
            Get
                Return ResourceManager.GetString("LoadAreas", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Lasten.
        '''</summary>
        Friend Shared ReadOnly Property Loads() As String
            Get
                Return ResourceManager.GetString("Loads", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Längsbewehrung.
        '''</summary>
        Friend Shared ReadOnly Property LongitudinalReinforcement() As String
            Get
                Return ResourceManager.GetString("LongitudinalReinforcement", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Minimale Plattendicke.
        '''</summary>
        Friend Shared ReadOnly Property MinSlabThickness() As String
            Get
                Return ResourceManager.GetString("MinSlabThickness", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Minimaler Dübelabstand.
        '''</summary>
        Friend Shared ReadOnly Property MinimalDowelDistance() As String
            Get
                Return ResourceManager.GetString("MinimalDowelDistance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Minimaler Randabstand des Dübels.
        '''</summary>
        Friend Shared ReadOnly Property MinimalEdgeDistanceOfTheDowel() As String
            Get
                Return ResourceManager.GetString("MinimalEdgeDistanceOfTheDowel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Minimalwert aus V&lt;/bot/Rd,s/&gt;, V&lt;/bot/Rd,ct/&gt; und V&lt;/bot/Rd,c/&gt;.
        '''</summary>
        Friend Shared ReadOnly Property MinimalValueOfVBotRdSVBotRdCtVBotRdC() As String
            Get
                Return ResourceManager.GetString("MinimalValueOfVBotRdSVBotRdCtVBotRdC", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Fehlende Daten am Bauteil.
        '''</summary>
        Friend Shared ReadOnly Property MissingComponentData() As String
            Get
                Return ResourceManager.GetString("MissingComponentData", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Fehlende Daten in der Bewehrung.
        '''</summary>
        Friend Shared ReadOnly Property MissingReinforcementData() As String
            Get
                Return ResourceManager.GetString("MissingReinforcementData", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to {0} ist im Bereich a&lt;/bot/D,min/&gt;/2 rechts und links des Dübels vorzusehen..
        '''</summary>
        Friend Shared ReadOnly Property MustBeProvidedInTheAreaADMin2RigthAndLeftHandOfTheDowel() As String
            Get
                Return ResourceManager.GetString("MustBeProvidedInTheAreaADMin2RigthAndLeftHandOfTheDowel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Keine Brandschutzmaßnahmen vorgesehen.
        '''</summary>
        Friend Shared ReadOnly Property NoFireSafetyMeasuresPlanned() As String
            Get
                Return ResourceManager.GetString("NoFireSafetyMeasuresPlanned", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Keine Einzellasten in der Einzellastliste vorhanden..
        '''</summary>
        Friend Shared ReadOnly Property NoIndividualLoadsAtIndividualLoadList() As String
            Get
                Return ResourceManager.GetString("NoIndividualLoadsAtIndividualLoadList", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Keine Linienlasten in der Linienlastliste vorhanden..
        '''</summary>
        Friend Shared ReadOnly Property NoLinearLoadsInLinearLoadList() As String
            Get
                Return ResourceManager.GetString("NoLinearLoadsInLinearLoadList", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Anzahl gleicher Fugen.
        '''</summary>
        Friend Shared ReadOnly Property NumberOfJointsWhichAreTheSame() As String
            Get
                Return ResourceManager.GetString("NumberOfJointsWhichAreTheSame", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Anzahl.
        '''</summary>
        Friend Shared ReadOnly Property NumberOfUnits() As String
            Get
                Return ResourceManager.GetString("NumberOfUnits", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Nur ein Dübel im Anschluss.
        '''</summary>
        Friend Shared ReadOnly Property Only1DowelInConstruktion() As String
            Get
                Return ResourceManager.GetString("Only1DowelInConstruktion", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Optimale Auslastung.
        '''</summary>
        Friend Shared ReadOnly Property OptimalExtentOfUtilization() As String
            Get
                Return ResourceManager.GetString("OptimalExtentOfUtilization", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stückliste.
        '''</summary>
        Friend Shared ReadOnly Property PartsList() As String
            Get
                Return ResourceManager.GetString("PartsList", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Eintragspunkt [cm].
        '''</summary>
        Friend Shared ReadOnly Property PointOfLoadIntranceCm() As String
            Get
                Return ResourceManager.GetString("PointOfLoadIntranceCm", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Position.
        '''</summary>
        Friend Shared ReadOnly Property Position() As String
            Get
                Return ResourceManager.GetString("Position", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Druckvorschau Stückliste.
        '''</summary>
        Friend Shared ReadOnly Property PrintPreviewPartsList() As String
            Get
                Return ResourceManager.GetString("PrintPreviewPartsList", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Druckvorschau Ergebnisse.
        '''</summary>
        Friend Shared ReadOnly Property PrintPreviewResults() As String
            Get
                Return ResourceManager.GetString("PrintPreviewResults", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Drucken ist nicht möglich: {0}.
        '''</summary>
        Friend Shared ReadOnly Property PrintingImpossible0() As String
            Get
                Return ResourceManager.GetString("PrintingImpossible0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Nachweis für.
        '''</summary>
        Friend Shared ReadOnly Property ProofFor() As String
            Get
                Return ResourceManager.GetString("ProofFor", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Durchstanzen.
        '''</summary>
        Friend Shared ReadOnly Property PunchingShear() As String
            Get
                Return ResourceManager.GetString("PunchingShear", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Betongüte.
        '''</summary>
        Friend Shared ReadOnly Property QualityConcrete() As String
            Get
                Return ResourceManager.GetString("QualityConcrete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Tragwiderstand am Dübel {0} bei x&lt;/bot/D/&gt; = {1:0.0} cm.
        '''</summary>
        Friend Shared ReadOnly Property RatedResistanceAtDowel0() As String
            Get
                Return ResourceManager.GetString("RatedResistanceAtDowel0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Minderung bei Unterschreitung des Mindestdübelabstands.
        '''</summary>
        Friend Shared ReadOnly Property ReductionFactorByFallsBelowTheMinimumDowelDistance() As String
            Get
                Return ResourceManager.GetString("ReductionFactorByFallsBelowTheMinimumDowelDistance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bewehrung.
        '''</summary>
        Friend Shared ReadOnly Property Reinforcement() As String
            Get
                Return ResourceManager.GetString("Reinforcement", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Liste der Bewehrung ist leer.
        '''</summary>
        Friend Shared ReadOnly Property ReinforcementListIsEmpty() As String
            Get
                Return ResourceManager.GetString("ReinforcementListIsEmpty", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bemerkung.
        '''</summary>
        Friend Shared ReadOnly Property Remark() As String
            Get
                Return ResourceManager.GetString("Remark", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Querkrafttragfähigkeit der Platte.
        '''</summary>
        Friend Shared ReadOnly Property ShearCapacityOfTheSlab() As String
            Get
                Return ResourceManager.GetString("ShearCapacityOfTheSlab", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bemessungsmaßgebender Tragwiderstand.
        '''</summary>
        Friend Shared ReadOnly Property SizeDeterminingTaxResistance() As String
            Get
                Return ResourceManager.GetString("SizeDeterminingTaxResistance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bemessung.
        '''</summary>
        Friend Shared ReadOnly Property Sizing() As String
            Get
                Return ResourceManager.GetString("Sizing", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Platte.
        '''</summary>
        Friend Shared ReadOnly Property Slab() As String
            Get
                Return ResourceManager.GetString("Slab", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Anfangspunkt [cm].
        '''</summary>
        Friend Shared ReadOnly Property StartPointCm() As String
            Get
                Return ResourceManager.GetString("StartPointCm", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Statische Nutzhöhe.
        '''</summary>
        Friend Shared ReadOnly Property StaticUsefulHight() As String
            Get
                Return ResourceManager.GetString("StaticUsefulHight", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stahlversagen.
        '''</summary>
        Friend Shared ReadOnly Property SteelFailure() As String
            Get
                Return ResourceManager.GetString("SteelFailure", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Artikel-Nr..
        '''</summary>
        Friend Shared ReadOnly Property StockNo() As String
            Get
                Return ResourceManager.GetString("StockNo", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Zusammenfassung der Elemente der gewählten Positionen.
        '''</summary>
        Friend Shared ReadOnly Property SummaryOfTheElementsOfTheElectedPositions() As String
            Get
                Return ResourceManager.GetString("SummaryOfTheElementsOfTheElectedPositions", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Auflager.
        '''</summary>
        Friend Shared ReadOnly Property Support() As String
            Get
                Return ResourceManager.GetString("Support", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to &lt;/TAB[{0}]/&gt;bei x&lt;/bot/D/&gt; = {1:0.0} cm.
        '''</summary>
        Friend Shared ReadOnly Property TAB0At100Cm() As String
            Get
                Return ResourceManager.GetString("TAB0At100Cm", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to &lt;/TAB[{0}]/&gt;Auslastungsgrad am Dübel {1}.
        '''</summary>
        Friend Shared ReadOnly Property TAB0LoadDegree() As String
            Get
                Return ResourceManager.GetString("TAB0LoadDegree", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to &lt;/TAB[{0}]/&gt;max. Last am Dübel {1}.
        '''</summary>
        Friend Shared ReadOnly Property TAB0MaxLoadAtDowel1() As String
            Get
                Return ResourceManager.GetString("TAB0MaxLoadAtDowel1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to &lt;/TAB[{0}]/&gt;(Nr. {1}, höchstbelasteter Dübel).
        '''</summary>
        Friend Shared ReadOnly Property TAB0No10MostLoadedDowel() As String
            Get
                Return ResourceManager.GetString("TAB0No10MostLoadedDowel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Bemessung einschließlich der statischen Werte gilt nur für die Verwendung des DALNONO Schubdornsystems HSD..
        '''</summary>
        Friend Shared ReadOnly Property TheDesignIncludingTheStaticValuesDoesOnlyApply() As String
            Get
                Return ResourceManager.GetString("TheDesignIncludingTheStaticValuesDoesOnlyApply", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to der größere Wert ist einzulegen..
        '''</summary>
        Friend Shared ReadOnly Property TheMaximumValueHasToBeInserted() As String
            Get
                Return ResourceManager.GetString("TheMaximumValueHasToBeInserted", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Es sind keine Positionen mit Elementen vorhanden..
        '''</summary>
        Friend Shared ReadOnly Property ThereAreNoPositionsAvailableWithElements() As String
            Get
                Return ResourceManager.GetString("ThereAreNoPositionsAvailableWithElements", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ausbruch der Betonkante.
        '''</summary>
        Friend Shared ReadOnly Property UltimateOfConcreteEdge() As String
            Get
                Return ResourceManager.GetString("UltimateOfConcreteEdge", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Unerwarteter Fehler.
        '''</summary>
        Friend Shared ReadOnly Property UnexpectedError() As String
            Get
                Return ResourceManager.GetString("UnexpectedError", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Unbekannt.
        '''</summary>
        Friend Shared ReadOnly Property Unknown() As String
            Get
                Return ResourceManager.GetString("Unknown", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Unbekanntes Bauteil.
        '''</summary>
        Friend Shared ReadOnly Property UnknownComponent() As String
            Get
                Return ResourceManager.GetString("UnknownComponent", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to oben.
        '''</summary>
        Friend Shared ReadOnly Property Up() As String
            Get
                Return ResourceManager.GetString("Up", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Verwendete Dübel:.
        '''</summary>
        Friend Shared ReadOnly Property UsedDowelTypesInTheJoint() As String
            Get
                Return ResourceManager.GetString("UsedDowelTypesInTheJoint", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Schnitt Aufnahmebauteil.
        '''</summary>
        Friend Shared ReadOnly Property ViewCutBearingComponent() As String
            Get
                Return ResourceManager.GetString("ViewCutBearingComponent", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Schnitt Tragbauteil.
        '''</summary>
        Friend Shared ReadOnly Property ViewCutCarryingComponent() As String
            Get
                Return ResourceManager.GetString("ViewCutCarryingComponent", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Wandstirnseite.
        '''</summary>
        Friend Shared ReadOnly Property WallFace() As String
            Get
                Return ResourceManager.GetString("WallFace", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Wandseite.
        '''</summary>
        Friend Shared ReadOnly Property WallSide() As String
            Get
                Return ResourceManager.GetString("WallSide", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Breite b&lt;/bot/F/&gt;.
        '''</summary>
        Friend Shared ReadOnly Property WidthBBotF() As String
            Get
                Return ResourceManager.GetString("WidthBBotF", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Breite des Betonkörpers.
        '''</summary>
        Friend Shared ReadOnly Property WidthConcreteConeBw() As String
            Get
                Return ResourceManager.GetString("WidthConcreteConeBw", resourceCulture)
            End Get
        End Property

    End Class

End Namespace
