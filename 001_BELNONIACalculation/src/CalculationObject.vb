' Represents one calculation entry: a name, X and Y positions, an existing load and a permissible
' load derived from two component results. The constructor takes the current position from the
' view controller's model, builds both component results for it, sets defaults and then calls
' detVrdTrag. Replacing either component result calls detVrdTrag again. Entries sort by X
' distance.
Imports BELNONIA.DetCalcValue
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Common
Imports SellaVia.Measurement


<Serializable()> _
Public Class CalculationObject
	Implements ICalculationObject
	Implements IComparable
	
	Private _Pos As BELNONIAPosition
	
	Private _th_name As String
	Private _th_pl_X_dir As Double
	Private _th_pl_Y_dir As Double
	''' <summary>
	''' Created up front so the constructor can set the kN values before detVrdTrag runs.
	''' </summary>
	Private _V_existing As Pointload = Pointload.Create()
	Private _Vrd_trag As Pointload = Pointload.Create()
	
	Private _CompValues1 As IComponentResult
	Private _CompValues2 As IComponentResult
	
	Private _detLoadCarryingCapacities As IResultValues	

	Sub New()
		' The cast throws if the model is not a BELNONIAPosition. Every later calculation reads
		' the design code and geometry from this position.
		_Pos = CType(CType(ApplicationServices.GetInstance().GetService(GetType(IViewController)), IViewController).Model, BELNONIAPosition)
		
		' Both results are built for the same position and differ only in the Boolean flag.
		' detVrdTrag treats them as first and second component.
		_CompValues1 = New ComponentResult(_Pos, True)
		_CompValues2 = New ComponentResult(_Pos, False)

		th_name = "HSD BELNONIA 122"
		V_existing.Value(Pointload.kN) = 0
		_Vrd_trag.Value(Pointload.kN) = 0
		
		' Has to run after both component results exist, because detVrdTrag reads their
		' resultvalues.
		detVrdTrag()
	End Sub

	Property th_name() As String Implements ICalculationObject.th_name
		Get
			Return _th_name
		End Get
		Set
			_th_name = Value
		End Set
	End Property
	
	Property th_pl_X_dir() As Double Implements ICalculationObject.th_pl_X_dir
		Get
			Return _th_pl_X_dir
		End Get
		Set
			_th_pl_X_dir = Value
		End Set
	End Property
	
	Property V_existing() As Pointload Implements ICalculationObject.V_existing
		Get
			Return _V_existing
		End Get
		Set
			_V_existing = Value
		End Set
	End Property
	
	ReadOnly Property Vrd_trag() As Pointload Implements ICalculationObject.Vrd_trag
		Get
			Return _Vrd_trag
		End Get
	End Property
	
	ReadOnly Property detLoadCarryingCapacities() As IResultValues Implements ICalculationObject.detLoadCarryingCapacities
		Get
			Return _detLoadCarryingCapacities
		End Get
	End Property
	
	Property th_pl_Y_dir() As Double Implements ICalculationObject.th_pl_Y_dir
		Get
			Return _th_pl_Y_dir
		End Get
		Set
			_th_pl_Y_dir = Value
		End Set
	End Property
	
	Property CompValues1 As IComponentResult Implements ICalculationObject.CompValues1
		Get
			Return _CompValues1
		End Get
		Set
			_CompValues1 = Value
			' Rebuilds detLoadCarryingCapacities and Vrd_trag from the new input.
			detVrdTrag()
		End Set
	End Property

	Property CompValues2 As IComponentResult Implements ICalculationObject.CompValues2
		Get
			Return _CompValues2
		End Get
		Set
			_CompValues2 = Value
			detVrdTrag()
		End Set
	End Property
	
	''' <summary>
	''' Chooses the result-data type by design code. The two DIN codes use the DIN data and its
	''' Vrd_trag. PL, ITA, A and NL use the PL data, which also takes both components' construction
	''' unit kinds, and read Resul_F_Rd. Any other code leaves both fields untouched, so a new
	''' object keeps a zero Vrd_trag and no capacities. The casts throw if resultvalues is not the
	''' matching interface.
	''' </summary>
	Private Sub detVrdTrag()
			
			Select Case _Pos.GeneralStatements.DesignCode
			Case "DIN 1045-1", "DIN 1045-1 (2006)"
				_detLoadCarryingCapacities = New ResultValuesDataDIN(CType(_CompValues1.resultvalues, IResultValuesDIN), CType(_CompValues2.resultvalues, IResultValuesDIN))
				_Vrd_trag = CType(detLoadCarryingCapacities,IResultValuesDIN).Vrd_trag

			Case "PL", "ITA", "A", "NL"
				_detLoadCarryingCapacities = New ResultValuesDataPL(CType(_CompValues1.resultvalues, IResultValuesPL), CType(_CompValues2.resultvalues, IResultValuesPL),_Pos.Geometry.Component1.ConstrUnitKind, _Pos.Geometry.Component2.ConstrUnitKind)
				_Vrd_trag=CType(detLoadCarryingCapacities,IResultValuesPL).Resul_F_Rd
			End Select
	End Sub
	
	''' <summary>
	''' Joins name, X, Y, existing and permissible load in kN with localized labels, ending with the
	''' utilisation percentage.
	''' </summary>
	Public Overrides Function ToString() As String
		' Utilisation is the existing load over the permissible load times 100, so 40 kN against
		' 50 kN reads 80%.
		Return _th_name & My.Resources.BelnoniaCalculationRessources.XDistance & _th_pl_X_dir & My.Resources.BelnoniaCalculationRessources.LocationOfInstallation & _th_pl_Y_dir & My.Resources.BelnoniaCalculationRessources.ExistingLoad & _V_existing.Value(Pointload.kN) & My.Resources.BelnoniaCalculationRessources.PermissibleLoad & _Vrd_trag.Value(Pointload.kN) & My.Resources.BelnoniaCalculationRessources.LoadDegree & V_existing / Vrd_trag * 100 & "%"
	End Function
	
	''' <summary>
	''' Orders by X distance only, so entries with equal X compare as 0 whatever their names. Any
	''' other object type raises an InvalidCastException with a localized message. Nothing passes
	''' the cast and then fails when th_pl_X_dir is read.
	''' </summary>
	Public Function CompareTo(obj As Object) As Integer Implements System.IComparable.CompareTo
		Try
			Dim temp As CalculationObject = CType(obj, CalculationObject)
		Catch e As Exception
			Throw New InvalidCastException(My.Resources.BelnoniaCalculationRessources.CompareToFunctiontCannotCompareObjectsOfOtherKind)
		End Try
		Return _th_pl_X_dir.CompareTo(CType(obj, CalculationObject).th_pl_X_dir)
	End Function
End Class
