Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class splashscreen
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("BELNONIA.splashscreen", GetType(splashscreen).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Fehler, Bemerkungen und Informationen ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property ErrorsNotesAndInformations() As String
            Get
                Return ResourceManager.GetString("ErrorsNotesAndInformations", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Wichtige Hinweise ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property ImportantMessages() As String
            Get
                Return ResourceManager.GetString("ImportantMessages", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Die Eingabewerte genügen den Anforderungen an z.B. statische Berechnungen. ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property InputsAreUseableForCalculation() As String
            Get
                Return ResourceManager.GetString("InputsAreUseableForCalculation", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Start ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property StartButton() As String
            Get
                Return ResourceManager.GetString("StartButton", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die HSD BELNONIA ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property Text() As String
            Get
                Return ResourceManager.GetString("Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Die Berechnung wurde erfolgreich durchgeführt. ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property TheCalculationWasCarriedOutSuccessfully() As String
            Get
                Return ResourceManager.GetString("TheCalculationWasCarriedOutSuccessfully", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Die folgenden Fehler müssen beseitigt werden ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property TheFollowingErrorsMustBeEliminated() As String
            Get
                Return ResourceManager.GetString("TheFollowingErrorsMustBeEliminated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Der Programmzeitraum ist am {0} abgelaufen. ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property TheProgramExpireFormatString() As String
            Get
                Return ResourceManager.GetString("TheProgramExpireFormatString", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Das Programm DEMO ist am {0} abgelaufen. ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property TheProgramExpireFormatStringDEMO() As String
            Get
                Return ResourceManager.GetString("TheProgramExpireFormatStringDEMO", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Der Programmzeitraum ist abgelaufen. Um das Programm zu nutzen ist ein gültiger Freischaltcode notwendig. ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property TheValidationPeriodOfTheProgramHasExpiredYouNeedANewValidAuthorisationCode() As String
            Get
                Return ResourceManager.GetString("TheValidationPeriodOfTheProgramHasExpiredYouNeedANewValidAuthorisationCode", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
