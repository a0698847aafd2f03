' Builds one printed results page for a dowel joint. The page covers the input data, the line and
' point load tables with a load graphic, the design results, and the reinforcement text with
' detail drawings. The constructor fetches the view controller and the calculation service, then
' caches the model, the selected result list and the notable dowels in fields. ToDraw calls the
' sections in a fixed order, and they all advance the same _PageFrame row cursor. Each section is
' skipped when its flag in the print options is off. The design-code string on the model chooses
' between the DIN branch and the EC2 branch, both for the results and for the reinforcement.
Imports SellaVia
Imports SellaVia.Memo
Imports SellaVia.Measurement
Imports SellaVia.Data
Imports BELNONIA.Graphic
Imports SellaVia.ViewGraphic
Imports SellaVia.Common
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports System.Drawing

''' <summary>
''' A printable page that is also attached as a view. The handler for model changes is empty, so
''' what prints is whatever the constructor cached, plus values read from _locPos and _Calculation
''' at draw time.
''' </summary>
Public Class PagePrintingResults
    Inherits PagePrintingBase
    Implements SellaVia.Common.IView

#Region "Member"
    ''' <summary>
    ''' Print options passed in by the caller. Every section reads them: the Input, loads,
    ''' CalcResults and Reinforcement flags decide which sections print, and OptimizedForFax and
    ''' ColorBlackWhite are passed on to every table and graphic.
    ''' </summary>
    Private _PrintOptions As ResultPrintOption

    ''' <summary>
    ''' The model taken from the view controller. It supplies the design code, the calculation mode,
    ''' the geometry, the loads and the comment.
    ''' </summary>
    Private _locPos As BELNONIA.Project.BELNONIAPosition
    Private _ViewContr As SellaVia.Common.IViewController
    Private _Calculation As BELNONIA.Interfaces.ICalculation
    Private _BT1 As BELNONIA.Project.Component
    Private _BT2 As BELNONIA.Project.Component
    ''' <summary>
    ''' Holds exactly two entries after construction: index 0 is _BT1 and index 1 is _BT2.
    ''' detCompStrings relies on that order to decide whether it fills _bt1Str or _bt2Str.
    ''' </summary>
    Private _CompList As List(Of Project.Component) = New List(Of Project.Component)
    Private _UnitJoint As BELNONIA.Project.UnitJoint
    ''' <summary>
    ''' Display names for the kinds of the two components. They stay empty until detCompStrings runs
    ''' inside DrawInput.
    ''' </summary>
    Private _bt1Str As String = String.Empty
    Private _bt2Str As String = String.Empty
    Private _LinearLDList As BELNONIA.Project.LinearLoadList
    Private _PointLDList As BELNONIA.Project.PointLoadList
    ''' <summary>
    ''' The result list at _Calculation.selectedIndex. Its CalcList has one calculation object per
    ''' dowel, in the order the dowels are placed.
    ''' </summary>
    Private _CalcList As ICalculationList
    ''' <summary>
    ''' Set to the most loaded dowel in the constructor. The results and reinforcement sections read
    ''' its load, position and component values.
    ''' </summary>
    Private _SelCalcObj As ICalculationObject
    ''' <summary>
    ''' These four fields index CalcList with the dowel indices that the calculation service
    ''' reports. Only the most loaded one is used for drawing here.
    ''' </summary>
    Private _MostLoadedCalcObj As ICalculationObject 'MostLoaded
    Private _MostLoadDegreeCalcObj As ICalculationObject 'MostLoadDegree
    Private _MostReifBT1CalcObj As ICalculationObject 'MostReinforced BT1
    Private _MostReifBT2CalcObj As ICalculationObject 'MostReinforced BT2


    'Input
    Private Const _h_Row As Single = 6 '[mm]

    'Calculation Results
    Private _TabD00 As Integer = 25
    ''' <summary>
    ''' Tab stops used in the "&lt;/TAB[n]/&gt;" markup. _TabD00, _TabD0 and _TabD1 hold labels and
    ''' colons. _TabD2 and _TabD4 are the component 1 and component 2 columns. _TabD3, _TabD4 and
    ''' _TabD5 hold the symbol, the "=" and the value of each result row.
    ''' </summary>
    Private _TabD0 As Integer = 40
    Private _TabD1 As Integer = 43
    Private _TabD2 As Integer = 50
    Private _TabD3 As Integer = 98
    Private _TabD4 As Integer = 125
    Private _TabD5 As Integer = 130

#End Region

    ''' <summary>
    ''' The constructor has to finish before ToDraw runs. Every early Exit Sub leaves the geometry,
    ''' load and component fields as Nothing and _CompList empty, so the later sections find no data
    ''' to print.
    ''' </summary>
    Public Sub New(ByVal printer As SellaVia.Print_PHYSICAL,
                    ByVal pageFrame As SellaVia.PageFrame, ByVal printOptions As ResultPrintOption)
        MyBase.New(printer, pageFrame)
        _PrintOptions = printOptions

        ' Attaching registers this page with the controller as a view. The model is read only
        ' after that, from the same controller.
        _ViewContr = ApplicationServices.GetInstance().GetService(GetType(SellaVia.Common.IViewController))
        _ViewContr.Attach(Me)
        _locPos = _ViewContr.Model
        _Calculation = ApplicationServices.GetInstance.GetService(GetType(BELNONIA.Interfaces.ICalculation))
        ' These guards stop at the first missing piece: no service, no result list, or an empty
        ' result list. In each case _CalcList and the dowel objects stay Nothing.
        If _Calculation Is Nothing OrElse _Calculation.ResultList Is Nothing Then Exit Sub
        If _Calculation.ResultList.Count <= 0 Then Exit Sub

        ' selectedIndex picks which result list is printed. DrawCalculationResults and
        ' detThornDistance use the same index again later.
        _CalcList = _Calculation.ResultList(_Calculation.selectedIndex)
        If _CalcList Is Nothing Then Exit Sub
        If _CalcList.CalcList.Count <= 0 Then Exit Sub

        ' Each index reported by the service is used directly as a position in CalcList, so each
        ' one must be less than CalcList.Count.
        _MostLoadDegreeCalcObj = _CalcList.CalcList(_Calculation.ThornWihtHighestLoadDegree)
        _MostLoadedCalcObj = _CalcList.CalcList(_Calculation.ThornWihtHighestLoad)
        _MostReifBT1CalcObj = _CalcList.CalcList(_Calculation.mostReinforcedThorn_Bt1)
        _MostReifBT2CalcObj = _CalcList.CalcList(_Calculation.mostReinforcedThorn_Bt2)

        ' From here on the printed results use the most loaded dowel, not
        ' _Calculation.selectedThorn.
        _SelCalcObj = _MostLoadedCalcObj

        ' The unit joint, the load lists and the two components are cached once here. DrawInput,
        ' the load tables and the reinforcement code then read these cached references rather than
        ' going back to the model.
        _UnitJoint = _locPos.Geometry.UnitJoint
        _LinearLDList = _locPos.Loads.LinearLoadList
        _PointLDList = _locPos.Loads.IndividualLoadList
        _BT1 = _locPos.Geometry.Component1
        _BT2 = _locPos.Geometry.Component2

        _CompList.Add(_BT1) 'ist alles nur für das Verquicken vom Nachfolgendemn: Bearing Comp(,,Balken/Stütze)...Carrying comp(,Querschnitt)"
        _CompList.Add(_BT2) 'in DetComp() wird das zusammengesetzt
    End Sub

    ''' <summary>
    ''' The sections must run in this order, because each one moves _PageFrame's current row on
    ''' from where the previous one stopped. Any exception ends the page at that point and is
    ''' shown, as printing that cannot be done, so a page that lacks the later sections says so.
    ''' </summary>
    Public Overrides Sub ToDraw(ByVal g As System.Drawing.Graphics, ByVal Page As Integer)
        Try
            ' DrawLogo places the logo at the top edge of the client area and does not move the
            ' row cursor, so the input text starts on the same row.
            Call DrawLogo(g, Page)


            Call DrawInput(g, Page)
            Call Drawloads(g, Page)
            Call DrawCalculationResults(g, Page)
            Call DrawReinforcement(g, Page)
        Catch e As Exception
            System.Windows.Forms.MessageBox.Show(String.Format(My.Resources.BELNONIAPrintingResx.PrintingImpossible0, e.Message), My.Resources.BELNONIAPrintingResx.UnexpectedError, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Draws the logo 15 units wide at the top right, keeping its aspect ratio. For example, a 300
    ''' x 120 pixel bitmap gives a height of 15 * 120 / 300 = 6.
    ''' </summary>
    Private Sub DrawLogo(g As System.Drawing.Graphics, Page As Integer)
        With _PageFrame
            Dim StartY As Single = .Current.Y
            Dim Height As Single = .HeightRow
            Dim BmWidth As Single = 15
            Using logo As System.Drawing.Bitmap = My.Resources.DALNONO_logo
                ' The height comes from the bitmap's own proportions, so a different logo resource
                ' still prints without distortion.
                Dim BmHeight As Single = BmWidth * logo.Height / logo.Width
                Dim BmStartX As Single = 5
                ' x = right edge − 15 − 5, which leaves a 5 unit gap to the right border. y is the
                ' client top, not the current row.
                Dim ImageDestination As New System.Drawing.RectangleF(.ClientBound.Left + .ClientBound.Width - BmWidth - BmStartX, .ClientBound.Top, BmWidth, BmHeight) 'Corner links oben der PageFrame

                .DrawImage(g, logo, ImageDestination, False)
            End Using
        End With


    End Sub
#Region "INPUT"
    ''' <summary>
    ''' Turns each component's ConstrUnitKind into a localized label. The entry at index 0 goes to
    ''' _bt1Str and any other index goes to _bt2Str. Any kind not listed falls to the
    ''' unknown-component text.
    ''' </summary>
    Private Sub detCompStrings()
        For i = 0 To _CompList.Count - 1
            Select Case _CompList(i).ConstrUnitKind 'Hier werden die Bauteiltypen einfach nur zusammengesetzt zu "Balken, Hilfsquerschnitt,..."
                Case UnitKind.Free
                    If i = 0 Then
                        _bt1Str = My.Resources.BELNONIAPrintingResx.FreeComponent
                    Else
                        _bt2Str = My.Resources.BELNONIAPrintingResx.FreeComponent
                    End If
                Case UnitKind.JoistSide
                    If i = 0 Then
                        _bt1Str = My.Resources.BELNONIAPrintingResx.JoistSide
                    Else
                        _bt2Str = My.Resources.BELNONIAPrintingResx.JoistSide
                    End If
                Case UnitKind.Slab
                    If i = 0 Then
                        _bt1Str = My.Resources.BELNONIAPrintingResx.Slab
                    Else
                        _bt2Str = My.Resources.BELNONIAPrintingResx.Slab
                    End If
                Case UnitKind.Support
                    If i = 0 Then
                        _bt1Str = My.Resources.BELNONIAPrintingResx.Support
                    Else
                        _bt2Str = My.Resources.BELNONIAPrintingResx.Support
                    End If
                Case UnitKind.WallFace
                    If i = 0 Then
                        _bt1Str = My.Resources.BELNONIAPrintingResx.WallFace
                    Else
                        _bt2Str = My.Resources.BELNONIAPrintingResx.WallFace
                    End If
                Case UnitKind.WallSide
                    If i = 0 Then
                        _bt1Str = My.Resources.BELNONIAPrintingResx.WallSide
                    Else
                        _bt2Str = My.Resources.BELNONIAPrintingResx.WallSide
                    End If
                Case Else
                    If i = 0 Then
                        _bt1Str = My.Resources.BELNONIAPrintingResx.UnknownComponent
                    Else
                        _bt2Str = My.Resources.BELNONIAPrintingResx.UnknownComponent
                    End If

            End Select
        Next i
    End Sub

    ''' <summary>
    ''' Writes the dowel spacing row. In automatic mode it prints the maximum spacing from the
    ''' evaluation list. In any other mode it prints the gap from each dowel to the next, and for
    ''' the last dowel the distance to the edge.
    ''' </summary>
    Private Sub detThornDistance(systDrGraphics As Graphics)
        Dim Output As String = String.Empty

        With _PageFrame
            .OutTextRowf(systDrGraphics, My.Resources.BELNONIAPrintingResx.DowelDistance, False) 'Abstand der Dübel
            ' The label row is left open (False). The value at _TabD1 or _TabD3 is written on the
            ' same row, and the call without False ends it.
            .OutTextRowf(systDrGraphics, String.Format("</TAB[{0}]/>{1}", _TabD00, ":"), False)

            If _locPos.GeneralStatements.CalculatinMode = BELNONIA.Project.GeneralStatements.CalculationModeType.Automatic Then
                'automatisch
                If _Calculation.EvaluationList.Count <= _Calculation.selectedIndex Then Exit Sub
                Output = String.Format(My.Resources.BELNONIAPrintingResx.Automatic000Cm, _Calculation.EvaluationList(_Calculation.selectedIndex).dist_max.Value(Measurement.Linear.cm)) '[cm]
                .OutTextRowf(systDrGraphics, String.Format("</TAB[{0}]/>{1}", _TabD1, Output)) 'automatisch 
            Else
                'manuell und verteilt
                If _CalcList Is Nothing Then Exit Sub

                ' th_pl_X_dir is the dowel's x position. It is read in mm, which is why each gap
                ' is divided by 10 and printed as cm.
                For i As Integer = 0 To _CalcList.CalcList.Count - 1
                    Dim calcObj As ICalculationObject = _CalcList.CalcList(i)
                    ' The bound comes from the boundary conditions' thorn list rather than from
                    ' CalcList. With as many thorns as calculation objects, every dowel except the
                    ' last prints a gap to its neighbour.
                    If i < _locPos.Geometry.BounderyConditions.ThrustThornList.Count - 1 Then
                        ' Example: dowels at 150 mm and 400 mm give 250 mm, which prints as "25.0
                        ' cm". The gap is the next position minus this one, so it is positive only
                        ' when CalcList is sorted by x.
                        Dim distDowel As Double = _CalcList.CalcList(i + 1).th_pl_X_dir - calcObj.th_pl_X_dir
                        Output = String.Format(My.Resources.BELNONIAPrintingResx.Dowel0ZuDowel1, i + 1, i + 2) 'Dowel0 zu Dowel0 +1
                        .OutTextRowf(systDrGraphics, String.Format("</TAB[{0}]/>{1}", _TabD1, Output), False)
                        .OutTextRowf(systDrGraphics, String.Format("</TAB[{0}]/>{1:0.0} cm", _TabD3, distDowel / 10))
                    Else
                        ' The last dowel is measured from the joint's x offset. For a dowel at
                        ' 1850 mm and an offset of 50 mm, this prints "180.0 cm".
                        Dim distDowelAtBorder As Double = calcObj.th_pl_X_dir - _UnitJoint.JointDisalignmentX(Measurement.Linear.mm)
                        Output = String.Format(My.Resources.BELNONIAPrintingResx.Dowel0ToEdge, i + 1) 'Dowel0 zu Kante
                        .OutTextRowf(systDrGraphics, String.Format("</TAB[{0}]/>{1}", _TabD1, Output), False)
                        .OutTextRowf(systDrGraphics, String.Format("</TAB[{0}]/>{1:0.0} cm", _TabD3, distDowelAtBorder / 10))

                    End If
                Next

            End If
        End With
    End Sub

    '>> 2016-07-15(Bug:5131)
    'neu-siehe uralt
    'die Funktion  ist noch in Grafiken und in "PagePrintingInput.DrawConnectionVariant()" eingebaut
    Private Sub DrawConnectionVariant(g As Graphics)
        ' Prints two drawings, the bearing component and then the carrying component, each under
        ' its own underlined heading. Each drawing gets a band 45 high (HeightHeadline). Before
        ' each heading, if fewer than 13 rows are left, a new page is started.
        Dim MaxX0 As Single
        Dim MaxX1 As Single
        Dim MaxY0 As Single
        Dim MaxY1 As Single

        With _PageFrame



            ' The 13-row threshold keeps a heading together with its drawing, so the heading is
            ' not stranded at the bottom of a page.
            If .RowDistanceToPageEnd < 13 Then
                .NewPage()
            End If
            'Überschrift
            Dim HeightHeadline As Single = 45 '[mm]
            Dim Headline As String = My.Resources.BELNONIAPrintingResx.GraphicRepresentationOfTheConnectionVariant 'Grafische darstellung der Anschlussvariante
            Dim HeadlineFont As New Font("Arial", 16)
            Dim HeadLineBrush As New SolidBrush(Color.Blue)
            Dim StartX As Single
            Dim StartY As Single

            MaxX0 = 50
            MaxY0 = 50
            MaxX1 = 200
            MaxY1 = 100

            Dim Rect As New RectangleF(MaxX0, MaxY0, MaxX1, MaxY1)
            .OutTextRow(False) 'Leerzeile

            .OutTextRowf(g, String.Format("</UNL/{0}/>", My.Resources.BELNONIAPrintingResx.BearingComponent), False) 'Bauteil

            ' Drawing happens only when the current row falls on the page being rendered. The row
            ' bookkeeping below runs either way, so the rows that follow keep the same positions
            ' on every pass.
            If .Page = .PageOfRow(.Row) Then
                StartX = .ClientBound.Left
                StartY = .Current.Y
                Dim bcGraphic = New BearingCompGraphic
                With bcGraphic
                    .Picture.Viewport.OptimizedForFax = _PrintOptions.OptimizedForFax
                    .Picture.Viewport.SetMargin(1, 1)
                    .Picture.Viewport.Font = New System.Drawing.Font("Arial", 7)
                    .Picture.BackColor = Color.White
                    .Refresh()
                    ' The viewport is sized after Refresh and before Reset and Print. It starts at
                    ' the current y, is inset 5 from the left, and is 10 narrower than the client
                    ' width.
                    .Picture.Viewport.Size(StartX + 5, StartY, _PageFrame.ClientBound.Width - 10, HeightHeadline, False)
                    .Picture.Viewport.ColorBlackWhite = _PrintOptions.ColorBlackWhite
                    .Picture.Reset()
                    .Picture.Print(g)

                End With
            End If

            ' Moves the cursor past the 45-high band so the next heading starts below the drawing,
            ' whether or not the drawing was printed on this pass.
            StartY = .Current.Y + HeightHeadline
            .SetRowAtCurrentY(StartY)

            ' The same 13-row check is repeated for the carrying component, so the two drawings
            ' can fall on different pages.
            If .RowDistanceToPageEnd < 13 Then
                .NewPage()
            End If
            .OutTextRowf(g, String.Format("</UNL/{0}/>", My.Resources.BELNONIAPrintingResx.CarryingComponent), False) 'Aufnahmemmmponente

            If .Page = .PageOfRow(.Row) Then
                StartX = .ClientBound.Left
                StartY = .Current.Y
                Dim ccGraphic = New CarryingCompGraphic
                With ccGraphic
                    .Picture.Viewport.OptimizedForFax = _PrintOptions.OptimizedForFax
                    .Picture.Viewport.SetMargin(1, 1)
                    .Picture.Viewport.Font = New System.Drawing.Font("Arial", 7)
                    .Picture.BackColor = Color.White
                    .Refresh()
                    .Picture.Viewport.Size(StartX + 5, StartY, _PageFrame.ClientBound.Width - 10, HeightHeadline, False)
                    .Picture.Viewport.ColorBlackWhite = _PrintOptions.ColorBlackWhite
                    .Picture.Reset()
                    .Picture.Print(g)
                End With
            End If

            StartY = .Current.Y + HeightHeadline
            .SetRowAtCurrentY(StartY)

            HeadlineFont.Dispose()
            HeadLineBrush.Dispose()
        End With
    End Sub
    '<< 2016-07-15(Bug:5131)

    Private Sub DrawInput(ByVal g As System.Drawing.Graphics, ByVal Page As Integer)
        ' Prints the input section. It covers the header lines for the design code and the program
        ' version, the remark, the component kinds, the arrangement, the dowel spacing, the
        ' connection drawings, fire protection, and then the component and joint dimensions in two
        ' columns.
        If _PrintOptions.Input = False Then Exit Sub
        Dim input As String = String.Empty
        Dim Output As String
        With _PageFrame
            Dim standart As String
            ' Only the five listed design-code families write a header line. Any other code skips
            ' this line and printing goes on.
            Select Case _locPos.GeneralStatements.DesignCode
                Case "DIN 1045-1", "DIN 1045-1 (2006)"
                    input = String.Format(My.Resources.BELNONIAPrintingResx.DALNONOShareDowelSystemHSDAdmNoZ157253, "Z-15.7-253")
                    .OutTextRow(g, String.Format("{0} - {1}", input, "DIN EN 1992"))
                Case "PL"
                    input = String.Format(My.Resources.BELNONIAPrintingResx.DALNONOShareDowelSystemHSDAdmNoZ157253, "ITB AT 15-5264/2009")
                    .OutTextRow(g, String.Format("{0} - {1}", input, "EN 1992-1-1:2008"))
                Case "ITA"
                    input = My.Resources.BELNONIAPrintingResx.DALNONOShareDowelSystemHSD
                    .OutTextRow(g, String.Format("{0}, {1}", input, "EN 1992-1-1:2008"))
                Case "A"
                    input = My.Resources.BELNONIAPrintingResx.DALNONOShareDowelSystemHSD
                    .OutTextRow(g, String.Format("{0}, {1}", input, "EN 1992-1-1:2008 - A"))
                Case "NL"
                    input = My.Resources.BELNONIAPrintingResx.DALNONOShareDowelSystemHSD
                    .OutTextRow(g, String.Format("{0}, {1}", input, "EN 1992-1-1:2008 - NL"))
            End Select


            ' Reads the version text from the description attribute of the entry assembly. Taking
            ' element (0) assumes the entry assembly carries that attribute.
            Dim V As String = CType(Reflection.Assembly.GetEntryAssembly().GetCustomAttributes(GetType(System.Reflection.AssemblyDescriptionAttribute), False)(0), System.Reflection.AssemblyDescriptionAttribute).Description


            .OutTextRow(g, String.Format(My.Resources.BELNONIAPrintingResx.HALFENDEHASizingProgrammHSDVersion0, V)) 'Bemessungsoftware HSD Version
            .OutTextRow(False) 'eine Leerzeile
            .OutTextMultiRowf(g, My.Resources.BELNONIAPrintingResx.TheDesignIncludingTheStaticValuesDoesOnlyApply, "</BOLD/{0}/>") 'Achtung: Leerzeile innerhalb Funktion
            .OutTextRow(False) 'eine Leerzeile
            .OutTextRowf(g, String.Format("</UNL/{0}/>", My.Resources.BELNONIAPrintingResx.Remark), False) 'Bermerkung
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD00, ":"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD2, _locPos.Comment))

            ' The component labels have to be filled before the "chosen" row below formats them.
            Call detCompStrings()
            .OutTextRow(g, My.Resources.BELNONIAPrintingResx.Choosen, False) 'Gewählt
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD00, ":"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD1, String.Format(My.Resources.BELNONIAPrintingResx.BearingComp0, _bt1Str)), False) 'Aufnahmemmmponente
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, String.Format(My.Resources.BELNONIAPrintingResx.CarryingComp0, _bt2Str))) 'Tragkomponente 

            Dim strArrangement As String = String.Empty
            Select Case _locPos.GeneralStatements.OptimationMode
                Case GeneralStatements.OptimationType.optimalExtentOfUtilization
                    strArrangement = My.Resources.BELNONIAPrintingResx.OptimalExtentOfUtilization
                Case GeneralStatements.OptimationType.DistributeEvenly
                    strArrangement = My.Resources.BELNONIAPrintingResx.DistributionEvenly 'Verteilung gleichmäßig
                Case Else
                    strArrangement = My.Resources.BELNONIAPrintingResx.Unknown
            End Select
            ' Manual mode replaces the optimization text whatever OptimationMode is. The
            ' arrangement row shows the optimization only in non-manual modes.
            If _locPos.GeneralStatements.CalculatinMode = BELNONIA.Project.GeneralStatements.CalculationModeType.Manual Then
                strArrangement = My.Resources.BELNONIAPrintingResx.DistributiomManual
            End If

            .OutTextRowf(g, My.Resources.BELNONIAPrintingResx.Arangement, False) 'Anordnung
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD00, ":"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD1, strArrangement)) '(strArrangement[In Prozent))

            Call detThornDistance(g)

            Call DrawConnectionVariant(g)

            .OutTextRow(False)
            .OutTextRow(False)
            .OutTextRow(False)

            Dim Firesafetymeasures As String = String.Empty
            ' Only F120 prints the fire-resistance cuff text. Every other value prints that no
            ' fire safety measures are planned.
            If _locPos.Geometry.UnitJoint.FireResistance = BELNONIA.Project.UnitJoint.FireResistanceType.F120 Then
                Firesafetymeasures = My.Resources.BELNONIAPrintingResx.F90WithDALNONOFireResistanceCuff
            Else
                Firesafetymeasures = My.Resources.BELNONIAPrintingResx.NoFireSafetyMeasuresPlanned
            End If
            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.FireResistance0, Firesafetymeasures))

            .OutTextRow(False)
            .OutTextRow(False)

            .OutTextRowf(g, String.Format("</UNL/{0}/>", My.Resources.BELNONIAPrintingResx.FeaturesOfTheComponents), False) 'Eigenschaften der Bauteile
            .OutTextRowf(g, String.Format("</TAB[{0}]/></UNL/{1}/>", _TabD2, My.Resources.BELNONIAPrintingResx.Component1Bearing), False) 'Bauteil 1 (Aufnahme)
            .OutTextRowf(g, String.Format("</TAB[{0}]/></UNL/{1}/>", _TabD4, My.Resources.BELNONIAPrintingResx.Component2Carrying)) 'Bauteil 2 (Trag)

            .OutTextRow(False)

            .OutTextRowf(g, String.Format("</UNL/{0}/>", My.Resources.BELNONIAPrintingResx.DimensionsOfTheComponents)) 'Abmessungen der Bauteile
            .OutTextRow(g, My.Resources.BELNONIAPrintingResx.Hight, False) 'Höhe,
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD0, ":"), False)
            ' Component 1 goes at _TabD2 and component 2 at _TabD4 on the same row. "###0.0"
            ' prints a height of 25 cm as "25.0" and 7.25 cm as "7.3".
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:###0.0} cm", _TabD2, _BT1.Hight(Measurement.Linear.cm)), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:###0.0} cm", _TabD4, _BT2.Hight(Measurement.Linear.cm)))
            .OutTextRow(g, My.Resources.BELNONIAPrintingResx.LengthAtTheJoint, False) 'Längeım Anschluss
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD0, ":"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:###0.0} cm", _TabD2, _BT1.len(Measurement.Linear.cm)), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:###0.0} cm", _TabD4, _BT2.len(Measurement.Linear.cm)))
            .OutTextRow(g, My.Resources.BELNONIAPrintingResx.Depth, False) 'Tiefe
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD0, ":"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:###0.0} cm", _TabD2, _BT1.Width(Measurement.Linear.cm)), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:###0.0} cm", _TabD4, _BT2.Width(Measurement.Linear.cm)))

            .OutTextRow(False)

            .OutTextRowf(g, String.Format("</UNL/{0}/>", My.Resources.BELNONIAPrintingResx.ConcreteCover)) 'Betondeckung
            .OutTextRow(g, My.Resources.BELNONIAPrintingResx.Up, False) 'oben
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD0, ":"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:###0.0} cm", _TabD2, _BT1.ConcreteCoveringUp(Measurement.Linear.cm)), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:###0.0} cm", _TabD4, _BT2.ConcreteCoveringUp(Measurement.Linear.cm)))
            .OutTextRow(g, My.Resources.BELNONIAPrintingResx.Down, False) 'unten
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD0, ":"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:###0.0} cm", _TabD2, _BT1.ConcreteCoveringDown(Measurement.Linear.cm)), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:###0.0} cm", _TabD4, _BT2.ConcreteCoveringDown(Measurement.Linear.cm)))

            .OutTextRow(False)

            .OutTextRow(g, My.Resources.BELNONIAPrintingResx.QualityConcrete, False) 'Betongüte
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD0, ":"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD2, _BT1.ConcreteClass), False) 'Achtung: hier wird mit Formatangabe sonst ".,.," angezeigt
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, _BT2.ConcreteClass))
            .OutTextRow(False)

            .OutTextRowf(g, String.Format("</UNL/{0}/>", My.Resources.BELNONIAPrintingResx.DimensionOfTheUnitJoint)) 'Abmessungen der Anschlussfuge
            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.WidthBBotF), False) 'Breite b</bot/F/> 
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD0, ":"), False)
            ' The joint width uses format "0", unlike the other joint rows, so 12.6 cm prints as
            ' "13 cm".
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0} cm", _TabD2, _UnitJoint.Width(Measurement.Linear.cm)))
            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.LengthLBotF), False) 'Länge l</bot/F/> 
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD0, ":"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.0} cm", _TabD2, _UnitJoint.Length(Measurement.Linear.cm)))
            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.HightHBotF), False) 'Höhe h</bot/F/> 
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD0, ":"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.0} cm", _TabD2, _UnitJoint.Hight(Measurement.Linear.cm)))
            .OutTextRow(g, My.Resources.BELNONIAPrintingResx.HightDisalignment, False) 'Höhenversatz
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD0, ":"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.0} cm", _TabD2, _UnitJoint.JointDisalignmentY(Measurement.Linear.cm)))
            .OutTextRow(g, My.Resources.BELNONIAPrintingResx.LengtDisalignment, False) 'Längenversatz
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD0, ":"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.0} cm", _TabD2, _UnitJoint.JointDisalignmentX(Measurement.Linear.cm)))

            .OutTextRow(False)

            ' Starts a new page when fewer than 13 rows are left. This gives the loads section
            ' that follows room for its heading and the start of its table.
            If .RowDistanceToPageEnd < 13 Then
                .NewPage()
            End If

        End With
    End Sub
#End Region


#Region "LOADS"

    ''' <summary>
    ''' Prints the linear loads as a table with 5 columns and rows 6 mm high (_h_Row), split across
    ''' pages as needed. It returns False and prints a "no loads" note when the list is empty,
    ''' otherwise True. Drawloads uses that result to decide whether to draw the load graphic.
    ''' </summary>
    Private Function LineLoadtable(g As Graphics) As Boolean
        With _PageFrame

            Dim tab As New Table

            tab.Font = New System.Drawing.Font("Arial", 8)
            tab.LineWidth = 0.25
            tab.FixedCols = 0 'erste Zeile Fettgedrucket            
            If _PrintOptions.OptimizedForFax Then
                tab.ColorFixed = Color.White
            Else
                tab.ColorFixed = Color.FromArgb(192, 192, 255)
                If _PrintOptions.ColorBlackWhite Then
                    tab.ColorFixed = SellaVia.Math.Geo.ConvertColorToBlackWhite(tab.ColorFixed)
                End If
            End If

            Dim StartPos As Integer = 0
            Dim EndPos As Integer
            Dim PageEndPos As Integer

            ' Steps the row cursor back one row before measuring, so the table starts on the row
            ' that the blank line before it advanced to.
            .Row -= 1

            StartPos = 0
            EndPos = _LinearLDList.Count - 1
            ' PageEndPos is the number of data rows that fit below the current y, leaving one row
            ' for the header. Example: 40 mm left gives Int(40 / 6) − 1 = 6 − 1 = 5.
            PageEndPos = Int((.ClientBound.Top + .ClientBound.Height - .Current.Y) / _h_Row) - 1
            If PageEndPos < 1 Then
                .NewPage()
                PageEndPos = Int((.ClientBound.Top + .ClientBound.Height - .Current.Y) / _h_Row) - 1
            End If

            ' With an empty list, EndPos is −1, so StartPos 0 > −1. The note is printed and the
            ' font is disposed before returning False.
            If StartPos > EndPos Then
                .OutTextRow(False)
                .OutTextRowf(g, My.Resources.BELNONIAPrintingResx.NoLinearLoadsInLinearLoadList)
                .OutTextRow(False)
                tab.Font.Dispose()
                Return False
            End If

            Dim xx As Integer

            ' Each pass draws one page-sized piece of the table. StartPos is the first load index
            ' on the page and xx is the last.
            Do While StartPos <= EndPos

                xx = Math.Min(PageEndPos, EndPos - StartPos)

                ' Example with 10 loads (EndPos 9) and PageEndPos 5: since 5 ≤ 9 − 0, xx = 5 + 0 −
                ' 1 = 4, so this page shows loads 0 to 4. The next page starts at 5. When the rest
                ' fits, xx = EndPos.
                If PageEndPos <= EndPos - StartPos Then
                    xx = PageEndPos + StartPos - 1 'letzten AusgabeIndex ermitteln
                Else
                    xx = EndPos 'letzten AusgabeIndex ermitteln
                End If

                ' Row count = xx + 2 − StartPos, which is the header plus the data rows. With xx =
                ' 4 and StartPos = 0 that is 6 rows, 36 mm high. The width is the client width
                ' less 2.
                tab.Init(.ClientBound.Left + 1, .Current.Y, _PageFrame.ClientBound.Width - 2, _h_Row * (xx + 2 - StartPos), 5, xx + 2 - StartPos)


                If .Page = .PageOfRow(.Row) Then
                    tab.ColWidth(0) = 25
                    ' Column 0 is fixed at 25 and the other four share what remains equally.
                    ' Example: client width 180 gives (180 − 2 − 25) / 4 = 38.25 each.
                    tab.ColWidth(1) = (_PageFrame.ClientBound.Width - 2 - tab.ColWidth(0)) / (5 - 1)
                    For i As Integer = 2 To 5 - 1
                        tab.ColWidth(i) = tab.ColWidth(1)
                    Next

                    tab.Draw(g)

                    tab.fTextMatrix(g, 0, 0, My.Resources.BELNONIAPrintingResx.LoadAreas, FontStyle.Bold) 'Lastbereich, Fettgedruckt
                    tab.fTextMatrix(g, 0, 1, My.Resources.BELNONIAPrintingResx.StartPointCm, FontStyle.Bold) 'Anfangspunkt [cm]
                    tab.fTextMatrix(g, 0, 2, My.Resources.BELNONIAPrintingResx.EndPointCm, FontStyle.Bold) 'Endounkt [cm]
                    tab.fTextMatrix(g, 0, 3, "qed,l [kN/m]", FontStyle.Bold)
                    tab.fTextMatrix(g, 0, 4, "qed,r [kN/m]", FontStyle.Bold)

                    Dim R_As_Integer As Integer

                    For i As Integer = StartPos To xx
                        R_As_Integer = i + 1 - StartPos
                        ' Table rows are numbered relative to the page: load i goes to row i + 1 −
                        ' StartPos, which keeps row 0 free for the bold header.
                        tab.TextMatrix(g, R_As_Integer, 1, String.Format("{0:0.0}", _LinearLDList.Item(i).LoadStart(Measurement.Linear.cm)))
                        tab.TextMatrix(g, R_As_Integer, 2, String.Format("{0:0.0}", _LinearLDList.Item(i).LoadEnd(Measurement.Linear.cm)))
                        tab.TextMatrix(g, R_As_Integer, 3, String.Format("{0:0.00}", _LinearLDList.Item(i).LoadAtStart(Measurement.Lineload.kN_m)))
                        tab.TextMatrix(g, R_As_Integer, 4, String.Format("{0:0.00}", _LinearLDList.Item(i).LoadAtEnd(Measurement.Lineload.kN_m)))
                    Next

                    tab.StrFormat.Alignment = StringAlignment.Near
                    For i As Integer = StartPos To xx
                        tab.TextMatrix(g, i + 1 - StartPos, 0, My.Resources.BELNONIAPrintingResx.Area & (i + 1).ToString())
                    Next
                End If

                ' When loads remain, a new page is started and PageEndPos is recomputed from the
                ' fresh page's y. Otherwise StartPos jumps past the end to leave the loop.
                If xx < EndPos Then
                    .NewPage()
                    PageEndPos = Int((.ClientBound.Top + .ClientBound.Height - .Current.Y) / _h_Row) - 1

                    StartPos = xx + 1
                Else
                    StartPos = _LinearLDList.Count
                End If

            Loop

            ' Places the row cursor at the bottom edge of the last piece of the table, then skips
            ' two rows to make a gap before the next text.
            .SetRowAtCurrentY(tab.Top + tab.Height)

            .Row += 2

            tab.Font.Dispose()
            Return True
        End With

    End Function

    ''' <summary>
    ''' Prints the point loads the same way as LineLoadtable, but with 3 columns in half the client
    ''' width. The empty check comes before the Table is created, so an empty list creates no table
    ''' or font.
    ''' </summary>
    Private Function PointLoadtable(g As Graphics) As Boolean
        With _PageFrame

            Dim StartPos As Integer = 0
            Dim EndPos As Integer
            Dim PageEndPos As Integer


            .Row -= 1

            StartPos = 0
            EndPos = _PointLDList.Count - 1
            PageEndPos = Int((.ClientBound.Top + .ClientBound.Height - .Current.Y) / _h_Row) - 1
            If PageEndPos < 1 Then
                .NewPage()
                PageEndPos = Int((.ClientBound.Top + .ClientBound.Height - .Current.Y) / _h_Row) - 1
            End If

            ' An empty point load list prints the note and returns False without touching any
            ' table.
            If StartPos > EndPos Then
                .OutTextRow(False)
                .OutTextRowf(g, My.Resources.BELNONIAPrintingResx.NoIndividualLoadsAtIndividualLoadList) 'Keine Einzellasten in Einzellastliste vorhanden. 
                .OutTextRow(False)
                Return False
            End If

            Dim tab As New Table

            tab.Font = New System.Drawing.Font("Arial", 8)
            tab.LineWidth = 0.25
            tab.FixedCols = 0 'erste Zeile Fettgedrucket             
            If _PrintOptions.OptimizedForFax Then
                tab.ColorFixed = Color.White
            Else
                tab.ColorFixed = Color.FromArgb(192, 192, 255)
                If _PrintOptions.ColorBlackWhite Then
                    tab.ColorFixed = SellaVia.Math.Geo.ConvertColorToBlackWhite(tab.ColorFixed)
                End If
            End If

            Dim xx As Integer

            Do While StartPos <= EndPos
                xx = Math.Min(PageEndPos, EndPos - StartPos)

                If PageEndPos <= EndPos - StartPos Then
                    xx = PageEndPos + StartPos - 1 'letzten AusgabeIndex ermitteln
                Else
                    xx = EndPos 'letzten AusgabeIndex ermitteln
                End If

                ' Half-width table: width = client width / 2 − 2. The row count is worked out as
                ' in the line load table: the header plus the loads from StartPos to xx.
                tab.Init(.ClientBound.Left + 1, .Current.Y, _PageFrame.ClientBound.Width / 2 - 2, _h_Row * (xx + 2 - StartPos), 3, xx + 2 - StartPos)


                If .Page = .PageOfRow(.Row) Then
                    tab.ColWidth(0) = 25
                    ' Column 0 is 25 and column 1 takes the rest. Example: client width 180 gives
                    ' 180 / 2 − 2 − 25 = 63. The loop that follows sets no further columns because
                    ' only 3 exist.
                    tab.ColWidth(1) = (_PageFrame.ClientBound.Width / 2 - 2 - tab.ColWidth(0)) / (3 - 1)
                    For i As Integer = 2 To 3 - 1
                        tab.ColWidth(i) = tab.ColWidth(1)
                    Next

                    tab.Draw(g)
                    tab.fTextMatrix(g, 0, 0, My.Resources.BELNONIAPrintingResx.IndividualLoads, FontStyle.Bold) '"Einzellasten",  Fettgedruckt
                    tab.fTextMatrix(g, 0, 1, My.Resources.BELNONIAPrintingResx.PointOfLoadIntranceCm, FontStyle.Bold) '," Eintragspunkt [cm]"
                    tab.fTextMatrix(g, 0, 2, "Ved,i [kN]", FontStyle.Bold)

                    Dim R_As_Integer As Integer
                    For i As Integer = StartPos To xx
                        R_As_Integer = i + 1 - StartPos
                        tab.TextMatrix(g, R_As_Integer, 1, String.Format("{0:0.0}", _PointLDList.Item(i).LoadPoint(Measurement.Linear.cm)))
                        tab.TextMatrix(g, R_As_Integer, 2, String.Format("{0:0.0}", _PointLDList.Item(i).LoadAtPoint(Measurement.Pointload.kN)))
                    Next

                    tab.StrFormat.Alignment = StringAlignment.Near
                    For i As Integer = StartPos To xx
                        tab.TextMatrix(g, i + 1 - StartPos, 0, String.Format("{0} {1}", My.Resources.BELNONIAPrintingResx.Load, i + 1))
                    Next

                End If


                If xx < EndPos Then
                    .NewPage()
                    PageEndPos = Int((.ClientBound.Top + .ClientBound.Height - .Current.Y) / _h_Row) - 1
                    StartPos = xx + 1
                Else
                    StartPos = _PointLDList.Count
                End If

            Loop

            .SetRowAtCurrentY(tab.Top + tab.Height)

            .Row += 2

            tab.Font.Dispose()
            Return True

        End With

    End Function

    ''' <summary>
    ''' Draws the load graphic across the full client width. The cursor then moves by a height taken
    ''' from the printed picture, or by a fixed height when the graphic is not on this page.
    ''' </summary>
    Private Sub DrawLoadGraphic(g As System.Drawing.Graphics)
        With _PageFrame

            If .RowDistanceToPageEnd < 13 Then
                .NewPage()
            End If

            Dim StartX As Single
            Dim StartY As Single

            ' Starts at 80. Inside the drawing block it is replaced by the picture's bound height
            ' divided by 25. When nothing is drawn on this pass, the 80 stays and the cursor moves
            ' 80 − 15 = 65.
            Dim HeightHeadline As Single = 80 '[mm]
            Dim Headline As String = My.Resources.BELNONIAPrintingResx.GraphicRepresentationOfTheLoads '"Grafische Darstellung der Lasten"
            Dim HeadlineFont As New Font("Arial", 16)
            Dim HeadLineBrush As New SolidBrush(Color.Blue)

            .OutTextRow(False)


            If .Page = .PageOfRow(.Row) Then
                StartX = .ClientBound.Left
                StartY = .Current.Y
                Dim loadGraph = New LoadGraphic

                With loadGraph
                    .Picture.Viewport.OptimizedForFax = _PrintOptions.OptimizedForFax
                    .Picture.Viewport.SetMargin(1, 1)
                    .Picture.Viewport.Font = New System.Drawing.Font("Arial", 7)
                    .Picture.BackColor = Color.White
                    .Refresh()
                    .Picture.Viewport.Size(StartX + 1, StartY, _PageFrame.ClientBound.Width - 2, HeightHeadline, False)
                    .Picture.Viewport.ColorBlackWhite = _PrintOptions.ColorBlackWhite
                    .Picture.Reset()
                    .Picture.Print(g)
                    ' Example: a bound height of 2000 gives 2000 / 25 = 80, so the advance below
                    ' comes to 65 either way.
                    HeightHeadline = .Picture.Bounds.Height / 25
                End With
            End If

            ' The 15 is subtracted so the next text starts a little inside the band measured from
            ' the picture.
            StartY = .Current.Y + HeightHeadline - 15
            .SetRowAtCurrentY(StartY)
            HeadlineFont.Dispose()
            HeadLineBrush.Dispose()

        End With
    End Sub
    ''' <summary>
    ''' Prints the loads heading, the line load table, the point load table and, when at least one
    ''' of the tables had entries, the load graphic.
    ''' </summary>
    Private Sub Drawloads(ByVal g As System.Drawing.Graphics, ByVal Page As Integer)
        Dim locLineLoadDraw As Boolean = True
        Dim locPointLoadDraw As Boolean = True

        If _PrintOptions.loads = False Then Exit Sub
        With _PageFrame
            .OutTextRowf(g, String.Format("</UNL/{0}/>", My.Resources.BELNONIAPrintingResx.Loads), False) 'LASTEN
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD2, My.Resources.BELNONIAPrintingResx.LineLoads)) 'LINEARLAST

            .OutTextRow(False)

            ' A table that returned False has printed its note instead. The graphic is skipped
            ' only when both lists are empty.
            If Not LineLoadtable(g) Then locLineLoadDraw = False

            .OutTextRow(False)

            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD2, My.Resources.BELNONIAPrintingResx.IndividualLoads)) 'Einzellasten

            .OutTextRow(False)

            If Not PointLoadtable(g) Then locPointLoadDraw = False

            If locLineLoadDraw Or locPointLoadDraw Then
                DrawLoadGraphic(g)
                .OutTextRow(False)
            End If

        End With
    End Sub

#End Region

#Region "CALCULATION RESULTS"

    ''' <summary>
    ''' Checks that a result list and a calculation object with component result values exist, then
    ''' prints the design-code specific results. A design code outside the two listed groups prints
    ''' no results.
    ''' </summary>
    Private Sub DrawCalculationResults(ByVal g As System.Drawing.Graphics, ByVal Page As Integer)
        If _PrintOptions.CalcResults = False Then Exit Sub
        If _Calculation Is Nothing OrElse _Calculation.ResultList Is Nothing Then Exit Sub
        ' Stops when selectedIndex points past the last result list.
        If _Calculation.ResultList.Count - 1 < _Calculation.selectedIndex Then Exit Sub 'Bug 4611

        If _Calculation.ResultList(_Calculation.selectedIndex).CalcList Is Nothing Then Exit Sub
        If _Calculation.ResultList(_Calculation.selectedIndex).CalcList.Count - 1 < _Calculation.selectedThorn Then Exit Sub


        ' The guards look at the object at selectedThorn, while the DIN and EC2 printers read
        ' _MostLoadedCalcObj and _SelCalcObj, both set in the constructor.
        Dim CalcObject As BELNONIA.Interfaces.ICalculationObject = _Calculation.ResultList(_Calculation.selectedIndex).CalcList.Item(_Calculation.selectedThorn)

        If CalcObject.CompValues1 Is Nothing Then Exit Sub
        If CalcObject.CompValues2 Is Nothing Then Exit Sub
        If CalcObject.CompValues1.resultvalues Is Nothing Then Exit Sub
        If CalcObject.CompValues2.resultvalues Is Nothing Then Exit Sub

        Select Case _locPos.GeneralStatements.DesignCode
            Case "DIN 1045-1", "DIN 1045-1 (2006)"
                DrawCalculationResultsDIN(g, Page)
            Case "PL", "ITA", "A", "NL"
                DrawCalculationResultsEC2(g, Page)
        End Select
    End Sub

