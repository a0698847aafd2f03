Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Friend Class BelnoniaGrafic2D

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
                    resourceMan = New Global.System.Resources.ResourceManager("BELNONIA.Graphic.BelnoniaGrafic2D", GetType(BelnoniaGrafic2D).Assembly)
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
        '''  Looks up a localized string similar to Schnitt A-A.
        '''</summary>
        Friend Shared ReadOnly Property CutAA() As String
            Get
                Return ResourceManager.GetString("CutAA", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Detailschnitt A-A.
        '''</summary>
        Friend Shared ReadOnly Property DetailCutAA() As String
            Get
                Return ResourceManager.GetString("DetailCutAA", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Detailschnitt Aufnahmebauteil.
        '''</summary>
        Friend Shared ReadOnly Property DetailCutBearingComponent() As String
            Get
                Return ResourceManager.GetString("DetailCutBearingComponent", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Detailschnitt Tragbauteil.
        '''</summary>
        Friend Shared ReadOnly Property DetailCutCarryingComponent() As String
            Get
                Return ResourceManager.GetString("DetailCutCarryingComponent", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Detail Schnittskizze.
        '''</summary>
        Friend Shared ReadOnly Property DetailScetchCut() As String
            Get
                Return ResourceManager.GetString("DetailScetchCut", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Höhe H.
        '''</summary>
        Friend Shared ReadOnly Property HightH() As String
            Get
                Return ResourceManager.GetString("HightH", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to bauseitige.
        '''</summary>
        Friend Shared ReadOnly Property InPlace() As String
            Get
                Return ResourceManager.GetString("InPlace", resourceCulture)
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
        '''  Looks up a localized string similar to Fugendetail.
        '''</summary>
        Friend Shared ReadOnly Property JointDetail() As String
            Get
                Return ResourceManager.GetString("JointDetail", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Fugenhöhe Hj.
        '''</summary>
        Friend Shared ReadOnly Property JointHightHj() As String
            Get
                Return ResourceManager.GetString("JointHightHj", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Fugenlänge LJ.
        '''</summary>
        Friend Shared ReadOnly Property JointLengthLJ() As String
            Get
                Return ResourceManager.GetString("JointLengthLJ", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Länge L.
        '''</summary>
        Friend Shared ReadOnly Property LengthL() As String
            Get
                Return ResourceManager.GetString("LengthL", resourceCulture)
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
        '''  Looks up a localized string similar to mit lbd verankern.
        '''</summary>
        Friend Shared ReadOnly Property MustBeLBdAnchored() As String
            Get
                Return ResourceManager.GetString("MustBeLBdAnchored", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mit lb,net verankern.
        '''</summary>
        Friend Shared ReadOnly Property MustBeLbNetAnchored() As String
            Get
                Return ResourceManager.GetString("MustBeLbNetAnchored", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Übersicht der Bewehrungsteile.
        '''</summary>
        Friend Shared ReadOnly Property OverviewOfTheReinforcementParts() As String
            Get
                Return ResourceManager.GetString("OverviewOfTheReinforcementParts", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to  Stück.
        '''</summary>
        Friend Shared ReadOnly Property Piece() As String
            Get
                Return ResourceManager.GetString("Piece", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pos. {0}.
        '''</summary>
        Friend Shared ReadOnly Property Pos0() As String
            Get
                Return ResourceManager.GetString("Pos0", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pos. {0}: {1} Ø {2}.
        '''</summary>
        Friend Shared ReadOnly Property Pos01DurchM2() As String
            Get
                Return ResourceManager.GetString("Pos01DurchM2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pos. {0}: {3} x {1} Ø {2}.
        '''</summary>
        Friend Shared ReadOnly Property Pos03X1DurchM2() As String
            Get
                Return ResourceManager.GetString("Pos03X1DurchM2", resourceCulture)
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
        '''  Looks up a localized string similar to Bewehrungsmatte.
        '''</summary>
        Friend Shared ReadOnly Property ReinforcementMat() As String
            Get
                Return ResourceManager.GetString("ReinforcementMat", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Schnittskizze.
        '''</summary>
        Friend Shared ReadOnly Property ScetchCut() As String
            Get
                Return ResourceManager.GetString("ScetchCut", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ansicht Tragbauteil.
        '''</summary>
        Friend Shared ReadOnly Property ViewCarryingComponent() As String
            Get
                Return ResourceManager.GetString("ViewCarryingComponent", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Breite W.
        '''</summary>
        Friend Shared ReadOnly Property WidthW() As String
            Get
                Return ResourceManager.GetString("WidthW", resourceCulture)
            End Get
        End Property

    End Class

End Namespace
