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

    ''' <summary>
    ''' A new reinforcement factory for the option AutoReinforcementFactory: optimiced computes the
    ''' lists (ReinforcementFactoryStandard), optimicedWithDataBase takes the spacings from the
    ''' dowel data service (ReinforcementFactoryStandard_DB), onlyDataBase takes the whole record
    ''' from it (ReinforcementFactoryTest1).
    ''' </summary>
    Public Function GetActFactory() As ReinfFactBase
        Select Case _sMainoptions.AutoReinforcementFactory
            Case MainOptions.AutoReinforcementFactoryType.optimicedWithDataBase
                Return New ReinforcementFactoryStandard_DB
            Case MainOptions.AutoReinforcementFactoryType.onlyDataBase
                Return New ReinforcementFactoryTest1
            Case Else
                Return New ReinforcementFactoryStandard
        End Select
    End Function

End Class
