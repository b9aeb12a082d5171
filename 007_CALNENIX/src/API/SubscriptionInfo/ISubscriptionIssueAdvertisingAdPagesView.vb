' Describes one read-only row giving classified and display ad page counts as Decimals for an
' issue, placed by organization, organization unit, media code, ProductId, IssueSeq and
' SupplementSeq.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionIssueAdvertisingAdPagesView classes implement.
  ''' </summary>
  Public Interface ISubscriptionIssueAdvertisingAdPagesView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property MediaCode() As CALNENIX.API.Core.ICode
    ReadOnly Property MediaCodeString() As String
    ReadOnly Property ProductId() As Long
    ReadOnly Property IssueSeq() As Long
    ReadOnly Property SupplementSeq() As Long
    ReadOnly Property ClassifiedAdPages() As Decimal
    ReadOnly Property DisplayAdPages() As Decimal
  End Interface
End Namespace
