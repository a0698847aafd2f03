' Configures the DesignCode subclass identified as "ITA" for both ID and ContryID, with a display
' text naming Eurocode. Its concrete grades and bar diameters match the A, NL and PL codes; only
' the identifiers, country code, display text and attribute arguments differ.
Imports System.ComponentModel
Imports SellaVia

<BELNONIADesignCodeAttribute(True, 4)>
Public Class ITADesignCode 'Eurocode

    Inherits DesignCode

    Public Overrides ReadOnly Property ID As String
        Get
            Return "ITA"
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return "HSD-BELNONIA - Eurocode"
    End Function

    Public Overrides ReadOnly Property ContryCode As Integer
        Get
            Return 39
        End Get
    End Property

    Public Overrides ReadOnly Property ContryID As String
        Get
            Return "ITA"
        End Get
    End Property

    ''' <summary>
    ''' Clearing the concrete list first leaves exactly seven grades whatever the base held, while
    ''' the diameter list is appended to, so any values already present stay ahead of 8 to 16.
    ''' </summary>
    Public Sub New()

        '################ Concrete  ###################
        '####################################

        Me.Concrete.Clear()
        Me.Concrete.Add(New Concrete("C20/25", 28800))
        Me.Concrete.Add(New Concrete("C25/30", 30500))
        Me.Concrete.Add(New Concrete("C30/37", 31900))
        Me.Concrete.Add(New Concrete("C35/45", 33300))
        Me.Concrete.Add(New Concrete("C40/50", 34500))
        Me.Concrete.Add(New Concrete("C45/55", 35700))
        Me.Concrete.Add(New Concrete("C50/60", 36800))

        '################# Bar Diameters #################
        '################################################

        _BarDiameterList.Add(8)
        _BarDiameterList.Add(10)
        _BarDiameterList.Add(12)
        _BarDiameterList.Add(14)
        _BarDiameterList.Add(16)

    End Sub

End Class
