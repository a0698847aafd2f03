' Builds a stirrup and longitudinal bar layout in which every layout value comes from one
' IReinforcementValues record: the spacings, the l_c axis distances, both diameters and the
' required bar and stirrup counts. Depending on the constructor, the record comes from the
' application data service, from a directly created MdbData, or from the caller, and init may
' replace it. init copies the record into the fields before calling MyBase.init, so the diameter
' and count arguments passed to init are overridden. det_BarList and det_StirrupList then rebuild
' their lists and add CalcException entries when the required counts do not fit.
Imports BELNONIA.Data
Imports SellaVia.Common
Imports Unit = SellaVia.Measurement.Linear

Public Class ReinforcementFactoryTest1
    Inherits ReinfFactBase
    Private _DBValues As IReinforcementValues
    Private _DataService As IReinforcementDataService
    ''' <summary>
    ''' This is shared by all instances. Zero or below takes the service's default record; a
    ''' positive value takes the record whose ds is within 0.0001 of it.
    ''' </summary>
    Public Shared compelledDiameter As Integer = -1
    Public Sub New()
        MyBase.New()
        _DataService = CType(BELNONIA.Project.ApplicationServices.GetInstance().GetService(GetType(IReinforcementDataService)), IReinforcementDataService)
    End Sub
    ''' <summary>
    ''' Queries with the thorn string exactly as passed, without removing an "HSD " prefix, and uses
    ''' the status object's error list.
    ''' </summary>
    Public Sub New(ByVal Thorn As String, ByVal Comp_h As Double)
        _ReinfFactErrorList = _ReinfFactStatus.ErrorList
        _DataService = CType(BELNONIA.Project.ApplicationServices.GetInstance().GetService(GetType(IReinforcementDataService)), IReinforcementDataService)
        _DBValues = _DataService.GetReinforcementValues(Thorn, Comp_h)
    End Sub
    ''' <summary>
    ''' Uses a new MdbData rather than the registered service and keeps the first record whose ds is
    ''' within 0.0001 of the argument. If nothing matches, _DBValues stays Nothing.
    ''' </summary>
    Public Sub New(ByVal Thorn As String, ByVal Comp_h As Double, ByVal ds As Double)
        Dim DataService As IReinforcementDataService = New Data.MdbData
        _DataService = DataService
        _DBValues = Nothing
        Dim lD = DataService.GetReinforcementValuesList(Thorn, Comp_h)
        For i = 0 To lD.Count - 1
            If Math.Abs(lD(i).ds - ds) < 0.0001 Then
                _DBValues = lD(i)
                Exit For
            End If
        Next
    End Sub
    Public Sub New(ByVal reinfManu As IReinforcementValues)
        Dim DataService = New Data.MdbData
        _DataService = DataService
        _DBValues = reinfManu
    End Sub

    ''' <summary>
    ''' The reinf_ds, erfBarCount and erfStirrupCount arguments are replaced by record values before
    ''' use.
    ''' </summary>
    Public Overrides Sub init(ByVal CompIndex As Integer, _
    ByVal reinf_ds As Double, _
    ByVal thorn As BELNONIA.Interfaces.ICalculationObject, ByVal comp As BELNONIA.Project.Component, _
    ByVal erfBarCount As Integer, ByVal erfStirrupCount As Integer)
        Try
            ' A missing component is reported through onExpectedError with code 999999, and
            ' nothing is built.
            If comp Is Nothing Then
                onExpectedError(999999, My.Resources.BELNONIADetCalcValueResx.CompIsNothingReinforcementFactoryTest1)
                Exit Sub
            End If

            ' The height is read first because it is a query argument.
            _comp_h = comp.Hight(Unit.mm)
            ' Only a change of the stripped thorn name triggers a new query; a height change alone
            ' keeps the current record. No constructor sets _thornName, so a preloaded record is
            ' kept only when _thornName already matches.
            If _thornName <> thorn.th_name.Replace("HSD ", "") Then
                _thornName = thorn.th_name.Replace("HSD ", "")
                Try
                    If compelledDiameter <= 0 Then
                        _DBValues = _DataService.GetReinforcementValues(thorn.th_name.Replace("HSD ", ""), _comp_h)
                    Else
                        Dim lD = _DataService.GetReinforcementValuesList(thorn.th_name.Replace("HSD ", ""), _comp_h)
                        _DBValues = Nothing
                        For i = 0 To lD.Count - 1
                            If Math.Abs(lD(i).ds - compelledDiameter) < 0.0001 Then
                                _DBValues = lD(i)
                                Exit For
                            End If
                        Next
                        ' When no record matches the compelled diameter, the first record is used.
                        ' An empty list leaves _DBValues Nothing, and reading its fields below
                        ' then ends in onError.
                        If _DBValues Is Nothing And lD.Count > 0 Then _DBValues = lD(0)
                    End If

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
            _l_c1_2 = _DBValues.lc1_2
            _l_c2_2 = _DBValues.lc2_2
            _l_c3_2 = _DBValues.lc3_2
            _l_c4_2 = _DBValues.lc4_2
            _reinf_ds = _DBValues.ds
            _reinf_dsl = _DBValues.dsl
            _erfBarCount = _DBValues.n_Asy
            ' Worked count: n_Asx1 4 and n_Asx2 6 give 10 required stirrups, more than the eight
            ' fixed positions, so det_StirrupList runs its extension loop.
            _erfStirrupCount = _DBValues.n_Asx1 + _DBValues.n_Asx2
            ' Called after the fields are filled, so the base receives the record's diameter and
            ' counts instead of the arguments.
            MyBase.init(CompIndex, _reinf_ds, thorn, comp, _erfBarCount, _erfStirrupCount)

            _th_b_Platte = _thorn.Th_b_platte
            ' CompIndex 1 reads CompValues1, and every other value reads CompValues2.
            If CompIndex = 1 Then
                _comp_iw_l = thorn.CompValues1.iw_l
                _comp_iw_r = thorn.CompValues1.iw_r
            Else
                _comp_iw_l = thorn.CompValues2.iw_l
                _comp_iw_r = thorn.CompValues2.iw_r
            End If
            ' Cover and width come from the component in millimetres, while the axis distances
            ' above come from the record.
            _comp_cnom_d = comp.ConcreteCoveringDown(SellaVia.Measurement.Linear.mm)
            _comp_cnom_f = comp.ConcreteCovering(SellaVia.Measurement.Linear.mm)
            _comp_id = comp.Width(SellaVia.Measurement.Linear.mm)
            det_BarList()
            det_StirrupList()
        Catch ex As Exception
            onError("init ReinforcementfactoryTest1", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the record's lc distances directly. ±lc1_2 and ±lc2_2 are always placed, while ±lc3_2
    ''' and ±lc4_2 are placed per side only when strictly inside that side's inner width.
    ''' </summary>
    Private Sub det_StirrupList()

        _StirrupList.Clear()

        ' der Bügelkorb aus BStRegelw.95/Fig.4.1 - Abb.4.1b
        Dim stirrup1_orig As New BELNONIA.Project.Stirrup 'Bügel 1 & 2
        Dim stirrup2_orig As New BELNONIA.Project.Stirrup
        stirrup1_orig.Diameter(Unit.mm) = _reinf_ds
        stirrup2_orig.Diameter(Unit.mm) = _reinf_ds
        stirrup1_orig.AxleBase(Unit.mm) = _l_c1_2
        stirrup2_orig.AxleBase(Unit.mm) = -_l_c1_2
#Region "1. und 2. Bügel"
        _StirrupList.Add(stirrup1_orig)
        _StirrupList.Add(stirrup2_orig)
        ' Resetting to 2 keeps the count from accumulating over repeated init calls.
        _exStirrupCount = 2 '1. und 2. Bügel im Plattenbereich
#End Region
#Region "3. und 4. Bügel"
        ' 3. und 4. Bügel
        Dim stirrup3_orig As New BELNONIA.Project.Stirrup
        stirrup3_orig.Diameter(Unit.mm) = _reinf_ds
        stirrup3_orig.AxleBase(Unit.mm) = _l_c2_2
        _StirrupList.Add(stirrup3_orig)
        _exStirrupCount += 1
        Dim stirrup4_orig As New BELNONIA.Project.Stirrup
        stirrup4_orig.Diameter(Unit.mm) = _reinf_ds
        stirrup4_orig.AxleBase(Unit.mm) = -_l_c2_2
        _StirrupList.Add(stirrup4_orig)
        _exStirrupCount += 1
#End Region
#Region "5. und 6. Bügel"
        If _l_c3_2 < _comp_iw_r Then
            Dim stirrup5_orig As New BELNONIA.Project.Stirrup
            stirrup5_orig.Diameter(Unit.mm) = _reinf_ds
            stirrup5_orig.AxleBase(Unit.mm) = _l_c3_2
            _StirrupList.Add(stirrup5_orig)
            _exStirrupCount += 1
        End If
        If _l_c3_2 < _comp_iw_l Then
            Dim stirrup6_orig As New BELNONIA.Project.Stirrup
            stirrup6_orig.Diameter(Unit.mm) = _reinf_ds
            stirrup6_orig.AxleBase(Unit.mm) = -_l_c3_2
            _StirrupList.Add(stirrup6_orig)
            _exStirrupCount += 1
        End If
#End Region
#Region "7. und 8. Bügel"
        If _l_c4_2 < _comp_iw_r Then
            Dim stirrup5_orig As New BELNONIA.Project.Stirrup
            stirrup5_orig.Diameter(Unit.mm) = _reinf_ds
            stirrup5_orig.AxleBase(Unit.mm) = _l_c4_2
            _StirrupList.Add(stirrup5_orig)
            _exStirrupCount += 1
        End If
        If _l_c4_2 < _comp_iw_l Then
            Dim stirrup6_orig As New BELNONIA.Project.Stirrup
            stirrup6_orig.Diameter(Unit.mm) = _reinf_ds
            stirrup6_orig.AxleBase(Unit.mm) = -_l_c4_2
            _StirrupList.Add(stirrup6_orig)
            _exStirrupCount += 1
        End If
#End Region

        ' Example: with 10 required and all eight fixed stirrups placed, the loop adds one at
        ' -(lc4_2 + eyn) and one at lc4_2 + eyn, then returns. The loop also stops after any pass
        ' in which either side had no room, even if the other side still has.
        If _erfStirrupCount > 8 Then
            ' weitere Bügel
            Dim _indexl As Double = -_l_c4_2 - _eyn
            Dim _indexr As Double = _l_c4_2 + _eyn
            Dim Continuel As Boolean = True
            Dim Continuer As Boolean = True
            Do
                If Math.Abs(_indexl) < _comp_iw_l Then
                    Dim _Stirrupx As New BELNONIA.Project.Stirrup
                    _Stirrupx.Diameter(Unit.mm) = _reinf_ds
                    _Stirrupx.AxleBase(Unit.mm) = _indexl
                    _StirrupList.Add(_Stirrupx)
                    _exStirrupCount += 1
                    _indexl -= _eyn
                    ' Returning on reaching the count bypasses the shortfall check.
                    If _erfStirrupCount <= _exStirrupCount Then Exit Sub
                Else
                    Continuel = False
                End If
                If _indexr < _comp_iw_r Then
                    Dim _Stirrupx As New BELNONIA.Project.Stirrup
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

        ' Reached when the extra positions ran out, or when eight or fewer were required but not
        ' all fitted. Code 143132 is shared with the bar shortfall.
        If _erfStirrupCount > _exStirrupCount Then
            _errstr = String.Format(My.Resources.BELNONIADetCalcValueResx.Diameter0NessesarySirrupCount, _reinf_ds, _erfStirrupCount, _StirrupList.Count)
            _ReinfFactErrorList.Add(New BELNONIA.Interfaces.CalcException(143132, _errstr))
        End If

    End Sub

    ''' <summary>
    ''' Uses the _YSector field as the limit and clamps it to the real inner width. The clamped
    ''' value is written back and stays in the field.
    ''' </summary>
    Private Sub det_BarList()

        ' Example: width 400, cover 40, ds 12 and dsl 16 give 400 - 2 * (40 + 12 + 8) = 280.
        Dim realYsector As Double = _comp_id - 2 * (_comp_cnom_f + _reinf_ds + _reinf_dsl / 2)

        If _YSector > realYsector Then _YSector = realYsector

        _BarList.Clear()

        ' 3 bis 5 Bewhemungslängsstäbe nach BStRegelw 95/Fig.4.1 - Abb.4.1b
        Dim stabD1 As New BELNONIA.Project.Bar
        stabD1.Diameter(Unit.mm) = _reinf_dsl
        stabD1.StirrupCornerDistance(Unit.mm) = _reinf_dsl / 2
        _BarList.Add(stabD1)
        'Eisen Nummer 1
        If _erfBarCount >= 2 Then
            Dim stabD2 As New BELNONIA.Project.Bar
            stabD2.Diameter(Unit.mm) = _reinf_dsl
            stabD2.StirrupCornerDistance(Unit.mm) = _ex1 + _reinf_dsl / 2
            _BarList.Add(stabD2)
            If _erfBarCount >= 3 And _ex2 > 0 Then
                Dim stabDs As New BELNONIA.Project.Bar
                stabDs.Diameter(Unit.mm) = _reinf_dsl
                stabDs.StirrupCornerDistance(Unit.mm) = _ex1 + _ex2 + _reinf_dsl / 2
                _BarList.Add(stabDs)
                Dim lastdistance As Double = _ex1 + _ex2 + _reinf_dsl / 2
                ' Runs _erfBarCount - 3 times, with no 100 mm reduction. Example: ex1 50, ex2 60,
                ' exn 50, dsl 16 and _YSector 280 give bars at 8, 58, 118, 168, 218 and 268. The
                ' bar at 268 passes 280 - 50 = 230 and is kept, so six required bars finish
                ' cleanly while seven record error 143132.
                For n = 0 To _erfBarCount - 4
                    Dim stabD As New BELNONIA.Project.Bar
                    stabD.Diameter(Unit.mm) = _reinf_dsl
                    stabD.StirrupCornerDistance(Unit.mm) = lastdistance + _exn
                    _BarList.Add(stabD)
                    lastdistance += _exn
                    If lastdistance > _YSector - _exn Then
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
        End If
    End Sub
End Class
