' Holds the main application options and reports some of their changes through OptionChanged. Only
' ShowCalcButton is read from and written back to the SellaVia settings store under "Options". The
' reinforcement factory choice raises the event without persisting, and the height and strategy
' options neither persist nor notify.
Imports BELNONIA.Interfaces


Public Class MainOptions
    Implements IMainOptions

#Region "fields"
    Private _showCalcButton As Boolean
    Public Enum AutoReinforcementFactoryType
        optimiced
        optimicedWithDataBase
        onlyDataBase
    End Enum

    ''' <summary>
    ''' These defaults apply to every new instance, since the constructor loads only ShowCalcButton
    ''' from settings.
    ''' </summary>
    Dim _AutoReinforcementFactory As AutoReinforcementFactoryType = AutoReinforcementFactoryType.optimiced
    Dim _RegularStrategyName As String = "Default"
    Dim _OptimizeStrategyName As String = "Default"
    Dim _DefaultHeightCalculation As Boolean = True
    Private _PlusService As IHiddenplusService


    ''' <summary>
    ''' Event throw out when field value of this model is changed
    ''' </summary>
    ''' <remarks></remarks>
    Public Event OptionChanged(sender As Object, e As EventArgs) Implements IMainOptions.OptionChanged

#End Region


#Region "IMainOption interface"
    Sub New()
        ' Defaults to True when the settings store has no ShowCalcButton value.
        _showCalcButton = SellaVia.Setting.GetValue(Of Boolean)("Options", "ShowCalcButton", True)
    End Sub
    Public Property DefaultHeightCalculation As Boolean Implements IMainOptions.DefaultHeightCalculation
        Get
            Return _DefaultHeightCalculation
        End Get
        Set(value As Boolean)
            _DefaultHeightCalculation = value
        End Set
    End Property

    Public ReadOnly Property Name As String Implements IMainOptions.Name
        Get
            Return Me.GetType().Name
        End Get
    End Property

    Public Property ShowCalcButton As Boolean Implements IMainOptions.ShowCalcButton
        Get
            Return _showCalcButton
        End Get
        Set(value As Boolean)
            If _showCalcButton <> value Then
                _showCalcButton = value
                ' The value is stored in its string form, "True" or "False", before listeners are
                ' notified.
                SellaVia.Setting.SetValue("Options", "ShowCalcButton", value.ToString)
                OptionChanges()
            End If
        End Set
    End Property

    Public Property RegularStrategyName As String Implements IMainOptions.RegularStrategyName
        Get
            Return _RegularStrategyName
        End Get
        Set(value As String)
            ' Assigning a strategy name raises no OptionChanged, so listeners see the new name
            ' only by reading the property.
            _RegularStrategyName = value
        End Set
    End Property

    Public Property OptimizeStrategyName As String Implements IMainOptions.OptimizeStrategyName
        Get
            Return _OptimizeStrategyName
        End Get
        Set(value As String)
            _OptimizeStrategyName = value
        End Set
    End Property

    Public Property AutoReinforcementFactory As AutoReinforcementFactoryType
        Get
            Return _AutoReinforcementFactory
        End Get
        Set(value As AutoReinforcementFactoryType)
            ' Only a different value raises OptionChanged, so setting the current choice again
            ' stays silent.
            If _AutoReinforcementFactory <> value Then
                _AutoReinforcementFactory = value
                OptionChanges()
            End If
        End Set
    End Property

#End Region

#Region "Methods"
    Private Sub OptionChanges()
        RaiseEvent OptionChanged(Me, EventArgs.Empty)
    End Sub

#End Region

End Class
