' Abstract base for a design code: subclasses supply the identifiers, while this class holds the
' shared material list, bar diameters, units and a fixed list of ten product names. Every list
' property returns the same live instance, so callers and subclasses add entries to it directly,
' since there are no setters.
Imports SellaVia.Common
Imports SellaVia.Measurement

Public MustInherit Class DesignCode
    Implements IDesignCode

#Region "IDesignCode"

    Public MustOverride ReadOnly Property ID As String Implements IDesignCode.ID


    Public MustOverride ReadOnly Property ContryCode As Integer Implements IDesignCode.ContryCode

    Public MustOverride ReadOnly Property ContryID As String Implements IDesignCode.ContryID

#Region "MeasurementsSupport"
    ''' <summary>
    ''' Private and empty here, so it can only be filled through the Concrete property.
    ''' </summary>
    Private _Concrete As New List(Of Concrete)
    Private _ThornList As New List(Of String)
    Protected _BarDiameterList As New List(Of Double)
    ''' <summary>
    ''' Protected defaults (cm, kN/m, kN) that a subclass may overwrite in its constructor. The
    ''' properties only read them.
    ''' </summary>
    Protected _MainLinearUnit As MeasurementUnit(Of Linear) = Linear.cm
    Protected _LineloadUnit As MeasurementUnit(Of Lineload) = Lineload.kN_m
    Protected _PointloadUnit As MeasurementUnit(Of Pointload) = Pointload.kN

    Public ReadOnly Property Concrete As List(Of Concrete) Implements IDesignCode.Concrete
        Get
            Return Me._Concrete
        End Get
    End Property

    Public ReadOnly Property MainLinearUnit As MeasurementUnit(Of Linear) Implements IDesignCode.MainLinearUnit
        Get
            Return Me._MainLinearUnit
        End Get
    End Property

    Public ReadOnly Property LineloadUnit As MeasurementUnit(Of Lineload) Implements IDesignCode.LineloadUnit
        Get
            Return Me._LineloadUnit
        End Get
    End Property

    Public ReadOnly Property BarDiameterList As List(Of Double) Implements IDesignCode.BarDiameterList
        Get
            Return Me._BarDiameterList
        End Get
    End Property

    Public ReadOnly Property PointloadUnit As MeasurementUnit(Of Pointload) Implements IDesignCode.PointloadUnit
        Get
            Return Me._PointloadUnit
        End Get
    End Property
#End Region

    Public ReadOnly Property ThornList As List(Of String) _
        Implements IDesignCode.ThornList
        Get
            Return Me._ThornList
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Runs before any subclass constructor body, so subclasses see all ten entries already present
    ''' and may add or remove entries.
    ''' </summary>
    Public Sub New()
        Me._ThornList.Add("HSD BELNONIA 122")
        Me._ThornList.Add("HSD BELNONIA 122 V")
        Me._ThornList.Add("HSD BELNONIA 124")
        Me._ThornList.Add("HSD BELNONIA 124 V")
        Me._ThornList.Add("HSD BELNONIA 128")
        Me._ThornList.Add("HSD BELNONIA 128 V")
        Me._ThornList.Add("HSD BELNONIA 134")
        Me._ThornList.Add("HSD BELNONIA 134 V")
        Me._ThornList.Add("HSD BELNONIA 140")
        Me._ThornList.Add("HSD BELNONIA 140 V")
    End Sub
End Class
