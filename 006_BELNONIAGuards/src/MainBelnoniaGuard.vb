' Provides one shared guard service. A GeometryGuard is built with the same IGuardInfo list this
' class exposes, and its ListChanged event only sets a flag. GuardCheck runs the geometry check
' and sets GuardOK from whether the list is empty. It then raises GuardInfo once if the flag was
' set.
Imports System.ComponentModel
Imports BELNONIA.Interfaces
Imports BELNONIA.Project
Imports SellaVia.Common

Public NotInheritable Class MainBelnoniaGuard
    Implements IGuardService

    Private Shared locMainBelnoniaGuard As MainBelnoniaGuard
    ''' <summary>
    ''' Makes GetInstance run one caller at a time, so concurrent first calls create only one
    ''' instance.
    ''' </summary>
    Private Shared locMutex As New System.Threading.Mutex

    Public Event GuardInfo As IGuardService.GuardInfoEventHandler Implements IGuardService.GuardInfo

    Private _Status As Boolean = False
    Private _InfoList As New List(Of IGuardInfo)
    Private locPosition As BELNONIAPosition
    ''' <summary>
    ''' Receives _InfoList itself, and GuardCheck reads that list's Count to decide the status.
    ''' </summary>
    Private locGeometrieGuard As New GeometryGuard(_InfoList)
    Private IsListChanged As Boolean = False
    Private _ViewContr As IViewController

    Private Sub New()
        MyBase.New
        AddHandler locGeometrieGuard.ListChanged, AddressOf SubGuard_ListChanged
    End Sub

    Public Shared Function GetInstance() As MainBelnoniaGuard
        locMutex.WaitOne()

        Try
            If locMainBelnoniaGuard Is Nothing Then
                locMainBelnoniaGuard = New MainBelnoniaGuard
            End If
        Finally
            locMutex.ReleaseMutex()
        End Try

        Return locMainBelnoniaGuard

    End Function

    ReadOnly Property Position As BELNONIAPosition
        Get
            Return locPosition
        End Get
    End Property

    ReadOnly Property Name As String Implements IGuardService.Name
        Get
            ' Returns the runtime class name, which is always MainBelnoniaGuard because the class
            ' cannot be inherited.
            Return (Me.GetType).Name
        End Get
    End Property

    Public Property Model As SellaVia.Common.IModel Implements IGuardService.Model
        Get
            Return locPosition
        End Get
        Set(ByVal value As SellaVia.Common.IModel)
            ' A model that is not a BELNONIAPosition throws InvalidCastException; Nothing is accepted.
            locPosition = CType(value, BELNONIAPosition)
        End Set
    End Property

    ReadOnly Property GuardOK As Boolean
        Get
            Return _Status
        End Get
    End Property

    Protected Sub OnGuardInfo()
        RaiseEvent GuardInfo(Me, EventArgs.Empty)
    End Sub

    Private Sub SubGuard_ListChanged(sender As Object, e As EventArgs)
        ' Only records the change, and the notification waits until the end of GuardCheck.
        IsListChanged = True
    End Sub

    ''' <summary>
    ''' If the check leaves two entries, _Status becomes False and False is returned. The flag is
    ''' cleared before GuardInfo is raised, so each detected change fires the event at most once.
    ''' </summary>
    Public Function GuardCheck(e As PropertyChangedEventArgs) As Boolean Implements IGuardService.GuardCheck
        locGeometrieGuard.Check(e.PropertyName)
        _Status = (_InfoList.Count = 0)
        If IsListChanged Then
            IsListChanged = False
            OnGuardInfo()
        End If
        Return _Status
    End Function

    Public ReadOnly Property GuardInfoList As List(Of IGuardInfo) Implements IGuardService.GuardInfoList
        Get
            Return _InfoList
        End Get
    End Property
End Class
