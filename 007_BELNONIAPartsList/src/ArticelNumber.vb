' Translates an exact product description into a stock number through a fixed lookup table, and
' returns a resource text when the description is not listed. Plain designations map to 730.010, '
' V' variants to 730.020, '-20' and '-30' suffixes to 730.320, and ' V-20' and ' V-30' to 730.330,
' each numbered by size.
Imports BELNONIA.Interfaces
Public Class ArticelNumber
	Implements IArticelNumber

	''' <summary>
	''' Overwritten on every call, so the result depends only on the argument and never on earlier
	''' lookups.
	''' </summary>
	Private _ArticelNumber As String = String.Empty

	Function getArticelNumber(ByVal Descripion As String) As String Implements BELNONIA.Interfaces.IArticelNumber.getArticelNumber
		' Preset to the not-found text, so any unmatched description, including an empty one,
		' falls through the Select Case and returns it.
		_ArticelNumber = My.Resources.BELNONIAPartListResx.ElementNotFoundNoStockNo
		' The description must equal a case exactly, spaces included; for example "HSD BELNONIA
		' 124-20" gives "730.320-00003".
		Select Case Descripion
			Case "HSD BELNONIA 122"
				_ArticelNumber = "730.010-00001"
			Case "HSD BELNONIA 124"
				_ArticelNumber = "730.010-00002"
			Case "HSD BELNONIA 128"
				_ArticelNumber = "730.010-00003"
			Case "HSD BELNONIA 134"
				_ArticelNumber = "730.010-00004"
			Case "HSD BELNONIA 140"
				_ArticelNumber = "730.010-00005"
			Case "HSD BELNONIA 122 V"
				_ArticelNumber = "730.020-00001"
			Case "HSD BELNONIA 124 V"
				_ArticelNumber = "730.020-00002"
			Case "HSD BELNONIA 128 V"
				_ArticelNumber = "730.020-00003"
			Case "HSD BELNONIA 134 V"
				_ArticelNumber = "730.020-00004"
			Case "HSD BELNONIA 140 V"
				_ArticelNumber = "730.020-00005"
			' In the suffixed groups the numbers interleave size and rating: 128-20 is 00005 and
			' 128-30 is 00006, so the k-th size's pair sits at 2k-1 and 2k.
			Case "HSD BELNONIA 122-20"
				_ArticelNumber = "730.320-00001"
			Case "HSD BELNONIA 122-30"
				_ArticelNumber = "730.320-00002"
			Case "HSD BELNONIA 124-20"
				_ArticelNumber = "730.320-00003"
			Case "HSD BELNONIA 124-30"
				_ArticelNumber = "730.320-00004"
			Case "HSD BELNONIA 128-20"
				_ArticelNumber = "730.320-00005"
			Case "HSD BELNONIA 128-30"
				_ArticelNumber = "730.320-00006"
			Case "HSD BELNONIA 134-20"
				_ArticelNumber = "730.320-00007"
			Case "HSD BELNONIA 134-30"
				_ArticelNumber = "730.320-00008"
			Case "HSD BELNONIA 140-20"
				_ArticelNumber = "730.320-00009"
			Case "HSD BELNONIA 140-30"
				_ArticelNumber = "730.320-00010"
			Case "HSD BELNONIA 122 V-20"
				_ArticelNumber = "730.330-00001"
			Case "HSD BELNONIA 122 V-30"
				_ArticelNumber = "730.330-00002"
			Case "HSD BELNONIA 124 V-20"
				_ArticelNumber = "730.330-00003"
			Case "HSD BELNONIA 124 V-30"
				_ArticelNumber = "730.330-00004"
			Case "HSD BELNONIA 128 V-20"
				_ArticelNumber = "730.330-00005"
			Case "HSD BELNONIA 128 V-30"
				_ArticelNumber = "730.330-00006"
			Case "HSD BELNONIA 134 V-20"
				_ArticelNumber = "730.330-00007"
			Case "HSD BELNONIA 134 V-30"
				_ArticelNumber = "730.330-00008"
			Case "HSD BELNONIA 140 V-20"
				_ArticelNumber = "730.330-00009"
			Case "HSD BELNONIA 140 V-30"
				_ArticelNumber = "730.330-00010"


		End Select
		Return _ArticelNumber
	End Function
End Class
