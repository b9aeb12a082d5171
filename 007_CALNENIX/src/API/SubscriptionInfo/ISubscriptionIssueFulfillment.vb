' Describes one fulfillment of an issue to a customer: the order number, address type and address
' id, quantity, issue date, organization and product identifiers, the customer pair, and the rate
' code and structure in ICode and String form.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionIssueFulfillment classes implement.
  ''' </summary>
  Public Interface ISubscriptionIssueFulfillment
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderNoFromOrderEntry() As String
    Property AddressTypeCode() As CALNENIX.API.Core.ICode
    Property CustomerAddressId() As Long
    Property FulfilledQuantity() As Long
    Property IssueDate() As Date
    ''' <summary>
    ''' IssueInfo is get-only and typed as ISubscriptionIssue, giving the issue object alongside the
    ''' plain ProductId and IssueDate fields.
    ''' </summary>
    ReadOnly Property IssueInfo() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue
    Property MasterCustomerId() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ParentProduct() As String
    Property ProductCode() As String
    Property ProductId() As Long
    Property SubCustomerId() As Integer
    Property SubRateCode() As CALNENIX.API.Core.ICode
    Property SubRateCodeString() As String
    Property SubRateStructure() As CALNENIX.API.Core.ICode
    Property SubRateStructureString() As String
  End Interface
End Namespace
