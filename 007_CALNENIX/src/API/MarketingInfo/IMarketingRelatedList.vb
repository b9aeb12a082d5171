' Pairs a String ListCode with a RelatedListCode inside an organization and unit. It carries an
' exclusion flag, a record count and read-only audit fields.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingRelatedList classes implement.
  ''' </summary>
  Public Interface IMarketingRelatedList
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ExclusionFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ListCode() As String
    Property RelatedListCode() As String
    ''' <summary>
    ''' Read-only and typed IMarketingListMaster, so it cannot be replaced through this interface,
    ''' while ListCode itself is only a String.
    ''' </summary>
    ReadOnly Property MarketingListInfo() As CALNENIX.API.MarketingInfo.IMarketingListMaster
    Property RecordCount() As Long
    Property Description() As String
    ReadOnly Property Department() As String
  End Interface
End Namespace
