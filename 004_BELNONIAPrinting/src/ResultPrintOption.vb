''' <summary>
''' Holds the print options that select which result sections are printed and how colours are
''' rendered, exposed through IPrintOption. Input, loads, Reinforcement and CalcResults start as
''' True, and OptimizedForFax and ColorBlackWhite start as False. Each property is a plain get/set
''' over its backing field, with no checks. PagePrintingPartList reads loads to decide whether to
''' print at all, and reads OptimizedForFax and ColorBlackWhite to choose its header fill.
''' </summary>
Public Class ResultPrintOption

    Implements Interfaces.IPrintOption

    Private _Input As Boolean = True
    Public Property Input As Boolean Implements Interfaces.IPrintOption.Input
        Get
            Return Me._Input
        End Get
        Set(ByVal Value As Boolean)
            Me._Input = Value
        End Set
    End Property

    Private _loads As Boolean = True
    Public Property loads As Boolean Implements Interfaces.IPrintOption.loads
        Get
            Return Me._loads
        End Get
        Set(ByVal Value As Boolean)
            Me._loads = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs Reinforcement, although the field name differs from the property name.
    ''' </summary>
    Private _ReinforcementDetail As Boolean = True
    Public Property Reinforcement As Boolean Implements Interfaces.IPrintOption.Reinforcement
        Get
            Return Me._ReinforcementDetail
        End Get
        Set(ByVal Value As Boolean)
            Me._ReinforcementDetail = Value
        End Set
    End Property

    Private _CalcResults As Boolean = True
    Public Property CalcResults As Boolean Implements Interfaces.IPrintOption.CalcResults
        Get
            Return Me._CalcResults
        End Get
        Set(ByVal Value As Boolean)
            Me._CalcResults = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, PagePrintingPartList fills table headers white and never reads ColorBlackWhite.
    ''' </summary>
    Private _OptimizedForFax As Boolean = False
    Public Property OptimizedForFax As Boolean Implements Interfaces.IPrintOption.OptimizedForFax
        Get
            Return Me._OptimizedForFax
        End Get
        Set(ByVal Value As Boolean)
            Me._OptimizedForFax = Value
        End Set
    End Property

    Private _ColorBlackWhite As Boolean = False
    Public Property ColorBlackWhite As Boolean Implements Interfaces.IPrintOption.ColorBlackWhite
        Get
            Return Me._ColorBlackWhite
        End Get
        Set(ByVal Value As Boolean)
            Me._ColorBlackWhite = Value
        End Set
    End Property

    ''' <summary>
    ''' The fallback is the current culture name from index 3 on, so "de-DE" gives "DE". It is
    ''' computed at every construction, even when the setting exists. A culture name shorter than
    ''' three characters gives an empty fallback.
    ''' </summary>
    Public Property Address As String = SellaVia.Setting.GetValue(Of String)("Culture", "Address", If(Threading.Thread.CurrentThread.CurrentCulture.Name.Length >= 3, Threading.Thread.CurrentThread.CurrentCulture.Name.Substring(3), String.Empty)) Implements Interfaces.IPrintOption.Address
End Class
