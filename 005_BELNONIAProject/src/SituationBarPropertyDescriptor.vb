' Exposes the Situation of a Bar as an editable entry named Lage for property grids and other
' TypeDescriptor consumers. Reads and writes go straight to Bar.SituationOfBar; any other
' component reads as Nothing and ignores writes.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports BELNONIA.Interfaces


''' <summary>
''' Property Beschreibung für die Lage von Stäben.
''' </summary>
Friend Class SituationBarPropertyDescriptor
  Inherits PropertyDescriptor

#Region "Constructors"

  Public Sub New()
    ' RefreshPropertiesAttribute.All makes a grid requery every property after this value changes.
    MyBase.New("Lage", {CategoryAttribute.Data, RefreshPropertiesAttribute.All, New DescriptionAttribute("Lage des Stabs"), New CategoryAttribute("Verwaltung")})
  End Sub

#End Region

#Region "Implementation"

  Public Overrides Function CanResetValue(component As Object) As Boolean
    Return False
  End Function

  Public Overrides ReadOnly Property ComponentType As System.Type
    Get
      Return GetType(Bar)
    End Get
  End Property

  Public Overrides Function GetValue(component As Object) As Object
    If TypeOf component Is Bar Then
      Return DirectCast(component, Bar).SituationOfBar
    End If
    Return Nothing
  End Function

  Public Overrides ReadOnly Property IsReadOnly As Boolean
    Get
      Return False
    End Get
  End Property

  Public Overrides ReadOnly Property PropertyType As System.Type
    Get
      Return GetType(Situation)
    End Get
  End Property

  Public Overrides Sub ResetValue(component As Object)
    'Nix tun
  End Sub

  Public Overrides Sub SetValue(component As Object, value As Object)
    If TypeOf component Is Bar Then
      ' A value that is not a Situation makes DirectCast throw InvalidCastException.
      DirectCast(component, Bar).SituationOfBar = DirectCast(value, Situation)
    End If
  End Sub

  ''' <summary>
  ''' Returning False here and in CanResetValue means the value is never offered for reset or
  ''' treated as differing from a default.
  ''' </summary>
  Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
    Return False
  End Function

#End Region

End Class
