Option Strict On
Option Explicit On


Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class BELNONIADetCalcValueResx

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("BELNONIA.DetCalcValue.BELNONIADetCalcValueResx", GetType(BELNONIADetCalcValueResx).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property CalculationObjectIsNothing() As String
            Get
                Return ResourceManager.GetString("CalculationObjectIsNothing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculationObjektIsNothing() As String
            Get
                Return ResourceManager.GetString("CalculationObjektIsNothing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CompIsNothingReinforcementFactoryTest1() As String
            Get
                Return ResourceManager.GetString("CompIsNothingReinforcementFactoryTest1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ComponentDepthIsTooSmall() As String
            Get
                Return ResourceManager.GetString("ComponentDepthIsTooSmall", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ComponentHightIsTooSmall() As String
            Get
                Return ResourceManager.GetString("ComponentHightIsTooSmall", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ComponentHightTooSmallFor0() As String
            Get
                Return ResourceManager.GetString("ComponentHightTooSmallFor0", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ComponentIsNothing() As String
            Get
                Return ResourceManager.GetString("ComponentIsNothing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ConcreteCouldNotBeParsed() As String
            Get
                Return ResourceManager.GetString("ConcreteCouldNotBeParsed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ConcreteCoveringIsTooSmall() As String
            Get
                Return ResourceManager.GetString("ConcreteCoveringIsTooSmall", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CouldnTDetemineReinforcementDiameterList() As String
            Get
                Return ResourceManager.GetString("CouldnTDetemineReinforcementDiameterList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CouldnTDetemineReinforcementLists() As String
            Get
                Return ResourceManager.GetString("CouldnTDetemineReinforcementLists", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CouldnTFindBearableSolutionReinforcementData() As String
            Get
                Return ResourceManager.GetString("CouldnTFindBearableSolutionReinforcementData", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Diameter0NessesaryBarCount() As String
            Get
                Return ResourceManager.GetString("Diameter0NessesaryBarCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Diameter0NessesarySirrupCount() As String
            Get
                Return ResourceManager.GetString("Diameter0NessesarySirrupCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Diameter0VrdCIs1000ShouldBe2000() As String
            Get
                Return ResourceManager.GetString("Diameter0VrdCIs1000ShouldBe2000", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DiameterOfSteelIsTooSmall() As String
            Get
                Return ResourceManager.GetString("DiameterOfSteelIsTooSmall", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DistanceToFreeEdgeIsTooSmall() As String
            Get
                Return ResourceManager.GetString("DistanceToFreeEdgeIsTooSmall", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorInThornData() As String
            Get
                Return ResourceManager.GetString("ErrorInThornData", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorUserdefinedReinforcementPositionData() As String
            Get
                Return ResourceManager.GetString("ErrorUserdefinedReinforcementPositionData", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InitForAllReinforcementDiameters() As String
            Get
                Return ResourceManager.GetString("InitForAllReinforcementDiameters", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InitWithDeterminedReinforcement() As String
            Get
                Return ResourceManager.GetString("InitWithDeterminedReinforcement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoComponentData() As String
            Get
                Return ResourceManager.GetString("NoComponentData", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoUserdefinedReinforcementPositionData() As String
            Get
                Return ResourceManager.GetString("NoUserdefinedReinforcementPositionData", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReinforcementDiameterIncorrect() As String
            Get
                Return ResourceManager.GetString("ReinforcementDiameterIncorrect", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThornIsNothing() As String
            Get
                Return ResourceManager.GetString("ThornIsNothing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnexpectedErrorInConcrData1() As String
            Get
                Return ResourceManager.GetString("UnexpectedErrorInConcrData1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnexpectedErrorInReinfFactBase() As String
            Get
                Return ResourceManager.GetString("UnexpectedErrorInReinfFactBase", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnexpectedErrorInReinforcementData() As String
            Get
                Return ResourceManager.GetString("UnexpectedErrorInReinforcementData", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnexpectedErrorInReinforcementFactoryUserDefault() As String
            Get
                Return ResourceManager.GetString("UnexpectedErrorInReinforcementFactoryUserDefault", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnknownThrustthorn0() As String
            Get
                Return ResourceManager.GetString("UnknownThrustthorn0", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VExValueIsNothing() As String
            Get
                Return ResourceManager.GetString("VExValueIsNothing", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
