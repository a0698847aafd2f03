Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Measurement
''' <summary> Klasse zur Berechnung von _Vrds_Buegel</summary>
Public Class Det_Vrd_s_Bügel
    Implements IDet_Vrd_s_Bügel

#Region "privat"

    Dim _Vrd_s_Bügel As Double
    Dim _stirrupList As IStirrupList

    Dim _b_max As Double

#End Region


#Region "Konstruktor"

    ''' <summary>Konstruktor zur Berechngung _Vrd_s_Bügel, berechnet den Bemessungswert des aufnehmbaren Widerstands der Bügel auf Zug [kN] </summary>
    ''' <param name="stirrup_List"></param>
    Public Sub New(ByVal stirrup_List As IStirrupList, ByVal b_max As Double)


        ' Nothing is calculated here. get_Vrd_s_Bügel recalculates on every read from the current
        ' list.
        _stirrupList = stirrup_List
        _b_max = b_max

    End Sub

#End Region

#Region "Prozeduren"

    ''' <summary>Berechnung des Bemessungswerts _Vrd_s_Bügel </summary>
    ''' <returns>berechneter Wert [N]</returns>
    Public Function Calc_Vrd_s_Bügel() As Double

        ' The first stirrup's diameter is used for all stirrups; an empty list gives zero.
        If _stirrupList.Count = 0 Then Return 0
        Dim stir As IStirrup = _stirrupList.Item(0)
        Dim Vrd_s_Bügeli As Double

        _Vrd_s_Bügel = 0

        'Durchmesser Bügel
        Dim Ass As Double = (Math.PI * stir.Diameter(Linear.mm) ^ 2) / 4

        ' The loop always stops after index 7, so at most 8 stirrups are looked at.
        For i As Integer = 0 To _stirrupList.Count - 1

            stir = _stirrupList.Item(i)

            '*********
            ' es werden nur Hacken unterhalb der Achse des freien Randes berücksichtigt
            If _b_max > Math.Abs(stir.AxleBase(Linear.mm)) Then
                ' Example: d 10 gives 78.54*500/1.15 = about 34,148 N per stirrup.
                Vrd_s_Bügeli = Ass * 500 / 1.15

                _Vrd_s_Bügel += Vrd_s_Bügeli
            End If

            '*********
            If i = 7 Then Exit For


        Next


        Calc_Vrd_s_Bügel = _Vrd_s_Bügel

    End Function

#End Region


#Region "Property"
    ''' <summary> Berechnung des Bemessungswerts des aufnehmbare Widerstand der Bügel auf Zug in kN </summary>
    ''' <returns>Bemessungswert [kN]</returns>
    Public ReadOnly Property get_Vrd_s_Bügel As Double Implements IDet_Vrd_s_Bügel.get_Vrd_s_Bügel
        Get
            Return Calc_Vrd_s_Bügel() / 1000

        End Get

    End Property
#End Region


End Class
