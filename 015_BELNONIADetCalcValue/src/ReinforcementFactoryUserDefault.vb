' Builds the user-defined reinforcement layout for one component. init reads three armouring
' entries from the component and geometry from the calculation object, then derives stirrup axle
' distances and an effective depth. It then fills a bar list and a stirrup list. det_BarList
' places longitudinal bars by their distance from the stirrup corner. det_StirrupList places
' stirrups left (negative) and right (positive) of the center while they fit inside the width on
' that side. Errors go into the error list shared with the status object; blocking or unexpected
' ones also empty both lists and mark the status not OK. Callers run init before reading the
' lists, status or infl_depht.
Imports System.Math
Imports SellaVia.Measurement
Imports BELNONIA.Interfaces
Imports BELNONIA.Project

Public Class ReinforcementFactoryUserDefault
    Implements IReinforcementListFactory1


#Region " local Props"
    Private _BarList As BarList
    Private _StirrupList As StirrupList
    ''' <summary>
    ''' _erfStirrupCount is the sum of both stirrup-entry counts; det_StirrupList compares it with
    ''' _exStirrupCount, the number of stirrups placed so far.
    ''' </summary>
    Private _erfBarCount As Integer
    Private _erfStirrupCount As Integer
    Private _detStirr1Count As Integer
    Private _detStirr2Count As Integer
    Private _exBarCount As Integer
    Private _exStirrupCount As Integer
    ''' <summary>
    ''' Diameters in mm; the default 8 is overwritten by init once the armouring has three entries.
    ''' </summary>
    Dim _reinf_ds1 As Double = 8
    Dim _reinf_ds2 As Double = 8
    Dim _reinf_dsl As Double = 8
    ''' <summary>
    ''' Distances from the center to the stirrup axles of the first to fourth tier, each one built
    ''' on the one before.
    ''' </summary>
    Dim _l_c1_2 As Double
    Dim _l_c2_2 As Double
    Dim _l_c3_2 As Double
    Dim _l_c4_2 As Double
    ''' <summary>
    ''' Fixed 50 mm steps from the corner bar to the second bar and from the second to the third.
    ''' </summary>
    Dim _ex1 As Double = 50
    Dim _ex2 As Double = 50
    Dim _thorn As IThornData
    Dim _th_b_Platte As Double
    Dim _comp_h As Double
    Dim _comp_id As Double
    Dim _infl_depht As Double
    Dim _comp_cnom_d, _comp_cnom_f As Double
    Dim _comp_iw_l As Double
    Dim _comp_iw_r As Double
    ''' <summary>
    ''' Effective depth; it stays -1 until init reaches its computation.
    ''' </summary>
    Dim _comp_d_m As Double = -1
    Dim _errstr As String
    Private _ReinfException As CalcException
    ''' <summary>
    ''' Refers to the status object's own error list (set in the constructor), so every Add here is
    ''' visible through status.
    ''' </summary>
    Private _ReinfFactErrorList As List(Of CalcException)
    Private _ReinfFactStatus As New CalculationStatus(True)

#End Region


    Public Sub New()
        _ReinfFactErrorList = _ReinfFactStatus.ErrorList
    End Sub

    Public Sub init(ByVal CompIndex As Integer, ByVal thorn As ICalculationObject, ByVal comp As Component)
        Try
            ' Reset before each run: old messages are cleared, the status goes back to OK, and new
            ' list objects are made so lists returned by a previous run are not touched by this
            ' one.
            _ReinfFactErrorList.Clear()
            _ReinfFactStatus.SetOk = True
            _exStirrupCount = 0
            _exBarCount = 0
            _StirrupList = New StirrupList
            _BarList = New BarList

            If comp Is Nothing Then
                onExpectedError(999999, My.Resources.BELNONIADetCalcValueResx.NoComponentData)
                Exit Sub
            End If

            _comp_h = comp.Hight(mm)
            If comp.Armouring Is Nothing Then
                onExpectedError(999999, My.Resources.BELNONIADetCalcValueResx.NoUserdefinedReinforcementPositionData)
                Exit Sub
            End If
            ' Entries 0 to 2 are read by index below, so fewer than three cannot be used.
            If comp.Armouring.Count < 3 Then
                onExpectedError(999999, My.Resources.BELNONIADetCalcValueResx.ErrorUserdefinedReinforcementPositionData)
                Exit Sub
            End If

            _reinf_ds1 = comp.Armouring(0).Diameter(mm)
            _reinf_dsl = comp.Armouring(1).Diameter(mm)
            _reinf_ds2 = comp.Armouring(2).Diameter(mm)
            _detStirr1Count = comp.Armouring(0).NumberOfItems
            _erfBarCount = comp.Armouring(1).NumberOfItems
            _detStirr2Count = comp.Armouring(2).NumberOfItems
            ' The required stirrup count is the sum of entries 0 and 2; entry 1 gives the bar
            ' count.
            _erfStirrupCount = _detStirr1Count + _detStirr2Count

            If thorn Is Nothing Then
                onExpectedError(999999, My.Resources.BELNONIADetCalcValueResx.ThornIsNothing)
                Exit Sub
            End If
            Dim isSecondComp As Boolean
            ' Only index 1 counts as the first component; any other value selects the second, both
            ' here and for the widths below.
            If CompIndex = 1 Then
                isSecondComp = False
            Else
                isSecondComp = True
            End If
            _thorn = New ThornData(isSecondComp, _comp_h, thorn)

            ' The thorn errors are joined into one message after the resource text, then the lists
            ' are emptied and the status set not OK.
            If Not _thorn.status.IsOK Then
                Dim str As String = String.Format(My.Resources.BELNONIADetCalcValueResx.ErrorInThornData)
                For i = 0 To _thorn.status.ErrorList.Count - 1
                    str &= String.Format("{0}", _thorn.status.ErrorList.Item(i).Message)
                Next
                _ReinfFactErrorList.Add(New CalcException(999999, str))
                SetEmpty()
                Exit Sub
            End If
            _th_b_Platte = _thorn.Th_b_platte

            If CompIndex = 1 Then
                _comp_iw_l = thorn.CompValues1.iw_l
                _comp_iw_r = thorn.CompValues1.iw_r
            Else
                _comp_iw_l = thorn.CompValues2.iw_l
                _comp_iw_r = thorn.CompValues2.iw_r
            End If
            _comp_cnom_d = comp.ConcreteCoveringDown(mm)
            _comp_cnom_f = comp.ConcreteCovering(mm)
            _comp_id = comp.Width(mm)

            ' Minimum clear spacings between neighbouring stirrups: with both diameters 8 and a
            ' height up to 300 they are Max(8, 20) = 20 and Max(8, 32) = 32; above 300 both become
            ' Max(8, 42) = 42.
            Dim str_ds1 As Double = Max(_reinf_ds1, 20)
            Dim str_ds2 As Double = Max(_reinf_ds2, 40 - _reinf_ds2)
            ' The first tier lies half the plate width plus 11.5 and half a stirrup diameter from
            ' the center; the sum is divided by 5, passed through RoundUp and multiplied back, and
            ' components taller than 300 add 20.
            _l_c1_2 = RoundUp((_th_b_Platte / 2 + 11.5 + _reinf_ds1 / 2) / 5, 0) * 5
            If _comp_h > 300 Then _l_c1_2 += 20
            If _comp_h > 300 Then
                str_ds1 = Max(_reinf_ds1, 50 - _reinf_ds1)
                str_ds2 = Max(_reinf_ds2, 50 - _reinf_ds2)
            End If
            ' Each further tier adds one stirrup diameter and the clear spacing to the previous
            ' distance; the doubled value goes through RoundUp with -1 digits and is halved again.
            _l_c2_2 = RoundUp((_reinf_ds1 + str_ds1 + _l_c1_2) * 2, -1) / 2
            _l_c3_2 = RoundUp((_reinf_ds2 + str_ds2 + _l_c2_2) * 2, -1) / 2
            _l_c4_2 = RoundUp((_reinf_ds2 + str_ds2 + _l_c3_2) * 2, -1) / 2
            ' Example: height 400, bottom cover 30 and diameters 8 and 10 give 400 - 30 - 10 =
            ' 360.
            _comp_d_m = _comp_h - _comp_cnom_d - Max(_reinf_ds1, _reinf_ds2)

            ' Both list builders read the fields set above; det_BarList also needs _comp_d_m,
            ' which would still be -1 without the previous line.
            det_BarList()
            det_StirrupList()

        Catch ex As Exception
            ' Any exception, including one from the list builders, is recorded with code 114400
            ' and both lists are emptied.
            onError("init ReinforcementFactoryUserDefault", ex)
        End Try
    End Sub

#Region "Comp"


#Region "det Listen"

    ''' <summary>
    ''' Stirrups go out from the center in tiers at ±_l_c1_2 to ±_l_c4_2, then every 150 beyond the
    ''' fourth tier. A position is used only if it lies inside the width on its side. A stirrup
    ''' takes ds1 while the entry-0 count exceeds the tier threshold or the number placed, otherwise
    ''' ds2.
    ''' </summary>
    Private Sub det_StirrupList()
        _StirrupList.Clear()
        Dim tStir As Stirrup
        Dim tStir2 As Stirrup

        ' The innermost pair is always added with ds1, whatever the widths or the required count.
        tStir = New Stirrup
        tStir2 = New Stirrup
        tStir.Diameter(mm) = _reinf_ds1
        tStir2.Diameter(mm) = _reinf_ds1

        tStir.AxleBase(mm) = _l_c1_2
        tStir2.AxleBase(mm) = -_l_c1_2
        _StirrupList.Add(tStir)
        _StirrupList.Add(tStir2)
        _exStirrupCount = 2

        ' A tier is tried only when the required count exceeds what the earlier tiers supply (2,
        ' 4, 6, 8). Each side is checked on its own, so one side can receive a stirrup while the
        ' other does not.
        If _erfStirrupCount > 2 Then
            If _l_c2_2 < _comp_iw_r Then
                tStir = New Stirrup
                If _detStirr1Count > 2 Then
                    tStir.Diameter(mm) = _reinf_ds1
                Else
                    tStir.Diameter(mm) = _reinf_ds2
                End If
                tStir.AxleBase(mm) = _l_c2_2
                _StirrupList.Add(tStir)
                _exStirrupCount += 1
            End If
            If _l_c2_2 < _comp_iw_l Then
                tStir2 = New Stirrup
                If _detStirr1Count > 2 Then
                    tStir2.Diameter(mm) = _reinf_ds1
                Else
                    tStir2.Diameter(mm) = _reinf_ds2
                End If
                tStir2.AxleBase(mm) = -_l_c2_2
                _StirrupList.Add(tStir2)
                _exStirrupCount += 1
            End If

            If _erfStirrupCount > 4 Then
                If _l_c3_2 < _comp_iw_r Then
                    tStir = New Stirrup
                    If _detStirr1Count > 4 Then
                        tStir.Diameter(mm) = _reinf_ds1
                    Else
                        tStir.Diameter(mm) = _reinf_ds2
                    End If
                    tStir.AxleBase(mm) = _l_c3_2
                    _StirrupList.Add(tStir)
                    _exStirrupCount += 1
                End If
                If _l_c3_2 < _comp_iw_l Then
                    tStir2 = New Stirrup
                    If _detStirr1Count > 4 Then
                        tStir2.Diameter(mm) = _reinf_ds1
                    Else
                        tStir2.Diameter(mm) = _reinf_ds2
                    End If
                    tStir2.AxleBase(mm) = -_l_c3_2
                    _StirrupList.Add(tStir2)
                    _exStirrupCount += 1

                End If

                If _erfStirrupCount > 6 Then
                    If _l_c4_2 < _comp_iw_r Then
                        tStir = New Stirrup
                        If _detStirr1Count > 6 Then
                            tStir.Diameter(mm) = _reinf_ds1
                        Else
                            tStir.Diameter(mm) = _reinf_ds2
                        End If
                        tStir.AxleBase(mm) = _l_c4_2
                        _StirrupList.Add(tStir)
                        _exStirrupCount += 1
                    End If
                    If _l_c4_2 < _comp_iw_l Then
                        tStir2 = New Stirrup
                        If _detStirr1Count > 6 Then
                            tStir2.Diameter(mm) = _reinf_ds1
                        Else
                            tStir2.Diameter(mm) = _reinf_ds2
                        End If
                        tStir2.AxleBase(mm) = -_l_c4_2
                        _StirrupList.Add(tStir2)
                        _exStirrupCount += 1
                    End If

                    If _erfStirrupCount > 8 Then
                        Dim dsdl As Double
                        ' Beyond the fourth tier, positions step outward by 150, left first and
                        ' then right. Example: _l_c4_2 = 200 and a left width of 600 give -350 and
                        ' -500 (both below 525); -650 then fails.
                        Dim dsdr As Double = _l_c4_2 + 150
                        dsdl = -_l_c4_2 - 150
                        Dim b1 As Boolean = True
                        Dim b2 As Boolean = True
                        Do
                            ' The left check keeps a 75 margin from the left width; the right
                            ' check below compares with the right width directly.
                            If Abs(dsdl) < _comp_iw_l - 75 Then
                                tStir2 = New Stirrup
                                If _detStirr1Count > _exStirrupCount Then
                                    tStir2.Diameter(mm) = _reinf_ds1
                                Else
                                    tStir2.Diameter(mm) = _reinf_ds2
                                End If
                                tStir2.AxleBase(mm) = dsdl
                                _StirrupList.Add(tStir2)
                                _exStirrupCount += 1
                                dsdl -= 150
                                ' Returning here skips the shortfall check at the end, which only
                                ' matters when the count was not reached.
                                If _erfStirrupCount <= _exStirrupCount Then Exit Sub
                            Else
                                b1 = False
                            End If

                            If dsdr < _comp_iw_r Then
                                tStir = New Stirrup
                                If _detStirr1Count > _exStirrupCount Then
                                    tStir.Diameter(mm) = _reinf_ds1
                                Else
                                    tStir.Diameter(mm) = _reinf_ds2
                                End If
                                tStir.AxleBase(mm) = dsdr
                                _StirrupList.Add(tStir)
                                _exStirrupCount += 1
                                dsdr += 150
                                If _erfStirrupCount <= _exStirrupCount Then Exit Sub
                            Else
                                b2 = False
                            End If
                            ' A side that failed keeps its position and so fails again; the loop
                            ' ends once both sides have failed.
                            If Not (b1 Or b2) Then Exit Do
                        Loop

                    End If

                End If
            End If
        End If

        ' A shortfall is recorded with code 143132, but the placed stirrups stay and the status
        ' stays OK.
        If _erfStirrupCount > _exStirrupCount Then
            _errstr = String.Format(My.Resources.BELNONIADetCalcValueResx.Diameter0NessesarySirrupCount, _reinf_ds2, _erfStirrupCount, _StirrupList.Count)
            _ReinfException = New CalcException(143132, _errstr)
            _ReinfFactErrorList.Add(_ReinfException)
        End If
    End Sub

    ''' <summary>
    ''' Bars are placed by distance from the stirrup corner: the corner bar, two more at 50 mm
    ''' steps, one at the usable depth, and any others spread between offset 100 and that depth.
    ''' </summary>
    Private Sub det_BarList()
        Dim bar_1 As Bar
        ' Worked example: _comp_d_m 360, larger stirrup 10, cover 30, width 300 and bar 12 give
        ' dsldepht = 540 - 10 - 30 = 500 and idepht = 300 - 2 * 46 = 208.
        Dim dsldepht As Double = _comp_d_m * 1.5 - Max(_reinf_ds1, _reinf_ds2) - _comp_cnom_f
        Dim idepht As Double = _comp_id - 2 * (_comp_cnom_f + Max(_reinf_ds1, _reinf_ds2) + _reinf_dsl / 2)

        ' Continuing the example: Min(500 + 20 + 60, 300) = 300; this uses dsldepht before the
        ' clamp on the next line.
        _infl_depht = Min(dsldepht + 2 * Max(_reinf_ds1, _reinf_ds2) + 2 * _comp_cnom_f, _comp_id)

        ' In the example 500 is clamped to 208, which becomes the position of the fourth bar.
        If dsldepht > idepht Then dsldepht = idepht

        _BarList.Clear()
        bar_1 = New Bar
        bar_1.Diameter(mm) = _reinf_dsl
        bar_1.StirrupCornerDistance(mm) = _reinf_dsl / 2
        _BarList.Add(bar_1)
        If _erfBarCount > 1 Then
            bar_1 = New Bar
            bar_1.Diameter(mm) = _reinf_dsl
            bar_1.StirrupCornerDistance(mm) = _ex1 + _reinf_dsl / 2
            _BarList.Add(bar_1)
            If _erfBarCount > 2 Then
                bar_1 = New Bar
                bar_1.Diameter(mm) = _reinf_dsl
                bar_1.StirrupCornerDistance(mm) = _ex1 + _ex2 + _reinf_dsl / 2
                _BarList.Add(bar_1)
                If _erfBarCount > 3 Then
                    bar_1 = New Bar
                    bar_1.Diameter(mm) = _reinf_dsl
                    bar_1.StirrupCornerDistance(mm) = dsldepht
                    _BarList.Add(bar_1)
                    If _erfBarCount > 4 Then
                        ' The remaining bars lie between offset 100 and the fourth bar. The range
                        ' therefore shrinks by 100 and is split into _erfBarCount - 3 gaps, never
                        ' narrower than one diameter plus the minimum clear spacing. With 6 bars:
                        ' 108 / 3 = 36 is raised to 12 + Max(12, 28) = 40.
                        dsldepht = dsldepht - 100
                        Dim exDistance As Double = dsldepht / (_erfBarCount - 3)
                        Dim dmind As Double = Max(_reinf_dsl, 40 - _reinf_dsl)
                        Dim dminex As Double = _reinf_dsl + dmind
                        If exDistance < dminex Then exDistance = dminex
                        Dim sumd As Double = _reinf_dsl / 2 + exDistance
                        ' Continuing: the first bar goes to 6 + 40 + 100 = 146 and sumd becomes
                        ' 86. That exceeds 108 - 40 = 68 with only 5 of 6 bars, so an error is
                        ' added and the sub ends.
                        For i = 0 To _erfBarCount - 4
                            bar_1 = New Bar
                            bar_1.Diameter(mm) = _reinf_dsl
                            bar_1.StirrupCornerDistance(mm) = sumd + 100
                            _BarList.Add(bar_1)
                            sumd += exDistance
                            ' When the next position would come closer than the minimum spacing
                            ' to the bar at the end of the depth, placing stops. It is an error
                            ' only if fewer bars than required exist. Bars already added are kept
                            ' and SetEmpty is not called.
                            If sumd > dsldepht - dminex Then
                                If _BarList.Count >= _erfBarCount Then Exit For
                                _errstr = String.Format(My.Resources.BELNONIADetCalcValueResx.Diameter0NessesaryBarCount, _reinf_dsl, _erfBarCount, _BarList.Count)
                                _ReinfException = New CalcException(143132, _errstr)
                                _ReinfFactErrorList.Add(_ReinfException)
                                Exit Sub
                            End If
                        Next
                    End If
                End If
            End If
        End If
    End Sub


#End Region

#End Region


    ''' <summary>
    ''' The lists are cleared, not replaced, so references handed out earlier also become empty.
    ''' </summary>
    Private Sub SetEmpty()
        _StirrupList.Clear()
        _BarList.Clear()
        _ReinfFactStatus.SetOk = False
    End Sub


