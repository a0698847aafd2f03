' A trace switch whose default constructor registers it as "MainSwitch" with a description from
' the project resources, while the other constructors pass their arguments straight to
' TraceSwitch.
Imports System.Diagnostics
Imports SellaVia.Common
Public Class BELNONIATraceSwitch
    Inherits TraceSwitch
    Implements ITraceSwitch


    ''' <summary>
    ''' Returns the runtime type name, not the switch's display name.
    ''' </summary>
    Public ReadOnly Property Name As String Implements ITraceSwitch.Name
        Get
            Return Me.GetType.Name
        End Get
    End Property
    Public Sub New()
        MyBase.New("MainSwitch", My.Resources.BelnoniaProjectResx.ImportantMessages)
    End Sub

    Public Sub New(ByVal displayName As String, ByVal discription As String)
        MyBase.New(displayName, discription)
    End Sub
    Public Sub New(ByVal displayName As String, ByVal discription As String, ByVal defaultSwitchValue As String)
        MyBase.New(displayName, discription, defaultSwitchValue)
    End Sub

End Class
