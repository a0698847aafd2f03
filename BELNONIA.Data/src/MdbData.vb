Imports BELNONIA.Interfaces

''' <summary>
''' The dowel data service. There is no reinforcement database (Access table) here: GetVrds
''' computes the steel resistance from the program's own dowel table and formula, the
''' reinforcement records cannot be read.
''' </summary>
Public Class MdbData
    Implements IReinforcementDataService

    ''' <summary>
    ''' The dowel table (ThornData) and the resistance formula (BELNONIADet_Vrd_s) live in
    ''' BELNONIA.DetCalcValue, which itself uses this service; they are reached by name.
    ''' </summary>
    Private Const CalcValueAssembly As String = "BELNONIA.DetCalcValue"

    Public ReadOnly Property Name As String Implements SellaVia.Common.IManager.Name
        Get
            Return Me.GetType().Name
        End Get
    End Property

    ''' <summary>
    ''' V_Rd,s in kN: the diameter of the named dowel from the dowel table, then
    ''' f_yd / sqrt(w² / (4 W_pl²) + 3.63 / A_s²) with the joint width w. An unknown name throws
    ''' a CalcException with the table's error.
    ''' </summary>
    Public Function GetVrds(ByVal thornName As String, ByVal ujWidth As Double) As Double Implements IReinforcementDataService.GetVrds
        Dim asm As Reflection.Assembly = Reflection.Assembly.Load(CalcValueAssembly)
        ' Any component height is high enough: only the dowel's dimensions are needed.
        Dim thorn As IThornData = CType(Activator.CreateInstance(asm.GetType(CalcValueAssembly & ".ThornData", True), True, Double.MaxValue, thornName), IThornData)
        If Not thorn.status.IsOK Then Throw thorn.status.ErrorList(0)
        Dim vrds As Object = Activator.CreateInstance(asm.GetType(CalcValueAssembly & ".BELNONIADet_Vrd_s", True), ujWidth, thorn.Th_d_dorn)
        Return CDbl(vrds.det_vrd_s())
    End Function

    Public Function GetReinforcementValues(ByVal thornName As String, ByVal comp_h As Double) As IReinforcementValues Implements IReinforcementDataService.GetReinforcementValues
        Throw NoDatabase(thornName)
    End Function

    Public Function GetReinforcementValuesList(ByVal thornName As String, ByVal comp_h As Double) As List(Of IReinforcementValues) Implements IReinforcementDataService.GetReinforcementValuesList
        Throw NoDatabase(thornName)
    End Function

    Private Shared Function NoDatabase(ByVal thornName As String) As Exception
        Return New NotSupportedException(String.Format("Keine Bewehrungsdatenbank vorhanden: die Bewehrungswerte für {0} können nicht gelesen werden.", thornName))
    End Function
End Class

''' <summary>Creates the dowel data service (IReinforcementDataService).</summary>
Public Class MdbDataFactory
    Implements SellaVia.Common.IServiceFactory

    Public Function CreateService() As SellaVia.Common.IService Implements SellaVia.Common.IServiceFactory.CreateService
        Return New MdbData
    End Function
End Class