#Region "Error"


    ''' <summary>
    ''' Combines the exception message and the context text into one error with code 114400, keeps
    ''' the exception, and empties the result.
    ''' </summary>
    Protected Sub onError(ByVal errStr As String, ByVal ex As Exception)
        Dim err As String = String.Format(My.Resources.BELNONIADetCalcValueResx.UnexpectedErrorInReinforcementFactoryUserDefault, ex.Message, errStr)
        _ReinfFactErrorList.Add(New CalcException(114400, err, ex))
        SetEmpty()
    End Sub

    Protected Sub onExpectedError(ByVal ErrCode As Integer, ByVal errStr As String)
        _ReinfFactErrorList.Add(New CalcException(ErrCode, errStr))
        SetEmpty()
    End Sub


#End Region

#Region "IReinforcementListFactory"
    ''' <summary>
    ''' Returns the internal list itself; it is Nothing before init runs, and each later init run
    ''' replaces it with a new list.
    ''' </summary>
    Public Function getBarlist() As BarList Implements IReinforcementListFactory1.getBarlist
        Return _BarList
    End Function

    Public Function getStiorrupList() As StirrupList Implements IReinforcementListFactory1.getStiorrupList
        Return _StirrupList
    End Function

#End Region


    Public ReadOnly Property status() As BELNONIA.Interfaces.ICalculationStatus Implements IReinforcementListFactory1.status
        Get
            Return _ReinfFactStatus
        End Get
    End Property

    ''' <summary>
    ''' Only det_BarList sets this. init does not reset it, so after an early exit it keeps the
    ''' value from an earlier run, or 0 if there was none.
    ''' </summary>
    Public ReadOnly Property infl_depht As Double Implements IReinforcementListFactory1.infl_depht
        Get
            Return _infl_depht
        End Get
    End Property

    Private Sub sMainoptions_optionChanges(sender As Object, e As EventArgs)
    End Sub

End Class
