Namespace API.Core
  ''' <summary>
  ''' Kinds of database field named by DatabaseFieldAttribute.
  ''' </summary>
  Public Enum DatabaseFieldTypeEnum
    KeyField
    ValueField
    [ReadOnly]
  End Enum
End Namespace
