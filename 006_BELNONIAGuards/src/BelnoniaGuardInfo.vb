' Holds one guard message as an integer ID and text, exposed through IGuardInfo. It also carries a
' severity that stays isError unless the three-argument constructor supplies another.
Imports BELNONIA.Interfaces

Public Class BelnoniaGuardInfo
    Implements IGuardInfo

    Public Enum statustype
        isError
        Warning
        info
    End Enum

    Private _GuardInfoID As Integer
    Private _GuardInfo As String
    ''' <summary>
    ''' Initialized here so objects built with the two-argument constructor report isError.
    ''' </summary>
    Private _status As statustype = statustype.isError

    Protected Sub New()
    End Sub

    Public Sub New(ByVal GuardInfoID As Integer, GuardInfo As String)
        _GuardInfoID = GuardInfoID
        _GuardInfo = GuardInfo
    End Sub

    Public Sub New(ByVal GuardInfoID As Integer, GuardInfo As String, status As statustype)
        ' Chains to the two-argument constructor first, then overwrites the default severity.
        Me.New(GuardInfoID, GuardInfo)
        _status = status
    End Sub

    ReadOnly Property Status As statustype
        Get
            Return _status
        End Get
    End Property

    ReadOnly Property ID As Integer Implements IGuardInfo.ID
        Get
            Return _GuardInfoID
        End Get
    End Property

    ReadOnly Property Message As String Implements IGuardInfo.Message
        Get
            Return _GuardInfo
        End Get
    End Property

End Class
