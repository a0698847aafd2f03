Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Friend Class BelnoniaGuardResx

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
                    resourceMan = New Global.System.Resources.ResourceManager("BELNONIA.Guards.BelnoniaGuardResx", GetType(BelnoniaGuardResx).Assembly)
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
        '''  Looks up a localized string similar to Bauteil 1: Der Bewehrungsdurchmesser Asy ist kleiner als Asx1..
        '''</summary>
        Friend Shared ReadOnly Property ConstructionElement1ReineforcementDiameterAsyIsSmallerThanAsx1() As String
            Get
                Return ResourceManager.GetString("ConstructionElement1ReineforcementDiameterAsyIsSmallerThanAsx1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 2: Der Bewehrungsdurchmesser Asy ist kleiner als Asx1..
        '''</summary>
        Friend Shared ReadOnly Property ConstructionElement2ReineforcementDiameterAsyIsSmallerThanAsx1() As String
            Get
                Return ResourceManager.GetString("ConstructionElement2ReineforcementDiameterAsyIsSmallerThanAsx1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 1: Die Höhe ist zu gering..
        '''</summary>
        Friend Shared ReadOnly Property ConstruktionElement1HightTooLow() As String
            Get
                Return ResourceManager.GetString("ConstruktionElement1HightTooLow", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 1: Die Länge ist zu klein..
        '''</summary>
        Friend Shared ReadOnly Property ConstruktionElement1LengthToSmall() As String
            Get
                Return ResourceManager.GetString("ConstruktionElement1LengthToSmall", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 2: Die Höhe ist zu gering..
        '''</summary>
        Friend Shared ReadOnly Property ConstruktionElement2HightTooLow() As String
            Get
                Return ResourceManager.GetString("ConstruktionElement2HightTooLow", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 2: Die Länge ist zu gering..
        '''</summary>
        Friend Shared ReadOnly Property ConstruktionElement2LengthTooLow() As String
            Get
                Return ResourceManager.GetString("ConstruktionElement2LengthTooLow", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 1: Der Durchmesser von Asx1 ist zu groß..
        '''</summary>
        Friend Shared ReadOnly Property DiameterOfAsx1InConstructionElement1IsToBig() As String
            Get
                Return ResourceManager.GetString("DiameterOfAsx1InConstructionElement1IsToBig", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 2: Der Durchmesser von Asx1 ist zu groß..
        '''</summary>
        Friend Shared ReadOnly Property DiameterOfAsx1InConstructionElement2IsToBig() As String
            Get
                Return ResourceManager.GetString("DiameterOfAsx1InConstructionElement2IsToBig", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 1: Der Durchmesser von Asx2 ist zu groß..
        '''</summary>
        Friend Shared ReadOnly Property DiameterOfAsx2InConstructionElement1IsToBig() As String
            Get
                Return ResourceManager.GetString("DiameterOfAsx2InConstructionElement1IsToBig", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 2: Der Durchmesser von Asx2 ist zu groß..
        '''</summary>
        Friend Shared ReadOnly Property DiameterOfAsx2InConstructionElement2IsToBig() As String
            Get
                Return ResourceManager.GetString("DiameterOfAsx2InConstructionElement2IsToBig", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 1: Der allgemein gewählte Bewehrungsdurchmesser ist zu groß..
        '''</summary>
        Friend Shared ReadOnly Property GeneralChoosenReinforcementDiameterInConstructionElement1IsToBig() As String
            Get
                Return ResourceManager.GetString("GeneralChoosenReinforcementDiameterInConstructionElement1IsToBig", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 2: Der allgemein gewählte Bewehrungsdurchmesser ist zu groß..
        '''</summary>
        Friend Shared ReadOnly Property GeneralChoosenReinforcementDiameterInConstructionElement2IsToBig() As String
            Get
                Return ResourceManager.GetString("GeneralChoosenReinforcementDiameterInConstructionElement2IsToBig", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Höhe der Fuge ist zu klein..
        '''</summary>
        Friend Shared ReadOnly Property JointHeigthIsToSmall() As String
            Get
                Return ResourceManager.GetString("JointHeigthIsToSmall", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Die Länge der Fuge ist zu klein..
        '''</summary>
        Friend Shared ReadOnly Property JointLengthToSmall() As String
            Get
                Return ResourceManager.GetString("JointLengthToSmall", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 1: Die seitliche Betondeckung ist zu klein..
        '''</summary>
        Friend Shared ReadOnly Property LateralConcreteCoverInConstructionElement1IsToSmall() As String
            Get
                Return ResourceManager.GetString("LateralConcreteCoverInConstructionElement1IsToSmall", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 2: Die seitliche Betondeckung ist zu klein..
        '''</summary>
        Friend Shared ReadOnly Property LateralConcreteCoverInConstructionElement2IsToSmall() As String
            Get
                Return ResourceManager.GetString("LateralConcreteCoverInConstructionElement2IsToSmall", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Linienlast(en) ragt/ragen über das tragende Bauteil hinaus..
        '''</summary>
        Friend Shared ReadOnly Property LineLoadSRiseSOverTheSupportingElement() As String
            Get
                Return ResourceManager.GetString("LineLoadSRiseSOverTheSupportingElement", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 1: Die untere Betondeckung ist nicht möglich..
        '''</summary>
        Friend Shared ReadOnly Property LowerConcreteCoverInConstructionElement1NotPossible() As String
            Get
                Return ResourceManager.GetString("LowerConcreteCoverInConstructionElement1NotPossible", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 1: Die untere Betondeckung ist zu klein..
        '''</summary>
        Friend Shared ReadOnly Property LowerConcreteCoverInConstructionElement1ToSmall() As String
            Get
                Return ResourceManager.GetString("LowerConcreteCoverInConstructionElement1ToSmall", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 2: Die untere Betondeckung ist nicht möglich..
        '''</summary>
        Friend Shared ReadOnly Property LowerConcreteCoverInConstructionElement2NotPossible() As String
            Get
                Return ResourceManager.GetString("LowerConcreteCoverInConstructionElement2NotPossible", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 2: Die untere Betondeckung ist zu klein..
        '''</summary>
        Friend Shared ReadOnly Property LowerConcreteCoverInConstructionElement2ToSmall() As String
            Get
                Return ResourceManager.GetString("LowerConcreteCoverInConstructionElement2ToSmall", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to (Mindestbetondeckung c_min nach DIN 1045-1).
        '''</summary>
        Friend Shared ReadOnly Property MinimumConcreteCoverCMinAccToDIN10451() As String
            Get
                Return ResourceManager.GetString("MinimumConcreteCoverCMinAccToDIN10451", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to (Mindestbetondeckung nach EN 1992-1-1:2008).
        '''</summary>
        Friend Shared ReadOnly Property MinimumConcreteCoverEN1992112008() As String
            Get
                Return ResourceManager.GetString("MinimumConcreteCoverEN1992112008", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Einzellast(en) ragt/ragen über das tragende Bauteil hinaus..
        '''</summary>
        Friend Shared ReadOnly Property SingleLoadSRiseSOverTheSupportingElement() As String
            Get
                Return ResourceManager.GetString("SingleLoadSRiseSOverTheSupportingElement", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 1: Die obere Betondeckung ist nicht möglich..
        '''</summary>
        Friend Shared ReadOnly Property UpperConcreteCoverInConstructionElement1IsNotPossible() As String
            Get
                Return ResourceManager.GetString("UpperConcreteCoverInConstructionElement1IsNotPossible", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 1: Die obere Betondeckung ist zu klein..
        '''</summary>
        Friend Shared ReadOnly Property UpperConcreteCoverInConstructionElement1ToSmall() As String
            Get
                Return ResourceManager.GetString("UpperConcreteCoverInConstructionElement1ToSmall", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 2: Die obere Betondeckung ist nicht möglich..
        '''</summary>
        Friend Shared ReadOnly Property UpperConcreteCoverInConstructionElement2NotPossible() As String
            Get
                Return ResourceManager.GetString("UpperConcreteCoverInConstructionElement2NotPossible", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bauteil 2: Die obere Betondeckung ist zu klein..
        '''</summary>
        Friend Shared ReadOnly Property UpperConcreteCoverInConstructionElement2ToSmall() As String
            Get
                Return ResourceManager.GetString("UpperConcreteCoverInConstructionElement2ToSmall", resourceCulture)
            End Get
        End Property

    End Class

End Namespace
