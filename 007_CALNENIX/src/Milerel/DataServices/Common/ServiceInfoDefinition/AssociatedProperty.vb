Namespace Global.Milerel.DataServices.Common.ServiceInfoDefinition

  ''' <summary>
  ''' A property named by another part of the model, such as a primary key of an entity.
  ''' </summary>
  <Serializable()>
  Public Class AssociatedProperty
    Public Property Name As String
  End Class

End Namespace
