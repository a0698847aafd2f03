Option Explicit On
Option Infer On
Imports BELNONIA.Interfaces
Imports BELNONIA.Project

Public Class ReinfFactorySwitch


#Region "Konstruktor"

    Public Sub New()

    End Sub

#End Region


#Region "Private"

    ''' <summary>
    ''' The options service is fetched when the instance is created and must be a MainOptions
    ''' instance.
    ''' </summary>
    Dim _sMainoptions As MainOptions = ApplicationServices.GetInstance.GetService(GetType(IMainOptions))

#End Region

End Class
