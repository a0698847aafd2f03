Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("BELNONIA.Resources", GetType(Resources).Assembly)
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
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Übernehmen ähnelt.
        '''</summary>
        Friend ReadOnly Property Apply() As String
            Get
                Return ResourceManager.GetString("Apply", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Automatisch ähnelt.
        '''</summary>
        Friend ReadOnly Property Automatic() As String
            Get
                Return ResourceManager.GetString("Automatic", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Durchgehend ähnelt.
        '''</summary>
        Friend ReadOnly Property ContinuousEnum() As String
            Get
                Return ResourceManager.GetString("ContinuousEnum", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Löschen ähnelt.
        '''</summary>
        Friend ReadOnly Property Delete() As String
            Get
                Return ResourceManager.GetString("Delete", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Löschung ähnelt.
        '''</summary>
        Friend ReadOnly Property Deletion() As String
            Get
                Return ResourceManager.GetString("Deletion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DiameterChar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DiameterChar", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DiameterChar_Disebled() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DiameterChar_Disebled", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge.
        '''</summary>
        Friend ReadOnly Property EMailAdress() As String
            Get
                Return ResourceManager.GetString("EMailAdress", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Absicht vorhandene Lage zu überschreiben ähnelt.
        '''</summary>
        Friend ReadOnly Property ExistingPositionOverridden() As String
            Get
                Return ResourceManager.GetString("ExistingPositionOverridden", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Ø12 ähnelt.
        '''</summary>
        Friend ReadOnly Property F120() As String
            Get
                Return ResourceManager.GetString("F120", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Ohne ähnelt.
        '''</summary>
        Friend ReadOnly Property FreeEnum() As String
            Get
                Return ResourceManager.GetString("FreeEnum", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DALNONO_logo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DALNONO_logo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Aufhängebewehrung über die Stegbreite ähnelt.
        '''</summary>
        Friend ReadOnly Property HangerReinforcement() As String
            Get
                Return ResourceManager.GetString("HangerReinforcement", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Über den Auflagern ähnelt.
        '''</summary>
        Friend ReadOnly Property HangerReinforcementAsx1() As String
            Get
                Return ResourceManager.GetString("HangerReinforcementAsx1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge.
        '''</summary>
        Friend ReadOnly Property HelpFile() As String
            Get
                Return ResourceManager.GetString("HelpFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die 2.22.0.3 ähnelt.
        '''</summary>
        Friend ReadOnly Property HSDCRETVersion() As String
            Get
                Return ResourceManager.GetString("HSDCRETVersion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge.
        '''</summary>
        Friend ReadOnly Property InternetAdress() As String
            Get
                Return ResourceManager.GetString("InternetAdress", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge.
        '''</summary>
        Friend ReadOnly Property JoistFaceEnum() As String
            Get
                Return ResourceManager.GetString("JoistFaceEnum", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge.
        '''</summary>
        Friend ReadOnly Property JoistSideEnum() As String
            Get
                Return ResourceManager.GetString("JoistSideEnum", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Meldator_logo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Meldator_logo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Kein ähnelt.
        '''</summary>
        Friend ReadOnly Property None() As String
            Get
                Return ResourceManager.GetString("None", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Bemerkung ähnelt.
        '''</summary>
        Friend ReadOnly Property Note() As String
            Get
                Return ResourceManager.GetString("Note", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Optimieren ähnelt.
        '''</summary>
        Friend ReadOnly Property OptimizeThornLoadEnum() As String
            Get
                Return ResourceManager.GetString("OptimizeThornLoadEnum", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Sollen die automatisch ermittelten Dornen übernommen werden? ähnelt.
        '''</summary>
        Friend ReadOnly Property ShouldTheAutomaticallyDeterminedShareDowelsBe() As String
            Get
                Return ResourceManager.GetString("ShouldTheAutomaticallyDeterminedShareDowelsBe", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Soll der markierte Dorn gelöscht werden? ähnelt.
        '''</summary>
        Friend ReadOnly Property ShouldTheMarkedShareDowelDeleted() As String
            Get
                Return ResourceManager.GetString("ShouldTheMarkedShareDowelDeleted", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Soll die Lage überschrieben werden? ähnelt.
        '''</summary>
        Friend ReadOnly Property ShouldThePositionBeOverwritten() As String
            Get
                Return ResourceManager.GetString("ShouldThePositionBeOverwritten", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Platte ähnelt.
        '''</summary>
        Friend ReadOnly Property SlabEnum() As String
            Get
                Return ResourceManager.GetString("SlabEnum", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Auflager ähnelt.
        '''</summary>
        Friend ReadOnly Property SupportEnum() As String
            Get
                Return ResourceManager.GetString("SupportEnum", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Der Freischaltcode ist nicht gültig. ähnelt.
        '''</summary>
        Friend ReadOnly Property TheAuthorisationCodeIsNotValid() As String
            Get
                Return ResourceManager.GetString("TheAuthorisationCodeIsNotValid", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Der Freischaltcode ist gültig und das Produkt ist freigeschaltet. ähnelt.
        '''</summary>
        Friend ReadOnly Property TheAuthorisationCodeIsValid() As String
            Get
                Return ResourceManager.GetString("TheAuthorisationCodeIsValid", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Die angeforderte Website konnte nicht geöffnet werden. ähnelt.
        '''</summary>
        Friend ReadOnly Property TheRequestedSiteCouldNotBeOpened() As String
            Get
                Return ResourceManager.GetString("TheRequestedSiteCouldNotBeOpened", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Sollen die markierten Lasten gelöscht werden? ähnelt.
        '''</summary>
        Friend ReadOnly Property TheSelectedLoadsShouldBeDeleted() As String
            Get
                Return ResourceManager.GetString("TheSelectedLoadsShouldBeDeleted", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Querbewehrung ähnelt.
        '''</summary>
        Friend ReadOnly Property TransverseReinforcement() As String
            Get
                Return ResourceManager.GetString("TransverseReinforcement", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge.
        '''</summary>
        Friend ReadOnly Property TransverseReinforcementAsy() As String
            Get
                Return ResourceManager.GetString("TransverseReinforcementAsy", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Wand ähnelt.
        '''</summary>
        Friend ReadOnly Property WallFaceEnum() As String
            Get
                Return ResourceManager.GetString("WallFaceEnum", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Oberseite ähnelt.
        '''</summary>
        Friend ReadOnly Property WallSideEnum() As String
            Get
                Return ResourceManager.GetString("WallSideEnum", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
