' Builds the bar and stirrup layout for a component, taking the reinforcement diameters and the
' required counts from the component's own armouring entries. The short init checks the component
' and its armouring. It reads entry 0 as the stirrup diameter and count and entry 1 as the bar
' diameter and count, then hands them to the override. The override runs the base initialisation,
' derives four stirrup axle distances and the bar spacings, and fills the bar list before the
' stirrup list. Shortfalls against the required counts are recorded in the factory's error list
' rather than thrown.
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports System.Math
Imports SellaVia.Measurement

Public Class ReinforcementFactoryPL
    Inherits ReinfFactBase


    ''' <summary>
    ''' Initialisierungsroutine
    ''' </summary>
    ''' <param name="CompIndex"></param>
    ''' <param name="thorn"></param>
    ''' <param name="comp"></param>
    ''' <remarks></remarks>
    Overloads Sub init(CompIndex As Integer, thorn As ICalculationObject, comp As Component)
        Try
            ' Per-run state is reset first, so an early return on missing data leaves empty lists
            ' rather than those of an earlier run.
            _ReinfFactErrorList.Clear()
            _exStirrupCount = 0
            _StirrupList = New StirrupList
            _BarList = New BarList

            If comp Is Nothing Then
                Call onExpectedError(999999, My.Resources.BELNONIADetCalcValueResx.NoComponentData)
                Return
            End If
            _comp_h = comp.Hight(Linear.mm)

            If comp.Armouring Is Nothing Then
                Call onExpectedError(999999, My.Resources.BELNONIADetCalcValueResx.NoUserdefinedReinforcementPositionData)
                Return
            ElseIf comp.Armouring.Count < 3 Then
                Call onExpectedError(999999, My.Resources.BELNONIADetCalcValueResx.ErrorUserdefinedReinforcementPositionData)
                Return
            End If
            ' Entry 0 gives the stirrup diameter and count, and entry 1 the longitudinal bar
            ' diameter and count.
            _reinf_ds = comp.Armouring(0).Diameter(Linear.mm)
            _reinf_dsl = comp.Armouring(1).Diameter(Linear.mm)
            _erfStirrupCount = comp.Armouring(0).NumberOfItems
            _erfBarCount = comp.Armouring(1).NumberOfItems

            ' The stirrup diameter is passed on as reinf_ds, while the bar diameter stays in
            ' _reinf_dsl, which was set above for det_BarList to read.
            Call init(CompIndex, _reinf_ds, thorn, comp, _erfBarCount, _erfStirrupCount)

        Catch ex As Exception
            ' Exceptions are handed to onError and not rethrown, so the lists may be left partly
            ' filled.
            Call onError("init ReinforcementFactoryUserDefault", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Initialisierungsroutine
    ''' </summary>
    ''' <param name="CompIndex"></param>
    ''' <param name="reinf_ds"></param>
    ''' <param name="thorn"></param>
    ''' <param name="comp"></param>
    ''' <remarks></remarks>
    Overrides Sub init(CompIndex As Integer, reinf_ds As Double, thorn As ICalculationObject, comp As Component, erfBarCount As Integer, erfStirrupCount As Integer)
        Try
            MyBase.init(CompIndex, reinf_ds, thorn, comp, erfBarCount, erfStirrupCount)

            ' These are the axle distances from the centre line for the four stirrup pairs. With
            ' _th_b_Platte 100 and ds 10 they come to 60, 80, 130 and 180 mm.
            _l_c1_2 = _th_b_Platte / 2 + 5.0  + _reinf_ds / 2
            _l_c2_2 = _l_c1_2 + 20.0
            _l_c3_2 = _l_c2_2 + 50.0
            _l_c4_2 = _l_c3_2 + 50.0

            ' The depth is the height less the cover on that face and one stirrup diameter.
            _comp_d_m = _comp_h - _comp_cnom_d - _reinf_ds

            ' _ex1 is the step from the first bar to the second, and _ex2 is the step for each
            ' further bar.
            _ex1 = 50
            _ex2 = 100

            ' Bars are placed before stirrups, and det_BarList may also clamp _YSector.
            Call det_BarList()
            Call det_StirrupList()

        Catch ex As Exception
            Call onError("init Reinffactstandard", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Diese Routine soll die Bügel festlegen
    ''' </summary>
    ''' <remarks>'''</remarks>
    Private Sub det_StirrupList()
        Dim stirrup_r As Stirrup
        Dim stirrup_l As Stirrup
        Dim x_r As Integer = 1              ' max 5 je Seite
        Dim x_l As Integer = 1              ' max 5 je Seite
        Dim up As Double
        Dim lw As Double
        Dim ar As Boolean
        Dim al As Boolean

        _StirrupList.Clear()

        ' The innermost pair at plus and minus _l_c1_2 is always placed, so two stirrups exist
        ' even when fewer are required.
        stirrup_r = New Stirrup
        stirrup_l = New Stirrup
        stirrup_r.Diameter(Linear.mm) = _reinf_ds
        stirrup_l.Diameter(Linear.mm) = _reinf_ds
        stirrup_r.AxleBase(Linear.mm) = _l_c1_2
        stirrup_l.AxleBase(Linear.mm) = -_l_c1_2
        _StirrupList.Add(stirrup_r)
        _StirrupList.Add(stirrup_l)
        _exStirrupCount = 2

        ' Each tier adds a pair at the next axle distance. A side is added only where the distance
        ' is below that side's inner width: _comp_iw_r for positive and _comp_iw_l for negative
        ' axle bases. A side that does not fit is skipped without an error here.
        If _erfStirrupCount > 2 Then
            ' Die Bügel sind nach Tabelle 3.5 - 6.11
            If _l_c2_2 < _comp_iw_r Then
                stirrup_r = New Stirrup
                stirrup_r.Diameter(Linear.mm) = _reinf_ds
                stirrup_r.AxleBase(Linear.mm) = _l_c2_2
                _StirrupList.Add(stirrup_r)
                _exStirrupCount += 1
                x_r += 1
            End If
            If _l_c2_2 < _comp_iw_l Then
                stirrup_l = New Stirrup
                stirrup_l.Diameter(Linear.mm) = _reinf_ds
                stirrup_l.AxleBase(Linear.mm) = -_l_c2_2
                _StirrupList.Add(stirrup_l)
                _exStirrupCount += 1
                x_l += 1
            End If

            If _erfStirrupCount > 4 Then
                ' die Bügel sind nach Tabelle 3.5 - 6.12
                If _l_c3_2 < _comp_iw_r Then
                    stirrup_r = New Stirrup
                    stirrup_r.Diameter(Linear.mm) = _reinf_ds
                    stirrup_r.AxleBase(Linear.mm) = _l_c3_2
                    _StirrupList.Add(stirrup_r)
                    _exStirrupCount += 1
                    x_r += 1
                End If
                If _l_c3_2 < _comp_iw_l Then
                    stirrup_l = New Stirrup
                    stirrup_l.Diameter(Linear.mm) = _reinf_ds
                    stirrup_l.AxleBase(Linear.mm) = -_l_c3_2
                    _StirrupList.Add(stirrup_l)
                    _exStirrupCount += 1
                    x_l += 1
                End If

                If _erfStirrupCount > 6 Then
                    ' Die Bügel sind nach Tabelle 3.5 - 6.13
                    If _l_c4_2 < _comp_iw_r Then
                        stirrup_r = New Stirrup
                        stirrup_r.Diameter(Linear.mm) = _reinf_ds
                        stirrup_r.AxleBase(Linear.mm) = _l_c4_2
                        _StirrupList.Add(stirrup_r)
                        _exStirrupCount += 1
                        x_r += 1
                    End If
                    If _l_c4_2 < _comp_iw_l Then
                        stirrup_l = New Stirrup
                        stirrup_l.Diameter(Linear.mm) = _reinf_ds
                        stirrup_l.AxleBase(Linear.mm) = -_l_c4_2
                        _StirrupList.Add(stirrup_l)
                        _exStirrupCount += 1
                        x_l += 1
                    End If

                    If _erfStirrupCount > 8 Then
                        ' Die Bügel sind dann im Abstand von 50 cm anzuordnen.
                        lw = -_l_c4_2 - 50.0
                        up = _l_c4_2 + 50.0
                        ar = True
                        al = True

                        Do
                            ' As written, the left placement checks x_r and the right placement
                            ' checks x_l. Each side stops once its position reaches its inner
                            ' width, and the loop ends when both sides have stopped.
                            If Abs(lw) < _comp_iw_l And x_r < 5 Then
                                stirrup_l = New Stirrup
                                stirrup_l.Diameter(Linear.mm) = _reinf_ds
                                stirrup_l.AxleBase(Linear.mm) = lw
                                _StirrupList.Add(stirrup_l)
                                _exStirrupCount += 1
                                x_r += 1
                                lw -= 50.0
                                ' Returning here skips the shortfall check below, which is needed
                                ' only when the count was not reached.
                                If _erfStirrupCount <= _exStirrupCount Then Return
                            Else
                                al = False
                            End If
                            If up < _comp_iw_r And x_l < 5 Then
                                stirrup_r = New Stirrup
                                stirrup_r.Diameter(Linear.mm) = _reinf_ds
                                stirrup_r.AxleBase(Linear.mm) = up
                                _StirrupList.Add(stirrup_r)
                                _exStirrupCount += 1
                                x_l += 1
                                up += 50.0
                                If _erfStirrupCount <= _exStirrupCount Then Return
                            Else
                                ar = False
                            End If
                        Loop While al Or ar

                    End If
                End If
            End If
        End If
        ' Stirrups are never removed, so an error is added only when too few could be placed, and
        ' a surplus from the fixed first pair goes unreported.
        If _erfStirrupCount > _exStirrupCount Then
            _errstr = String.Format(My.Resources.BELNONIADetCalcValueResx.Diameter0NessesarySirrupCount,
                                    _reinf_ds, _erfStirrupCount, _StirrupList.Count)
            _ReinfFactErrorList.Add(New CalcException(143132, _errstr))
        End If

    End Sub

    Private Sub det_BarList()
        Dim maxWeite As Double
        Dim weite As Double
        Dim Bar As Bar

        ' Bandbreite
        maxWeite = _comp_id - 2 * (_comp_cnom_f + _reinf_ds + _reinf_dsl / 2)
        ' _YSector is written back, so any code that reads it later sees the clamped value.
        If _YSector > maxWeite Then _YSector = maxWeite

        _BarList.Clear()
        ' The first bar sits half a diameter from the stirrup corner, and the second sits _ex1
        ' further on.
        Bar = New Bar
        Bar.Diameter(Linear.mm) = _reinf_dsl
        Bar.StirrupCornerDistance(Linear.mm) = _reinf_dsl / 2
        _BarList.Add(Bar)

        Bar = New Bar
        weite = _ex1 + _reinf_dsl / 2
        Bar.Diameter(Linear.mm) = _reinf_dsl
        Bar.StirrupCornerDistance(Linear.mm) = weite
        _BarList.Add(Bar)

        If _erfBarCount > 2 Then
            ' Each pass moves 100 mm further out, so with dsl 12 the positions run 6, 56, 156, 256
            ' and on. Take maxWeite 308 with four bars required: 156 and 256 are added. At 356 the
            ' position fails with four bars already set, so the loop exits without an error.
            For i As Integer = 0 To _erfBarCount - 2
                weite += _ex2
                If weite < maxWeite Then
                    Bar = New Bar
                    Bar.Diameter(Linear.mm) = _reinf_dsl
                    Bar.StirrupCornerDistance(Linear.mm) = weite
                    _BarList.Add(Bar)
                Else
                    If _BarList.Count >= _erfBarCount Then
                        Exit For
                    Else
                        ' The error is added only if fewer than _erfBarCount bars were set when
                        ' the width ran out, and the method then ends.
                        _errstr = String.Format(My.Resources.BELNONIADetCalcValueResx.Diameter0NessesaryBarCount,
                                                _reinf_ds, _erfBarCount, _BarList.Count)
                        _ReinfFactErrorList.Add(New CalcException(143132, _errstr))
                        Exit Sub
                    End If
                End If
            Next
        End If

    End Sub

End Class
