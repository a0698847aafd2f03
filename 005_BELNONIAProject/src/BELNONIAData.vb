Imports SellaVia.Data
Imports System.Threading
Imports SellaVia.Test.XML
Imports SellaVia
Imports SellaVia.Data.DatabaseExtension
Imports SellaVia.Common.Extensions
''' <summary>
''' Globale Instanz auf alle Daten der Anwendung
''' </summary>
''' <remarks>Singleton:
''' GetInstance: erzeugt bzw. gibt die einmalige Instanz dieser Klasse zurück
''' </remarks>
Public Class BELNONIAData
    Inherits StructureData

    Private Shared locData As BELNONIAData
    Private Shared locMutex As New Mutex
    ''' <summary>
    ''' The Mutex makes creation happen only once even with concurrent callers. Shadows hides the
    ''' base GetInstance, so it must be called through BELNONIAData to get this type.
    ''' </summary>
    Public Shared Shadows Function GetInstance() As BELNONIAData
        locMutex.WaitOne()
        Try
            If locData Is Nothing Then locData = New BELNONIAData
        Finally
            locMutex.ReleaseMutex()
        End Try
        Return locData
    End Function

    Public Sub New()
        MyBase.New(GetType(BELNONIAData).Assembly, "")
        ' Files default to the extension "CRE".
        Me.DefaultFileExtension = "CRE"
    End Sub

End Class
