Imports System.Windows.Forms

Imports SellaVia
Imports SellaVia.Common

Imports System.Drawing.Printing

''' <summary>
''' Keeps the stored margins in portrait orientation and converts them to and from the page setup
''' dialog, which shows margins relative to the rotated page.
''' </summary>
Public Class PageSettings

	Private _Printer As Print_PHYSICAL

	Private _PrintDocument As PrintDocument

	Private _PageFrame As PageFrame


	Public Sub ShowDialog()
		Dim dlgPageSetup As New PageSetupDialog
		dlgPageSetup.Document = _PrintDocument
		' Hundredths of an inch go in and come out, shown in mm on a metric system: Mono's dialog
		' converts so, and .NET's with EnableMetric.
		dlgPageSetup.EnableMetric = True

		' In landscape the page is turned, so stored Top shows as dialog Left, Bottom as Right,
		' Right as Top and Left as Bottom.
		If Not _PrintDocument.DefaultPageSettings.Landscape Then
			With dlgPageSetup.PageSettings.Margins
				.Left = ToDialog(_Printer.Margins.Left)
				.Right = ToDialog(_Printer.Margins.Right)
				.Top = ToDialog(_Printer.Margins.Top)
				.Bottom = ToDialog(_Printer.Margins.Bottom)
			End With
		Else
			With dlgPageSetup.PageSettings.Margins
				.Left = ToDialog(_Printer.Margins.Top)
				.Right = ToDialog(_Printer.Margins.Bottom)
				.Top = ToDialog(_Printer.Margins.Right)
				.Bottom = ToDialog(_Printer.Margins.Left)
			End With
		End If

		If dlgPageSetup.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			' Inverse of the rotation above, using the orientation the user picked in the dialog.
			If dlgPageSetup.PageSettings.Landscape Then
				With dlgPageSetup.PageSettings.Margins
					_Printer.Margins.Left = FromDialog(.Bottom)
					_Printer.Margins.Right = FromDialog(.Top)
					_Printer.Margins.Top = FromDialog(.Left)
					_Printer.Margins.Bottom = FromDialog(.Right)
				End With
			Else
				With dlgPageSetup.PageSettings.Margins
					_Printer.Margins.Left = FromDialog(.Left)
					_Printer.Margins.Right = FromDialog(.Right)
					_Printer.Margins.Top = FromDialog(.Top)
					_Printer.Margins.Bottom = FromDialog(.Bottom)
				End With
			End If
			' Nothing changes on Cancel. On OK the document bounds are applied, the values are
			' persisted, and the frame is re-initialised so later pages use the new margins.
			_Printer.SetMarginBounds(_PrintDocument)
			SetSettings()
			_PageFrame.Init(_Printer)
		End If
	End Sub

	Public Sub New(ByVal printer As Print_PHYSICAL, ByVal printDoc As PrintDocument, ByVal pageFrame As PageFrame)
		_Printer = printer
		_PrintDocument = printDoc
		_PageFrame = pageFrame
	End Sub

	''' <summary>One hundredth of an inch, the unit of the page setup dialog's margins, in mm.</summary>
	Private Const MmPerHundredthInch As Double = 0.254

	''' <summary>A margin in mm as the page setup dialog takes it, in hundredths of an inch.</summary>
	Friend Shared Function ToDialog(mm As Integer) As Integer
		Return CInt(mm / MmPerHundredthInch)
	End Function

	''' <summary>A margin of the page setup dialog, in hundredths of an inch, in mm.</summary>
	Friend Shared Function FromDialog(hundredths As Integer) As Integer
		Return CInt(hundredths * MmPerHundredthInch)
	End Function

	''' <summary>
	''' These keys are read back as defaults when Printing is constructed.
	''' </summary>
	Private Sub SetSettings()
		Setting.SetValue("Margins", "Left", _Printer.Margins.Left.ToString)
		Setting.SetValue("Margins", "Right", _Printer.Margins.Right.ToString)
		Setting.SetValue("Margins", "Top", _Printer.Margins.Top.ToString)
		Setting.SetValue("Margins", "Bottom", _Printer.Margins.Bottom.ToString)
	End Sub
End Class
