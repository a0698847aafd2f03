' Combines four sub-results into the design resistance Vrd_c of one thorn. The constructor stores
' the stirrup list, the concrete data, the thorn's embedment depth and diameter, the edge distance
' and the b_max/l_max limits, then calls det_vrd_c. That method builds Det_Vrd_1, Det_Vrd_2,
' Det_Vrd_c_0 and Det_Vrd_s_Bügel from these values, logs them and derives Vrd_c. All four
' sub-values are read through properties that return kN, so Vrd_c is in kN. The sub-objects are
' kept so the interface properties can report each intermediate value afterwards.
Option Explicit On
Option Infer Off
Imports System.ComponentModel
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.TestWriter.Contracts
Imports SellaVia.Measurement

''' <summary> Klasse zur Berechnung von Vrd_c</summary>
Public Class Det_Vrd_c
    Implements IDet_Vrd_c


#Region "private"

    ''' <summary>
    ''' Initial value only: the constructor always calls det_vrd_c, which overwrites it before any
    ''' property can read it.
    ''' </summary>
    Dim _Vrd_c As Double = 34.6 ' Dummie nur zum Testen !!!!

    ''' <summary>
    ''' Resolved once per instance from the application service locator when the object is created.
    ''' All logging in det_vrd_c goes through it by way of the Reporting property.
    ''' </summary>
    Dim m_Reporting As IReportingService = ApplicationServices.GetInstance().GetService(GetType(IReportingService))
    Private _det_Vrd_1 As IDet_Vrd_1
    Private _det_Vrd_2 As IDet_Vrd_2
    Private _det_Vrd_c_0 As IDet_Vrd_c_0
    Private _det_Vrd_s_Bügel As IDet_Vrd_s_Bügel

    Private _stirrup_List As IStirrupList
    Private _bar_List As IBarList
    Private _ConcrData As IConcreteData

    Dim _b_max As Double
    Dim _l_max As Double
    Dim _tho_hef As Double
    Dim _th_d_dorn As Double

    Dim _C1 As Double

    Dim _th_name As String

#End Region


#Region "Konstruktor"

    ''' <summary> Die Klasse "Berechung " berechnet Vrd,c</summary>
    Public Sub New(ByVal stirrup_List As IStirrupList, ByVal bar_List As IBarList, ByVal Thorn As IThornData, ByVal con_Data As IConcreteData, ByVal b_max As Double, ByVal l_max As Double, ByVal C1 As Double)

        _ConcrData = con_Data

        _stirrup_List = stirrup_List

        _bar_List = bar_List

        _tho_hef = Thorn.Th_hef
        _th_d_dorn = Thorn.Th_d_dorn

        _C1 = C1

        _b_max = b_max
        _l_max = l_max

        _th_name = Thorn.Th_name

        det_vrd_c()


    End Sub

#End Region

