Imports SellaVia.Measurement
Imports BELNONIA.Interfaces
''' <summary>
''' Input values of one component, fixed at construction. Lengths are in mm.
''' </summary>
Public Class ComponentValues
    Implements IComponentValues
    Private _cnom_f As Double
    Private _cnom_d As Double
    Private _h As Double
    Private _id As Double
    Private _Concrete As String
    Private _C1 As Double
    Private _C1_Strike As Double
    Private _UnitKind As BELNONIA.Interfaces.UnitKind
    Public Sub New(h As Double, id As Double, cnom_d As Double, cnom_f As Double, c1 As Double, concrete As String, UKind As BELNONIA.Interfaces.UnitKind)
        _h = h
        _id = id
        _cnom_d = cnom_d
        _cnom_f = cnom_f
        _C1 = c1
        ' Edge distance measured from the opposite side. For example, h 250 and c1 60 give 190.
        _C1_Strike = h - c1
        _Concrete = concrete
        _UnitKind = UKind
    End Sub
    ''' <summary>
    ''' Concrete Covering down [mm]
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property cnom_d As Double Implements BELNONIA.Interfaces.IComponentValues.cnom_d
        Get
            Return _cnom_d
        End Get
    End Property
    ''' <summary>
    ''' Concrete Covering up [mm]
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property cnom_f As Double Implements BELNONIA.Interfaces.IComponentValues.cnom_f
        Get
            Return _cnom_f
        End Get
    End Property
    ''' <summary>
    ''' Concrete
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Concrete As String Implements BELNONIA.Interfaces.IComponentValues.Concrete
        Get
            Return _Concrete
        End Get
    End Property
    ''' <summary>
    ''' Hight [mm]
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property h As Double Implements BELNONIA.Interfaces.IComponentValues.h
        Get
            Return _h
        End Get
    End Property
    ''' <summary>
    '''Inner edge (excluding edge rebar) [mm]
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property id As Double Implements BELNONIA.Interfaces.IComponentValues.id
        Get
            Return _id
        End Get
    End Property
    ''' <summary>
    ''' Unit System
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property UnitKind As UnitKind Implements IComponentValues.UnitKind
        Get
            Return _UnitKind
        End Get
    End Property
    ''' <summary>
    ''' Distance of C1 or C2 to the side [mm] depending on the tension
    ''' </summary>
    ''' <returns></returns>
    Public Function C1(V_ex As Pointload) As Double Implements BELNONIA.Interfaces.IComponentValues.C1
        ' The sign of the load picks the side. Zero or positive kN uses C1, and negative kN uses h
        ' - C1.
        If V_ex.Value(Pointload.kN) >= 0.0 Then
            Return _C1
        Else
            Return _C1_Strike
        End If
    End Function
End Class
