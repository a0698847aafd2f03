' Builds the default bar and stirrup layout for a component from a given stirrup diameter and
' required counts. After the base initialisation, init derives the stirrup axle distances from
' _th_b_Platte, the stirrup diameter and minimum clear gaps, which widen when the component is
' higher than 300 mm. It then fills the bar list and afterwards the stirrup list. Stirrups are
' placed symmetrically about the centre line, while bars run outward from the stirrup corner and
' are spread over _YSector. Shortfalls go to the factory's error list, and exceptions in init go
' to onError.
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Measurement
Imports System.Math

Public Class ReinforcementFactoryStandard
    Inherits ReinfFactBase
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

            ' Die Bügel sind nach Tabelle 3.5 - 6.10 anzuordnen.
            Dim e1 As Double = Max(_reinf_ds, 20)
            Dim e2 As Double = Max(_reinf_ds, 40 - _reinf_ds)
            ' The quotient by 5 is rounded with MathPlus.RoundUp at 0 digits and then multiplied
            ' back by 5. With _th_b_Platte 100 and ds 10 that quotient is 13.3 before rounding.
            _l_c1_2 = MathPlus.RoundUp((_th_b_Platte / 2 + 11.5 + _reinf_ds / 2) / 5, 0) * 5
            If _comp_h > 300 Then
                e1 = Max(_reinf_ds, 50 - _reinf_ds)
                e2 = Max(_reinf_ds, 50 - _reinf_ds)
            End If
            ' Each further distance is the previous one plus a diameter and a gap, doubled,
            ' rounded by RoundUp at -1 digits and then halved.
            _l_c2_2 = MathPlus.RoundUp((_reinf_ds + e1 + _l_c1_2) * 2, -1) / 2
            _l_c3_2 = MathPlus.RoundUp((_reinf_ds + e2 + _l_c2_2) * 2, -1) / 2
            _l_c4_2 = MathPlus.RoundUp((_reinf_ds + e2 + _l_c3_2) * 2, -1) / 2

            _comp_d_m = _comp_h - _comp_cnom_d - _reinf_ds

            ' With both steps at 50, the three fixed bars sit 50 mm apart.
            _ex1 = 50
            _ex2 = 50

            ' Bars are placed before stirrups, and det_BarList clamps and later reduces _YSector.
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
        Dim Stirrup As Stirrup
        Dim up As Double
        Dim lw As Double
        Dim ar As Boolean
        Dim al As Boolean

        _StirrupList.Clear()

        ' The innermost pair at plus and minus _l_c1_2 is always placed.
        Stirrup = New Stirrup
        Dim stirrup_l As New Stirrup
        Stirrup.Diameter(Linear.mm) = _reinf_ds
        stirrup_l.Diameter(Linear.mm) = _reinf_ds
        Stirrup.AxleBase(Linear.mm) = _l_c1_2
        stirrup_l.AxleBase(Linear.mm) = -_l_c1_2
        _StirrupList.Add(Stirrup)
        _StirrupList.Add(stirrup_l)
        _exStirrupCount = 2

        ' Die Bügel sind nach Tabelle 3.5 - 6.11
        If _l_c2_2 < _comp_iw_r Then
            Stirrup = New Stirrup
            Stirrup.Diameter(Linear.mm) = _reinf_ds
            Stirrup.AxleBase(Linear.mm) = _l_c2_2
            _StirrupList.Add(Stirrup)
            _exStirrupCount += 1
        End If
        If _l_c2_2 < _comp_iw_l Then
            stirrup_l = New Stirrup
            stirrup_l.Diameter(Linear.mm) = _reinf_ds
            stirrup_l.AxleBase(Linear.mm) = -_l_c2_2
            _StirrupList.Add(stirrup_l)
            _exStirrupCount += 1
        End If

        If _erfStirrupCount > 4 Then
            ' die Bügel sind nach Tabelle 3.5 - 6.12
            If _l_c3_2 < _comp_iw_r Then
                Stirrup = New Stirrup
                Stirrup.Diameter(Linear.mm) = _reinf_ds
                Stirrup.AxleBase(Linear.mm) = _l_c3_2
                _StirrupList.Add(Stirrup)
                _exStirrupCount += 1
            End If
            If _l_c3_2 < _comp_iw_l Then
                stirrup_l = New Stirrup
                stirrup_l.Diameter(Linear.mm) = _reinf_ds
                stirrup_l.AxleBase(Linear.mm) = -_l_c3_2
                _StirrupList.Add(stirrup_l)
                _exStirrupCount += 1
            End If

            If _erfStirrupCount > 6 Then
                ' Die Bügel sind nach Tabelle 3.5 - 6.13
                If _l_c4_2 < _comp_iw_r Then
                    Stirrup = New Stirrup
                    Stirrup.Diameter(Linear.mm) = _reinf_ds
                    Stirrup.AxleBase(Linear.mm) = _l_c4_2
                    _StirrupList.Add(Stirrup)
                    _exStirrupCount += 1
                End If
                If _l_c4_2 < _comp_iw_l Then
                    stirrup_l = New Stirrup
                    stirrup_l.Diameter(Linear.mm) = _reinf_ds
                    stirrup_l.AxleBase(Linear.mm) = -_l_c4_2
                    _StirrupList.Add(stirrup_l)
                    _exStirrupCount += 1
                End If

                If _erfStirrupCount > 8 Then
                    ' Die Bügel sind dann im Abstand von 50 cm anzuordnen.
                    lw = -_l_c4_2 - 150
                    up = _l_c4_2 + 150
                    ar = True
                    al = True

                    Do
                        If Abs(lw) < _comp_iw_l Then
                            stirrup_l = New Stirrup
                            stirrup_l.Diameter(Linear.mm) = _reinf_ds
                            stirrup_l.AxleBase(Linear.mm) = lw
                            _StirrupList.Add(stirrup_l)
                            _exStirrupCount += 1
                            lw -= 150
                            ' Reaching the required count ends the method here, which skips the
                            ' shortfall check below.
                            If _erfStirrupCount <= _exStirrupCount Then Return
                        Else
                            al = False
                        End If
                        If up < _comp_iw_r Then
                            Stirrup = New Stirrup
                            Stirrup.Diameter(Linear.mm) = _reinf_ds
                            Stirrup.AxleBase(Linear.mm) = up
                            _StirrupList.Add(Stirrup)
                            _exStirrupCount += 1
                            up += 150
                            If _erfStirrupCount <= _exStirrupCount Then Return
                        Else
                            ar = False
                        End If
                    Loop While al Or ar

                End If
            End If
        End If
        ' An error is added only when too few stirrups fit, and a surplus goes unreported.
        If _erfStirrupCount > _exStirrupCount Then
            _errstr = String.Format(My.Resources.BELNONIADetCalcValueResx.Diameter0NessesarySirrupCount,
                                    _reinf_ds, _erfStirrupCount, _StirrupList.Count)
            _ReinfFactErrorList.Add(New CalcException(143132, _errstr))
        End If

    End Sub

    Private Sub det_BarList()
        Dim maxWeite As Double
        Dim Bar As Bar

        ' Bandbreite
        maxWeite = _comp_id - 2 * (_comp_cnom_f + _reinf_ds + _reinf_dsl / 2)
        If _YSector > maxWeite Then _YSector = maxWeite

        _BarList.Clear()
        ' The first three bars are fixed, so with dsl 12 they sit at 6, 56 and 106.
        Bar = New Bar
        Bar.Diameter(Linear.mm) = _reinf_dsl
        Bar.StirrupCornerDistance(Linear.mm) = _reinf_dsl / 2
        _BarList.Add(Bar)

        Bar = New Bar
        Bar.Diameter(Linear.mm) = _reinf_dsl
        Bar.StirrupCornerDistance(Linear.mm) = _ex1 + _reinf_dsl / 2
        _BarList.Add(Bar)

        Bar = New Bar
        Bar.Diameter(Linear.mm) = _reinf_dsl
        Bar.StirrupCornerDistance(Linear.mm) = _ex1 + _ex2 + _reinf_dsl / 2
        _BarList.Add(Bar)

        If _erfBarCount > 3 Then

            ' The fourth bar sits at _YSector, the clamped band width.
            Bar = New Bar
            Bar.Diameter(Linear.mm) = _reinf_dsl
            Bar.StirrupCornerDistance(Linear.mm) = _YSector
            _BarList.Add(Bar)

            If _erfBarCount > 4 Then

                Dim weite As Double
                Dim distMin As Double
                Dim distMax As Double
                Dim summe As Double
                ' The field itself is reduced by 100, so it stays reduced after this method. The
                ' remaining bars are spread over it, with the spacing raised to at least one
                ' diameter plus max(dsl, 40 - dsl).
                _YSector -= 100
                weite = _YSector / (_erfBarCount - 3)
                distMin = Max(_reinf_dsl, 40 - _reinf_dsl)
                distMax = _reinf_dsl + distMin          'abstand by width
                If weite < distMax Then weite = distMax
                summe = _reinf_dsl / 2 + weite

                ' Take dsl 12, _YSector 400 and six bars: the band becomes 300, the spacing 100
                ' and distMax 40, so bars go to 206 and 306. After the second bar the running sum
                ' of 306 exceeds 260 with six bars set, so the loop exits.
                For i As Integer = 0 To _erfBarCount - 4
                    Bar = New Bar
                    Bar.Diameter(Linear.mm) = _reinf_dsl
                    Bar.StirrupCornerDistance(Linear.mm) = summe + 100
                    _BarList.Add(Bar)
                    summe += weite
                    ' When the next position would come within distMax of the band end, the loop
                    ' stops and records an error if fewer than _erfBarCount bars were set.
                    If summe > _YSector - distMax Then
                        If _BarList.Count >= _erfBarCount Then
                            Exit For
                        Else
                            _errstr = String.Format(My.Resources.BELNONIADetCalcValueResx.Diameter0NessesaryBarCount,
                                                    _reinf_dsl, _erfBarCount, _BarList.Count)
                            _ReinfFactErrorList.Add(New CalcException(143132, _errstr))
                            Exit Sub
                        End If
                    End If
                Next
            End If
        End If

    End Sub

End Class
