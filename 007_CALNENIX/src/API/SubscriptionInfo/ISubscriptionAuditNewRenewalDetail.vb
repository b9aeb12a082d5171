' Describes one detail line under a new-or-renewal audit entry, linked by SubAuditNewRenewalId,
' holding a statement date, a Paragraph string, one detail text and read-only audit stamps.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionAuditNewRenewalDetail classes implement.
  ''' </summary>
  Public Interface ISubscriptionAuditNewRenewalDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property SubAuditNewRenewalDetailId() As Long
    Property SubAuditNewRenewalId() As Long
    Property StatementDate() As Date
    Property Paragraph() As String
    Property Detail1() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