#Region "DIN"
    ''' <summary>
    ''' Prints the DIN results on a new page. These are the dowel types used, the dowel proven and
    ''' its position, the resistances, the acting load, the utilisation, and notes for a single
    ''' dowel and for overload.
    ''' </summary>
    Private Sub DrawCalculationResultsDIN(ByVal g As System.Drawing.Graphics, ByVal Page As Integer)
        If _PrintOptions.CalcResults = False Then Exit Sub
        ' The load-carrying capacities of the most loaded dowel, read through the DIN result
        ' interface. All the resistance rows below take their values from this object.
        Dim R As BELNONIA.Interfaces.IResultValuesDIN = _MostLoadedCalcObj.detLoadCarryingCapacities

        With _PageFrame
            .NewPage()
            .OutTextRowf(g, String.Format("</UNL/{0}/>", My.Resources.BELNONIAPrintingResx.Sizing)) 'Bemessung
            .OutTextRow(False)
            .OutTextRowf(g, My.Resources.BELNONIAPrintingResx.UsedDowelTypesInTheJoint, False) ' "Im Anschluss verwendete Dübelarten: "
            Dim ThList As New List(Of String)
            Call checkDowelList(ThList)
            For i As Integer = 0 To ThList.Count - 1
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD2, ThList(i)))
            Next i
            .OutTextRow(False)

            .OutTextRow(g, My.Resources.BELNONIAPrintingResx.ProofFor, False) 'Nachweis für
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD0, ":"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD2, _SelCalcObj.th_name), False) 'immer den 1.Thornobjekt 'Dowel0
            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.TAB0At100Cm, 83, _SelCalcObj.th_pl_X_dir / 10), False) 'x</bot/D,0/> =...cm
            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.TAB0No10MostLoadedDowel, 110, _Calculation.ThornWihtHighestLoad + 1))

            .OutTextRow(False)

            ' If fewer than 7 rows are left, the resistance block starts on a new page so its
            ' heading stays with its rows.
            If .RowDistanceToPageEnd < 7 Then
                .NewPage()

            End If
            'Resistance

            Dim pos As Double = _SelCalcObj.th_pl_X_dir / 10 'DONT SWITGH WITH BORDERING!!
            .OutTextRowf(g, String.Format("</UNL/{0}/>", String.Format(My.Resources.BELNONIAPrintingResx.RatedResistanceAtDowel0, _Calculation.ThornWihtHighestLoad + 1, pos))) 'Tragwiderstand am Dowel1 bei x</bot/D,1/> =...cm
            .OutTextRow(False)

            ' The punching shear row prints only for a nonzero V_Rd,ct, so a zero value leaves the
            ' row out entirely.
            If R.Vrd_ct.Value(Measurement.Pointload.kN) <> 0 Then

                .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.PunchingShear), False) 'Durchstanzen
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "V </bot/ Rd,ct/>"), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} kN", _TabD5, R.Vrd_ct.Value(Measurement.Pointload.kN)))
                .OutTextRow(False)

            End If

            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.UltimateOfConcreteEdge), False) 'Ausbruch Betonkante
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "V </bot/ Rd,c/>"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} kN", _TabD5, R.Vrd_c.Value(Measurement.Pointload.kN)))
            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.SteelFailure), False) 'Stahlversagen
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "V </bot/ Rd,s/>"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} kN", _TabD5, R.Vrd_s.Value(Measurement.Pointload.kN)))
            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.SizeDeterminingTaxResistance), False) 'Bemessungsmaßgebender Tragwiderstand
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "V </bot/ Rd/>"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} kN", _TabD5, R.Vrd_trag.Value(Measurement.Pointload.kN)))

            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.MinimalValueOfVBotRdSVBotRdCtVBotRdC)) 'Hinweis Minimalwert VRDs, VRDct & VRDc 
            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.Load), False) '"Beanspruchung"
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD1, ":"), False)
            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.TAB0MaxLoadAtDowel1, _TabD2, _Calculation.ThornWihtHighestLoad + 1), False) 'VEd am Dowel1
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "V </bot/ Ed/>"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)

            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} kN", _TabD5, _SelCalcObj.V_existing.Value(Measurement.Pointload.kN)))
            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.TAB0LoadDegree, _TabD2, _Calculation.ThornWihtHighestLoad + 1), False) 'Auslastungsgrad des Dowel1
            .OutTextRowf(g, String.Format("</TAB[{0}]/></sym/h />", _TabD3), False) 'Prozentzeichen electra text
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
            ' Utilisation = V_Ed / V_Rd. Example: 18.4 kN / 23.0 kN = 0.8, printed as "80.0 %". A
            ' ratio above 1 also triggers the overload note below.
            Dim value As Double = _SelCalcObj.V_existing.Value(Measurement.Pointload.kN) / R.Vrd_trag.Value(Measurement.Pointload.kN)
            Dim value2 As Double = value * 100

            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.0} %", _TabD5, value2))

            ' Warning 1001 in the calculation status adds the single-dowel note. The check is only
            ' whether the lookup returns an object.
            If _Calculation.status.isWarningID(1001) IsNot Nothing Then 'Nur 1 Dübel
                .OutTextRow(False)
                .OutTextRowf(g, String.Format("</UNL/{0}/>", My.Resources.BELNONIAPrintingResx.Only1DowelInConstruktion))
                .OutTextRow(False)
            End If

            ' The ratio is compared before it is scaled, so exactly 1.0 (100.0 %) does not count
            ' as overload.
            If value > 1 Then   'Überlast
                .OutTextRow(False)
                .OutTextRowf(g, String.Format("</UNL/{0}/>", My.Resources.BELNONIAPrintingResx.ComponentOverloaded))
                .OutTextRow(False)
            End If


        End With
    End Sub
#End Region

#Region "EC2"
    ''' <summary>
    ''' Prints the EC2-family results on a new page. The sections are: the resistance limits, the
    ''' slab shear capacity, minimum spacing and geometry when a minimum dowel spacing is present,
    ''' the governing resistance, utilisation, and notes for a single dowel, overload, longitudinal
    ''' reinforcement and added slab reinforcement.
    ''' </summary>
    Private Sub DrawCalculationResultsEC2(ByVal g As System.Drawing.Graphics, ByVal Page As Integer)
        If _PrintOptions.CalcResults = False Then Exit Sub
        ' The same capacities call as the DIN branch, here read through the EC2 result interface
        ' with its own set of values.
        Dim R As BELNONIA.Interfaces.IResultValuesPL = _MostLoadedCalcObj.detLoadCarryingCapacities

        With _PageFrame

            .NewPage()
            .OutTextRowf(g, String.Format("</UNL/{0}/>", My.Resources.BELNONIAPrintingResx.Sizing)) 'Bemessung
            .OutTextRow(False)
            .OutTextRowf(g, My.Resources.BELNONIAPrintingResx.UsedDowelTypesInTheJoint, False) ' "Im Anschluss verwendete Dübelarten: "
            Dim ThList As New List(Of String)
            Call checkDowelList(ThList)
            For i As Integer = 0 To ThList.Count - 1
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD2, ThList(i)))
            Next i
            .OutTextRow(g, My.Resources.BELNONIAPrintingResx.ProofFor, False) 'Nachweis für
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD00, ":"), False)

            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD2, _MostLoadedCalcObj.th_name), False) 'immer den 1.Thornobjekt 'Dowel0
            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.TAB0At100Cm, 83, _MostLoadedCalcObj.th_pl_X_dir / 10), False) 'x</bot/D,0/> =...cm
            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.TAB0No10MostLoadedDowel, 110, _Calculation.ThornWihtHighestLoad + 1))

            .OutTextRow(False)

            ' The block needs one more row than under DIN: the 8-row threshold leaves room for the
            ' extra limit rows.
            If .RowDistanceToPageEnd < 8 Then
                .NewPage()
            End If
            'Resistance

            Dim pos As Double = _SelCalcObj.th_pl_X_dir / 10 'DONT SWITGH WITH BORDERING!!
            .OutTextRowf(g, String.Format("</UNL/{0}/>", String.Format(My.Resources.BELNONIAPrintingResx.RatedResistanceAtDowel0, _Calculation.ThornWihtHighestLoad + 1, pos))) 'Tragwiderstand am Dowel1 bei x</bot/D,1/> =...cm
            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.LimitationByTheMomentShearInteraction), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "V </bot/ Rd,1/>"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} kN", _TabD5, R.F_Rd_1.Value(Measurement.Pointload.kN)))
            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.LimitationByTheMaximumBendingResistanceAtDistance), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "V </bot/ Rd,2/>"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} kN", _TabD5, R.F_Rd_2.Value(Measurement.Pointload.kN)))

            ' The compression strut and border reinforcement limits print only when nonzero. A
            ' zero result leaves out the whole row.
            If R.F_Rd_c.Value(Measurement.Pointload.kN) <> 0 Then
                .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.LimitationResistanceConcreteCompressionStruts), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "V </bot/ Rd,max/>"), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} kN", _TabD5, R.F_Rd_c.Value(Measurement.Pointload.kN)))

            End If
            If R.F_Rd_s.Value(Measurement.Pointload.kN) <> 0 Then
                .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.LimitationForceAdditionalSlabBorderReinforcement), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "V </bot/ Rd,s/>"), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} kN", _TabD5, R.F_Rd_s.Value(Measurement.Pointload.kN)))

            End If
            .OutTextRowf(g, My.Resources.BELNONIAPrintingResx.ShearCapacityOfTheSlab, False) 'Tragfähigkeit der Platte bei
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "v </bot/ Rd,c/>"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} kN/m", _TabD5, R.V_Rd_c.Value(Measurement.Pointload.kN)))

            ' This whole block is skipped when a_d_min is zero. Then only the governing resistance
            ' and the load rows follow the slab capacity.
            If R.a_d_min.Value(Measurement.Linear.mm) <> 0 Then 'nur wenn kein Dowel am Rand/ nicht zu dicht am Rand

                .OutTextRowf(g, My.Resources.BELNONIAPrintingResx.MinimalDowelDistance, False) '"Minimal erforderlicher Dübelabstand
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "a </bot/D,min/>"), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                ' Rounds to a multiple of 5 mm. Example: 137 mm gives Round(137) = 137, then 137 /
                ' 5 = 27.4, CInt gives 27, times 5 is 135 mm. Math.Round and CInt both round
                ' halves to even.
                Dim MinD As Integer = CInt(Math.Round(R.a_d_min.Value(Measurement.Linear.mm)) / 5) * 5 'Runden auf 5 mm
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0} mm", _TabD5, MinD))
                .OutTextRowf(g, My.Resources.BELNONIAPrintingResx.MinimalEdgeDistanceOfTheDowel, False) 'Minimal dübelrandstand)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "a </bot/r,min/>"), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                ' The edge distance is half of a_d_min, rounded the same way. Example: 137 / 2 =
                ' 68.5 rounds to 68 (to even), 68 / 5 = 13.6, CInt gives 14, times 5 is 70 mm.
                MinD = CInt(Math.Round(R.a_d_min.Value(Measurement.Linear.mm) / 2) / 5) * 5 'Runden auf 5 mm
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0} mm", _TabD5, MinD))
                .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.WidthConcreteConeBw), False) 'Breite Betonkörper bw
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "b</bot/w/>"), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                ' Both components slabs: bw is taken from the combined result. Only one a slab: bw
                ' comes from that component's own result values. Neither a slab: no value is
                ' written on this row.
                If _BT1.ConstrUnitKind = BELNONIA.Interfaces.UnitKind.Slab And _BT2.ConstrUnitKind = BELNONIA.Interfaces.UnitKind.Slab Then
                    .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0} mm", _TabD5, R.bw.Value(Measurement.Linear.mm))) 'Wert wird direkt ausgegeben

                ElseIf _BT1.ConstrUnitKind = BELNONIA.Interfaces.UnitKind.Slab Then
                    .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0} mm", _TabD5, CType(_MostLoadedCalcObj.CompValues1.resultvalues, IResultValuesPL).bw.Value(Measurement.Linear.mm))) 'Wert des ersten Bauteils wird ausgelesen
                ElseIf _BT2.ConstrUnitKind = BELNONIA.Interfaces.UnitKind.Slab Then
                    .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0} mm", _TabD5, CType(_MostLoadedCalcObj.CompValues2.resultvalues, IResultValuesPL).bw.Value(Measurement.Linear.mm))) 'Wert des zweiten Bauteils wird ausgelesen
                End If

                .OutTextRowf(g, My.Resources.BELNONIAPrintingResx.MinSlabThickness, False) 'Minimale Plattendicke
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "h</bot/min/>"), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0} mm", _TabD5, R.comp_minHeight.Value(Measurement.Linear.mm)))

                .OutTextRowf(g, My.Resources.BELNONIAPrintingResx.StaticUsefulHight, False) '"Statische Nutzhöhe
                .OutTextRowf(g, String.Format("</TAB[{0}]/>d", _TabD3), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)

                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0} mm", _TabD5, R.comp_d_m.Value(Measurement.Linear.mm)))

                .OutTextRowf(g, My.Resources.BELNONIAPrintingResx.DegreeOfReinforcement, False) 'Längsbewehrungsgrad
                .OutTextRowf(g, String.Format("</TAB[{0}]/></sym/r/></bot/L/>", _TabD3), False) 'symbol electra!
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                ' The "%" in the format string multiplies by 100. A ratio of 0.0125 prints as
                ' "1.25%" and 0.01234 as "1.234%".
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00#%}", _TabD5, R.roh_l))
                .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.ReductionFactorByFallsBelowTheMinimumDowelDistance), False) ' "Minderungsfaktor durch Unterschreitung des Mindestdübelabstandes
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "f = a</bot/D/>/2h</bot/min/>; a</bot/r/>/h</bot/min/> "), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00}", _TabD5, R.Factor_a_D_min))
                ' "Minderungsfaktor durch Unterschreitung des Mindestdübelabstandes, ..(PL) f = 2a,D/a,D.min
            End If

            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.SizeDeterminingTaxResistance), False) 'Bemessungsmaßgebender Tragwiderstand
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "V </bot/ Rd/>"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} kN", _TabD5, R.Resul_F_Rd.Value(Measurement.Pointload.kN)))
            ' A factor within 1e-5 of 1 means no reduction, so the governing resistance is
            ' explained as the minimum of the limits. Any other factor prints V_Rd,max times f,
            ' joined by a middle dot.
            If Math.Abs(R.Factor_a_D_min - 1) < 0.00001 Then 'Gleichheit wird bei Doublevariablen niemals erreicht, daher der Vergleich mit Betrag
                .OutTextRowf(g, "min(V </bot/ Rd,1/>; V </bot/ Rd,2/>; V </bot/ Rd,c/>; V </bot/ Rd,max/>)") 'electra min( Zeichen
            Else
                .OutTextRowf(g, String.Format("V </bot/ Rd,max/> {0} f", Chr(183))) 'V </bot/ Rd,max/> </sym/h/> f
            End If
            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.Load), False) '"Beanspruchung"
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD1, ":"), False)
            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.TAB0MaxLoadAtDowel1, _TabD2, _Calculation.ThornWihtHighestLoad + 1), False) 'VEd am Dowel1
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "V </bot/ Ed/>"), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} kN", _TabD5, _SelCalcObj.V_existing.Value(Measurement.Pointload.kN)))
            .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.TAB0LoadDegree, _TabD2, _Calculation.ThornWihtHighestLoad + 1), False) 'Auslastungsgrad des Dowel1
            .OutTextRowf(g, String.Format("</TAB[{0}]/></sym/h />", _TabD3), False) 'Prozentzeichen electra text
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
            ' Utilisation against the governing EC2 resistance. Example: 30 kN / 25 kN = 1.2
            ' prints "120.0 %" and adds the overload note below.
            Dim value As Double = _SelCalcObj.V_existing.Value(Measurement.Pointload.kN) / R.Resul_F_Rd.Value(Measurement.Pointload.kN)
            Dim value2 As Double = value * 100

            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.0} %", _TabD5, value2))

            If _Calculation.status.isWarningID(1001) IsNot Nothing Then 'Nur 1 Dübel
                .OutTextRow(False)
                .OutTextRowf(g, String.Format("</UNL/{0}/>", My.Resources.BELNONIAPrintingResx.Only1DowelInConstruktion))
                .OutTextRow(False)
            End If

            If value > 1 Then   'Überlast
                .OutTextRow(False)
                .OutTextRowf(g, String.Format("</UNL/{0}/>", My.Resources.BELNONIAPrintingResx.ComponentOverloaded))
                .OutTextRow(False)
            End If
            ' Asks whether any dowel's minimum spacing is larger than the concrete width around
            ' it, which triggers the note about longitudinal reinforcement.
            If IsRohLMessage() Then
                .OutTextRow(False)
                .OutTextRowf(g, String.Format(My.Resources.BELNONIAPrintingResx.MustBeProvidedInTheAreaADMin2RigthAndLeftHandOfTheDowel, "</sym/r/></bot/L/>"))
                .OutTextRow(False)
            End If
            ' Prints the two-part recommendation in bold across as many rows as it needs, followed
            ' by a blank row.
            If R.Is_aDminUndercut Then
                .OutTextMultiRowf(g, My.Resources.BELNONIAPrintingResx.AnAdditionalSlabShearReinforcement_1 & " " & My.Resources.BELNONIAPrintingResx.AnAdditionalSlabShearReinforcement_2, "</Bold/{0}/>") 'Eine zusätzliche Rissürberdrückungsbewehrung wird empfohlen
                .OutTextRow(False)
            End If

        End With
    End Sub

    ''' <summary>
    ''' Walks all dowels of the selected result list and returns True at the first hit. The checks
    ''' are: the first dowel's half spacing exceeds its left width, the last dowel's half spacing
    ''' exceeds its right width, or any dowel's spacing exceeds its bw. Example: a_d_min 300 mm and
    ''' bw_left 140 mm give 150 &gt; 140, so True. With a single dowel, both the first and the last
    ''' check apply to it.
    ''' </summary>
    Private Function IsRohLMessage() As Boolean
        For i As Integer = 0 To _Calculation.ResultList(_Calculation.selectedIndex).CalcList.Count - 1
            Dim R As BELNONIA.Interfaces.IResultValuesPL = _Calculation.ResultList(_Calculation.selectedIndex).CalcList(i).detLoadCarryingCapacities
            'Erster Thorn:
            If i = 0 And R.a_d_min.Value(Measurement.Linear.mm) / 2 > (R.bw_left.Value(Measurement.Linear.mm)) Then 'Dübelfläche Abstand halbieren und abziehen vom Rand(2 da's 1x am Rand, 1x von der Dübel. # Abzug wenn Abstand < Kantendistanz!!
                Return True
            End If
            'Letzter Thorn:
            If i = _Calculation.ResultList(_Calculation.selectedIndex).CalcList.Count - 1 And R.a_d_min.Value(Measurement.Linear.mm) / 2 > (R.bw_right.Value(Measurement.Linear.mm)) Then '# RechnenWBmax < RechnenWBreal = dann Rohl-Meldung
                Return True
            End If

            ' This check applies to every dowel, including the first and last, after their edge
            ' checks.
            If R.a_d_min.Value(Measurement.Linear.mm) > R.bw.Value(Measurement.Linear.mm) Then
                Return True
            End If

        Next
        Return False
    End Function

