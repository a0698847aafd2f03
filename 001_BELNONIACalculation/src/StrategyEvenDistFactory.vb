' Picks the even-distribution strategy named in the application's main options, which are fetched
' into a shared field when the class is first used.
Imports BELNONIA.Project

Public Class StrategyEvenDistFactory

    Shared _Mainoptions As MainOptions = CType(ApplicationServices.GetInstance.GetService(GetType(Interfaces.IMainOptions)), MainOptions)


    Public Shared Function GetEvenDistStrategie() As Str2_EvenDist

        Select Case _Mainoptions.RegularStrategyName
            Case "Str2_Interpolation"
                Return New Str2_Interpolation
            Case "Str2_InterpolationFaster"
                Return New Str2_InterpolationFaster
            Case "Str2_VariableEdge"
                Return New Str2_VariableEdge
            Case "Str2_OptimizeSchei"
                Return New Str2_OptimizeSchei
            Case Else
                ' Any unlisted name falls back to Str2_InterpolationFaster, the same as naming it.
                Return New Str2_InterpolationFaster
        End Select

    End Function
End Class
