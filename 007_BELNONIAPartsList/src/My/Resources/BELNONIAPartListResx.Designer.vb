Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Friend Class BELNONIAPartListResx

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
                    resourceMan = New Global.System.Resources.ResourceManager("BELNONIA.PartsList.BELNONIAPartListResx", GetType(BELNONIAPartListResx).Assembly)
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
        '''  Looks up a localized string similar to Element nicht gefunden, keine Artikel-Nr..
        '''</summary>
        Friend Shared ReadOnly Property ElementNotFoundNoStockNo() As String
            Get
                Return ResourceManager.GetString("ElementNotFoundNoStockNo", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Fertig stellen.
        '''</summary>
        Friend Shared ReadOnly Property Finish() As String
            Get
                Return ResourceManager.GetString("Finish", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Weiter &gt;.
        '''</summary>
        Friend Shared ReadOnly Property NextPage() As String
            Get
                Return ResourceManager.GetString("NextPage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Positionen.
        '''</summary>
        Friend Shared ReadOnly Property Positions() As String
            Get
                Return ResourceManager.GetString("Positions", resourceCulture)
            End Get
        End Property

    End Class

End Namespace
