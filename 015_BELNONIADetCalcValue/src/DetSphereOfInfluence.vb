' Holds the input values of one calculation case behind the IDetSphereOfInfluence interface. Each
' property simply reads or writes its own field, and no setter validates, converts or cross-checks
' anything. Because every field has a default, a new instance already describes a complete case:
' class "C20/25", height 180, cover 20 on both faces, widths 150 and 150 with 160 for id, plate
' value 90, joint width 10 and the dowel name "HSD BELNONIA 122".
Imports BELNONIA.Interfaces

Public Class DetSphereOfInfluence
    Implements IDetSphereOfInfluence

    Private _comp_cnom_d As Double = 20
    Private _comp_cnom_f As Double = 20
    ''' <summary>
    ''' Must keep the layout Concr_Data parses, a slash preceded by a two-digit cylinder strength;
    ''' otherwise that class records an error instead of strengths.
    ''' </summary>
    Private _comp_conCl As String = "C20/25"
    Private _comp_h As Double = 180.0

    Private _comp_iw_r As Double = 150
    Private _comp_iw_l As Double = 150
    Private _comp_id As Double = 160

    Private _pl_Y_dir As Double = 90
    ''' <summary>
    ''' BELNONIADet_Vrd_s_DB strips "HSD " before its lookup. V2 and V3 instead need digits at
    ''' characters 7–8 of this name.
    ''' </summary>
    Private _TrusthThorn As String = "HSD BELNONIA 122"
    ''' <summary>
    ''' Zero or negative widths are stored unchanged, since nothing here checks the range.
    ''' </summary>
    Private _UJ_width As Double = 10


    Public Property comp_cnom_d As Double Implements IDetSphereOfInfluence.comp_cnom_d
        Get
            Return _comp_cnom_d
        End Get
        Set(ByVal value As Double)
            _comp_cnom_d = value
        End Set
    End Property

    Public Property comp_cnom_f As Double Implements IDetSphereOfInfluence.comp_cnom_f
        Get
            Return _comp_cnom_f
        End Get
        Set(ByVal value As Double)
            _comp_cnom_f = value
        End Set
    End Property

    Public Property comp_conCl As String Implements IDetSphereOfInfluence.comp_conCl
        Get
            Return _comp_conCl
        End Get
        Set(ByVal value As String)
            _comp_conCl = value
        End Set
    End Property

    Public Property comp_h As Double Implements IDetSphereOfInfluence.comp_h
        Get
            Return _comp_h
        End Get
        Set(ByVal value As Double)
            _comp_h = value
        End Set
    End Property

    Public Property pl_Y_dir As Double Implements IDetSphereOfInfluence.pl_Y_dir
        Get
            Return _pl_Y_dir
        End Get
        Set(ByVal value As Double)
            _pl_Y_dir = value
        End Set
    End Property

    Public Property TrusthThorn As String Implements IDetSphereOfInfluence.TrusthThorn
        Get
            Return _TrusthThorn
        End Get
        Set(ByVal value As String)
            _TrusthThorn = value
        End Set
    End Property

    Public Property UJ_width As Double Implements IDetSphereOfInfluence.UJ_width
        Get
            Return _UJ_width
        End Get
        Set(ByVal value As Double)
            _UJ_width = value
        End Set
    End Property

    Public Property comp_id() As Double Implements IDetSphereOfInfluence.comp_id
        Get
            Return _comp_id
        End Get
        Set(ByVal value As Double)
            _comp_id = value
        End Set
    End Property
    Public Property comp_iw_l() As Double Implements IDetSphereOfInfluence.comp_iw_l
        Get
            Return _comp_iw_l
        End Get
        Set(ByVal value As Double)
            _comp_iw_l = value
        End Set
    End Property
    Public Property comp_iw_r() As Double Implements IDetSphereOfInfluence.comp_iw_r
        Get
            Return _comp_iw_r
        End Get
        Set(ByVal value As Double)
            _comp_iw_r = value
        End Set
    End Property
End Class
