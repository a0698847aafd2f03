' Outcome of a calculation step: a pass flag, errors as CalcException, and warnings and
' information as CalcMessage.
Imports System.Collections.Generic
Imports SellaVia.Common

Public Interface ICalculationStatus
    ReadOnly Property IsOK As Boolean

#Region "Fehlerliste"
    ReadOnly Property ErrorList As List(Of CalcException)

    ReadOnly Property WarningsList As List(Of CalcMessage)

    ReadOnly Property InformationList As List(Of CalcMessage)
#End Region

    ''' <summary>
    ''' Looks up a warning by its numeric ID, the same ID that CalcMessage carries.
    ''' </summary>
    Function isWarningID(ID As Integer) As CalcMessage

    Function isInformationID(ID As Integer) As CalcMessage
End Interface
