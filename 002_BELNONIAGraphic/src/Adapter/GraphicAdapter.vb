Imports BELNONIA.Interfaces

Namespace Adapter

    ''' <summary>
    ''' Singleton that hands the host one shared 2-D graphic window (the graphics tab) for the
    ''' process; the 2-D twin of BELNONIA.Graphic3D.GraphicAdapter3D.
    ''' </summary>
    Public Class GraphicAdapter
        Implements ICRETGraphicBindingAdapter

        Private Shared locGraphicAdapter As GraphicAdapter
        Private Shared locMutex As New System.Threading.Mutex()

        Private _GraphicWindow As Form

        ''' <summary>
        ''' The mutex serialises the first creation, so concurrent callers never build two adapters.
        ''' </summary>
        Public Shared Function GetInstance() As GraphicAdapter
            locMutex.WaitOne()
            Try
                If locGraphicAdapter Is Nothing Then
                    locGraphicAdapter = New GraphicAdapter()
                End If
            Finally
                locMutex.ReleaseMutex()
            End Try
            Return locGraphicAdapter
        End Function

        Protected Sub New()
            _GraphicWindow = New frmGraphicsTab
        End Sub

        Public ReadOnly Property GraphicWindow As Form Implements ICRETGraphicBindingAdapter.GraphicWindow
            Get
                Return _GraphicWindow
            End Get
        End Property

    End Class

End Namespace
