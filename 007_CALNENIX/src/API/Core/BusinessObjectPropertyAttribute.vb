Namespace API.Core
  ''' <summary>
  ''' Schema facts of a business-object property: its name, key, order, list and importance.
  ''' </summary>
  Public Class BusinessObjectPropertyAttribute
    Inherits Attribute

    Public Sub New(Optional ByVal Name As String = Nothing)
      Me.Name = Name
    End Sub

    Public ReadOnly Property Name As String
    Public Property IsKey As Boolean
    Public Property KeyDBObjectIndex As Integer
    Public Property Sequence As Integer
    Public Property Important As Boolean
    Public Property ListCode As String
  End Class
End Namespace
