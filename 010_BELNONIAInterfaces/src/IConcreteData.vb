''' <summary>
''' Material values of one concrete class, with the status of looking them up.
''' </summary>
Public Interface IConcreteData
    ReadOnly Property ConcrDataStatus As ICalculationStatus

    ''' <summary>
    ''' fck,cube ist der Wert für die Festigkeit eines Betons im Alter von 28 Tagen
    ''' </summary>
    ReadOnly Property F_ck_cube As Double

    ''' <summary>
    ''' fck; fck,cyl ist der Wert für die Festigkeit eines Betons im Alter von 28 Tagen
    ''' </summary>
    ReadOnly Property F_ck_cyl As Double

    ''' <summary>
    ''' E: ist der Wert für den E-Modul eines Betons
    ''' </summary>
    ReadOnly Property E_Modul As Double

    ReadOnly Property Concrete_Class As String

    ''' <summary>
    ''' Computed on request from the concrete class rather than stored.
    ''' </summary>
    Function fctk_0_05() As Double

    Function F_ctm() As Double

    Function F_cd() As Double
End Interface
