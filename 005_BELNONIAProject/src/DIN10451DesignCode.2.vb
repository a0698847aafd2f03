' Configures the DesignCode subclass whose ID is "DIN 1045-1" and whose ContryID is "D", so its
' two identifiers differ, unlike in the other design codes shown. It uses the same seven concrete
' grades but a longer diameter list: 8 through 16 plus 20 and 25.
Imports SellaVia

<BELNONIADesignCodeAttribute(True, 1)>
Public Class DIN10451DesignCode

    Inherits DesignCode

    Public Overrides ReadOnly Property ID As String
        Get
            Return "DIN 1045-1"
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return "HSD-BELNONIA - DIBt Zul. Z-15.7-253"
    End Function

    Public Overrides ReadOnly Property ContryCode As Integer
        Get
            Return 49
        End Get
    End Property

    Public Overrides ReadOnly Property ContryID As String
        Get
            Return "D"
        End Get
    End Property

    ''' <summary>
    ''' Concrete is cleared before filling, so only these seven grades remain; diameters are
    ''' appended without clearing, so the list holds whatever was already there followed by 8 to 25.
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
        _BarDiameterList.Add(20)
        _BarDiameterList.Add(25)

    End Sub

End Class
