' Provides the "NL" design-code variant: fixed ID, ContryID and ContryCode overrides, plus a
' constructor that populates the inherited concrete and diameter lists. The attribute arguments
' are True and 6. Nothing else is overridden, so all other behaviour comes from DesignCode.
Imports BELNONIA.Interfaces
Imports SellaVia.Common

<BELNONIADesignCode(True, 6)> _
Public Class NLDesignCode
	Inherits DesignCode

	''' <summary>
	''' ID and ContryID return the same text, "NL", in this variant.
	''' </summary>
	Public Overrides ReadOnly Property ID() As String
		Get
			Return "NL"
		End Get
	End Property
	Public Overrides Function ToString() As String
		Return "HSD-BELNONIA - NL"
	End Function

	Public Overrides ReadOnly Property ContryCode() As Integer
		Get
			Return 31
		End Get
	End Property
	Public Overrides ReadOnly Property ContryID() As String
		Get
			Return "NL"
		End Get
	End Property
	Public Sub New()

		' Emptying the list before adding prevents duplicate or leftover grades from appearing
		' alongside these seven.
		Me.Concrete.Clear()

		Me.Concrete.Add(New BELNONIA.Project.Concrete("C20/25", 28800))
		Me.Concrete.Add(New BELNONIA.Project.Concrete("C25/30", 30500))
		Me.Concrete.Add(New BELNONIA.Project.Concrete("C30/37", 31900))
		Me.Concrete.Add(New BELNONIA.Project.Concrete("C35/45", 33300))
		Me.Concrete.Add(New BELNONIA.Project.Concrete("C40/50", 34500))
		Me.Concrete.Add(New BELNONIA.Project.Concrete("C45/55", 35700))
		Me.Concrete.Add(New BELNONIA.Project.Concrete("C50/60", 36800))

		' This list is not cleared, so these five values follow any existing entries.
		_BarDiameterList.Add(8)
		_BarDiameterList.Add(10)
		_BarDiameterList.Add(12)
		_BarDiameterList.Add(14)
		_BarDiameterList.Add(16)

	End Sub
End Class
