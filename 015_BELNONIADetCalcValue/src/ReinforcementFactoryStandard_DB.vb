' Builds the stirrup and longitudinal bar layout for one component of a thorn calculation. It
' takes the spacings ex1, ex2, exn and eyn from the reinforcement data service and derives the
' stirrup axis distances itself. init runs the base initialisation and queries the service again
' when the stripped thorn name or the component height has changed. It then reads geometry from
' the thorn and the component in millimetres and computes the l_c distances and the effective
' depth. det_BarList needs _comp_d_m, and det_StirrupList uses the l_c distances; both rebuild
' their lists on each call and record shortfalls as CalcException entries in _ReinfFactErrorList.
Imports BELNONIA.Data
Imports BELNONIA.Project
Imports SellaVia.Common
Imports Unit = SellaVia.Measurement.Linear

Public Class ReinforcementFactoryStandard_DB
    Inherits ReinfFactBase
    Private _DataService As IReinforcementDataService
    Private _DBValues As IReinforcementValues
    ''' <summary>
    ''' Starts as NaN, and NaN is unequal to every height, so the first init call always queries the
    ''' data service.
    ''' </summary>
    Private _DBCompH As Double = Double.NaN
    Public Sub New()
        MyBase.New

        ' The service is resolved once per instance and reused by every init call.
        _DataService = CType(BELNONIA.Project.ApplicationServices.GetInstance().GetService(GetType(IReinforcementDataService)), IReinforcementDataService)
    End Sub

    ''' <summary>
    ''' Any exception outside the inner lookup is handed to onError with this method's name as
    ''' context.
    ''' </summary>
    Public Overrides Sub init(ByVal Compindex As Integer, ByVal reinf_ds As Double, ByVal thorn As BELNONIA.Interfaces.ICalculationObject, ByVal comp As Component, ByVal erfBarCount As Integer, ByVal erfStirrupCount As Integer)
        Try
            MyBase.init(Compindex, reinf_ds, thorn, comp, erfBarCount, erfStirrupCount)
            ' The database is read again only when the thorn name without its "HSD " prefix
            ' or the component height differs from the last one; otherwise the values from
            ' the previous call are reused.
            If _thornName <> thorn.th_name.Replace("HSD ", "") Or _DBCompH <> _comp_h Then
                _thornName = thorn.th_name.Replace("HSD ", "")
                _DBCompH = _comp_h
                Try
                    ' If the lookup fails, error 999999 is recorded with the exception message,
                    ' SetEmpty is called, and the method returns before either list is built.
                    _DBValues = _DataService.GetReinforcementValues(thorn.th_name.Replace("HSD ", ""), _comp_h)
                Catch ex As Exception
                    _ReinfFactErrorList.Add(New BELNONIA.Interfaces.CalcException(999999, String.Format(ex.Message), ex))
                    SetEmpty()
                    Exit Sub
                End Try
            End If
            _ex1 = _DBValues.ex1
            _ex2 = _DBValues.ex2
            _exn = _DBValues.exn
            _eyn = _DBValues.eyn
            _th_b_Platte = _thorn.Th_b_platte
            ' CompIndex 1 selects CompValues1, and any other value, including 0, selects
            ' CompValues2.
            If Compindex = 1 Then
                _comp_iw_l = thorn.CompValues1.iw_l
                _comp_iw_r = thorn.CompValues1.iw_r
            Else
                _comp_iw_l = thorn.CompValues2.iw_l
                _comp_iw_r = thorn.CompValues2.iw_r
            End If
            _comp_cnom_d = comp.ConcreteCoveringDown(SellaVia.Measurement.Linear.mm)
            _comp_cnom_f = comp.ConcreteCovering(SellaVia.Measurement.Linear.mm)
            _comp_id = comp.Width(SellaVia.Measurement.Linear.mm)
            ' Worked spacing: ds 12 gives _scount = Max(12, 20) = 20 and _scount2 = Max(12, 40 -
            ' 12) = 28. With ds 25 both are 25, because the diameter wins once it is larger than
            ' the default clearance.
            Dim _scount As Double = Math.Max(_reinf_ds, 20) 'Vorgabe Abstand für Bügelreihe 1>2
            Dim _scount2 As Double = Math.Max(_reinf_ds, 40 - _reinf_ds) 'Vorgabe Abstand für Bügelreihen > 2
            _l_c1_2 = RoundUp((_th_b_Platte / 2 + 11.5 + _reinf_ds / 2) / 5, 0) * 5 'LC1/2 gerundet auf 0,5cm
            ' Components taller than 300 mm use a wider clearance for both spacings. For example,
            ' ds 12 gives Max(12, 50 - 12) = 38 for each.
            If _comp_h > 300 Then
                _scount = Math.Max(_reinf_ds, 50 - _reinf_ds)
                _scount2 = Math.Max(_reinf_ds, 50 - _reinf_ds)
            End If
            ' Each further axis distance builds on the previous one plus one diameter and the
            ' clear spacing, rounded on the doubled value and halved again. For example, _l_c1_2
            ' 125, ds 12 and _scount 20 pass 314 to RoundUp.
            _l_c2_2 = RoundUp((_reinf_ds + _scount + _l_c1_2) * 2, -1) / 2
            _l_c3_2 = RoundUp((_reinf_ds + _scount2 + _l_c2_2) * 2, -1) / 2
            _l_c4_2 = RoundUp((_reinf_ds + _scount2 + _l_c3_2) * 2, -1) / 2

            ' Effective depth: height 300, bottom cover 40 and ds 12 give 248. It must be set
            ' before det_BarList, which scales it to find the usable bar width.
            _comp_d_m = _comp_h - _comp_cnom_d - _reinf_ds
            det_BarList()
            det_StirrupList()
        Catch ex As Exception
            onError("init ReinforcementfactoryStandard_DB", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stirrups are placed about the axis, with positive AxleBase on the right and negative on the
    ''' left. The first four are always placed, the fifth to eighth only where their distance lies
    ''' inside that side's inner width, and more come from the loop only when over eight are
    ''' required.
    ''' </summary>
    Private Sub det_StirrupList()

        _StirrupList.Clear()

        ' der Bügelkorb aus BStRegelw.95/Fig.4.1 - Abb.4.1b
        Dim stirrup1_orig As New Stirrup 'Bügel 1 & 2
        Dim stirrup2_orig As New Stirrup
        stirrup1_orig.Diameter(Unit.mm) = _reinf_ds
        stirrup2_orig.Diameter(Unit.mm) = _reinf_ds
        stirrup1_orig.AxleBase(Unit.mm) = _l_c1_2
        stirrup2_orig.AxleBase(Unit.mm) = -_l_c1_2
#Region "1. und 2. Bügel"
        _StirrupList.Add(stirrup1_orig)
        _StirrupList.Add(stirrup2_orig)
        ' Resetting to 2 keeps the count from growing across repeated init calls.
        _exStirrupCount = 2 '1. und 2. Bügel im Plattenbereich
#End Region
#Region "3. und 4. Bügel"
        ' 3. und 4. Bügel
        Dim stirrup3_orig As New Stirrup
        stirrup3_orig.Diameter(Unit.mm) = _reinf_ds
        stirrup3_orig.AxleBase(Unit.mm) = _l_c2_2
        _StirrupList.Add(stirrup3_orig)
        _exStirrupCount += 1
        Dim stirrup4_orig As New Stirrup
        stirrup4_orig.Diameter(Unit.mm) = _reinf_ds
        stirrup4_orig.AxleBase(Unit.mm) = -_l_c2_2
        _StirrupList.Add(stirrup4_orig)
        _exStirrupCount += 1
#End Region
#Region "5. und 6. Bügel"
        ' The comparison is strict, so a stirrup exactly at a side's inner width is not placed.
        If _l_c3_2 < _comp_iw_r Then
            Dim stirrup5_orig As New Stirrup
            stirrup5_orig.Diameter(Unit.mm) = _reinf_ds
            stirrup5_orig.AxleBase(Unit.mm) = _l_c3_2
            _StirrupList.Add(stirrup5_orig)
            _exStirrupCount += 1
        End If
        If _l_c3_2 < _comp_iw_l Then
            Dim stirrup6_orig As New Stirrup
            stirrup6_orig.Diameter(Unit.mm) = _reinf_ds
            stirrup6_orig.AxleBase(Unit.mm) = -_l_c3_2
            _StirrupList.Add(stirrup6_orig)
            _exStirrupCount += 1
        End If
#End Region
#Region "7. und 8. Bügel"
        If _l_c4_2 < _comp_iw_r Then
            Dim stirrup5_orig As New Stirrup
            stirrup5_orig.Diameter(Unit.mm) = _reinf_ds
            stirrup5_orig.AxleBase(Unit.mm) = _l_c4_2
            _StirrupList.Add(stirrup5_orig)
            _exStirrupCount += 1
        End If
        If _l_c4_2 < _comp_iw_l Then
            Dim stirrup6_orig As New Stirrup
            stirrup6_orig.Diameter(Unit.mm) = _reinf_ds
            stirrup6_orig.AxleBase(Unit.mm) = -_l_c4_2
            _StirrupList.Add(stirrup6_orig)
            _exStirrupCount += 1
        End If
#End Region

        ' Extra stirrups start one _eyn beyond ±_l_c4_2, whether or not the seventh and eighth
        ' were placed. They alternate left then right and stop once the required count is reached.
        ' The loop ends after any pass in which either side had no room.
        If _erfStirrupCount > 8 Then
            ' weitere Bügel
            Dim _indexl As Double = -_l_c4_2 - _eyn
            Dim _indexr As Double = _l_c4_2 + _eyn
            Dim Continuel As Boolean = True
            Dim Continuer As Boolean = True
            Do
                If Math.Abs(_indexl) < _comp_iw_l Then
                    Dim _Stirrupx As New Stirrup
                    _Stirrupx.Diameter(Unit.mm) = _reinf_ds
                    _Stirrupx.AxleBase(Unit.mm) = _indexl
                    _StirrupList.Add(_Stirrupx)
                    _exStirrupCount += 1
                    _indexl -= _eyn
                    ' Returning here skips the shortfall check below.
                    If _erfStirrupCount <= _exStirrupCount Then Exit Sub
                Else
                    Continuel = False
                End If
                If _indexr < _comp_iw_r Then
                    Dim _Stirrupx As New Stirrup
                    _Stirrupx.Diameter(Unit.mm) = _reinf_ds
                    _Stirrupx.AxleBase(Unit.mm) = _indexr
                    _StirrupList.Add(_Stirrupx)
                    _exStirrupCount += 1
                    _indexr += _eyn
                    If _erfStirrupCount <= _exStirrupCount Then Exit Sub
                Else
                    Continuer = False
                End If
            Loop While Continuel And Continuer
        End If

        ' The message reports the diameter, the required count and the number actually placed.
        If _erfStirrupCount > _exStirrupCount Then
            _errstr = String.Format(My.Resources.BELNONIADetCalcValueResx.Diameter0NessesarySirrupCount, _reinf_ds, _erfStirrupCount, _StirrupList.Count)
            _ReinfFactErrorList.Add(New BELNONIA.Interfaces.CalcException(143132, _errstr))
        End If
    End Sub

    ''' <summary>
    ''' Longitudinal bars are positioned by their distance from the stirrup corner, and their limit
    ''' is derived from the effective depth and capped by the real inner width.
    ''' </summary>
    Private Sub det_BarList()

        ' Worked example: _comp_d_m 248, ds 12, dsl 16, cover 40 and width 400 give Ysector 372 -
        ' 12 - 40 = 320 and realYsector 400 - 2 * 60 = 280. _infl_depht uses the unclamped 320:
        ' Min(424, 400) = 400.
        Dim Ysector As Double = _comp_d_m * 1.5 - _reinf_ds - _comp_cnom_f
        Dim realYsector As Double = _comp_id - 2 * (_comp_cnom_f + _reinf_ds + _reinf_dsl / 2)
        _infl_depht = Math.Min(Ysector + 2 * _reinf_ds + 2 * _comp_cnom_f, _comp_id)

        If Ysector > realYsector Then Ysector = realYsector

        _BarList.Clear()

        ' 3 bis 5 Bewhemungslängsstäbe nach BStRegelw 95/Fig.4.1 - Abb.4.1b
        Dim stabD1 As New Bar
        stabD1.Diameter(Unit.mm) = _reinf_dsl
        stabD1.StirrupCornerDistance(Unit.mm) = _reinf_dsl / 2
        _BarList.Add(stabD1)
        '1 HSD-Reinforcement
        Dim stabD2 As New Bar
        stabD2.Diameter(Unit.mm) = _reinf_dsl
        stabD2.StirrupCornerDistance(Unit.mm) = _ex1 + _reinf_dsl / 2
        ' The corner bar and the _ex1 bar are added whatever _erfBarCount is. When _ex2 is zero or
        ' less, no further bars are added and no shortfall is reported.
        _BarList.Add(stabD2)
        '2 HSD-Reinforcement
        If _erfBarCount >= 3 And _ex2 > 0 Then
            'increase dC distance in 10 cm steps from 3 HSD-Reinf.-Bars on
            '3 or more HSD-Reinforcements
            Dim stabDS As New Bar
            stabDS.Diameter(Unit.mm) = _reinf_dsl
            stabDS.StirrupCornerDistance(Unit.mm) = _ex1 + _ex2 + _reinf_dsl / 2
            _BarList.Add(stabDS)
            ' After the third bar the limit shrinks by 100 mm. Continuing the example: ex1 50, ex2
            ' 60 and exn 50 put the third bar at 118 and Ysector becomes 180. The next bar lands
            ' at 168, past 180 - 50 = 130, so four required bars end cleanly while five record
            ' error 143132.
            Ysector -= 100
            Dim lastdistance As Double = _ex1 + _ex2 + _reinf_dsl / 2
            ' Runs _erfBarCount - 3 times, so a completed loop leaves exactly _erfBarCount bars.
            ' With three required it does not run at all.
            For n = 0 To _erfBarCount - 4
                Dim stabD As New Bar
                stabD.Diameter(Unit.mm) = _reinf_dsl
                stabD.StirrupCornerDistance(Unit.mm) = lastdistance + _exn
                _BarList.Add(stabD)
                lastdistance += _exn
                If lastdistance > Ysector - _exn Then
                    If _BarList.Count >= _erfBarCount Then
                        Exit For
                    Else
                        _errstr = String.Format(My.Resources.BELNONIADetCalcValueResx.Diameter0NessesaryBarCount, _reinf_dsl, _erfBarCount, _BarList.Count)
                        _ReinfFactErrorList.Add(New BELNONIA.Interfaces.CalcException(143132, _errstr))
                        Exit Sub
                    End If
                End If
            Next
        End If
    End Sub
End Class
