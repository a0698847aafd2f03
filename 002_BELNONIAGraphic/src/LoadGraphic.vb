' Draws load diagrams for a part. LineLoadGraphic shows only linear (trapezoidal) loads, and
' LoadGraphic shows point loads followed by linear loads. Each class hands out one shared
' instance, created under the mutex shared through GraphicBase. Each redraws inside its
' SetComponentCoordinates override: after the base call it clears the picture, places the two
' component rectangles and a zero point, then adds load symbols and dimension lines read from
' _locPosition.Loads. Linear loads are packed into rows where no two loads overlap. Load rows
' stack away from one edge of _Comp2 while their dimension chains stack away from the opposite
' edge.
Imports SellaVia
Imports SellaVia.ViewGraphic
Imports BELNONIA.Project

''' <summary>
''' Shows only the linear loads of the current position; point loads are never read here.
''' </summary>
Public Class LineLoadGraphic
    Inherits ResultGraphicBase

    ''' <summary>
    ''' Holds the instance returned by GetInstance; it is set on the first call and never cleared in
    ''' this class.
    ''' </summary>
    Protected Shared _locGraphic As LineLoadGraphic
    ''' <summary>
    ''' Sorted clone of the position's linear loads, taken again on each redraw.
    ''' </summary>
    Private _locLineLoadList As LinearLoadList
    ''' <summary>
    ''' Refers to the most recently created trapezoid. Each load gets a new one, so after a redraw
    ''' this is only the last one added.
    ''' </summary>
    Private _LL_Graphic As SellaVia.ViewGraphic.vp_TrapezoidalLoad

    Public Sub New()
        MyBase.New()
        CreateGraphic()
    End Sub

    ''' <summary>
    ''' Creates the shared instance on first use. The check and the creation both run under
    ''' GraphicBase._locMutex, the same mutex LoadGraphic.GetInstance uses, so two threads can't
    ''' each create one. The Finally releases the mutex even if the constructor throws.
    ''' </summary>
    Public Shared Function GetInstance() As LineLoadGraphic
        GraphicBase._locMutex.WaitOne()
        Try
            If _locGraphic Is Nothing Then
                _locGraphic = New LineLoadGraphic()
            End If
        Finally
            GraphicBase._locMutex.ReleaseMutex()
        End Try
        Return _locGraphic
    End Function


    ''' <summary>
    ''' Returns the base picture that SetComponentCoordinates clears and refills; the field is not
    ''' reassigned there, so callers keep the same object across redraws.
    ''' </summary>
    Public ReadOnly Property Picture() As SellaVia.ViewGraphic.vp_Picture
        Get
            Return MyBase._locPicture
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the picture after the base call. Because it starts with Clear, repeated calls
    ''' redraw the same content instead of adding duplicate symbols. When the position has no Loads
    ''' object, only the components and the zero point are drawn.
    ''' </summary>
    Protected Overrides Sub SetComponentCoordinates()
        MyBase.SetComponentCoordinates()

        Dim LineLoad As vp_Dimensional_Line
        Dim StartX As Double = 0.0
        Dim StartY As Double
        ' Chosen so that -LLPosY equals -(_hight2 + _U_JDY), the y value of _Comp2's
        ' outer edge, which is where the first dimension chain is drawn.
        Dim LLPosY As Double = _U_JDY + MyBase._hight2
        Dim Load1 As Double
        Dim Load2 As Double
        Dim MaxLoad As Double
        Dim MinLoad As Double
        Dim Fakt As Double
        Dim Factor As Double
        Dim Load1Int As Double
        Dim Load2Int As Double
        ' Rows of non-overlapping loads. The list starts with one empty row, which the first load
        ' always lands in.
        Dim LineLoadList0 As LinearLoadList = New LinearLoadList
        Dim LineLoadLists As List(Of LinearLoadList) = New List(Of LinearLoadList)

        LineLoadLists.Add(LineLoadList0)

        MyBase._locPicture.Clear()
        MyBase._locPicture.Add(_Comp2)
        ' _Comp2 is shifted by (_U_JDX, _U_JDY) from _Comp1, which sits at the origin. Its y range
        ' runs from -(_hight2 + _U_JDY) to -_U_JDY, and the load rows and dimension chains are
        ' anchored to these two edges.
        _Comp2.SetValue(0.0# + _U_JDX, -(_hight2 + _U_JDY), MyBase._length2 + _U_JDX, -_U_JDY)
        _Comp2.FillColor() = Color.SteelBlue
        _Comp2.LineStyle = Drawing2D.DashStyle.Solid
        MyBase._locPicture.Add(_Comp1)
        _Comp1.SetValue(0.0#, -MyBase._hight1, MyBase._length1, 0)
        _Comp1.FillColor() = Color.Transparent
        _Comp1.LineStyle = Drawing2D.DashStyle.Dash

        _ZeroPoint = New SpecialPoint()
        MyBase._locPicture.Add(_ZeroPoint)
        _ZeroPoint.SetValues(10.0#, 0.0#, 0.0#)

        ' Returns before any dimension line is added and before Reset is called, unlike the
        ' empty-list branch further down.
        If _locPosition.Loads Is Nothing Then Exit Sub
        _locLineLoadList = _locPosition.Loads.LinearLoadList.Clone()
        _locLineLoadList.Sort()
        If _locLineLoadList Is Nothing Then Exit Sub

        If _locLineLoadList.Count >= 1 Then
            ' First pass: collects magnitudes and assigns each load to a row. Load1Int ends as the
            ' largest peak, meaning the larger of |start| and |end|. Load2Int starts at the first
            ' load's smaller end value and then takes any smaller peak. For example, uniform loads
            ' of 4, 10 and 6 kN/m give Load1Int = 10 and Load2Int = 4.
            For i = 0 To (_locLineLoadList.Count - 1)
                Dim ZuordnungGefunden As Boolean = False
                Load1 = _locLineLoadList(i).LoadAtStart(Measurement.Lineload.kN_m)
                Load2 = _locLineLoadList(i).LoadAtEnd(Measurement.Lineload.kN_m)
                Dim dblMaxLoadTemp = Math.Max(Math.Abs(Load1), Math.Abs(Load2))
                Dim dblMinLoadTemp = Math.Min(Math.Abs(Load1), Math.Abs(Load2))
                Dim dblLoadEnde = _locLineLoadList(i).LoadEnd(Measurement.Linear.mm)
                If i = 0 Then
                    MaxLoad = dblMaxLoadTemp
                    MinLoad = dblMinLoadTemp
                    Load2Int = dblMinLoadTemp
                    Load1Int = dblMaxLoadTemp
                Else
                    If MaxLoad < dblMaxLoadTemp Then
                        MaxLoad = dblMaxLoadTemp
                    ElseIf MinLoad > dblMinLoadTemp Then
                        MinLoad = dblMinLoadTemp
                    End If
                    If dblMaxLoadTemp > Load1Int Then
                        Load1Int = dblMaxLoadTemp
                    End If
                    If dblMaxLoadTemp < Load2Int Then
                        Load2Int = dblMaxLoadTemp
                    End If
                End If
                ' Tries the rows in order and puts the load into the first one it fits. If it fits
                ' none, a new row holding only this load is appended. For example, loads at
                ' 0–2000, 1500–3000 and 2000–4000 mm give row 0 = {first, third} and row 1 =
                ' {second}.
                For j = 0 To LineLoadLists.Count - 1
                    LineLoadList0 = LineLoadLists(j)
                    If LineLoadList0.Count = 0 Then
                        LineLoadList0.Add(_locLineLoadList.Clone()(i))
                        ZuordnungGefunden = True
                    Else
                        ZuordnungGefunden = True
                        For CheckInd = 0 To LineLoadList0.Count - 1
                            ' Fits when every existing load ends at or before this load's
                            ' start. Touching loads (end = start) can therefore share a
                            ' row.
                            If LineLoadList0(CheckInd).LoadEnd(Measurement.Linear.mm) > _locLineLoadList(i).LoadStart(Measurement.Linear.mm) Then
                                ZuordnungGefunden = False
                                Exit For
                            End If
                        Next
                        If ZuordnungGefunden = True Then
                            LineLoadList0.Add(_locLineLoadList.Clone()(i))
                            Exit For
                        End If

                        ' Reached only when the load did not fit this row; j at the last index
                        ' means every row has been tried.
                        If j >= LineLoadLists.Count - 1 Then
                            Dim LineLoadList1 As LinearLoadList = New LinearLoadList
                            LineLoadList1.Add(_locLineLoadList.Clone()(i))
                            LineLoadLists.Add(LineLoadList1)
                            Exit For
                        End If
                    End If
                Next
            Next
            If Load2Int <> 0.0 Then
                Fakt = 100.0 / Load2Int
            End If
            If Load1Int <> 0.0 Then
                Factor = 1000.0 / Load1Int
            Else
                Factor = 30.0
            End If
            StartY = -_U_JDY 'Ebene, auf der die Grafik gerade liegt
            ' Second pass, one row per Ebene. Trapezoids start on the _Comp2 edge y = -_U_JDY, and
            ' each further row moves StartY up by 300 * _FactComp. The chains start at -LLPosY and
            ' each moves by the previous closing line's Height. As a result, the loads and their
            ' chains grow apart on opposite sides of _Comp2.
            For Ebene = 0 To LineLoadLists.Count - 1
                ' Each row's dimension chain starts again at x = 0, covering the full length
                ' independently of the other rows.
                StartX = 0.0
                LineLoadList0 = LineLoadLists(Ebene)
                For i = 0 To LineLoadList0.Count - 1
                    Dim ABP As Double = LineLoadList0(i).LoadStart(Measurement.Linear.mm)
                    Dim EDP As Double = LineLoadList0(i).LoadEnd(Measurement.Linear.mm)
                    Dim Load1Pl As Double = LineLoadList0(i).LoadAtStart(Measurement.Lineload.kN_m)
                    Dim Load2Pl As Double = LineLoadList0(i).LoadAtEnd(Measurement.Lineload.kN_m)
                    Dim Lastlaenge As Double = EDP - ABP
                    Dim MaxLoadi = Math.Max(Math.Abs(Load1Pl), Math.Abs(Load2Pl))
                    Dim MinLoadi = Math.Min(Math.Abs(Load1Pl), Math.Abs(Load2Pl))
                    If MaxLoad <> MinLoad Then Fakt = 400.0 * (Load1Int - MaxLoadi) / (Load1Int - Load2Int) / Load1Int
                    _LL_Graphic = New vp_TrapezoidalLoad(_locPicture.Viewport)
                    _locPicture.Add(_LL_Graphic)
                    ' Height is 10 plus up to 200 * _FactComp, scaled by this load's peak over
                    ' Load1Int. With Load1Int = 10 and a peak of 5 kN/m, it is 10 + 100 *
                    ' _FactComp. If Load1Int is 0, meaning every load is zero, only the base 10
                    ' remains. The signed end values are passed separately for the shape.
                    _LL_Graphic.SetValue(ABP, StartY, Lastlaenge, 10.0# + If(Load1Int <> 0.0, 200.0 * _FactComp * MaxLoadi / Load1Int, 0.0#), 0.0#, "", "", Load1Pl, Load2Pl)
                    LineLoad = New vp_Dimensional_Line(_locPicture.Viewport)
                    LineLoad.MLFakt = _FactDimLine + 0.7
                    _locPicture.Add(LineLoad)
                    ' Two segments per load: first the gap from the previous load's end (or 0) to
                    ' this start, then the load's own extent. Touching loads produce a zero-length
                    ' gap segment.
                    LineLoad.SetValue(StartX, -LLPosY, ABP, -LLPosY, "")
                    LineLoad = New vp_Dimensional_Line(_locPicture.Viewport)
                    LineLoad.MLFakt = _FactDimLine + 0.7
                    _locPicture.Add(LineLoad)
                    LineLoad.SetValue(ABP, -LLPosY, EDP, -LLPosY, "")
                    StartX = EDP
                Next
                LineLoad = New vp_Dimensional_Line(_locPicture.Viewport)
                LineLoad.MLFakt = _FactDimLine + 0.7
                _locPicture.Add(LineLoad)
                ' Closes the row's chain at the right end of _Comp2 (_length2 + _U_JDX).
                LineLoad.SetValue(StartX, -LLPosY, MyBase._length2 + _U_JDX, -LLPosY, "")
                _locPicture.Reset()
                ' The next row's chain moves outward by the height of this row's closing line.
                LLPosY += LineLoad.Height
                StartY += 300.0 * _FactComp
            Next Ebene
        Else
            ' An empty load list still gets one dimension line covering the full length
            ' from 0 to _length2 + _U_JDX.
            LineLoad = New vp_Dimensional_Line(_locPicture.Viewport)
            ' StartX is still 0 here, so this single line spans the whole length up to the right
            ' end of _Comp2.
            LineLoad.MLFakt = _FactDimLine + 0.7
            _locPicture.Add(LineLoad)
            LineLoad.SetValue(StartX, -LLPosY, MyBase._length2 + _U_JDX, -LLPosY, "")
            _locPicture.Reset()
        End If
    End Sub

End Class

''' <summary>
''' Same layout as LineLoadGraphic, but point loads are drawn first. Their dimension chain takes the
''' first slot beside _Comp2 and pushes the line-load chains further out.
''' </summary>
Public Class LoadGraphic
    Inherits ResultGraphicBase

    Protected Shared _locGraphic As LoadGraphic
    Private _locLineLoadList As LinearLoadList
    Private _LL_Graphic As SellaVia.ViewGraphic.vp_TrapezoidalLoad
    ''' <summary>
    ''' Sorted clone of the position's point loads, taken again on each redraw.
    ''' </summary>
    Private _PointLoadList As PointLoadList

    Public Sub New()
        MyBase.New()
        CreateGraphic()
    End Sub

    ''' <summary>
    ''' Same lazy creation under the shared GraphicBase mutex as in LineLoadGraphic. Its own
    ''' _locGraphic field keeps the two instances separate.
    ''' </summary>
    Public Shared Function GetInstance() As LoadGraphic
        GraphicBase._locMutex.WaitOne()
        Try
            If _locGraphic Is Nothing Then
                _locGraphic = New LoadGraphic()
            End If
        Finally
            GraphicBase._locMutex.ReleaseMutex()
        End Try
        Return _locGraphic
    End Function


    Public ReadOnly Property Picture() As SellaVia.ViewGraphic.vp_Picture
        Get
            Return MyBase._locPicture
        End Get
    End Property

    ''' <summary>
    ''' Unlike LineLoadGraphic, a missing Loads object does not return early. The method falls
    ''' through to the final Reset, so components and the zero point are still drawn.
    ''' </summary>
    Protected Overrides Sub SetComponentCoordinates()
        MyBase.SetComponentCoordinates()

        Dim LineLoad As SellaVia.ViewGraphic.vp_Dimensional_Line
        Dim PointLoadSymbol As SellaVia.ViewGraphic.vp_PointLoad
        Dim StartX As Double = 0.0
        Dim StartY As Double
        ' Same start as LLPosY in LineLoadGraphic: the outer edge of _Comp2, where the first chain
        ' is drawn.
        Dim LPosY As Double = _U_JDY + MyBase._hight2
        Dim Load1 As Double
        Dim Load2 As Double
        Dim MaxLoad As Double
        Dim MinLoad As Double
        Dim Fakt As Double
        Dim Factor As Double
        Dim Load1Int As Double
        Dim Load2Int As Double
        Dim LineLoadList0 As LinearLoadList = New LinearLoadList
        Dim LineLoadLists As List(Of LinearLoadList) = New List(Of LinearLoadList)

        LineLoadLists.Add(LineLoadList0)

        MyBase._locPicture.Clear()
        MyBase._locPicture.Add(_Comp2)
        _Comp2.SetValue(0.0# + _U_JDX, -(_hight2 + _U_JDY), MyBase._length2 + _U_JDX, -_U_JDY)
        _Comp2.FillColor() = Color.SteelBlue
        _Comp2.LineStyle = Drawing2D.DashStyle.Solid
        MyBase._locPicture.Add(_Comp1)
        _Comp1.SetValue(0.0#, -MyBase._hight1, MyBase._length1, 0)
        _Comp1.FillColor() = Color.Transparent
        _Comp1.LineStyle = Drawing2D.DashStyle.Dash

        _ZeroPoint = New SpecialPoint()
        MyBase._locPicture.Add(_ZeroPoint)
        _ZeroPoint.SetValues(10.0#, 0.0#, 0.0#)

        If Not _locPosition.Loads Is Nothing Then
            _locLineLoadList = _locPosition.Loads.LinearLoadList.Clone()
            _locLineLoadList.Sort()
            _PointLoadList = _locPosition.Loads.IndividualLoadList.Clone()
            If Not _PointLoadList Is Nothing Then
                If _PointLoadList.Count >= 1 Then
                    _PointLoadList.Sort()
                    ' Finds the signed extremes: Load1 ends as the largest point load and Load2 as
                    ' the smallest. Because Load2 never exceeds Load1, a value above Load1 can't
                    ' also be below Load2, so the ElseIf misses no minimum.
                    For i = 0 To _PointLoadList.Count - 1
                        If i = 0 Then
                            Load1 = _PointLoadList(i).LoadAtPoint(Measurement.Pointload.kN)
                            Load2 = _PointLoadList(i).LoadAtPoint(Measurement.Pointload.kN)
                        Else
                            If Load1 < _PointLoadList(i).LoadAtPoint(Measurement.Pointload.kN) Then
                                Load1 = _PointLoadList(i).LoadAtPoint(Measurement.Pointload.kN)
                            ElseIf Load2 > _PointLoadList(i).LoadAtPoint(Measurement.Pointload.kN) Then
                                Load2 = _PointLoadList(i).LoadAtPoint(Measurement.Pointload.kN)
                            End If
                        End If
                    Next
                    ' Base scale uses the largest signed load, or the smallest one when the
                    ' largest is exactly 0. If both are 0, Fakt stays 0.
                    If Load1 <> 0.0 Then
                        Fakt = 600.0 / Load1
                    ElseIf Load2 <> 0.0 Then
                        Fakt = 600.0 / Load2
                    End If
                    If Load2 <> 0.0 Then Factor = 200.0 / Load2
                    For i = 0 To _PointLoadList.Count - 1
                        Dim EDP As Double = _PointLoadList(i).LoadPoint(Measurement.Linear.mm)
                        Dim LoadAtPoint As Double = _PointLoadList(i).LoadAtPoint(Measurement.Pointload.kN)
                        ' Per-load scale. When the extremes differ, loads below the maximum get a
                        ' larger factor. For example, loads of 10 and 5 kN give Fakt = 60: the 10
                        ' kN load keeps 60 and a length of 300 * _FactComp, while the 5 kN load
                        ' gets 60 + 400 * 5 / 5 / 10 = 100 and a length of 250 * _FactComp.
                        If Load1 = Load2 Or Load1 = 0.0 Then
                            Factor = Fakt
                        Else
                            Factor = Fakt + 400.0 * (Load1 - LoadAtPoint) / (Load1 - Load2) / Load1
                        End If
                        PointLoadSymbol = New vp_PointLoad(_locPicture.Viewport)
                        _locPicture.Add(PointLoadSymbol)
                        ' Non-negative loads point at 90 degrees and negative ones at 270 degrees
                        ' with the length made positive. All symbols sit on the _Comp2 edge y =
                        ' -_U_JDY, which is also where the first line-load row starts.
                        If LoadAtPoint >= 0.0 Then
                            PointLoadSymbol.SetValue(EDP, -_U_JDY, LoadAtPoint * Factor * _FactComp / 2.0, 90.0, "", LoadAtPoint, 0.0)
                        Else
                            PointLoadSymbol.SetValue(EDP, -_U_JDY, Math.Abs(LoadAtPoint * Factor * _FactComp / 2.0), 270.0, "", LoadAtPoint, 0.0)
                        End If
                    Next
                    ' Point-load chain: one segment runs from the previous point (or 0) to each
                    ' point in list order, then a closing segment runs to _length2 + _U_JDX. LPosY
                    ' then advances, so the line-load chains sit beyond this one.
                    For i = 0 To _PointLoadList.Count - 1
                        Dim EDP As Double = _PointLoadList(i).LoadPoint(Measurement.Linear.mm)
                        LineLoad = New vp_Dimensional_Line(_locPicture.Viewport)
                        LineLoad.MLFakt = _FactDimLine + 0.7
                        _locPicture.Add(LineLoad)
                        LineLoad.SetValue(StartX, -LPosY, EDP, -LPosY, "")
                        StartX = EDP
                    Next
                    LineLoad = New vp_Dimensional_Line(_locPicture.Viewport)
                    LineLoad.MLFakt = _FactDimLine + 0.7
                    _locPicture.Add(LineLoad)
                    LineLoad.SetValue(StartX, -LPosY, MyBase._length2 + _U_JDX, -LPosY, "")
                    LPosY += LineLoad.Height()
                End If
            End If

            If Not _locLineLoadList Is Nothing Then
                If _locLineLoadList.Count >= 1 Then
                    ' Load1 and Load2 are reused here for each line load's end values, so the
                    ' point-load extremes are no longer available below. Magnitudes and row
                    ' fitting follow LineLoadGraphic.
                    For i = 0 To _locLineLoadList.Count - 1
                        Dim ZuordnungGefunden As Boolean = False
                        Load1 = _locLineLoadList(i).LoadAtStart(Measurement.Lineload.kN_m)
                        Load2 = _locLineLoadList(i).LoadAtEnd(Measurement.Lineload.kN_m)
                        Dim dblMaxLoadTemp = Math.Max(Math.Abs(Load1), Math.Abs(Load2))
                        Dim dblMinLoadTemp = Math.Min(Math.Abs(Load1), Math.Abs(Load2))
                        Dim dblLoadEnde = _locLineLoadList(i).LoadEnd(Measurement.Linear.mm)
                        If i = 0 Then
                            MaxLoad = dblMaxLoadTemp
                            MinLoad = dblMinLoadTemp
                            Load2Int = dblMinLoadTemp
                            Load1Int = dblMaxLoadTemp
                        Else
                            If MaxLoad < dblMaxLoadTemp Then
                                MaxLoad = dblMaxLoadTemp
                            ElseIf MinLoad > dblMinLoadTemp Then
                                MinLoad = dblMinLoadTemp
                            End If
                            If dblMaxLoadTemp > Load1Int Then
                                Load1Int = dblMaxLoadTemp
                            End If
                            If dblMaxLoadTemp < Load2Int Then
                                Load2Int = dblMaxLoadTemp
                            End If
                        End If
                        ' Same fitting rule as LineLoadGraphic. A load joins the first row
                        ' whose loads all end at or before its start, otherwise a new
                        ' row is added.
                        For j = 0 To LineLoadLists.Count - 1
                            LineLoadList0 = LineLoadLists(j)
                            If LineLoadList0.Count = 0 Then
                                LineLoadList0.Add(_locLineLoadList.Clone()(i))
                                ZuordnungGefunden = True
                            Else
                                ZuordnungGefunden = True
                                For CheckInd = 0 To LineLoadList0.Count - 1
                                    If LineLoadList0(CheckInd).LoadEnd(Measurement.Linear.mm) > _locLineLoadList(i).LoadStart(Measurement.Linear.mm) Then
                                        ZuordnungGefunden = False
                                        Exit For
                                    End If
                                Next
                                If ZuordnungGefunden = True Then
                                    LineLoadList0.Add(_locLineLoadList.Clone()(i))
                                    Exit For
                                End If

                                If j >= LineLoadLists.Count - 1 Then
                                    Dim LineLoadList1 As LinearLoadList = New LinearLoadList
                                    LineLoadList1.Add(_locLineLoadList.Clone()(i))
                                    LineLoadLists.Add(LineLoadList1)
                                    Exit For
                                End If
                            End If
                        Next
                    Next
                    If Load2Int <> 0.0 Then
                        Fakt = 100.0 / Load2Int
                    End If
                    If Load1Int <> 0.0 Then
                        Fakt = 1000.0 / Load1Int
                    Else
                        Fakt = 30.0
                    End If
                    StartY = -_U_JDY 'Ebene, auf der die Grafik gerade liegt
                    ' Rows are drawn as in LineLoadGraphic, but the chains start at LPosY, which
                    ' has already moved past the point-load chain when point loads exist.
                    For Ebene = 0 To LineLoadLists.Count - 1
                        StartX = 0.0
                        LineLoadList0 = LineLoadLists(Ebene)
                        For i = 0 To LineLoadList0.Count - 1
                            Dim ABP As Double = LineLoadList0(i).LoadStart(Measurement.Linear.mm)
                            Dim EDP As Double = LineLoadList0(i).LoadEnd(Measurement.Linear.mm)
                            Dim Load1Pl As Double = LineLoadList0(i).LoadAtStart(Measurement.Lineload.kN_m)
                            Dim Load2Pl As Double = LineLoadList0(i).LoadAtEnd(Measurement.Lineload.kN_m)
                            Dim Lastlaenge As Double = EDP - ABP
                            Dim MaxLoadi = Math.Max(Math.Abs(Load1Pl), Math.Abs(Load2Pl))
                            Dim MinLoadi = Math.Min(Math.Abs(Load1Pl), Math.Abs(Load2Pl))
                            If MaxLoad = MinLoad Then
                                Factor = Fakt
                            Else
                                Factor = Fakt + 400.0 * (Load1Int - MaxLoadi) / (Load1Int - Load2Int) / Load1Int
                            End If
                            _LL_Graphic = New vp_TrapezoidalLoad(_locPicture.Viewport)
                            _locPicture.Add(_LL_Graphic)
                            _LL_Graphic.SetValue(ABP, StartY, Lastlaenge, 10.0# + If(Load1Int <> 0.0, 200.0 * _FactComp * MaxLoadi / Load1Int, 0.0#), 0.0#, "", "", Load1Pl, Load2Pl)
                            LineLoad = New vp_Dimensional_Line(_locPicture.Viewport)
                            LineLoad.MLFakt = _FactDimLine + 0.7
                            _locPicture.Add(LineLoad)
                            LineLoad.SetValue(StartX, -LPosY, ABP, -LPosY, "")
                            LineLoad = New vp_Dimensional_Line(_locPicture.Viewport)
                            LineLoad.MLFakt = _FactDimLine + 0.7
                            _locPicture.Add(LineLoad)
                            LineLoad.SetValue(ABP, -LPosY, EDP, -LPosY, "")
                            StartX = EDP
                        Next
                        LineLoad = New vp_Dimensional_Line(_locPicture.Viewport)
                        LineLoad.MLFakt = _FactDimLine + 0.7
                        _locPicture.Add(LineLoad)
                        LineLoad.SetValue(StartX, -LPosY, MyBase._length2 + _U_JDX, -LPosY, "")
                        _locPicture.Reset()
                        LPosY += LineLoad.Height
                        StartY += 300.0 * _FactComp
                    Next Ebene
                Else
                    ' With no line loads, one line runs to the end of _Comp2 from StartX. StartX
                    ' still holds the last point position left by the point-load chain, or 0 when
                    ' there were none.
                    LineLoad = New vp_Dimensional_Line(_locPicture.Viewport)
                    LineLoad.MLFakt = _FactDimLine + 0.7
                    _locPicture.Add(LineLoad)
                    LineLoad.SetValue(StartX, -LPosY, MyBase._length2 + _U_JDX, -LPosY, "")
                End If
            End If
        End If
        ' Runs on every path, including when Loads is missing or both lists are empty.
        _locPicture.Reset()
    End Sub

End Class
