Namespace Global.Milerel.DataServices.Common.Interfaces

  ''' <summary>
  ''' Marks the entity classes of a data model; their public properties are read and written by
  ''' reflection.
  ''' </summary>
  Public Interface BusinessEntity
  End Interface

End Namespace
