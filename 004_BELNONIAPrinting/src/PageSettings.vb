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

		' In landscape the page is turned, so stored Top shows as dialog Left, Bottom as Right,
		' Right as Top and Left as Bottom.
		If Not _PrintDocument.DefaultPageSettings.Landscape Then
			With dlgPageSetup.PageSettings.Margins
				.Left = _Printer.Margins.Left * 10
				.Right = _Printer.Margins.Right * 10
				.Top = _Printer.Margins.Top * 10
				.Bottom = _Printer.Margins.Bottom * 10
			End With
		Else
			With dlgPageSetup.PageSettings.Margins
				.Left = _Printer.Margins.Top * 10
				.Right = _Printer.Margins.Bottom * 10
				.Top = _Printer.Margins.Right * 10
				.Bottom = _Printer.Margins.Left * 10
			End With
		End If

		If dlgPageSetup.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			' Inverse of the rotation above, using the orientation the user picked in the dialog.
			If dlgPageSetup.PageSettings.Landscape Then
				With dlgPageSetup.PageSettings.Margins
					_Printer.Margins.Left = CInt(.Bottom / 3.9)
					_Printer.Margins.Right = CInt(.Top / 3.9)
					_Printer.Margins.Top = CInt(.Left / 3.9)
					_Printer.Margins.Bottom = CInt(.Right / 3.9)
				End With
			Else
				With dlgPageSetup.PageSettings.Margins
					_Printer.Margins.Left = CInt(.Left / 3.9)
					_Printer.Margins.Right = CInt(.Right / 3.9)
					_Printer.Margins.Top = CInt(.Top / 3.9)
					_Printer.Margins.Bottom = CInt(.Bottom / 3.9)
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
