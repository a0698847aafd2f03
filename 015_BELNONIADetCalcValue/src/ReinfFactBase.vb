
' Abstract base for factories that produce the stirrup and bar lists of one component and report
' the influence depth for pull-out from the slab. init resets the status, creates empty lists and
' checks the diameter, the component and the thorn data. It then derives covers, edge distances,
' effective depth and influence depth into protected fields for derived factories. Each failure,
' expected or caught, adds a CalcException to the list taken from the status and calls SetEmpty,
' so callers see a status that is not OK and empty lists. The lists, infl_depht and status are
' exposed through IReinforcementListFactory1.
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Measurement

''' <summary> Basisklasse für Ouput Klassen </summary>
Public MustInherit Class ReinfFactBase
    Implements IReinforcementListFactory1

#Region "Fields"


    ''' <summary> Längsbewehrungsliste </summary>
    Protected _BarList As BarList
    ''' <summary> Bügelliste</summary>
    Protected _StirrupList As StirrupList

    Protected _erfBarCount As Integer


    Protected _erfStirrupCount As Integer

    Protected _exStirrupCount As Integer

    ''' <summary>
    ''' Defaults to 8 mm until init stores the passed diameter in both fields.
    ''' </summary>
    Protected _reinf_ds As Double = 8

    Protected _reinf_dsl As Double = 8


    Protected _YSector As Double

    Protected _ReinfFactErrorList As List(Of CalcException)
    Protected _ReinfFactStatus As New CalculationStatus(True)

    Protected _errstr As String

    Protected _comp_h As Double
    Protected _comp_id As Double
    Protected _infl_depht As Double
    Protected _comp_cnom_d As Double
    Protected _comp_cnom_f As Double
    Protected _comp_iw_l As Double
    Protected _comp_iw_r As Double
    ''' <summary>
    ''' Stays -1 until init computes it.
    ''' </summary>
    Protected _comp_d_m As Double = -1
    Protected _thorn As IThornData
    Protected _th_b_Platte As Double
    Protected _thornName As String

    Protected _l_c1_2 As Double
    Protected _l_c2_2 As Double
    Protected _l_c3_2 As Double
    Protected _l_c4_2 As Double

    Protected _ex1 As Double
    Protected _ex2 As Double

    Protected _exn As Double
    Protected _eyn As Double

#End Region

#Region "Constructor"

    Sub New()
        ' init and the error helpers add to this list, which is taken once from the status object.
        _ReinfFactErrorList = _ReinfFactStatus.ErrorList
    End Sub

#End Region

#Region "public Methods"

    ''' <summary> Initierung der Berechnung </summary>
    ''' <param name="CompIndex">CompIndex 1 oder 2 </param>
    ''' <param name="reinf_ds">ds der Bewehrung</param>
    ''' <param name="thorn">thorn</param>
    ''' <param name="comp">Bauteildaten</param>
    ''' <param name="erfBarCount">erfBarCount</param>
    ''' <param name="erfStirrupCount">erfStirrupCount</param>
    Public Overridable Sub init(ByVal CompIndex As Integer, ByVal reinf_ds As Double, ByVal thorn As ICalculationObject, ByVal comp As Component,
                                ByVal erfBarCount As Integer, ByVal erfStirrupCount As Integer)


        Try
            _ReinfFactErrorList.Clear()
            ' Each init starts from an OK status with cleared errors, so repeated calls do not
            ' carry earlier errors over.
            _ReinfFactStatus.SetOk = True
            _exStirrupCount = 0

            ' The lists are created before any check because SetEmpty calls Clear on them. A
            ' failing check returns with these lists empty.
            _StirrupList = New StirrupList
            _BarList = New BarList

            ' Diameters under 6 mm are rejected before anything is stored, so _reinf_ds keeps its
            ' previous value.
            If reinf_ds < 6 Then
                onExpectedError(999999, My.Resources.BELNONIADetCalcValueResx.ReinforcementDiameterIncorrect)
                Return
            End If

            _reinf_ds = reinf_ds
            ' Bars use the same diameter as stirrups.
            _reinf_dsl = reinf_ds

            _erfBarCount = erfBarCount
            _erfStirrupCount = erfStirrupCount

            If comp Is Nothing Then
                onExpectedError(999999, My.Resources.BELNONIADetCalcValueResx.NoComponentData)
                Return
            Else
                _comp_h = comp.Hight(Linear.mm)
            End If

            If thorn Is Nothing Then
                onExpectedError(999999, My.Resources.BELNONIADetCalcValueResx.ThornIsNothing)
                Return
            End If

            Dim _isBotom As Boolean

            ' Index 1 is the upper component. Any other value is treated as the lower one, here
            ' and for the edge distances below.
            If CompIndex = 1 Then
                _isBotom = False
            Else
                _isBotom = True
            End If

            _thorn = New ThornData(_isBotom, _comp_h, thorn)

            If _thorn.status.IsOK = False Then
                Dim errmsgToAdd As String = String.Format(My.Resources.BELNONIADetCalcValueResx.ErrorInThornData)

                ' All thorn error messages are appended to one text and recorded as a single
                ' CalcException with code 999999.
                Dim errCount As Integer = _thorn.status.ErrorList.Count - 1

                For i As Integer = 0 To errCount
                    errmsgToAdd &= String.Format("{0}", _thorn.status.ErrorList.Item(i).Message)
                Next
                _ReinfFactErrorList.Add(New CalcException(999999, errmsgToAdd))

                SetEmpty()

                Return
            End If

            _th_b_Platte = _thorn.Th_b_platte()

            If CompIndex = 1 Then
                _comp_iw_l = thorn.CompValues1.iw_l
                _comp_iw_r = thorn.CompValues1.iw_r
            Else
                _comp_iw_l = thorn.CompValues2.iw_l
                _comp_iw_r = thorn.CompValues2.iw_r
            End If


            _comp_cnom_d = comp.ConcreteCoveringDown(Linear.mm)   ' Abstand von der Oberfläche des Plattenrandes bis zur Bügelmitte
            _comp_cnom_f = comp.ConcreteCovering(Linear.mm)       'Abstand vom freien Rand bis zur Mitte des Dorns
            _comp_id = comp.Width(Linear.mm)

            ' Example: h 300, cnom_d 30 and ds 10 give d_m 260. With cnom_f 40, YSector = 1.5 ·
            ' 260 + 40 = 430.
            _comp_d_m = _comp_h - _comp_cnom_d - _reinf_ds 'Abstand von der Oberfläche des Plattenrandes bis zur Mitte des oberen/unteren Längsbügels (freilaufend)

            _YSector = _comp_d_m * 1.5 + _comp_cnom_f


            ' Continuing the example: 430 + 10 + 40 = 480, and a width of 600 does not limit it,
            ' so the result is 480 mm.
            _infl_depht = Math.Min(_YSector + _reinf_ds + _comp_cnom_f, _comp_id) 'Ausgabe Wert


        Catch ex As Exception
            ' Any exception becomes error code 114400 with the method name, and the lists are
            ' emptied.
            onError("init", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Every error path ends here, leaving empty lists and a status that is not OK.
    ''' </summary>
    Protected Sub SetEmpty()
        _StirrupList.Clear()
        _BarList.Clear()
        _ReinfFactStatus.SetOk = False
    End Sub
    Protected Sub onError(errStr As String, ex As Exception)
        Dim errmsgToAdd As String = String.Format(My.Resources.BELNONIADetCalcValueResx.UnexpectedErrorInReinfFactBase, ex.Message, errStr)
        _ReinfFactErrorList.Add(New CalcException(114400, errmsgToAdd, ex))
        SetEmpty()
    End Sub

    ''' <summary>
    ''' Records the error under the passed ErrCode.
    ''' </summary>
    Protected Sub onExpectedError(ErrCode As Integer, errStr As String)
        _ReinfFactErrorList.Add(New CalcException(ErrCode, errStr))
        SetEmpty()
    End Sub

#End Region

#Region "Properties"

    ''' <summary> berechnete Einflusstiefe für Ausziehen aus Betondecke </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property infl_depht As Double Implements IReinforcementListFactory1.infl_depht
        Get
            Return _infl_depht
        End Get
    End Property

    Public Function getBarlist() As BarList Implements IReinforcementListFactory1.getBarlist
        Return _BarList
    End Function


    Public Function getStiorrupList() As StirrupList Implements IReinforcementListFactory1.getStiorrupList
        Return _StirrupList
    End Function

    Public ReadOnly Property status As ICalculationStatus Implements IReinforcementListFactory1.status
        Get
            Return _ReinfFactStatus
        End Get
    End Property


#End Region


End Class
