' Builds the result values object that matches the design code of the position held by the view
' controller. It first fills a calculator for that code from the component, its values, the dowel
' data, the calculation object and the component number, then wraps it. Both DIN 1045-1 spellings
' use the same DIN calculator and wrapper. PL, ITA, A and NL share one calculator, which also
' receives the code string.
Imports System
Imports SellaVia.TestWriter
Imports SellaVia.Common
Imports BELNONIA.Project
Imports BELNONIA.DetCalcValue

Imports BELNONIA.Interfaces

Public Class ResultValuesFactory


    ''' <summary>
    ''' Gets the result values for the current design code.
    ''' </summary>
    Public Function GetResultValues(ByVal CountryID As String, _
                                ByVal comp As IComponentData, _
                                ByVal compValues As IComponentValues, _
                                ByVal thorn As IThornData, _
                                ByVal CalcObj As ICalculationObject, _
                                ByVal CompNo As Integer) As IResultValues


        Dim ViewCtrl As IViewController
        ' CType throws InvalidCastException if the view model is not a BELNONIAPosition.
        ViewCtrl = CType(ApplicationServices.GetInstance().GetService(GetType(IViewController)), IViewController)

        Dim locPos As BELNONIA.Project.BELNONIAPosition = CType(ViewCtrl.Model, BELNONIA.Project.BELNONIAPosition)

        Dim locDesignCode As String = locPos.GeneralStatements.DesignCode
        Select Case (locDesignCode)


            Case "DIN 1045-1"
                Dim ResDIN As New ResultValuesDIN

                ' init must run before wrapping, so that the wrapper receives a filled calculator.
                ResDIN.init(comp, compValues, thorn, CalcObj, CompNo)

                Return New ResultValuesDataDIN(ResDIN)

            ' Handled exactly like the previous case, so the result is the same for both DIN
            ' spellings.
            Case "DIN 1045-1 (2006)"
                Dim ResDIN1045_2006 As New ResultValuesDIN

                ResDIN1045_2006.init(comp, compValues, thorn, CalcObj, CompNo)

                Return New ResultValuesDataDIN(ResDIN1045_2006)

            Case "PL",
                 "ITA",
                 "A",
                 "NL"
                Dim ResPL As New ResultValuesPL

                ResPL.init(locPos.GeneralStatements.DesignCode, comp, compValues, thorn, CalcObj, CompNo)

                Return New ResultValuesDataPL(ResPL)

            ' Any unlisted code returns Nothing, which callers must check before use.
            Case Else
                Return Nothing

        End Select


    End Function


End Class