#Region "Prozeduren"


    ''' <summary>
    ''' Each sub-calculation runs in its own constructor except Det_Vrd_s_Bügel, whose value is
    ''' recomputed on every read of get_Vrd_s_Bügel.
    ''' </summary>
    Private Sub det_vrd_c()

        _det_Vrd_1 = New Det_Vrd_1(_stirrup_List, _C1, _ConcrData, _b_max)

        _det_Vrd_2 = New Det_Vrd_2(_stirrup_List, _ConcrData, _b_max, _l_max)

        _det_Vrd_c_0 = New Det_Vrd_c_0(_th_d_dorn, _ConcrData, _tho_hef, _C1)

        _det_Vrd_s_Bügel = New Det_Vrd_s_Bügel(_stirrup_List, _b_max)

        Dim Vrd_1 As Double = _det_Vrd_1.Vrd_1
        Dim Vrd_2 As Double = _det_Vrd_2.get_Vrd_2
        Dim Vrd_c_0 As Double = _det_Vrd_c_0.get_Vrd_c_0
        Dim Vrd_s_Bügel As Double = _det_Vrd_s_Bügel.get_Vrd_s_Bügel

        Reporting.WriteLine("----------------------------------")
        Reporting.WriteLine("Zwischenergebnisse für Vrd_c")
        Reporting.WriteLine("----------------------------------")
        Reporting.WriteLine("")

        ' NameOf yields the local variable's name, so each log line reads like "Vrd_1 = 12.3".
        Reporting.WriteLine(String.Format("{0} = {1}", NameOf(Vrd_1), Vrd_1))
        Reporting.WriteLine(String.Format("{0} = {1}", NameOf(Vrd_2), Vrd_2))
        Reporting.WriteLine(String.Format("{0} = {1}", NameOf(Vrd_c_0), Vrd_c_0))
        Reporting.WriteLine(String.Format("{0} = {1}", NameOf(Vrd_s_Bügel), Vrd_s_Bügel))

        ' Example: Vrd_1 20 and Vrd_2 10 give 30 kN. With Vrd_c_0 at 35 the floor lifts this to
        ' 35, and with Vrd_s_Bügel at 33 the cap then lowers it to 33. The cap is applied last, so
        ' it wins when the two bounds cross.
        _Vrd_c = Vrd_1 + Vrd_2

        If _Vrd_c < Vrd_c_0 Then
            'der Wert Vrd_c_0 stellt den Minimalwert bestimmt aus der Grundbetontragfähigkeit dar, siehe Pkt. 2.6.3.1 Grundbetontragfähigkeit
            _Vrd_c = Vrd_c_0
        End If

        If _Vrd_c > Vrd_s_Bügel Then
            'Pkt. 2.6.3.5 Anpassen der Traglast
            _Vrd_c = Vrd_s_Bügel
        End If
        Reporting.WriteLine(String.Format("{0} = {1}", NameOf(_Vrd_c), _Vrd_c))

        ' V Type ?

        If _th_name.EndsWith(" V") Then
            ' Thorn names ending in " V" get a 10 % reduction after both bounds have been applied,
            ' so 33 becomes 29.7 and can end below Vrd_c_0.
            _Vrd_c *= 0.9
            Reporting.WriteLine("V - Typ  _Vrd_c *= 0.9")
            Reporting.WriteLine(String.Format("{0} = {1}", NameOf(_Vrd_c), _Vrd_c))
        End If
    End Sub

#End Region


#Region "Properties"
    Protected ReadOnly Property Reporting As IReportingService
        Get
            Return m_Reporting
        End Get
    End Property

    ''' <summary>die Tragfähigkeit</summary>
    Private ReadOnly Property Vrd_c As Double Implements IDet_Vrd_c.det_vrd_c
        Get
            ' The property is private, but it is reachable through IDet_Vrd_c.det_vrd_c, which is
            ' how callers get the final value.
            Return _Vrd_c
        End Get
    End Property


    Public ReadOnly Property det_vrd_1 As Double Implements IDet_Vrd_c.det_vrd_1
        Get
            Return _det_Vrd_1.Vrd_1
        End Get
    End Property

    Public ReadOnly Property det_vrd_2 As Double Implements IDet_Vrd_c.det_vrd_2
        Get
            Return _det_Vrd_2.get_Vrd_2
        End Get
    End Property

    Public ReadOnly Property det_vrd_c0 As Double Implements IDet_Vrd_c.det_vrd_c0
        Get
            Return _det_Vrd_c_0.get_Vrd_c_0
        End Get
    End Property

    Public ReadOnly Property det_vrd_cBuegel As Double Implements IDet_Vrd_c.det_vrd_cBuegel
        Get
            ' Unlike the other three properties, this one recomputes the stirrup sum on each read
            ' instead of returning a stored value.
            Return _det_Vrd_s_Bügel.get_Vrd_s_Bügel
        End Get
    End Property

#End Region


End Class
