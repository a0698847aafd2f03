Imports SellaVia.Common
Imports SellaVia.Data
Imports SellaVia.Measurement

''' <summary>
''' Interface für die Beschreibung einzelner Bügel-Bewehrungselemente.
''' </summary>
Public Interface IStirrup
    Inherits IModel, IDataXMLValues

    ''' <summary> Der Durchmesser der Längeisen im Bügel.</summary>
    Default Property Diameter(unit As MeasurementUnit(Of Linear)) As Double

    ''' <summary> Die Breite des Bügels.</summary>
    ''' <remarks>
    ''' Axle base is read and written in the unit passed with each call.
    ''' </remarks>
    Property AxleBase(unit As MeasurementUnit(Of Linear)) As Double

    ''' <summary> Die Gesamtlänge des Bügels.</summary>
    ''' <remarks>
    ''' Overall length uses the same unit-per-call scheme as the other lengths.
    ''' </remarks>
    Property OverallLength(unit As MeasurementUnit(Of Linear)) As Double

    ''' <summary> Lage des bügels.</summary>
    Property StirrupForm As StirrupFormType

    ''' <summary> Die Länge der Seitenschenkeln des Bügels.</summary>
    ''' <remarks>
    ''' Side leg length; it depends on StirrupForm which legs exist.
    ''' </remarks>
    Property LengtOfFace(unit As MeasurementUnit(Of Linear)) As Double

    ''' <summary> Die Verankerungslänge der Verankerungselement.</summary>
    ''' <remarks>
    ''' Anchorage length of the anchoring element, in the given unit.
    ''' </remarks>
    Property AnchorageLength(unit As MeasurementUnit(Of Linear)) As Double

    ''' <summary> Die Länge der Haken, die am Bügel angeordnet sind.</summary>
    ''' <remarks>
    ''' Hook length; applies to forms with hooks such as openWithHook.
    ''' </remarks>
    Property HookLength(unit As MeasurementUnit(Of Linear)) As Double
End Interface

''' <summary>
''' Values 0 to 15 are fixed; forms describe open sides, bars on given sides, closed or with
''' hook. Do not reorder.
''' </summary>
Public Enum StirrupFormType
    openLeft = 0
    openAbove = 1
    openRight = 2
    openDown = 3
    BarLeftRight = 4
    BarAboveDown = 5
    BarRightDown = 6
    BarLeftDown = 7
    BarRightAbove = 8
    BarLeftAbove = 9
    BarLeft = 10
    BarRight = 11
    BarAbove = 12
    BarDown = 13
    closed = 14
    openWithHook = 15
    EShape = 16
End Enum
