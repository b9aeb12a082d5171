' One saved query on a view. It holds a name, a description, the generated SQL text, a category
' and two BO-prefixed strings, along with audit fields and a read-only collection of detail rows.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataSavedQuery classes implement.
  ''' </summary>
  Public Interface IMetadataSavedQuery
    Inherits CALNENIX.API.Core.IBusinessObject
    Property QueryName() As String
    Property ViewName() As String
    Property Description() As String
    Property GeneratedSql() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Details returns the same collection type as IMetadataQueryViewColumn.SavedQueryDetails.
    ''' </summary>
    ReadOnly Property Details() As CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetails
    Property QueryCategoryCode() As String
    Property BOQueryName() As String
    Property BOParentFolder() As String
  End Interface
End Namespace
