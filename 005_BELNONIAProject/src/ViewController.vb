' Connects one model to the views attached to it and to a guard service that checks each change.
' Model events, SendMessage calls and refreshes all pass through OnPropertyChanged. There the
' guard reacts first, any follow-up changes it causes are gathered, and views receive a single
' event naming them all. A new instance starts with its own position for the given design code and
' then follows the application's selection: each selected structure position is cloned, becomes
' the model, and a calculation is started. Attach and Detach subscribe a view's handler to the
' controller's event, not to the model's.
Imports System.Runtime.Serialization
Imports SellaVia.Common
Imports SellaVia.Data
''' <summary>
''' ViewControler muss als Instanz einmal im Hauptfenster und einmal in den Views bereitgestellt werden
''' Der Controler verweist auf ein Model und kümmert sich darum aktuallisieren QAS oder die Properties im Hauptfenster
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class ViewController
    Implements IViewController, ISerializable, IDataSelectedElementHandling

    Private _Calculation As BELNONIA.Interfaces.ICalculation = Nothing
    Private _guard As BELNONIA.Interfaces.IGuardService
    ''' <summary>
    ''' True while no guard check is running. OnPropertyChanged lowers it during GuardCheck, so
    ''' nested events are queued in _GuardChangeList instead of being raised.
    ''' </summary>
    Private _GuardDoNotWorking As Boolean = True
    Private _GuardChangeList As New List(Of System.ComponentModel.PropertyChangedEventArgs)

    Private locPosition As BELNONIAPosition
    Private AppData As BELNONIAData = BELNONIAData.GetInstance()

#Region "Properties"
    Private mModel As IModel = Nothing
    Private mEnabled As Boolean = True
    Private _WorkPlace As String = String.Empty

#Region "IViewControler"
    Public ReadOnly Property Name As String Implements IViewController.Name
        Get
            Return Me.GetType().Name
        End Get
    End Property
    Public Shadows Property Model As IModel Implements IViewController.Model
        Get
            Return mModel
        End Get
        Set(value As IModel)
            ' Setting the same instance does nothing and raises no "IModel" event. Setting Nothing
            ' unhooks the old model, passes Nothing to the guard and raises nothing.
            If mModel Is value Then Return

            If mModel IsNot Nothing Then
                RemoveHandler CType(mModel, System.ComponentModel.INotifyPropertyChanged).PropertyChanged, AddressOf ModelPropertyChanged
            End If

            mModel = value

            ' The guard is told before the new model's handler is attached and before views hear
            ' "IModel", so it already checks the new model when that event arrives.
            If _guard IsNot Nothing Then _guard.Model = mModel
            If mModel IsNot Nothing Then
                AddHandler CType(mModel, System.ComponentModel.INotifyPropertyChanged).PropertyChanged, AddressOf ModelPropertyChanged
                OnPropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IModel"))
            End If
        End Set
    End Property

    Public Property Enabled As Boolean Implements IViewController.Enabled
        Get
            Return mEnabled
        End Get
        Set(value As Boolean)
            mEnabled = value
        End Set
    End Property

    Public Property WorkPlace As String Implements IViewController.WorkPlace
        Get
            Return _WorkPlace
        End Get
        Set(value As String)
            ' Raises WorkPlaceChanged on every assignment, even when the value is unchanged.
            _WorkPlace = value
            OnWorkPlaceChanged()
        End Set
    End Property

#End Region

#End Region

#Region "Methods"
    Public Sub ModelPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        OnPropertyChanged(sender, e)
    End Sub

    Public Sub Attach(view As IView) Implements IViewController.Attach
        AddHandler PropertyChanged, AddressOf view.ModelPropertyChanged
    End Sub

    Public Sub Detach(view As IView) Implements IViewController.Detach
        RemoveHandler PropertyChanged, AddressOf view.ModelPropertyChanged
    End Sub

    Public Sub Refresh() Implements IViewController.Refresh
        OnPropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IModel"))
    End Sub

    ''' <summary>
    ''' Arbitrary names pass through the same guarding and merging as model changes, and they are
    ''' dropped while Enabled is False.
    ''' </summary>
    Public Sub SendMessage(sender As Object, info As String) Implements IViewController.SendMessage
        OnPropertyChanged(sender, New System.ComponentModel.PropertyChangedEventArgs(info))
    End Sub

#Region "IViewControler Events"
    Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements IViewController.PropertyChanged
    Protected Sub OnPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        ' While disabled, events are discarded rather than queued, so nothing is replayed when
        ' Enabled is set back to True. A Refresh after enabling resends "IModel".
        If mEnabled = False Then Return
        If _GuardDoNotWorking Then
            _GuardDoNotWorking = False
            _GuardChangeList.Clear()

            ' Any event raised while the guard runs, for instance by model changes it makes, comes
            ' back into this method with the flag False and is only appended to the list.
            If _guard IsNot Nothing Then _guard.GuardCheck(e)

            _GuardDoNotWorking = True
            Dim strInfos As String
            Select Case e.PropertyName
                ' A model switch is passed on unchanged, and any names collected during the check
                ' are dropped.
                Case "IModel" : RaiseEvent PropertyChanged(sender, e)
                Case Else
                    strInfos = e.PropertyName
                    ' Names are joined with "|": if event "A" triggers "B" and "C" during its
                    ' check, views receive one event "A|B|C" with the original sender.
                    For i As Integer = 0 To _GuardChangeList.Count - 1
                        strInfos &= "|" & _GuardChangeList.Item(i).PropertyName
                    Next
                    RaiseEvent PropertyChanged(sender, New System.ComponentModel.PropertyChangedEventArgs(strInfos))
            End Select
        Else
            _GuardChangeList.Add(e)
        End If
    End Sub

    Public Event WorkPlaceChanged(sender As Object, e As System.EventArgs) Implements IViewController.WorkPlaceChanged
    Protected Sub OnWorkPlaceChanged()
        RaiseEvent WorkPlaceChanged(Me, System.EventArgs.Empty)
    End Sub
#End Region

#End Region

#Region "Construktors"
    Public Sub New()
        locPosition = New BELNONIAPosition("DIN 1045-1")
        ' The guard is fetched before Model is assigned, so the setter can hand it the starting
        ' position.
        _guard = ApplicationServices.GetInstance().GetService(GetType(BELNONIA.Interfaces.IGuardService))
        Model = locPosition
        AddHandler AppData.SelectedElementChanged, AddressOf DataSelectedElementChanged
    End Sub

    Public Sub New(DesignCode As String)
        locPosition = New BELNONIAPosition(DesignCode)
        _guard = ApplicationServices.GetInstance().GetService(GetType(BELNONIA.Interfaces.IGuardService))
        Model = locPosition
        AddHandler AppData.SelectedElementChanged, AddressOf DataSelectedElementChanged
    End Sub

    ''' <summary>
    ''' Reads nothing, and GetObjectData writes nothing, so a deserialized controller has only its
    ''' field initializers: no model, no guard and no selection subscription.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    End Sub

    Public Sub GetObjectData(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData

    End Sub
#End Region

#Region "Window Events"

    Public Sub DataSelectedElementChanged(sender As Object, e As System.EventArgs) Implements IDataSelectedElementHandling.DataSelectedElementChanged
        ' Only a selected structure position is taken. No selection, or any other kind of element,
        ' keeps the current model.
        If AppData.SelectedElement Is Nothing OrElse TypeOf (AppData.SelectedElement) IsNot StructurePosition Then Return
        ' The selection is cloned, and the clone becomes the model and the specification for new
        ' positions.
        locPosition = AppData.SelectedElement.Clone()
        Model = locPosition
        StructureComponent.SpecificationForNewPosition = locPosition
        ' The calculation service is looked up once, on the first accepted selection, and it is
        ' started only while the controller is enabled.
        If _Calculation Is Nothing Then _Calculation = ApplicationServices.GetInstance().GetService(GetType(BELNONIA.Interfaces.ICalculation))
        If mEnabled Then _Calculation.start()
    End Sub

    Public Sub DataSelectedElementChanging(sender As Object, e As System.EventArgs) Implements IDataSelectedElementHandling.DataSelectedElementChanging
    End Sub
#End Region

End Class
