Namespace Global.Milerel.DataServices.Common.ServiceInfoDefinition

  ''' <summary>
  ''' How an entity may be used: read/write single records, or read-only.
  ''' </summary>
  <Serializable()>
  Public Enum EntityTypeEnum
    TransactionalEntity
    SingleRecord
    ReadOnlyEntity
  End Enum

End Namespace
