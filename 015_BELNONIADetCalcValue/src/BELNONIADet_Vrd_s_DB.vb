Imports BELNONIA.Data

Public Class BELNONIADet_Vrd_s_DB
    Implements ICRETDet_Vrd_s

    Private _DataService As IReinforcementDataService
    Private _Thorn As String

    Private _UJ_width As Double


    ''' <summary>
    ''' Keeps the width and thorn values for later lookups and fetches the reinforcement data
    ''' service once, so each det_vrd_s call reuses it.
    ''' </summary>
    Public Sub New(ByVal UJ_width As Double, ByVal Thorn As String)

        _UJ_width = UJ_width
        _Thorn = Thorn

        Dim applicationServices As BELNONIA.Project.ApplicationServices = _
            BELNONIA.Project.ApplicationServices.GetInstance()

        ' Get the Service to communicate with the Database (on-demand).
        _DataService = CType(applicationServices.GetService( _
            GetType(IReinforcementDataService)), IReinforcementDataService)


    End Sub

    Public Function det_vrd_s() As Double Implements ICRETDet_Vrd_s.det_vrd_s
        ' Every "HSD " substring is removed before the lookup, so "HSD 40" is passed as "40";
        ' other values pass through unchanged.
        Dim rval As Double = _
            _DataService.GetVrds(_Thorn.Replace("HSD ", ""), _UJ_width)
        Return rval
    End Function
End Class
