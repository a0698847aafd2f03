' Opens the parts-list wizard modally and, only when it closes with OK, asks the application's
' printing service for a preview of the "PARTSLIST" report. Print does exactly the same, and
' PartsListy hands out the shared parts-list instance.
Imports System.Windows.Forms
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Public Class PartsListManager
	Implements IPartsListManager

	Public ReadOnly Property Name As String Implements IManager.Name
		Get
			Return Me.GetType.Name
		End Get
	End Property

	Public Sub Show() Implements IPartsListManager.Show
		Dim Dialog As New frmPartListWizard
		If Dialog.ShowDialog() = DialogResult.OK Then
			Dim printing As IPrinting = CType(ApplicationServices.GetInstance().GetService(GetType(IPrinting)), IPrinting)
			printing.PreView("PARTSLIST")
		End If
		Dialog.Dispose()
	End Sub

	Public Sub Print() Implements IPartsListManager.Print
		Show()
	End Sub

	Public ReadOnly Property PartsListy As IPartsListy Implements IPartsListManager.PartsListy
		Get
			Return Global.BELNONIA.PartsList.PartsListy.GetInstance()
		End Get
	End Property




End Class
