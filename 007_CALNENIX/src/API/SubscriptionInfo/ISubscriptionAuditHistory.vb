' Describes one audit history row for a parent product within an organization unit on a statement
' date. It holds paid, non-paid, post-expire, average annual price and claim-year figures as
' Decimals.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionAuditHistory classes implement.
  ''' </summary>
  Public Interface ISubscriptionAuditHistory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ParentProduct() As String
    Property StatementDate() As Date
    Property PostExpire() As Decimal
    Property AverageAnnualPrice() As Decimal
    Property QualifiedNonPaid() As Decimal
    Property CirculationClaimYear() As Decimal
    Property QualifiedPaid() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' TotalQualified is a get-only Long, while QualifiedPaid and QualifiedNonPaid are settable
    ''' Decimals.
    ''' </summary>
    ReadOnly Property TotalQualified() As Long
  End Interface
End Namespace
