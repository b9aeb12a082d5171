' Describes one audit region for an agency: its region and break codes, description and sort
' order, read-only audit stamps, and a get-only Details collection of its detail lines.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionAuditRegionMaster classes implement.
  ''' </summary>
  Public Interface ISubscriptionAuditRegionMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AuditAgencyCode() As CALNENIX.API.Core.ICode
    Property AuditRegionBreakCode() As String
    Property Description() As String
    Property SortOrder() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Details() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionDetails
    Property AuditRegionCode() As String
    ''' <summary>
    ''' Takes country, state and description, but no agency or region code.
    ''' </summary>
    Function CreateAuditRegionDetail(CountryCode As String, StateCode As String, Description As String) As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionDetail
  End Interface
End Namespace
