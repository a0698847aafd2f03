' Picks the reinforcement data object for a component from the design code of the position held by
' the view controller. Both DIN 1045-1 spellings map to one implementation, and PL, ITA, A and NL
' map to another. Only the second also receives the unit joint value.
Imports System
Imports SellaVia.TestWriter
Imports SellaVia.Common
Imports BELNONIA.Project
Imports BELNONIA.DetCalcValue
Imports SellaVia.Measurement
Imports BELNONIA.Interfaces

Public Class ReinforcementDataFactory

    ''' <summary>
    ''' Gets the reinforcement data for the current design code.
    ''' </summary>
    Public Function GetResultValues(ByVal Comp As BELNONIA.Project.Component, ByVal unitJointWhite As Double) As IReinforcementData

        Dim ViewCtrl As IViewController
        ViewCtrl = CType(ApplicationServices.GetInstance().GetService(GetType(IViewController)), IViewController)
        ' CType throws InvalidCastException if the view model is not a BELNONIAPosition.
        Dim locPos As BELNONIA.Project.BELNONIAPosition = CType(ViewCtrl.Model, BELNONIA.Project.BELNONIAPosition)

        Dim locDesignCode As String = locPos.GeneralStatements.DesignCode
        Select Case (locDesignCode)

            Case "DIN 1045-1",
                 "DIN 1045-1 (2006)"
                Return New ReinforcementDataDIN(locPos.GeneralStatements.DesignCode, Comp)

            Case "PL",
                 "ITA",
                 "A",
                 "NL"

                Return New ReinforcementDataPL(locPos.GeneralStatements.DesignCode, Comp, unitJointWhite)

            ' Any other code string returns Nothing, so callers must check the result.
            Case Else
                Return Nothing

        End Select


    End Function

End Class