#End Region

    ''' <summary>
    ''' Fills ThList with the distinct dowel names in first-seen order. Names A, B, A give A, B. The
    ''' caller passes in an empty list and prints one row per entry.
    ''' </summary>
    Private Sub checkDowelList(ThList As List(Of String))

        For i As Integer = 0 To _CalcList.CalcList.Count - 1
            Dim name As String = _CalcList.CalcList(i).th_name
            Dim found As Boolean = False
            ' A linear scan is enough here because the list only ever holds the distinct dowel
            ' type names.
            For j As Integer = 0 To ThList.Count - 1
                If name = ThList(j) Then
                    found = True
                End If
            Next
            If Not found Then
                ThList.Add(name)
            End If

        Next
    End Sub

#End Region 'Calculation Results

#Region "REINFORCEMENT"
    ''' <summary>
    ''' Prints the reinforcement heading with the steel grade, the comparison tip, and then the
    ''' reinforcement text for both components. A missing listing or missing data prints a one-line
    ''' message and ends the section. The detail drawings come last.
    ''' </summary>
    Private Sub DrawReinforcement(ByVal g As System.Drawing.Graphics, ByVal Page As Integer)
        If _PrintOptions.Reinforcement = False Then Exit Sub

        With _PageFrame
            If .RowDistanceToPageEnd < 10 Then
                .NewPage()
            End If

            ' "A" and "NL" have their own grade labels. Every other code, including the DIN codes,
            ' prints the default grade.
            Select Case _locPos.GeneralStatements.DesignCode
                Case "A"
                    .OutTextRowf(g, String.Format("</UNL/{0}/>     {1}", My.Resources.BELNONIAPrintingResx.Reinforcement, "B 550"))
                Case "NL"
                    .OutTextRowf(g, String.Format("</UNL/{0}/>     {1}", My.Resources.BELNONIAPrintingResx.Reinforcement, "B 500"))
                Case Else
                    .OutTextRowf(g, String.Format("</UNL/{0}/>     {1}", My.Resources.BELNONIAPrintingResx.Reinforcement, "BSt 500"))
            End Select

            .OutTextRow(False)
            Call ComparisionTip(g)
            .OutTextRow(False)
            .OutTextRow(False)

            ' Each guard prints its own message and returns, so the page says which piece was
            ' missing. Only component 1's stirrup list is checked for being present and non-empty.
            If _Calculation Is Nothing Then
                .OutTextRow(g, My.Resources.BELNONIAPrintingResx.ComputerListingMissing) 'Berechnungslistung fehlt
                Exit Sub
            End If
            If _SelCalcObj Is Nothing Then
                .OutTextRow(g, My.Resources.BELNONIAPrintingResx.ComputerListingMissing) 'Berechnungslistung fehlt
                Exit Sub
            End If

            If _SelCalcObj.CompValues1 Is Nothing Then
                .OutTextRow(g, My.Resources.BELNONIAPrintingResx.MissingComponentData) ' "Fehlende Daten am Bauteil"
                Exit Sub
            End If

            If _SelCalcObj.CompValues1.stirrupList Is Nothing Then
                .OutTextRow(g, My.Resources.BELNONIAPrintingResx.MissingReinforcementData) 'Fehlende Daten in der Bewehrung
                Exit Sub
            End If

            If _SelCalcObj.CompValues1.stirrupList.Count < 1 Then
                .OutTextRow(g, My.Resources.BELNONIAPrintingResx.ReinforcementListIsEmpty) 'Liste der Bewehrung ist leer
                Exit Sub
            End If

            ' Component 1 is printed before component 2 under both families. A design code outside
            ' the listed groups skips the text and goes straight to the detail drawings.
            Select Case _locPos.GeneralStatements.DesignCode
                Case "DIN 1045-1", "DIN 1045-1 (2006)"
                    Call drawReinforcementTextDIN(g, BELNONIA.Graphic.GraphicBase.ThornselectionCases.mostReinfThorn_Bt1) '.Bearing_1
                    Call drawReinforcementTextDIN(g, BELNONIA.Graphic.GraphicBase.ThornselectionCases.mostReinfThorn_Bt2) '.Carrying_2
                Case "PL", "ITA", "A", "NL"
                    Call drawReinforcementTextEC2(g, BELNONIA.Graphic.GraphicBase.ThornselectionCases.mostReinfThorn_Bt1)
                    Call drawReinforcementTextEC2(g, BELNONIA.Graphic.GraphicBase.ThornselectionCases.mostReinfThorn_Bt2)
            End Select

            ' The drawings use the highest-load selection, which matches _SelCalcObj used in the
            ' text above.
            Call DrawReinforcementDetails(g, BELNONIA.Graphic.GraphicBase.ThornselectionCases.ThornWithHighestLoad) 'Vergleich

        End With
    End Sub

    ''' <summary>
    ''' Prints the hanger reinforcement of one component at the most loaded dowel under EC2. A
    ''' ThornSelCase other than mostReinfThorn_Bt1 or _Bt2 leaves the lists empty, so only the heading
    ''' rows print.
    ''' </summary>
    Private Sub drawReinforcementTextEC2(ByVal g As System.Drawing.Graphics, ByVal ThornSelCase As BELNONIA.Graphic.GraphicBase.ThornselectionCases)
        'Eingabeaufbereitung>>
        With _PageFrame
            Dim thrust As String = String.Empty
            Dim stirrupList As New BELNONIA.Project.StirrupList
            Dim barList As New BELNONIA.Project.BarList

            ' Fresh empty lists stand in until one of the two cases assigns the component's own
            ' lists.
            Select Case ThornSelCase
                Case GraphicBase.ThornselectionCases.mostReinfThorn_Bt1
                    thrust = String.Format(My.Resources.BELNONIAPrintingResx.BearingComp0, (String.Format(My.Resources.BELNONIAPrintingResx.AtDowel0, _Calculation.ThornWihtHighestLoad + 1)))
                    stirrupList = _SelCalcObj.CompValues1.stirrupList
                    barList = _SelCalcObj.CompValues1.barList
                Case GraphicBase.ThornselectionCases.mostReinfThorn_Bt2
                    thrust = String.Format(My.Resources.BELNONIAPrintingResx.CarryingComp0, (String.Format(My.Resources.BELNONIAPrintingResx.AtDowel0, _Calculation.ThornWihtHighestLoad + 1)))
                    stirrupList = _SelCalcObj.CompValues2.stirrupList
                    barList = _SelCalcObj.CompValues2.barList

            End Select
            '<<Eigabeaufbereitung<<

            If .RowDistanceToPageEnd < 7 Then 'Bug 791
                .NewPage() 'Dimensess up to the end of page
            End If

            .OutTextRowf(g, String.Format("{0} {1}", My.Resources.BELNONIAPrintingResx.HangerReinforcement, thrust), False) 'Tracherbewehrung
            .OutTextRowf(g, String.Format("</TAB[{0}]/>(A</bot/ sx/>)", _TabD3), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1} ", _TabD4, ":"))

            .OutTextRow(False)

            ' Entry 0 supplies the bar diameter and the first spacing e_y,1.
            If stirrupList.Count > 0 Then
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "d </bot/s/>"), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} mm", _TabD5, stirrupList.Item(0).Diameter(Measurement.Linear.mm)))
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "e </bot/y,1/>"), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} mm", _TabD5, stirrupList.Item(0).AxleBase(Measurement.Linear.mm)))
            End If

            ' Only every second stirrup entry is printed, and its label number is (iStir + 2) / 2.
            ' Index 2 prints e_y,2 and index 4 prints e_y,3. With 6 entries, indices 0, 2 and 4
            ' give e_y,1 to e_y,3.
            For iStir As Integer = 2 To stirrupList.Count - 1 Step 2
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, String.Format("e </bot/y,{0}/>", (iStir + 2) / 2)), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} mm", _TabD5, stirrupList.Item(iStir).AxleBase(Measurement.Linear.mm)))

            Next iStir

            .OutTextRow(False)
        End With 'Nach Bild
    End Sub

    ''' <summary>
    ''' Prints hanger and longitudinal reinforcement of one component at the most loaded dowel
    ''' under DIN. A ThornSelCase other than mostReinfThorn_Bt1 or _Bt2 leaves both lists empty.
    ''' </summary>
    Private Sub drawReinforcementTextDIN(ByVal g As System.Drawing.Graphics, ByVal ThornSelCase As BELNONIA.Graphic.GraphicBase.ThornselectionCases)

        'Eingabeaufbereitung>>
        With _PageFrame
            Dim thrust As String = String.Empty
            Dim stirrupList As New BELNONIA.Project.StirrupList
            Dim barList As New BELNONIA.Project.BarList

            ' Chooses the heading text and the lists of component 1 or 2. The text and both lists
            ' follow the most loaded dowel (_SelCalcObj), whichever case is given.
            Select Case ThornSelCase
                Case GraphicBase.ThornselectionCases.mostReinfThorn_Bt1
                    thrust = String.Format(My.Resources.BELNONIAPrintingResx.BearingComp0, String.Format(My.Resources.BELNONIAPrintingResx.AtDowel0, _Calculation.ThornWihtHighestLoad + 1))
                    stirrupList = _SelCalcObj.CompValues1.stirrupList
                    barList = _SelCalcObj.CompValues1.barList
                Case GraphicBase.ThornselectionCases.mostReinfThorn_Bt2
                    thrust = String.Format(My.Resources.BELNONIAPrintingResx.CarryingComp0, String.Format(My.Resources.BELNONIAPrintingResx.AtDowel0, _Calculation.ThornWihtHighestLoad + 1))
                    stirrupList = _SelCalcObj.CompValues2.stirrupList
                    barList = _SelCalcObj.CompValues2.barList

            End Select
            '<<Eigabeaufbereitung<<


            If .RowDistanceToPageEnd < 7 Then 'Bug 791
                .NewPage()
            End If


            .OutTextRowf(g, String.Format("{0} {1}", My.Resources.BELNONIAPrintingResx.HangerReinforcement, thrust), False) 'Tracherbewehrung
            .OutTextRowf(g, String.Format("</TAB[{0}]/>(A</bot/ sx/>)", _TabD3), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1} ", _TabD4, ":"))


            .OutTextRow(False)

            If stirrupList.Count > 0 Then
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "d </bot/s/>"), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} mm", _TabD5, stirrupList.Item(0).Diameter(Measurement.Linear.mm)))

                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "l </bot/c1/>/2"), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} mm", _TabD5, stirrupList.Item(0).AxleBase(Measurement.Linear.mm)))
            End If

            ' The l_c rows are fixed at stirrup indices 0, 2, 4 and 6. At most four half lengths
            ' print, and entries after index 6 are not shown.
            If stirrupList.Count > 2 Then
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "l </bot/c2/>/2"), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} mm", _TabD5, stirrupList.Item(2).AxleBase(Measurement.Linear.mm)))
            End If

            If stirrupList.Count > 4 Then
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "l </bot/c3/>/2"), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} mm", _TabD5, stirrupList.Item(4).AxleBase(Measurement.Linear.mm)))
            End If

            If stirrupList.Count > 6 Then
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "l </bot/c4/>/2"), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} mm", _TabD5, stirrupList.Item(6).AxleBase(Measurement.Linear.mm)))
            End If

            .OutTextRow(False)

            'Long
            If .RowDistanceToPageEnd < 5 Then 'Bug 791
                .NewPage() 'Ausgabe bis Seitenende
            End If
            .OutTextRowf(g, String.Format("{0} {1}", My.Resources.BELNONIAPrintingResx.LongitudinalReinforcement, thrust), False) 'Längsbewehrung
            .OutTextRowf(g, String.Format("</TAB[{0}]/>(A</bot/ sy />)", _TabD3), False)
            .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, ":"))

            .OutTextRow(False)


            If barList.Count > 0 Then
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "d </bot/s/>"), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} mm", _TabD5, barList.Item(0).Diameter(Measurement.Linear.mm)))

            End If

            ' Bar spacings are differences of the stirrup corner distances. Corner distances of
            ' 40, 90 and 140 mm give e_x,1 = 50 and e_x,2 = 50.
            If barList.Count > 1 Then
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "e </bot/x,1/>"), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} mm", _TabD5, (barList.Item(1).StirrupCornerDistance(Measurement.Linear.mm) - barList.Item(0).StirrupCornerDistance(Measurement.Linear.mm))))
            End If

            If barList.Count > 2 Then
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "e </bot/x,2/>"), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} mm", _TabD5, (barList.Item(2).StirrupCornerDistance(Measurement.Linear.mm) - barList.Item(1).StirrupCornerDistance(Measurement.Linear.mm))))
            End If

            ' The fourth row is labelled e_x,n but uses only entries 3 and 2. Bars after the
            ' fourth are not printed.
            If barList.Count > 3 Then
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD3, "e </bot/x,n/>"), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1}", _TabD4, "="), False)
                .OutTextRowf(g, String.Format("</TAB[{0}]/>{1:0.00} mm", _TabD5, (barList.Item(3).StirrupCornerDistance(Measurement.Linear.mm) - barList.Item(2).StirrupCornerDistance(Measurement.Linear.mm))))
            End If

            .OutTextRow(False)


        End With 'Nach Bild

    End Sub

    ''' <summary>
    ''' Explication Text about the comparision image
    ''' </summary>
    ''' <param name="g"></param>
    ''' <remarks></remarks>
    Private Sub ComparisionTip(g As System.Drawing.Graphics)
        With _PageFrame
            .OutTextRow(False)
            ' Joins three resource texts with spaces and lets the frame wrap them over as many
            ' rows as they need.
            .OutTextMultiRowf(g, String.Format("{0} {1} {2}", My.Resources.BELNONIAPrintingResx.AccordingToTheDowelDesign, My.Resources.BELNONIAPrintingResx.AccordingToTheBendingDesign, My.Resources.BELNONIAPrintingResx.TheMaximumValueHasToBeInserted))

        End With
    End Sub
    ''' <summary>
    ''' Draws Image
    ''' </summary>
    ''' <param name="g"></param>
    ''' <param name="ThornSelCase"></param>
    ''' <remarks></remarks>
    Private Sub DrawReinforcementDetails(ByVal g As System.Drawing.Graphics, ByVal ThornSelCase As BELNONIA.Graphic.GraphicBase.ThornselectionCases)

        With _PageFrame

            If .RowDistanceToPageEnd < 13 Then
                .NewPage()
            End If

            Dim StartX As Single 'In Grafik bereits berücksichtigt. Nicht übergeben. 
            Dim StartY As Single

            Dim HeightHeadline As Single
            ' Band height for the two section cuts: 60 for DIN, 45 for the EC2 family. For any
            ' other code it stays at the Single default of 0, so the cursor does not move past the
            ' cuts.
            Select Case _locPos.GeneralStatements.DesignCode
                Case "DIN 1045-1", "DIN 1045-1 (2006)"
                    HeightHeadline = 60 '[mm]
                Case "PL", "ITA", "A", "NL"
                    HeightHeadline = 45 '[mm]vorher 70
            End Select

            Dim Headline As String = My.Resources.BELNONIAPrintingResx.GraphicRepresentationOfTheReinforcementDetails
            Dim HeadlineFont As New Font("Arial", 16)
            Dim HeadLineBrush As New SolidBrush(Color.Blue)

            Dim SelectedThorn As String = String.Empty
            SelectedThorn = String.Format(My.Resources.BELNONIAPrintingResx.AtDowel0, (_Calculation.ThornWihtHighestLoad + 1))

            StartX = 50
            StartY = 50

            .OutTextRow(False)

            ' The 15-row check after the blank row keeps the two headings together with the cuts
            ' below them.
            If .RowDistanceToPageEnd < 15 Then
                .NewPage()
            End If

            .OutTextRowf(g, String.Format("</UNL/{0} {1}/>", My.Resources.BELNONIAPrintingResx.ViewCutBearingComponent, SelectedThorn), False) '(Schnitt durch das Aufnahmebauteil
            .OutTextRowf(g, String.Format("</TAB[{0}]/></UNL/{1} {2}/>", _TabD3, My.Resources.BELNONIAPrintingResx.ViewCutCarryingComponent, SelectedThorn), False) 'durch das Tragbauteil,  

            If .Page = .PageOfRow(.Row) Then
                ' Splits the client width into two equal halves with 6 between them. Example:
                ' width 180 gives 87 each. The left cut spans Left + 2 to Left + 89 and the right
                ' cut starts at Left + 91.
                Dim HalfWidth As Single = (.ClientBound.Width - 6) / 2 'Dazwischen 6 Pixel
                StartX = .ClientBound.Left
                StartY = .Current.Y

                Dim BCut = New DetailBearingCut(ThornSelCase)

                With BCut
                    .Picture.Viewport.OptimizedForFax = _PrintOptions.OptimizedForFax
                    .Picture.Viewport.SetMargin(10, 10)
                    .Picture.Viewport.Font = New System.Drawing.Font("Arial", 7)
                    .Picture.BackColor = Color.White
                    .Refresh()
                    .Picture.Viewport.Size(StartX + 2, StartY, HalfWidth, HeightHeadline, False)
                    .Picture.Viewport.ColorBlackWhite = _PrintOptions.ColorBlackWhite
                    .Picture.Reset()
                    .Picture.Print(g)

                End With

                Dim CCut = New DetailCarryCut(ThornSelCase)
                With CCut
                    .Picture.Viewport.OptimizedForFax = _PrintOptions.OptimizedForFax
                    .Picture.Viewport.SetMargin(10, 10)
                    .Picture.Viewport.Font = New System.Drawing.Font("Arial", 7)
                    .Picture.BackColor = Color.White
                    .Refresh()
                    ' The right cut starts one half width plus 4 from the left edge, so there is a
                    ' gap of 2 between the two cuts.
                    .Picture.Viewport.Size(StartX + HalfWidth + 4, StartY, HalfWidth, HeightHeadline, False) 'Rand Rechts
                    .Picture.Viewport.ColorBlackWhite = _PrintOptions.ColorBlackWhite
                    .Picture.Reset()
                    .Picture.Print(g)
                End With
            End If
            StartY = .Current.Y + HeightHeadline

            .SetRowAtCurrentY(StartY)


            ' DIN enlarges the band for section A-A to 120. The EC2 family keeps the 45 used for
            ' the cuts.
            If _locPos.GeneralStatements.DesignCode = "DIN 1045-1" Or _locPos.GeneralStatements.DesignCode = "DIN 1045-1 (2006)" Then
                HeightHeadline = 120 '[mm]
            End If

            ' Section A-A is the largest drawing, so it needs 25 free rows before its heading or
            ' it moves to a new page.
            If .RowDistanceToPageEnd < 25 Then
                .NewPage()
            End If

            .OutTextRowf(g, String.Format("</UNL/{0} {1}/>", My.Resources.BELNONIAPrintingResx.DetailCutAA, SelectedThorn), False)

            If .Page = .PageOfRow(.Row) Then
                StartX = .ClientBound.Left
                StartY = .Current.Y
                Dim DCut = New DetailCutAA(ThornSelCase)
                With DCut
                    .Picture.Viewport.OptimizedForFax = _PrintOptions.OptimizedForFax
                    .Picture.Viewport.SetMargin(10, 10)
                    .Picture.Viewport.Font = New System.Drawing.Font("Arial", 7)
                    .Picture.BackColor = Color.White
                    .Refresh()
                    ' Section A-A is drawn 5 to the left of the client area and 5 wider than it,
                    ' at the band height chosen above.
                    .Picture.Viewport.Size(StartX - 5, StartY, _PageFrame.ClientBound.Width + 5, HeightHeadline, False)
                    .Picture.Viewport.ColorBlackWhite = _PrintOptions.ColorBlackWhite
                    .Picture.Reset()
                    .Picture.Print(g)
                End With
            End If
            StartY = .Current.Y + HeightHeadline
            .SetRowAtCurrentY(StartY)

            HeadlineFont.Dispose()
            HeadLineBrush.Dispose()
        End With

    End Sub


#End Region 'REINFORCEMENT

#Region "Properties"
    ''' <summary>
    ''' Reads and writes the black-and-white flag in the stored print options. Every table colour
    ''' and graphic viewport on this page reads it.
    ''' </summary>
    Public Overrides Property ColorBlackWhite As Boolean
        Get
            Return _PrintOptions.ColorBlackWhite
        End Get
        Set(value As Boolean)
            _PrintOptions.ColorBlackWhite = value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes the fax flag in the stored print options. With it set, the table header
    ''' colour becomes white and each graphic viewport gets the same flag.
    ''' </summary>
    Public Overrides Property OptimizedForFax As Boolean
        Get
            Return _PrintOptions.OptimizedForFax
        End Get
        Set(value As Boolean)
            _PrintOptions.OptimizedForFax = value
        End Set
    End Property
#End Region


#Region "IView Members"

    ''' <summary>
    ''' Required by the view interface and left empty: a model change does not refresh the fields
    ''' cached in the constructor.
    ''' </summary>
    Public Sub ModelPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements SellaVia.Common.IView.ModelPropertyChanged

    End Sub

#End Region


End Class
