' One query view. It holds a name, caption, description and flags, four integer levels and
' read-only audit fields. Three read-only child collections hang off it: columns, saved queries
' and securities.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataQueryView classes implement.
  ''' </summary>
  Public Interface IMetadataQueryView
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ViewName() As String
    Property ViewCaption() As String
    Property SystemFlag() As Boolean
    Property Description() As String
    ''' <summary>
    ''' Query and search each get their own error level and warning level as plain integers. The
    ''' interface sets no range or order between them.
    ''' </summary>
    Property QueryErrorLevel() As Integer
    Property QueryWarningLevel() As Integer
    Property SearchErrorLevel() As Integer
    Property SearchWarningLevel() As Integer
    Property AvailableForQueryFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Columns, SavedQuerys and Securities have only getters, so callers edit the returned
    ''' collections in place rather than replacing them.
    ''' </summary>
    ReadOnly Property Columns() As CALNENIX.API.MetaDataInfo.IMetadataQueryViewColumns
    ReadOnly Property SavedQuerys() As CALNENIX.API.MetaDataInfo.IMetadataSavedQuerys
    Property PublicFlag() As Boolean
    ReadOnly Property Securities() As CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurities
  End Interface
End Namespace
