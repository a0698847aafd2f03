Option Explicit On
Option Infer Off
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Measurement

''' <summary> Klasse zur Berechnung von Vrd_2</summary>
Public Class Det_Vrd_2
    Implements IDet_Vrd_2

#Region "privat"

    Dim _Vrd_2 As Double
    Dim _stirrupList As IStirrupList
    Dim _ConData As IConcreteData
    Dim _b_max As Double
    Dim _l_max As Double
    Dim _F_bd As Double

#End Region


#Region "Konstruktor"

    ''' <summary> Konstruktor zur Berechngung von Vrd_2 die haftende Bügelbewehrung am Ankerbolzen </summary>
    ''' <param name="stirrup_List">ibügelliste </param>
    ''' <param name="con_Data">Konstruktionsdaten</param>
    ''' <param name="b_max"></param>
    ''' <param name="l_max"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal stirrup_List As IStirrupList,
                   ByVal con_Data As IConcreteData, ByVal b_max As Double, ByVal l_max As Double)

        '******************************************

        _stirrupList = stirrup_List
        _ConData = con_Data
        _b_max = b_max
        _l_max = l_max

        '******************************************
        _F_bd = 2.25 * (_ConData.fctk_0_05) / 1.5


        ' _F_bd must be set before this call because Det_Vrd_2 uses it.
        Det_Vrd_2()

    End Sub

#End Region

#Region "public"

    ''' <summary>Berechnung des Bemessungswerts Vrd_2 in kN</summary>
    Public Function Det_Vrd_2() As Double

        ' Takes the diameter from the first stirrup only, so the list must not be empty. Dividing
        ' by 1000 turns N into kN, so get_Vrd_2 returns _Vrd_2 unchanged.
        Dim d1 As Double
        Dim Summe_l_i As Double

        '*****************************************************************

        '2.2.3.2 Haftende/n Bügel oder Bügelbewehrung über die Schweißnähte des Verpressankers

        'Stab-Durchmesser des haftenden Bügels nach Erläuterungsbericht
        d1 = _stirrupList.Item(0).Diameter(Linear.mm)

        'effektive Verankerungslänge von Bewehrungsanschlüssen
        Summe_l_i = Det_Summe_l_i()

        '*****************************************************************

        'Bemessungswert Vrd_2 der übertragbaren Last der schweißnahtfreien Bewehrungslänge des Längsbügels bis zum Bolzenloch
        _Vrd_2 = (d1 * Math.PI * Summe_l_i * _F_bd) / 1000

        Return _Vrd_2

    End Function

    ''' <summary> Die Schweißnahtfreie Bewehrungslänge des Längsbügels bis zum Bolzenloch. (Bewehrung muss um Ankerbolzen herumgeführt werden) </summary>
    ''' <returns>Summe l_i in mm </returns>
    Public Function Det_Summe_l_i() As Double

        Dim stir As IStirrup = _stirrupList.Item(0)

        Dim l_i As Double

        Det_Summe_l_i = 0

        ' At most stirrups 0 to 7 are looked at. Example: b_max 300, |AxleBase| 100, l_max 150
        ' gives (300-100)/300*150 = 100 mm. A stirrup at or beyond b_max gives l_i <= 0 and is
        ' skipped. b_max must not be zero.
        For i As Integer = 0 To _stirrupList.Count - 1

            '*********
            stir = _stirrupList.Item(i)

            'Praxiswerte für den Bügel in [mm] --> siehe Excel "Grenzwerte_Für_Auswertung_Prüfprotokoll.xlsx"
            l_i = (_b_max - Math.Abs(stir.AxleBase(Linear.mm))) / _b_max * _l_max

            ' es werden nur Hacken unterhalb der Achse des freien Randes berücksichtigt
            If l_i > 0 Then
                Det_Summe_l_i += l_i
            End If

            '*********
            If i = 7 Then Exit For

        Next

    End Function

#End Region


#Region "property"

    ''' <summary> Bemessungswert der Last in [kN] </summary>
    Public ReadOnly Property get_Vrd_2 As Double Implements IDet_Vrd_2.get_Vrd_2
        Get
            ' Already in kN, so no conversion here.
            Return _Vrd_2
        End Get

    End Property

#End Region

End Class
