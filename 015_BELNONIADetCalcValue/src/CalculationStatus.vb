' Holds the outcome of a calculation: an OK flag plus lists of errors, warnings and informations.
' Warnings and informations are keyed by message ID, and the two manager methods keep at most one
' entry per ID in each list. A True flag adds the message if its ID is absent, and False removes
' the stored entry with that ID. IsOK is read-only through the interface, so code holding the
' concrete class writes the flag through SetOk instead.
Imports BELNONIA.Interfaces
<Serializable()> _
Public Class CalculationStatus
    Implements ICalculationStatus

    ' contains the Calc Status
    Private _IsOk As Boolean
    ' contains a list of calcExceptions
    Private _ErrorList As New List(Of CalcException)
    Private _WarningsList As New List(Of CalcMessage)
    Private _InformationList As New List(Of CalcMessage)

    ' contains a list of calcExceptions
    Public ReadOnly Property ErrorList() As List(Of CalcException) Implements ICalculationStatus.ErrorList
        Get
            Return _ErrorList
        End Get
    End Property

    Public ReadOnly Property IsOK As Boolean Implements ICalculationStatus.IsOK
        Get
            Return _IsOk
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes the same field that IsOK returns; it is not part of ICalculationStatus,
    ''' which is why Concr_Data casts its status to this class before setting it.
    ''' </summary>
    Public Property SetOk As Boolean
        Get
            SetOk = _IsOk
        End Get
        Set(value As Boolean)
            _IsOk = value
        End Set
    End Property

    ''' <summary>
    ''' Enthält eine Liste der Infomrationen
    ''' </summary>
    Public ReadOnly Property InformationList() As Generic.List(Of CalcMessage) Implements ICalculationStatus.InformationList
        Get
            Return _InformationList
        End Get
    End Property

    Public ReadOnly Property WarningsList() As Generic.List(Of CalcMessage) Implements ICalculationStatus.WarningsList
        Get
            Return _WarningsList
        End Get
    End Property
    ' constructor
    Public Sub New(ByVal IsOK As Boolean)
        _IsOk = IsOK

    End Sub
    ' constructor
    Public Sub New(ByVal IsOK As Boolean, ByVal ErrorList As List(Of CalcException))
        _IsOk = IsOK
        ' Replaces the empty list created with the field, so caller and status share one list
        ' instance and additions through either are seen by both; passing Nothing leaves ErrorList
        ' as Nothing.
        _ErrorList = ErrorList
    End Sub
    ''' <summary>
    ''' Linear search that returns the first entry with a matching ID, or Nothing, which the manager
    ''' methods and isInformationID treat as absent.
    ''' </summary>
    Private Function GetCalcInfo(id As Integer) As CalcMessage
        For i = 0 To _InformationList.Count - 1
            If _InformationList(i).ID = id Then
                Return _InformationList(i)
            End If
        Next
        Return Nothing
    End Function
    Public Sub StatusInfoListManager(ByVal locInformation As CalcMessage, ByVal ErrorStatus As Boolean)
        ' Handles adding or removing
        If ErrorStatus Then
            ' A second message with an already stored ID is ignored, even if its text differs, so
            ' the first one added stays.
            If GetCalcInfo(locInformation.ID) Is Nothing Then
                _InformationList.Add(locInformation)
            End If
        Else
            If Not GetCalcInfo(locInformation.ID) Is Nothing Then
                ' Removes the stored entry found by ID rather than locInformation itself, so a
                ' different object carrying the same ID still clears it.
                _InformationList.Remove(GetCalcInfo(locInformation.ID))
            End If
        End If
    End Sub

    Private Function GetCalcWarning(id As Integer) As CalcMessage
        For i = 0 To _WarningsList.Count - 1
            If _WarningsList(i).ID = id Then
                Return _WarningsList(i)
            End If
        Next
        Return Nothing
    End Function

    Public Sub StatusWarningListManager(ByVal locWarning As CalcMessage, ByVal ErrorStatus As Boolean)
        ' Handles adding or removing
        If ErrorStatus Then
            If GetCalcWarning(locWarning.ID) Is Nothing Then
                _WarningsList.Add(locWarning)
            End If
        Else
            If Not GetCalcWarning(locWarning.ID) Is Nothing Then
                _WarningsList.Remove(GetCalcWarning(locWarning.ID))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the matching message or Nothing, not a Boolean, so callers test the result against
    ''' Nothing.
    ''' </summary>
    Public Function isInformationID(ID As Integer) As CalcMessage Implements ICalculationStatus.isInformationID
        Return GetCalcInfo(ID)
    End Function


    Public Function isWarningID(ID As Integer) As CalcMessage Implements ICalculationStatus.isWarningID
        Return GetCalcWarning(ID)
    End Function

End Class
