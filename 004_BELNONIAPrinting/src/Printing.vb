Imports System.Drawing

Imports System.Drawing.Printing

Imports SellaVia
Imports SellaVia.Common
Imports System.Windows.Interop
Imports System.Windows
Imports BELNONIA.Project
Imports System.Windows.Forms
Imports BELNONIA.Interfaces

''' <summary>
''' Prints and shows the result using a page document and the printing functionality of the computers operating system. 
''' </summary>
Public Class Printing
	Implements IPrinting
	''' <summary>
	''' The printer used for printing or print preview.
	''' </summary>
	Private _Printer As New Print_PHYSICAL
	''' <summary>
	''' The document that will be used to print all pages.
	''' </summary>
	Private _PrintDocument As New PrintDocument
	''' <summary>
	''' The page frame which will be printed on every page out.
	''' </summary>
	Private _PageFrame As PageFrame = New PageFrame()
	''' <summary>
	''' Subclass for setting the printing page and margins.
	''' </summary>
	Private _PageSettings As PageSettings = New PageSettings(_Printer, _PrintDocument, _PageFrame)

	''' <summary>
	''' The subject that should be printed. List of available:
	''' Result, PartsList.
	''' </summary>
	Private _PrintSubject As String
	''' <summary>
	''' The text that indicates the current print subject. Mainly the position text.
	''' </summary>
	Private _PosText As String
	''' <summary>
	''' The active printing subject that fills the page with outputs.
	''' </summary>
	Private _PrintingSubject As IPrintingSubject = Nothing
	''' <summary>
	''' Holds all settings for printing of the results of a calculation.
	''' </summary>
	Private _ResultPrintOptions As New ResultPrintOption

	''' <summary>
	''' Resolved once when the instance is created, because field initialisers run before the
	''' constructor body.
	''' </summary>
	Private _Calculation As ICalculation = CType(ApplicationServices.GetInstance.GetService(GetType(ICalculation)), ICalculation)

	''' <summary>
	''' Gets the name of this service.
	''' </summary>
	Public ReadOnly Property Name() As String Implements SellaVia.Common.IService.Name
		Get
			Return Me.GetType.Name
		End Get
	End Property

	Public ReadOnly Property Options As IPrintOption Implements IPrinting.Options
		Get
			Return _ResultPrintOptions
		End Get
	End Property

	''' <summary>
	''' Initialize the printing.
	''' </summary>
	Public Sub New()
		' Values saved by the page settings dialog, or these defaults when nothing is saved yet.
		With _Printer.Margins
			.Left = CInt(Setting.GetValue("Margins", "Left", 25))
			.Right = CInt(Setting.GetValue("Margins", "Right", 10))
			.Top = CInt(Setting.GetValue("Margins", "Top", 10))
			.Bottom = CInt(Setting.GetValue("Margins", "Bottom", 20))
		End With

		AddHandler _PrintDocument.BeginPrint, AddressOf PrintDocument_BeginPrint
		AddHandler _PrintDocument.EndPrint, AddressOf PrintDocument_EndPrint
		AddHandler _PrintDocument.PrintPage, AddressOf PrintDocument_PrintPage

		_Printer.SetMarginBounds(_PrintDocument)
		_PageFrame.Init(_Printer, New System.Drawing.Font("Arial", 9))
		' The full assembly name has the simple name before the first comma, and the resource name
		' is that prefix plus the file name.
		Dim n As String = GetType(Printing).Assembly.FullName.Split(","c)(0).Trim & ".Meldator logo.png"
		_PageFrame.LogoBitmap = New Bitmap(GetType(Printing).Assembly.GetManifestResourceStream(n))
		_PageFrame.Data_Project = CType(CType(BELNONIAData.GetInstance, SellaVia.Data.StructureData).Project, IStructureProject)
		' Initial address is the first country. Each print run replaces it from the selected
		' option in SetAddressText.
		Dim CountryContacts = Contact.DalnonoContact.CountryContacts.Countries
		If CountryContacts IsNot Nothing AndAlso CountryContacts.Count > 0 Then
			_PageFrame.TextDALNONO_LANLADEX = CountryContacts(0).Address
		End If
	End Sub

	''' <summary>
	''' Shows a preview of the page before printing.
	''' </summary>
	Public Sub PreView(ByVal subject As String) Implements IPrinting.PreView
		Try
			Dim PrintPreviewDialog As New SellaVia.WPF.Controlls.PrintPreviewDialog.WPFPrintPreviewDialog
			' Upper-casing makes subject matching case-insensitive.
			_PrintSubject = subject.ToUpper

			Select Case _PrintSubject
				Case "RESULTS"
					' Only results have options. Cancelling aborts the preview, and no document is
					' passed here.
					If Not ShowOptionsDialog(Nothing) Then
						Exit Sub
					End If
					PrintPreviewDialog.Title = My.Resources.BELNONIAPrintingResx.PrintPreviewResults
				Case "PARTSLIST"
					PrintPreviewDialog.Title = My.Resources.BELNONIAPrintingResx.PrintPreviewPartsList
			End Select

			' Page numbering restarts at 1 for every preview.
			_PageFrame.Page = 1

			PrintPreviewDialog.Zoom = 1
			PrintPreviewDialog.Document = _PrintDocument

			' Owner is the WPF main window when there is one, else the process main window, so the
			' modal preview stays in front of the application.
			Dim WindowInteropHelper As New WindowInteropHelper(PrintPreviewDialog)
			If Not System.Windows.Application.Current Is Nothing AndAlso Not System.Windows.Application.Current.MainWindow Is Nothing Then
				WindowInteropHelper.Owner = (New WindowInteropHelper(System.Windows.Application.Current.MainWindow)).Handle
			Else
				WindowInteropHelper.Owner = Process.GetCurrentProcess.MainWindowHandle
			End If

			PrintPreviewDialog.ShowInTaskbar = False
			PrintPreviewDialog.ShowDialog()
		Catch ex As Exception
			System.Windows.Forms.MessageBox.Show(String.Format(My.Resources.BELNONIAPrintingResx.PrintingImpossible0, ex.Message), My.Resources.BELNONIAPrintingResx.UnexpectedError, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	''' <summary>
	''' Prints the result page out to the printer.
	''' </summary>
	Public Sub Print(ByVal subject As String) Implements IPrinting.Print
		_PrintSubject = subject.ToUpper
		' The options dialog previews the document with a preview controller; .NET puts the former
		' controller back afterwards, Mono leaves its own (and Mono's print dialog wraps it), so the
		' former one is put back for the print.
		Dim controller As PrintController = _PrintDocument.PrintController
		If Not ShowOptionsDialog(_PrintDocument) Then
			Exit Sub
		End If

		Dim printDialog As New System.Windows.Forms.PrintDialog
		printDialog.Document = _PrintDocument
		_PageFrame.Page = 1
		' MaximumPage still holds the count left by the previous run, or the PrinterSettings
		' default before any run. Selecting a page range is offered only when it exceeds 1.
		With printDialog.PrinterSettings
			.MinimumPage = 1
			.FromPage = .MinimumPage
			.ToPage = .MaximumPage
			If .MaximumPage > .MinimumPage Then
				printDialog.AllowSomePages = True
			End If
		End With

		If printDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			If printDialog.AllowSomePages Then
				' PrintPage numbers pages from this counter, so printing starts at the chosen
				' first page.
				_PageFrame.Page = printDialog.PrinterSettings.FromPage
			End If
			_PrintDocument.PrintController = controller
			_PrintDocument.Print()

			' Resets the range so the next dialog opens with all pages.
			With printDialog.PrinterSettings
				.FromPage = .MinimumPage
				.ToPage = .MaximumPage
			End With
		End If
	End Sub

	''' <summary>
	''' Shows the page settings dialog for changing the margins of the printing pages. 
	''' </summary>
	Public Sub PageSettings() Implements IPrinting.PageSettings
		_PageSettings.ShowDialog()
	End Sub

	''' <summary>
	''' Shows the dialog for setting the printing options.
	''' </summary>
	''' <param name="printDoc">The printing document to set the address data if the property is found.</param>
	''' <returns>True if the ok button is pressed.</returns>
	Private Function ShowOptionsDialog(ByVal printDoc As PrintDocument) As Boolean
		Using dialog As New ResultsPrintOptions(_ResultPrintOptions)
			dialog.PrintDocument = printDoc
			Return dialog.ShowDialog = System.Windows.Forms.DialogResult.OK
		End Using
	End Function

	''' <summary>
	''' Sets the text of the address in the title bar according to the selected country if there is one selected.
	''' </summary>
	Private Sub SetAddressText()
		Dim CountryContacts = Contact.DalnonoContact.CountryContacts.Countries
		' Uses the selected country, falls back to "DE", and shows an empty address if neither
		' exists.
		Dim Country As Contact.IContactData = CountryContacts.Where(Function(n) n.CountryID = _ResultPrintOptions.Address).FirstOrDefault
		If Country Is Nothing Then
			Country = CountryContacts.Where(Function(n) n.CountryID = "DE").FirstOrDefault
			_PageFrame.TextDALNONO_LANLADEX = If(Country IsNot Nothing, Country.Address, String.Empty).ToString
		Else
			_PageFrame.TextDALNONO_LANLADEX = Country.Address
		End If
	End Sub

	''' <summary>
	''' Initialize the printing process and create documents before printing starts. 
	''' </summary>
	Private Sub PrintDocument_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs)
		' Runs at the start of every preview and print and creates a fresh subject for it.
		_PosText = String.Empty
		Select Case _PrintSubject
			Case "RESULTS"
				Dim oPrintData As BELNONIAPosition = CType(CType(ApplicationServices.GetInstance.GetService(GetType(Common.IViewController)), Common.IController).Model, BELNONIAPosition)
				_PosText = oPrintData.Position
				_PrintingSubject = New PagePrintingResults(_Printer, _PageFrame, _ResultPrintOptions)
				_PageFrame.WaterMarkText = "Nachweis nicht erfüllt"
				' The watermark appears only on results, and only when the calculation failed.
				_PageFrame.WaterMarkVisible = Not _Calculation.IsSuccessful
			Case "PARTSLIST", "PARTLIST"
				_PosText = My.Resources.BELNONIAPrintingResx.PartsList
				_PrintingSubject = New PagePrintingPartList(_Printer, _PageFrame, _ResultPrintOptions)
				_PageFrame.WaterMarkVisible = False
		End Select
		_PageFrame.AddInfo = ""
		_PageFrame.ColorBlackWhite = _PrintingSubject.ColorBlackWhite

		_PrintDocument.DocumentName = "HSD - BELNONIA (DALNONO)"
		' The real page count is only known after the subject has drawn. PrintPage raises this
		' value after each page.
		_PrintDocument.PrinterSettings.MaximumPage = 1
		_PageFrame.Data_Project = CType(CType(BELNONIAData.GetInstance, SellaVia.Data.StructureData).Project, IStructureProject)

		SetAddressText()
	End Sub

	''' <summary>
	''' Executes the print functionality for a page.
	''' </summary>
	Private Sub PrintDocument_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
		Dim iPage As Integer
		If Not _PrintingSubject Is Nothing Then
			Select Case e.PageSettings.PrinterSettings.PrintRange
				Case PrintRange.SomePages
					iPage = _PageFrame.Page
				Case PrintRange.AllPages
					iPage = _PageFrame.Page
			End Select

			' Frame first, content second, watermark last so it lies over the content.
			_PageFrame.Draw(e.Graphics, iPage.ToString, _PosText)
			_PrintingSubject.Draw(e.Graphics, iPage)
			_PageFrame.OutTextWatermark(e.Graphics)
			_PrintDocument.PrinterSettings.MaximumPage = _PrintingSubject.PageCount

			Select Case e.PageSettings.PrinterSettings.PrintRange
				Case PrintRange.SomePages
					' For example, with a page count of 3 and all pages selected, HasMorePages is
					' true, true, false for pages 1, 2, 3.
					e.HasMorePages = iPage < e.PageSettings.PrinterSettings.ToPage
				Case PrintRange.AllPages
					e.HasMorePages = _PageFrame.Page < e.PageSettings.PrinterSettings.MaximumPage
			End Select

			' Incremented only after HasMorePages has been decided from the current page.
			_PageFrame.Page += 1
		End If
	End Sub

	''' <summary>
	''' Disposes the printing subject to free resources, when the printing is finished. 
	''' </summary>
	Private Sub PrintDocument_EndPrint(ByVal sender As Object, ByVal e As PrintEventArgs)
		' Resets the counter for the next run. Without a subject, PrintPage draws nothing.
		_PageFrame.Page = 1
		_PrintingSubject = Nothing
	End Sub
End Class
