''' <summary>
''' Geometry of the unit joint plus component values for both sides of the joint.
''' </summary>
Public Interface IComponentData
    ''' <summary>
    ''' Plain doubles without units, so callers must agree on the unit used.
    ''' </summary>
    ReadOnly Property UJ_width As Double
    ReadOnly Property UJ_length As Double
    ReadOnly Property UJ_dy As Double
    ReadOnly Property UJ_hight As Double
    ReadOnly Property UJ_dx As Double

    ''' <summary>
    ''' Wenn C1 NaN ist, ist der erste UJ oben angeordnet und das Ergebnis bei der Abfrage von C1 liefert die Höhe bis zur Mitte des UJ. Ist C1 ungleich Null, dann wird das Ergebnis bis zum Rand des UJ berechnet.
    ''' </summary>
    ReadOnly Property CompValues1 As IComponentValues
    ''' <summary>
    ''' Wenn C1 NaN ist, ist der zweite UJ oben angeordnet und das Ergebnis bei der Abfrage von C1 liefert die Höhe bis zur Mitte des UJ. Ist C1 ungleich Null, dann wird das Ergebnis bis zum Rand des UJ berechnet.
    ''' </summary>
    ReadOnly Property CompValues2 As IComponentValues
    ''' <summary>
    ''' Status of reading the component data; check it before using the values above.
    ''' </summary>
    ReadOnly Property status As ICalculationStatus
End Interface
