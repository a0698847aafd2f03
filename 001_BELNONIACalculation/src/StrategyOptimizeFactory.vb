' Picks the optimisation strategy named in the main options and returns a new instance of the
' matching Str4_Optimize subtype. The options object is fetched once, in the shared constructor,
' but its strategy name is read again on every call. Every call therefore yields a fresh strategy
' object with no state carried over from earlier runs.
Imports BELNONIA.Interfaces
Imports BELNONIA.Project

Public Class StrategyOptimizeFactory
    Shared _Mainoptions As BELNONIA.Project.MainOptions
    ''' <summary>
    ''' Runs once before the class is first used. DirectCast requires the registered service to be a
    ''' MainOptions instance, otherwise the cast throws.
    ''' </summary>
    Shared Sub New()

        _Mainoptions = DirectCast(ApplicationServices.GetInstance().GetService(GetType(Interfaces.IMainOptions)), BELNONIA.Project.MainOptions)
    End Sub
    Public Shared Function GetOptimizeStrategie() As Str4_Optimize
        Select Case _Mainoptions.OptimizeStrategyName
            Case ("Str4_Optimize01")
                Return New Str4_Optimize01
            Case ("Str4_OptimizeSchei")
                Return New Str4_OptimizeSchei
            Case ("Str4_OptimizeSchei1")
                Return New Str4_OptimizeSchei1
            Case ("Str4_OptimizeSchei2")
                Return New Str4_OptimizeSchei2
            Case ("Str4_OptimizeKleine2")
                Return New Str4_OptimizeKleine2
            Case ("Str4_OptimizeKleine2_DistanceIgnoring")
                ' Several option names reuse the same class and differ only in the property set on
                ' the new instance.
                Return New Str4_OptimizeKleine2 With {.MaxDistance_Ignoring = True}
            Case ("Str4_OptimizeKleine2_StartWithMinDistance")
                Return New Str4_OptimizeKleine2 With {.StartWith_dist_int_min = True}
            Case ("Str4_OptimizeKleine2maxVrd")
                Return New Str4_OptimizeKleine2maxVrd
            Case ("Str4_OptimizeKleine2maxVrdTwoWay")
                Return New Str4_OptimizeKleine2maxVrdTwoWay
            Case ("Str4_OptimizeKleine2maxVrdTwoWayAlternative")
                Return New Str4_OptimizeKleine2maxVrdTwoWayAlternative
            Case ("Str4_Neu")
                Return New Str4_Neu
            Case ("Str4_max_w")
                Return New Str4_max_w
            Case ("Str4_max_wReal")
                Return New Str4_max_wReal
            Case ("Str4_max_wTot1_2maximum")
                Return New Str4_max_wTot1_2maximum
            Case ("Str4_max_wTot100m")
                Return New Str4_max_wTot100m
            Case ("Str4_max_wTot100om")
                Return New Str4_max_wTot100om
            Case ("Str4_max_wTotOptimum")
                Return New Str4_max_wTotOptimum
            ' Any name not listed above falls back to Str4_OptimizeSchei2, so the factory never
            ' returns Nothing.
            Case Else
                Return New Str4_OptimizeSchei2
        End Select
    End Function
End Class
