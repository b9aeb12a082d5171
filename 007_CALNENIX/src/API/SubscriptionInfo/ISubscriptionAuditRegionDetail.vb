' Describes one detail line of an audit region: agency, country and state codes, a region code and
' a postal-code prefix, with a sort order, a description and read-only audit stamps.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionAuditRegionDetail classes implement.
  ''' </summary>
  Public Interface ISubscriptionAuditRegionDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AuditAgencyCode() As CALNENIX.API.Core.ICode
    Property SortOrder() As Integer
    Property Description() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property CountryCode() As CALNENIX.API.Core.ICode
    Property StateCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' AuditRegionCode is a plain String, while the agency, country and state are ICode values.
    ''' </summary>
    Property AuditRegionCode() As String
    Property PostalCodeStartsWith() As String
  End Interface
End Namespace
