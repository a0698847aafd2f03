Option Explicit On
Option Infer Off
Imports System.ComponentModel

Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Measurement

''' <summary> Klasse zur Berechnung von Vrd_1</summary>
Public Class Det_Vrd_1
    Implements IDet_Vrd_1

#Region "privat"

    Dim _stirrupList As IStirrupList
    Dim _Vrd_1 As Double = 0

    Dim _ConData As IConcreteData
    Dim _b_max As Double
    Dim _c1 As Double
    Dim _li As Double

#End Region

#Region "Konstruktor"

    ''' <summary> Konstruktor zur Berechnung von Vrd_1 </summary>
    ''' <param name="StirrList">leere StirrupListe --> erhalten nach beenden des Konstruktors die bei der Berechnung als Hacken erkannten Bügel</param>
    ''' <param name="C1"> abstand Dornmitte zu freiem Rand [mm]</param>
    ''' <param name="Con_Data"> ConcreteData, aus Bauteilwerten</param>
    ''' <param name="b_max"></param>
    Public Sub New(ByVal StirrList As IStirrupList, ByVal C1 As Double, ByVal Con_Data As IConcreteData, ByVal b_max As Double)


        '***** Code ************************************************
        _stirrupList = StirrList
        _ConData = Con_Data
        _c1 = C1
        _b_max = b_max


        ' The load is calculated here, so the stirrup list must already be filled. The list is
        ' only read, never changed.
        Calc_Vrd_1()


    End Sub

#End Region

#Region "public"

    ''' <summary> Bemessungswert der Last in kN</summary>
    <Description("Bemessungswert der übertragbaren Last der Hacken")>
    Public ReadOnly Property Vrd_1 As Double Implements IDet_Vrd_1.Vrd_1
        Get
            ' _Vrd_1 is in N (mm² times N/mm²). Dividing by 1000 gives kN.
            Return _Vrd_1 / 1000
        End Get
    End Property

    ''' <summary> effektive Verankerungslänge einer Rückhängebewehrung</summary>
    <Description("effektive Verankerungslänge einer Rückhängebewehrung")>
    Public ReadOnly Property li As Double
        Get
            Return _li
        End Get
    End Property


    ''' <summary> Abstand Dornmitte zum freien Rand in mm</summary>
    <Description("Abstand Dornmitte zum freien Rand")>
    Public ReadOnly Property c1 As Double
        Get
            Return _c1
        End Get
    End Property

#End Region


#Region "Prozeduren"


    ''' <summary>
    ''' Sums the per-stirrup loads in N. A stirrup counts only if |AxleBase| &lt; _b_max. The loop
    ''' ends after index 7 only when that stirrup itself counts.
    ''' </summary>
    Private Sub Calc_Vrd_1()
        Dim Hltemp As Double
        Dim f1 As IStirrup = New Stirrup

        ' Reset so the sum starts from zero.
        _Vrd_1 = 0

        For i As Integer = 0 To _stirrupList.Count - 1
            '*********
            ' es werden nur Hacken unterhalb der Achse des freien Randes berücksichtigt
            If Math.Abs(_stirrupList.Item(i).AxleBase(Linear.mm)) < _b_max Then
                f1 = _stirrupList.Item(i)

                Hltemp = Det_Vrd_1i(f1)
                _Vrd_1 += Hltemp
                If i = 7 Then Exit For
            End If


        Next


    End Sub


    ''' <summary>
    ''' Returns one stirrup's load in N. It also overwrites _li, so li holds the value of the last
    ''' stirrup counted. Example: d 10, Psi 0.9, f_ck 30 gives 0.357*0.9*78.54*434.78*1/1.5 = about
    ''' 7314 N.
    ''' </summary>
    Private Function Det_Vrd_1i(ByVal stir As IStirrup) As Double

        Dim d_bue As Double, f_ckj As Double
        Dim f_ywd As Double, gamma_c As Double
        Dim Psij As Double, Abi As Double

        d_bue = stir.Diameter(Linear.mm)

        'Schätzwert für die Rückhängebewehrung aus Betonstabstahl BE500
        f_ywd = 500 / 1.15

        '******************************************************'
        Psij = Det_Psi(stir.AxleBase(Linear.mm))

        ' Bar area from the diameter, e.g. d 10 mm gives 78.54 mm².
        Abi = (Math.PI * (d_bue ^ 2)) / 4


        '*****************************************************'

        f_ckj = _ConData.F_ck_cyl

        ' The result is divided by gamma_c as the last step of the formula.
        gamma_c = 1.5


        '*****************************************************'

        'Formel
        _li = (0.357 * Psij * Abi * f_ywd) * (Math.Sqrt(f_ckj / 30)) / gamma_c

        Det_Vrd_1i = _li

    End Function

    ''' <summary>
    ''' Psi = 1 - |0.2*distance/c1|, e.g. distance 100 and c1 200 give 0.9. c1 must not be zero, and
    ''' Psi drops below zero once the distance exceeds 5*c1.
    ''' </summary>
    Private Function Det_Psi(ByVal Lci_2 As Double) As Double

        Det_Psi = 1 - Math.Abs((0.2 * Lci_2 / _c1))

    End Function

#End Region

End Class
