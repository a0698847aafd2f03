Imports SellaVia.Common
Imports SellaVia.Data
Imports SellaVia.Measurement

''' <summary>
''' Interface für die Beschreibung der Längseisen
''' </summary>
Public Interface IBar
    Inherits IModel, IDataXMLValues

    ''' <summary> Der Durchmesser des Eisens.</summary>
    Default Property Diameter(unit As MeasurementUnit(Of Linear)) As Double

    ''' <summary> Der Abstand zum Be-/Anushgsechen.</summary>
    ''' <remarks>
    ''' Getter and setter take the unit, so each call states which length unit the value is read
    ''' or written in.
    ''' </remarks>
    Property StirrupCornerDistance(unit As MeasurementUnit(Of Linear)) As Double

    ''' <summary> Die Lage des Eisens im Bauteil, ob es oben liegt oder unten liegt.</summary>
    Property SituationOfBar As Situation

    ''' <summary>Die Länge des Eisens.</summary>
    ''' <remarks>
    ''' Length is read and written in the given unit, as with the diameter indexer.
    ''' </remarks>
    Property OverallLength(unit As MeasurementUnit(Of Linear)) As Double
End Interface

''' <summary>
''' Values are fixed as 0 and 1, so renumbering changes stored or serialized bar positions.
''' </summary>
Public Enum Situation
    up = 0
    down = 1
    Normal = 2
End Enum
