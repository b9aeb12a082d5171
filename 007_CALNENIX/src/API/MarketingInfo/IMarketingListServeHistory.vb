' Contract for a single serve history record: organization keys, a list code, an email date with a
' recipient count, and audit fields that callers can read but not assign.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingListServeHistory classes implement.
  ''' </summary>
  Public Interface IMarketingListServeHistory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MarketingListServeHistoryId() As Int64
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property EmailDate() As Date
    Property RecipientCount() As Int64
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    Property ListCode() As String
  End Interface
End Namespace
