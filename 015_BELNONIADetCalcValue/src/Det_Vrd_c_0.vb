Option Explicit On
Option Infer Off
Imports System.ComponentModel
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
''' <summary> Klasse zur Berechnung von _Vrd_c_0 </summary>
Public Class Det_Vrd_c_0
    Implements IDet_Vrd_c_0

#Region "privat"

    Dim _Vrd_c_0 As Double

    Dim _Tho_d_dorn As Double
    Dim _Tho_hef As Double
    Dim _c1 As Double

    Dim _F_ck_cube As Double

    Dim _ConcreteData As IConcreteData

    Dim _alpha As Double
    Dim _Beta As Double

#End Region

#Region "Konstruktor"

    ''' <summary> Die Klasse „Det_Vrd_c_0“ berechnet den Zwischenwert _Vrd_c_0 </summary>
    Public Sub New(ByVal Tho_d_dorn As Double, ByVal con_Data As IConcreteData, ByVal _Tho_hef As Double, ByVal c1 As Double)


        '*************************************************
        _Tho_d_dorn = Tho_d_dorn
        _Tho_hef = _Tho_hef
        _c1 = c1

        ' c1 must be > 0. Example: hef 100 and c1 100 give alpha 0.1. d_dorn 20 and c1 100 give
        ' Beta 0.1*0.2^0.2 = 0.0725.
        _alpha = 0.1 * (_Tho_hef / _c1) ^ 0.5
        _Beta = 0.1 * (_Tho_d_dorn / _c1) ^ 0.2

        _ConcreteData = con_Data
        ' This uses the cube strength, not the cylinder strength. _Vrd_c_0 is in N, and
        ' get_Vrd_c_0 divides by 1000.
        _F_ck_cube = _ConcreteData.F_ck_cube

        '*************************************************
        _Vrd_c_0 = 1.4 * _Tho_d_dorn ^ (_alpha) * _Tho_hef ^ (_Beta) * _c1 ^ (1.5) * _F_ck_cube ^ (0.5)
    End Sub
#End Region

#Region "Properties"

    ''' <summary>  Berechnet den Minimalwert der Gruntragfähigkeit </summary>
    ''' <returns>Minimalwert des Betonausbruchs Grundtragfähigkeit, sofern nicht durch Einzelrisse ein weiter erhöhter Minimalwert bedingt ist </returns>
    Public ReadOnly Property get_Vrd_c_0 As Double Implements IDet_Vrd_c_0.get_Vrd_c_0
        'Gleichung 3 Seite 11
        Get
            'Wert Vrd_c_0 stellt den Minimalwert bestimmt aus der Grundbetontragfähigkeit dar, siehe Pkt. 2.6.3.1 Grundbetontragfähigkeit  
            Return _Vrd_c_0 / 1000

        End Get
    End Property

#End Region

End Class
