' Holds one set of DIN design values, either copied from another result or formed as the smaller
' of two results, value by value. The eight point-load values are kept as plain doubles in
' newtons, and each property getter wraps the stored number in a new Pointload. The two Linear
' values are kept as Linear objects. Both constructors read through IResultValuesDIN, so the
' caller supplies a finished result object.
Imports SellaVia.Measurement
Imports BELNONIA.Interfaces

<Serializable> Public Class ResultValuesDataDIN
	Implements IResultValuesDIN

	''' <summary>
	''' Each call builds a fresh Pointload from the stored newton value, so callers never hold a
	''' reference to this object's state.
	''' </summary>
	Public ReadOnly Property Vrd_1 As Pointload Implements IDesignValue.Vrd_1
		Get
			Return Pointload.Create(_Vrd_1)
		End Get
	End Property

	Public ReadOnly Property Vrd_2 As Pointload Implements IDesignValue.Vrd_2
		Get
			Return Pointload.Create(_Vrd_2)
		End Get
	End Property

	Public ReadOnly Property Vrd_c As Pointload Implements IDesignValue.Vrd_c
		Get
			Return Pointload.Create(_Vrd_c)
		End Get
	End Property

	Public ReadOnly Property Vrd_c0 As Pointload Implements IDesignValue.Vrd_c0
		Get
			Return Pointload.Create(_Vrd_c0)
		End Get
	End Property

	Public ReadOnly Property Vrd_ct As Pointload Implements IDesignValue.Vrd_ct
		Get
			Return Pointload.Create(_Vrd_ct)
		End Get
	End Property

	Public ReadOnly Property Vrd_s As Pointload Implements IDesignValue.Vrd_s
		Get
			Return Pointload.Create(_Vrd_s)
		End Get
	End Property

	Public ReadOnly Property Vrd_s_bügel As Pointload Implements IDesignValue.Vrd_s_bügel
		Get
			Return Pointload.Create(_Vrd_s_bügel)
		End Get
	End Property

	Public ReadOnly Property Vrd_trag As Pointload Implements IDesignValue.Vrd_trag
		Get
			Return Pointload.Create(_Vrd_trag)
		End Get
	End Property

	Public ReadOnly Property b_max As Linear Implements IResultValuesDIN.b_max
		Get
			Return _b_max
		End Get
	End Property

	Public ReadOnly Property comp_d_m As Linear Implements IResultValuesDIN.comp_d_m
		Get
			Return _d_m
		End Get
	End Property


	''' <summary>
	''' All values are in newtons. They stay at zero when the two-argument constructor exits early.
	''' </summary>
	Dim _Vrd_1 As Double = 0.0
	Dim _Vrd_2 As Double = 0.0
	Dim _Vrd_c As Double = 0.0
	Dim _Vrd_c0 As Double = 0.0
	Dim _Vrd_ct As Double = 0.0
	Dim _Vrd_s As Double = 0.0
	Dim _Vrd_s_bügel As Double = 0.0
	Dim _Vrd_trag As Double = 0.0

	''' <summary>
	''' Each instance starts with its own zero-length Linear objects. The two-argument constructor
	''' writes millimetre values into these objects instead of replacing them.
	''' </summary>
	Dim _b_max As Linear = Linear.Create(0.0)
	Dim _d_m As Linear = Linear.Create(0.0)

	''' <summary>
	''' Converts each point load to newtons on copy. b_max and comp_d_m are assigned as given,
	''' without unit conversion.
	''' </summary>
	Sub New(resultvalues As IResultValuesDIN)
		_Vrd_1 = resultvalues.Vrd_1.Value(Pointload.N)
		_Vrd_2 = resultvalues.Vrd_2.Value(Pointload.N)
		_Vrd_c = resultvalues.Vrd_c.Value(Pointload.N)
		_Vrd_c0 = resultvalues.Vrd_c0.Value(Pointload.N)
		_Vrd_ct = resultvalues.Vrd_ct.Value(Pointload.N)
		_Vrd_s = resultvalues.Vrd_s.Value(Pointload.N)
		_Vrd_s_bügel = resultvalues.Vrd_s_bügel.Value(Pointload.N)
		_Vrd_trag = resultvalues.Vrd_trag.Value(Pointload.N)

		_b_max = resultvalues.b_max
		_d_m = resultvalues.comp_d_m
	End Sub

	Sub New(resultvalues1 As IResultValuesDIN, resultvalues2 As IResultValuesDIN)
		' If either input is Nothing, every value keeps its zero default rather than falling back
		' to the other input.
		If resultvalues1 Is Nothing Or resultvalues2 Is Nothing Then Exit Sub

		' The <= test takes the first result's value on a tie. Each of the eight loads is chosen
		' on its own, so the combined set can mix values from both inputs.
		If resultvalues1.Vrd_1 <= resultvalues2.Vrd_1 Then
			_Vrd_1 = resultvalues1.Vrd_1.Value(Pointload.N)
		Else
			_Vrd_1 = resultvalues2.Vrd_1.Value(Pointload.N)
		End If


		If resultvalues1.Vrd_2 <= resultvalues2.Vrd_2 Then
			_Vrd_2 = resultvalues1.Vrd_2.Value(Pointload.N)
		Else
			_Vrd_2 = resultvalues2.Vrd_2.Value(Pointload.N)
		End If


		If resultvalues1.Vrd_c <= resultvalues2.Vrd_c Then
			_Vrd_c = resultvalues1.Vrd_c.Value(Pointload.N)
		Else
			_Vrd_c = resultvalues2.Vrd_c.Value(Pointload.N)
		End If


		If resultvalues1.Vrd_c0 <= resultvalues2.Vrd_c0 Then
			_Vrd_c0 = resultvalues1.Vrd_c0.Value(Pointload.N)
		Else
			_Vrd_c0 = resultvalues2.Vrd_c0.Value(Pointload.N)
		End If


		If resultvalues1.Vrd_ct <= resultvalues2.Vrd_ct Then
			_Vrd_ct = resultvalues1.Vrd_ct.Value(Pointload.N)
		Else
			_Vrd_ct = resultvalues2.Vrd_ct.Value(Pointload.N)
		End If


		If resultvalues1.Vrd_s <= resultvalues2.Vrd_s Then
			_Vrd_s = resultvalues1.Vrd_s.Value(Pointload.N)
		Else
			_Vrd_s = resultvalues2.Vrd_s.Value(Pointload.N)
		End If


		If resultvalues1.Vrd_s_bügel <= resultvalues2.Vrd_s_bügel Then
			_Vrd_s_bügel = resultvalues1.Vrd_s_bügel.Value(Pointload.N)
		Else
			_Vrd_s_bügel = resultvalues2.Vrd_s_bügel.Value(Pointload.N)
		End If


		If resultvalues1.Vrd_trag <= resultvalues2.Vrd_trag Then
			_Vrd_trag = resultvalues1.Vrd_trag.Value(Pointload.N)
		Else
			_Vrd_trag = resultvalues2.Vrd_trag.Value(Pointload.N)
		End If

		' Worked example: widths of 300 mm and 250 mm give b_max = 250 mm. comp_d_m is reduced the
		' same way.
		_b_max.Value(Linear.mm) = Math.Min(resultvalues1.b_max.Value(Linear.mm), resultvalues2.b_max.Value(Linear.mm))
		_d_m.Value(Linear.mm) = Math.Min(resultvalues1.comp_d_m.Value(Linear.mm), resultvalues2.comp_d_m.Value(Linear.mm))
	End Sub
End Class
