Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Friend Class BelnoniaProjectResx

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
                    resourceMan = New Global.System.Resources.ResourceManager("BELNONIA.Project.BelnoniaProjectResx", GetType(BelnoniaProjectResx).Assembly)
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
        '''  Looks up a localized string similar to Wichtige Meldungen.
        '''</summary>
        Friend Shared ReadOnly Property ImportantMessages() As String
            Get
                Return ResourceManager.GetString("ImportantMessages", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ungültiger Verweistyp im Abschnitt Services: .
        '''</summary>
        Friend Shared ReadOnly Property InvalidReferenceTypeReference() As String
            Get
                Return ResourceManager.GetString("InvalidReferenceTypeReference", resourceCulture)
            End Get
        End Property

    End Class

End Namespace
