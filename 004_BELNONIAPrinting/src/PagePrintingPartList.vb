''' <summary>
''' Prints the parts-list section of a result printout as two paginated tables: first one row per
''' position with its elements, then a summary of the elements of those positions. The constructor
''' takes both lists from the parts-list manager service. ToDraw writes the headings through the
''' shared page frame and calls the two table methods in order. Each table method moves the frame's
''' Row and Current position, so the summary starts where the position table ended. Both methods
''' split their list into chunks that fit on a page and call NewPage between chunks, drawing cells
''' only when the frame's current row lies on the page being rendered.
''' </summary>
Public Class PagePrintingPartList
    Inherits PagePrintingBase

    Private _PrintOptions As ResultPrintOption

    Private _PartsListy As Interfaces.IPartsListy
    ''' <summary>
    ''' The empty list created here is replaced in the constructor by the list held by the
    ''' parts-list object; the same holds for the summary list below.
    ''' </summary>
    Private _PaartListSinglePos As List(Of Interfaces.IPartsListSinglePositions) = New List(Of Interfaces.IPartsListSinglePositions)
    Private _PartListSumOfPos As List(Of Interfaces.IPartsListSumOfPositions) = New List(Of Interfaces.IPartsListSumOfPositions)

    ''' <summary>
    ''' Row height in page-frame units, used both to size table rows and to work out how many
    ''' entries fit in the space left on a page.
    ''' </summary>
    Private Const _h_Row As Single = 6.0!

    Private _TabD0 As Integer = 30
    ''' <summary>
    ''' Tab position passed in the TAB markup of the first heading in ToDraw.
    ''' </summary>
    Private _TabD1 As Integer = 40
    Private _TabD2 As Integer = 50
    Private _TabD3 As Integer = 85
    Private _TabD4 As Integer = 100
    Private _TabD5 As Integer = 110

    Public Sub New(ByVal printer As SellaVia.Print_PHYSICAL, ByVal pageFrame As SellaVia.PageFrame, ByVal printOptions As ResultPrintOption)
        MyBase.New(printer, pageFrame)
        Dim partsListManager As Interfaces.IPartsListManager = Project.ApplicationServices.GetInstance().GetService(GetType(Interfaces.IPartsListManager))
        ' ToDraw and the table methods read the lists only through the two fields set from this
        ' object.
        Me._PartsListy = partsListManager.PartsListy

        Me._PaartListSinglePos = Me._PartsListy.PartsListSinglePositionsList
        Me._PartListSumOfPos = Me._PartsListy.PartsListSumOfPositionsList

        Me._PrintOptions = printOptions
    End Sub

    Public Overrides Sub ToDraw(g As Graphics, ByVal Page As Integer)
        ' Nothing is printed unless options are present and loads is True, so a Nothing options
        ' object leaves this page part empty.
        If (Me._PrintOptions IsNot Nothing) AndAlso (Me._PrintOptions.loads) Then
            With Me._PageFrame
                .OutTextRow(False)
                ' Headings go through OutTextRowf with inline markup, and the OutTextRow(False)
                ' calls around them add empty rows before and after.
                .OutTextRowf(g, String.Format("</TAB[{0}]/></UNL/{1}/>", Me._TabD1, My.Resources.BELNONIAPrintingResx.CompilationOfTheRequiredElements))
                .OutTextRow(False)
                .OutTextRow(False)
                .OutTextRowf(g, String.Format("</UNL/{0}/>", My.Resources.BELNONIAPrintingResx.CompilationByPositions))
                .OutTextRow(False)
                .OutTextRow(False)

                ' Ausgabe des Tabelleninhalts
                Me.PositionElementsTable(g)

                .OutTextRow(False)
                .OutTextRow(False)
                .OutTextRowf(g, String.Format("</UNL/{0}/>", My.Resources.BELNONIAPrintingResx.SummaryOfTheElementsOfTheElectedPositions))
                .OutTextRow(False)
                .OutTextRow(False)

                ' Ausgabe des Tabelleninhalts
                Me.ProjectElementsTable(g)

                .OutTextRow(False)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Draws one row per single-position entry, with position, unit count, element, stock number
    ''' and equal joints, under a bold header row, splitting the list across pages as needed.
    ''' </summary>
    Private Sub PositionElementsTable(ByVal g As Graphics)
        Dim table As New SellaVia.Table

        With Me._PageFrame
            ' Font der Tabelle
            table.Font = New System.Drawing.Font("Arial", 8)
            table.LineWidth = 0.25!
            table.FixedCols = 0

            ' Fax output uses a white header fill; otherwise the fill is light blue, converted to
            ' a grey shade when black-and-white output is requested.
            If Me._PrintOptions.OptimizedForFax Then
                table.ColorFixed = System.Drawing.Color.White
            Else
                'Die erste Zeile und Spalte sind Fix und farbig hinterlegt
                table.ColorFixed = System.Drawing.Color.FromArgb(192, 192, 255)
                If Me._PrintOptions.ColorBlackWhite Then
                    table.ColorFixed = SellaVia.Math.Geo.ConvertColorToBlackWhite(table.ColorFixed)
                End If
            End If

            ' Position des Rahmens
            .Row -= 1

            ' These are list indexes; an empty list makes lastRow -1, so firstRow > lastRow
            ' selects the message branch.
            Dim firstRow As Integer = 0
            Dim lastRow As Integer = Me._PaartListSinglePos.Count - 1

            ' Counts the rows of height _h_Row that fit between Current.Y and the bottom of the
            ' client area, minus one for the header row: bottom at 270 and Current.Y at 200 leave
            ' 70, 70 / 6 = 11.67, Int gives 11, so 10 entries fit.
            Dim maxRows As Integer = Convert.ToInt32(Int((.ClientBound.Top + .ClientBound.Height - .Current.Y) / _h_Row)) - 1
            ' If not even one entry fits, start a new page and recompute the count from its top.
            If (maxRows < 1) Then
                .NewPage()
                maxRows = Convert.ToInt32(Int((.ClientBound.Top + .ClientBound.Height - .Current.Y) / _h_Row)) - 1
            End If

            If (firstRow > lastRow) Then
                ' Es gibt keine Einträge auf der Druckseite.
                .OutTextRow(False)
                .OutTextRowf(g, My.Resources.BELNONIAPrintingResx.ThereAreNoPositionsAvailableWithElements)
                .OutTextRow(False)
            Else
                ' _PaartListSinglePos(lastPrintLine) ist der letzte Eintrag, der auf der Druckseite gedruckt wird.
                Dim lastPrintLine As Integer
                Do While (firstRow <= lastRow)
                    lastPrintLine = Math.Min(maxRows, lastRow - firstRow)
                    ' When more entries remain than maxRows, the chunk takes exactly maxRows
                    ' entries; otherwise it runs to lastRow. With 25 entries and maxRows 10, the
                    ' first chunk is 0 to 9. Both branches replace the Math.Min value above.
                    If (maxRows <= (lastRow - firstRow)) Then
                        lastPrintLine = maxRows + firstRow - 1
                    Else
                        lastPrintLine = lastRow
                    End If


                    ' Init setzt Row auf 0!!
                    table.Init(.ClientBound.Left + 1, .Current.Y, _PageFrame.ClientBound.Width - 2.0!, Me._h_Row * (lastPrintLine + 2 - firstRow), 5, lastPrintLine + 2 - firstRow)

                    ' Cells are drawn only when the frame's current row belongs to the page being
                    ' rendered; otherwise the loop still walks the chunks and calls NewPage
                    ' without drawing.
                    If (.Page = .PageOfRow(.Row)) Then
                        ' Breite der Spalten austeilen
                        table.ColWidth(0) = 35
                        table.ColWidth(1) = 15
                        ' Columns 2, 3 and 4 share the width left after subtracting 55, in a 2:2:1
                        ' ratio: a client width of 180 leaves 123, giving 49.2, 49.2 and 24.6.
                        table.ColWidth(2) = 2 * (_PageFrame.ClientBound.Width - 2.0! - 55) / 5
                        table.ColWidth(3) = table.ColWidth(2)
                        table.ColWidth(4) = table.ColWidth(2) / 2

                        ' Erste Zeile der Tabelle
                        table.RowHeight(0) = 14

                        ' Textfelder der Tabelle zeichnen
                        ' Muss für jede Spalte einmal aufgerufen werden
                        table.Draw(g)

                        table.fTextMatrix(g, 0, 0, My.Resources.BELNONIAPrintingResx.Position, Drawing.FontStyle.Bold)
                        table.fTextMatrix(g, 0, 1, My.Resources.BELNONIAPrintingResx.NumberOfUnits, Drawing.FontStyle.Bold)
                        table.fTextMatrix(g, 0, 2, My.Resources.BELNONIAPrintingResx.Element, Drawing.FontStyle.Bold)
                        table.fTextMatrix(g, 0, 3, My.Resources.BELNONIAPrintingResx.StockNo, Drawing.FontStyle.Bold)
                        table.fTextMatrix(g, 0, 4, My.Resources.BELNONIAPrintingResx.NumberOfJointsWhichAreTheSame, Drawing.FontStyle.Bold)

                        ' Text in die Tabelle eintragen
                        Dim row As Integer
                        For lineArr As Integer = firstRow To lastPrintLine
                            ' Table row 0 is the header, so entry firstRow goes to row 1; with
                            ' firstRow 10, entry 12 lands in row 3.
                            row = lineArr + 1 - firstRow
                            table.TextMatrix(g, row, 0, Me._PaartListSinglePos(lineArr).Position)
                            table.TextMatrix(g, row, 1, $"{Me._PaartListSinglePos(lineArr).ElementsCount}")
                            table.TextMatrix(g, row, 2, Me._PaartListSinglePos(lineArr).Description)
                            table.TextMatrix(g, row, 3, Me._PaartListSinglePos(lineArr).StockNo)
                            table.TextMatrix(g, row, 4, $"{Me._PaartListSinglePos(lineArr).NumberOfUnitJoints}")
                        Next

                        ' Format wieder auf Default setzen!
                        table.StrFormat.Alignment = Drawing.StringAlignment.Near
                    End If
                    ' Entries remain, so start a new page, recompute the capacity from its top and
                    ' continue after the last entry printed.
                    If (lastPrintLine < lastRow) Then
                        .NewPage()
                        maxRows = Convert.ToInt32(Int((.ClientBound.Top + .ClientBound.Height - .Current.Y) / _h_Row)) - 1
                        firstRow = lastPrintLine + 1
                    Else
                        ' Moving firstRow past lastRow ends the loop.
                        firstRow = Me._PaartListSinglePos.Count
                    End If
                Loop

                ' Aktuelle Position auf die Zeile setzen.
                .SetRowAtCurrentY(table.Top + table.Height)

                ' Zeile nach Tabelle
                .Row += 2
            End If
        End With
        ' The font created for this table is disposed only here, after every chunk has been drawn.
        table.Font.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the summary table of running number, total quantity, element and stock number from the
    ''' summed list, paginated in the same way as PositionElementsTable.
    ''' </summary>
    Private Sub ProjectElementsTable(ByVal g As Graphics)
        Dim table As New SellaVia.Table

        With Me._PageFrame
            ' Font der Tabelle
            table.Font = New System.Drawing.Font("Arial", 8)
            table.LineWidth = 0.25!
            table.FixedCols = 0

            If Me._PrintOptions.OptimizedForFax Then
                table.ColorFixed = System.Drawing.Color.White
            Else
                'Die erste Zeile und Spalte sind Fix und farbig hinterlegt
                table.ColorFixed = System.Drawing.Color.FromArgb(192, 192, 255)
                If Me._PrintOptions.ColorBlackWhite Then
                    table.ColorFixed = SellaVia.Math.Geo.ConvertColorToBlackWhite(table.ColorFixed)
                End If
            End If

            ' Position des Rahmens
            .Row -= 1

            Dim firstRow As Integer = 0
            Dim lastRow As Integer = Me._PartListSumOfPos.Count - 1

            Dim maxRows As Integer = Convert.ToInt32(Int((.ClientBound.Top + .ClientBound.Height - .Current.Y) / _h_Row)) - 1
            If (maxRows < 1) Then
                .NewPage()
                maxRows = Convert.ToInt32(Int((.ClientBound.Top + .ClientBound.Height - .Current.Y) / _h_Row)) - 1
            End If

            If (firstRow > lastRow) Then
                ' Es gibt keine Einträge auf der Druckseite.
                .OutTextRow(False)
                .OutTextRowf(g, My.Resources.BELNONIAPrintingResx.ItIsNotACompilationOfTheElementsExist)
                .OutTextRow(2)
            Else
                ' _PartListSumOfPos(lastPrintLine) ist der letzte Eintrag, der auf der Druckseite gedruckt wird.
                Dim lastPrintLine As Integer
                Do While (firstRow <= lastRow)
                    lastPrintLine = Math.Min(maxRows, lastRow - firstRow)
                    If (maxRows <= (lastRow - firstRow)) Then
                        lastPrintLine = maxRows + firstRow - 1
                    Else
                        lastPrintLine = lastRow
                    End If


                    ' Init setzt Row auf 0!!
                    table.Init(.ClientBound.Left + 1, .Current.Y, _PageFrame.ClientBound.Width - 2.0!, Me._h_Row * (lastPrintLine + 2 - firstRow), 4, lastPrintLine + 2 - firstRow)

                    If (.Page = .PageOfRow(.Row)) Then
                        ' Breite der Spalten austeilen
                        table.ColWidth(0) = 20
                        table.ColWidth(1) = 20
                        ' Columns 2 and 3 split the width left after the two 20-unit columns
                        ' equally: with a client width of 180, 180 - 2 - 40 = 138 gives 69 each,
                        ' and the four columns total 178, the table width.
                        table.ColWidth(2) = 2 * (_PageFrame.ClientBound.Width - 2.0! - 2 * table.ColWidth(0)) / 4.0!
                        table.ColWidth(3) = table.ColWidth(2)

                        ' Erste Zeile der Tabelle
                        table.RowHeight(0) = 14

                        ' Textfelder der Tabelle zeichnen
                        ' Muss für jede Spalte einmal aufgerufen werden
                        table.Draw(g)

                        table.fTextMatrix(g, 0, 0, My.Resources.BELNONIAPrintingResx.Position, Drawing.FontStyle.Bold)
                        table.fTextMatrix(g, 0, 1, My.Resources.BELNONIAPrintingResx.NumberOfUnits, Drawing.FontStyle.Bold)
                        table.fTextMatrix(g, 0, 2, My.Resources.BELNONIAPrintingResx.Element, Drawing.FontStyle.Bold)
                        table.fTextMatrix(g, 0, 3, My.Resources.BELNONIAPrintingResx.StockNo, Drawing.FontStyle.Bold)

                        ' Text in die Tabelle eintragen
                        Dim row As Integer
                        For lineArr As Integer = firstRow To lastPrintLine
                            row = lineArr + 1 - firstRow
                            ' Column 0 shows the table row number rather than a field of the
                            ' entry, so numbering restarts at 1 on each page: entry 10 on a page
                            ' starting at firstRow 10 shows as 1.
                            table.TextMatrix(g, row, 0, CStr(row))
                            table.TextMatrix(g, row, 1, $"{Me._PartListSumOfPos(lineArr).QuantitySum}")
                            table.TextMatrix(g, row, 2, _PartListSumOfPos(lineArr).Description)
                            table.TextMatrix(g, row, 3, _PartListSumOfPos(lineArr).StockNo)
                        Next

                        ' Format wieder auf Default setzen!
                        table.StrFormat.Alignment = Drawing.StringAlignment.Near
                    End If
                    If (lastPrintLine < lastRow) Then
                        .NewPage()
                        maxRows = Convert.ToInt32(Int((.ClientBound.Top + .ClientBound.Height - .Current.Y) / _h_Row)) - 1
                        firstRow = lastPrintLine + 1
                    Else
                        firstRow = Me._PartListSumOfPos.Count
                    End If
                Loop

                ' Aktuelle Position auf die Zeile setzen.
                .SetRowAtCurrentY(table.Top + table.Height)

                ' Zeile nach Tabelle
                .Row += 2
            End If
        End With
        table.Font.Dispose()
    End Sub
End Class
