Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports BELNONIA.Printing
Imports SellaVia

''' <summary>
''' The printed pages. No printer exists under Mono (PrintDocument with a PreviewPrintController
''' throws), so each page is drawn as Printing's PrintPage draws it, through the subject's own
''' PagePrintingBase.Draw, on a bitmap of an A4 page.
''' </summary>
Public Class PrintingTests

    Private Const PixelsPerMm As Single = 96.0F / 25.4F

    ''' <summary>
    ''' The slab position of CalculationTests, 40 kN/m along the joint, calculated under DIN in German, with
    ''' the program as entry assembly (the report prints its version from the assembly's description).
    ''' </summary>
    Private Shared Sub CalculatePosition()
        Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE")
        MainWindowTests.RunAsProgram(IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "BELNONIA.Tests.Entry")).FullName)
        Dim calculation = CalculationTests.Calculate(CalculationTests.SlabPosition("DIN 1045-1", 40))
        Assert.That(calculation.IsSuccessful, String.Join(" | ", calculation.status.ErrorList.Select(Function(e) e.Message)))
    End Sub

    ''' <summary>The results report of the calculated position, without reinforcement, laid out on <paramref name="frame"/>.</summary>
    Private Shared Function ResultsWithoutReinforcement(frame As PageFrame) As PagePrintingResults
        Dim printer As New Print_PHYSICAL
        frame.Init(printer, New Font("Arial", 9))
        Return New PagePrintingResults(printer, frame, New ResultPrintOption With {.Reinforcement = False})
    End Function

    ''' <summary>Draws page <paramref name="page"/>: the frame, then the subject's rows on it.</summary>
    Private Shared Function Render(frame As PageFrame, subject As PagePrintingBase, page As Integer) As Bitmap
        Dim bitmap As New Bitmap(CInt(210 * PixelsPerMm), CInt(297 * PixelsPerMm))
        Using g As Graphics = Graphics.FromImage(bitmap)
            g.Clear(Color.White)
            frame.Page = page
            frame.Draw(g, page.ToString, "Pos 1")
            subject.Draw(g, page)
        End Using
        Return bitmap
    End Function

    ''' <summary>The dark pixels of a row of the client area, as one string to compare.</summary>
    Private Shared Function Row(bitmap As Bitmap, frame As PageFrame, index As Integer) As String
        Dim top As Single = frame.ClientBound.Top + index * frame.HeightRow
        Dim pixels As New System.Text.StringBuilder
        For y As Integer = CInt(top * PixelsPerMm) To CInt((top + frame.HeightRow) * PixelsPerMm) - 1
            For x As Integer = CInt(frame.ClientBound.Left * PixelsPerMm) To CInt(frame.ClientBound.Right * PixelsPerMm) - 1
                pixels.Append(If(bitmap.GetPixel(x, y).GetBrightness() < 0.5F, "#"c, "."c))
            Next
        Next
        Return pixels.ToString
    End Function

    ''' <summary>The page's first row with writing on it: its index and its pixels.</summary>
    Private Shared Function FirstWrittenRow(bitmap As Bitmap, frame As PageFrame) As KeyValuePair(Of Integer, String)
        Dim index As Integer = 0
        While index < frame.ClientBound.Height / frame.HeightRow - 1 AndAlso Not Row(bitmap, frame, index).Contains("#")
            index += 1
        End While
        Return New KeyValuePair(Of Integer, String)(index, Row(bitmap, frame, index))
    End Function

    ''' <summary>Row <paramref name="index"/> of a page on which only <paramref name="write"/> has written, there.</summary>
    Private Shared Function Written(index As Integer, write As Action(Of PageFrame, Graphics)) As KeyValuePair(Of Integer, String)
        Dim frame As New PageFrame
        frame.Init(New Print_PHYSICAL, New Font("Arial", 9))
        frame.Row = index
        Using bitmap As New Bitmap(CInt(210 * PixelsPerMm), CInt(297 * PixelsPerMm))
            Using g As Graphics = Graphics.FromImage(bitmap)
                g.Clear(Color.White)
                write(frame, g)
            End Using
            Return New KeyValuePair(Of Integer, String)(index, Row(bitmap, frame, index))
        End Using
    End Function

    ''' <summary>
    ''' Printing the results with OK in the options dialog, which previews the document, and in the
    ''' print dialog. Without a printer the preview stops after its start and never closes the
    ''' options dialog, as its end does; then the dialog is closed in its place. The print itself
    ''' stops where it starts, so it needs no printer.
    ''' </summary>
    <Test>
    Public Sub Print_AfterTheOptionsPreview_GoesThroughAPrintingController()
        CalculatePosition()
        Dim printing As New Printing.Printing
        Dim document = CType(GetType(Printing.Printing).GetField("_PrintDocument", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(printing), PrintDocument)
        Dim previews As New List(Of Boolean)
        AddHandler document.BeginPrint, Sub(sender, e)
                                            previews.Add(document.PrintController.IsPreview)
                                            e.Cancel = Not document.PrintController.IsPreview
                                        End Sub
        Dim optionsOk As Boolean
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    Dim options = Application.OpenForms.OfType(Of ResultsPrintOptions)().FirstOrDefault(Function(f) f.Visible)
                    If options IsNot Nothing AndAlso Not optionsOk Then
                        optionsOk = True
                        options.AcceptButton.PerformClick()
                    ElseIf options IsNot Nothing AndAlso previews.Count > 0 Then
                        options.DialogResult = DialogResult.OK
                    End If
                    For Each dialog In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.Visible AndAlso f IsNot options AndAlso f.AcceptButton IsNot Nothing).ToList()
                        dialog.AcceptButton.PerformClick()
                    Next
                End Sub
            timer.Start()
            printing.Print("Results")
        End Using
        Assert.That(previews, Iz.EqualTo({True, False}))
    End Sub

    ''' <summary>
    ''' The printing service of a program running under the invariant culture (a C locale), whose
    ''' name is empty, with its default print options.
    ''' </summary>
    <Test>
    Public Sub Printing_UnderTheInvariantCulture_IsMade()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
        Try
            Assert.That(New Printing.Printing().Options, Iz.Not.Null)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    ''' <summary>
    ''' The default margins (mm) into the page setup dialog and out of it, twice, as two OKs without a
    ''' change convert them. Without a printer the dialog itself cannot open under Mono.
    ''' </summary>
    <Test>
    Public Sub PageSettings_TwoOksWithoutAChange_KeepTheMargins()
        For Each mm In {25, 10, 20}
            Dim once = Printing.PageSettings.FromDialog(Printing.PageSettings.ToDialog(mm))
            Assert.That(Printing.PageSettings.FromDialog(Printing.PageSettings.ToDialog(once)), Iz.EqualTo(mm))
        Next
    End Sub

    <Test>
    Public Sub ResultsOfACalculatedPositionRunOverSeveralPagesFromTheHeaderToTheResults()
        CalculatePosition()

        Dim frame As New PageFrame
        Dim subject = ResultsWithoutReinforcement(frame)
        Dim pages As New List(Of KeyValuePair(Of Integer, String))
        Dim page As Integer = 1
        Do
            Using bitmap As Bitmap = Render(frame, subject, page)
                pages.Add(FirstWrittenRow(bitmap, frame))
            End Using
            page += 1
        Loop While page <= subject.PageCount AndAlso page <= 10

        ' The input fills page 1 from its heading on, the loads go on where it ran past the page
        ' end, and the results start a page of their own.
        Assert.That(pages.Count, Iz.EqualTo(3))
        Assert.That(pages(0), Iz.EqualTo(Written(0, Sub(f, g) f.OutTextRow(g, "DALNONO Schubdornsystem HSD, Zulassungs-Nr. Z-15.7-253 - DIN EN 1992"))), "page 1")
        Assert.That(pages(1), Iz.EqualTo(Written(pages(1).Key, Sub(f, g)
                                                                   f.OutTextRowf(g, "</UNL/Lasten/>", False)
                                                                   f.OutTextRowf(g, "</TAB[50]/>Linienlasten")
                                                               End Sub)), "page 2")
        Assert.That(pages(2), Iz.EqualTo(Written(0, Sub(f, g) f.OutTextRowf(g, "</UNL/Bemessung/>"))), "page 3")
    End Sub

    ''' <summary>
    ''' Each component drawing is placed on the row of its heading: printed, it leaves the heading
    ''' written there whole.
    ''' </summary>
    <Test>
    Public Sub ResultDrawings_LeaveTheHeadingsOnTheirRowWhole()
        CalculatePosition()
        Dim frame As New PageFrame
        Dim subject = ResultsWithoutReinforcement(frame)
        Using bitmap As Bitmap = Render(frame, subject, 1)
            Dim rows = Enumerable.Range(0, CInt(frame.ClientBound.Height / frame.HeightRow) - 1).Select(Function(i) Row(bitmap, frame, i)).ToList()
            For Each heading In {"Aufnahmebauteil", "Tragbauteil"}
                Dim whole = Enumerable.Range(0, rows.Count).Any(
                    Function(i)
                        Dim text = Written(i, Sub(f, g) f.OutTextRowf(g, "</UNL/" & heading & "/>", False)).Value
                        Return Enumerable.Range(0, text.Length).All(Function(k) text(k) <> "#"c OrElse rows(i)(k) = "#"c)
                    End Function)
                Assert.That(whole, heading)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The results of a manual position without dowels cannot be written past the logo; the page
    ''' says so in a message instead of ending there quietly.
    ''' </summary>
    <Test>
    Public Sub ResultsThatCannotBeWritten_AreReported()
        MainWindowTests.RunAsProgram(IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "BELNONIA.Tests.Entry")).FullName)
        Dim pos = CalculationTests.SlabPosition("DIN 1045-1", 40)
        pos.GeneralStatements.CalculatinMode = Project.GeneralStatements.CalculationModeType.manual
        CalculationTests.Calculate(pos)
        Dim frame As New PageFrame
        Dim subject = ResultsWithoutReinforcement(frame)
        Dim messages As Integer
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    Dim box = Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = "MessageBoxForm")
                    If box Is Nothing Then Return
                    messages += 1
                    box.DialogResult = DialogResult.OK
                End Sub
            timer.Start()
            Render(frame, subject, 1).Dispose()
        End Using
        Assert.That(messages, Iz.EqualTo(1))
    End Sub
End Class
