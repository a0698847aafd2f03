' Builds the load-diagram picture on a single shared instance. The base class supplies the
' picture, the border components, the mutex and the dimensions. SetComponentCoordinates refills
' the picture from the current position's individual point loads: two border outlines and a zero
' point, one arrow per load scaled against the largest and smallest load, and a chain of dimension
' lines along the beam.
Imports SellaVia.Common
Imports SellaVia.Measurement
Imports SellaVia.ViewGraphic

Public Class PointLoadGraphic : Inherits ResultGraphicBase

#Region "private members"
    Private Shared _locGraphic As PointLoadGraphic
    Private _PointLoadList As Project.PointLoadList
#End Region

#Region "Constructor between CreateGraphic"
    Public Sub New()
        MyBase.New()

        CreateGraphic()
    End Sub
    ''' <summary>
    ''' Creates the instance lazily under the shared mutex, so two callers cannot both see Nothing
    ''' and construct twice; Finally releases the mutex even if the constructor throws.
    ''' </summary>
    Public Shared Function GetInstance() As PointLoadGraphic
        _locMutex.WaitOne()
        Try
            If _locGraphic Is Nothing Then
                _locGraphic = New PointLoadGraphic
            End If
        Finally
            _locMutex.ReleaseMutex()
        End Try
        Return _locGraphic
    End Function
#End Region

#Region "public properties"
    Public ReadOnly Property Picture() As vp_Picture
        Get
            Return _locPicture
        End Get
    End Property
#End Region

#Region "private methods"
    Protected Overrides Sub SetComponentCoordinates()
        MyBase.SetComponentCoordinates()

        Dim DeltaY As Double
        Dim DimTemp As Double
        Dim RealPoint As Double = 0
        Dim i As Integer
        Dim kk As Integer
        Dim TempValue As Double
        Dim LoadPoint As Double
        Dim LoadValue As Double

        Dim DimSchubnullpunkt As Double

        Dim _RealValue As Double

        Dim _DimValue As Double

        ' The dimension row sits on the lower edge of _Comp2, which spans from -_U_JDY down to
        ' -(_hight2 + _U_JDY).
        DimSchubnullpunkt = _U_JDY + _hight2

        '================================
        ' Border components
        '================================
        _locPicture.Clear()

        _locPicture.Add(_Comp2)
        _Comp2.SetValue(0 + _U_JDX, -(_hight2 + _U_JDY), _length2 + _U_JDX, -_U_JDY)
        _Comp2.FillColor = Drawing.Color.SteelBlue
        _Comp2.LineStyle = Drawing2D.DashStyle.Solid

        _locPicture.Add(_Comp1)
        _Comp1.SetValue(0, -_hight1, _length1, 0)
        _Comp1.FillColor = Drawing.Color.Transparent
        _Comp1.LineStyle = Drawing2D.DashStyle.Dash

        _ZeroPoint = New SpecialPoint
        _locPicture.Add(_ZeroPoint)
        _ZeroPoint.SetValues(10, 0, 0)

        '==============================
        ' get the minimum und maximum value
        '==============================
        If Not _locPosition.Loads Is Nothing Then
            ' Sorting acts on the clone returned here, not on the list obtained from Loads.
            _PointLoadList = _locPosition.Loads.IndividualLoadList.Clone()

            If Not _PointLoadList Is Nothing AndAlso _PointLoadList.Count >= 1 Then
                _PointLoadList.Sort()
                ' A single pass finds the largest (_RealValue) and smallest (_DimValue) load in
                ' kN. A value that raises the maximum cannot also be below the minimum, so the
                ' nested Else loses nothing.
                For i = 0 To _PointLoadList.Count - 1
                    If (i = 0) Then
                        _RealValue = _PointLoadList(i).LoadAtPoint(Pointload.kN)
                        _DimValue = _PointLoadList(i).LoadAtPoint(Pointload.kN)
                    Else
                        If (_RealValue < _PointLoadList(i).LoadAtPoint(Pointload.kN)) Then
                            _RealValue = _PointLoadList(i).LoadAtPoint(Pointload.kN)
                        Else
                            If (_DimValue > _PointLoadList(i).LoadAtPoint(Pointload.kN)) Then
                                _DimValue = _PointLoadList(i).LoadAtPoint(Pointload.kN)
                            End If
                        End If
                    End If
                Next
                ' The largest load is mapped to 600 units. If it is zero, the smallest load is
                ' used instead. If both are zero, DeltaY stays 0 and every arrow has zero length.
                If (_RealValue <> 0) Then
                    DeltaY = 600 / _RealValue
                    DimTemp = 200 / _DimValue
                ElseIf (_DimValue <> 0) Then
                    DeltaY = 600 / _DimValue
                End If
                For kk = 0 To _PointLoadList.Count - 1
                    LoadPoint = _PointLoadList(kk).LoadPoint(Linear.mm)
                    LoadValue = _PointLoadList(kk).LoadAtPoint(Pointload.kN)
                    ' Smaller loads get a larger factor so that they stay visible. Example: loads
                    ' of 10 and 20 kN give DeltaY = 30. The 20 kN load keeps 30 and draws
                    ' 300·_FactComp. The 10 kN load gets 30 + 400·10/10/20 = 50 and draws
                    ' 250·_FactComp.
                    If (_RealValue = _DimValue) Or (_RealValue = 0) Then
                        TempValue = DeltaY
                    Else
                        TempValue = DeltaY + 400 * (_RealValue - LoadValue) / (_RealValue - _DimValue) / _RealValue
                    End If
                    Dim _PriLoad As New vp_PointLoad(_locPicture.Viewport)
                    _locPicture.Add(_PriLoad)
                    ' A negative load draws with its absolute length and the angle turned from 90
                    ' to 270.
                    If (LoadValue >= 0) Then
                        _PriLoad.SetValue(LoadPoint, -_U_JDY, LoadValue * TempValue * _FactComp / 2, 90, "", LoadValue, 0)
                    Else
                        _PriLoad.SetValue(LoadPoint, -_U_JDY, Math.Abs(LoadValue * TempValue * _FactComp / 2), 270, "", LoadValue, 0)
                    End If
                Next

                ' Each line runs from the previous load point (0 for the first) to this one, so
                ' the lines abut only when the sorted list increases in LoadPoint.
                For i = 0 To _PointLoadList.Count - 1
                    Dim RealLoadPoint1 As Double = _PointLoadList(i).LoadPoint(Linear.mm)

                    Dim _DimensionalText2 As New vp_Dimensional_Line(_locPicture.Viewport)
                    _DimensionalText2.MLFakt = _FactDimLine + 0.7
                    _locPicture.Add(_DimensionalText2)
                    _DimensionalText2.SetValue(RealPoint, -DimSchubnullpunkt, RealLoadPoint1, _
                            -DimSchubnullpunkt, "")

                    RealPoint = RealLoadPoint1
                Next

            End If
        End If

        ' Closes the chain at the end of _Comp2. With no loads, RealPoint is still 0 and this one
        ' line spans the whole length.
        Dim _DimensionalText3 As New vp_Dimensional_Line(_locPicture.Viewport)
        _DimensionalText3.MLFakt = _FactDimLine + 0.7
        _locPicture.Add(_DimensionalText3)
        _DimensionalText3.SetValue(RealPoint, -DimSchubnullpunkt, _length2 + _U_JDX, _
                -DimSchubnullpunkt, "")

        _locPicture.Reset()
    End Sub
#End Region

End Class
