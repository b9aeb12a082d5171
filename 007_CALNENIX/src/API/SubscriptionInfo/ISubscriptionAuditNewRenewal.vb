' Describes one order line in a new-or-renewal audit. It covers organization, agency, parent
' product and product, issue date, order and renewal dates, the cycle window, a new-or-renewal
' flag, quantity, rate, price, length and issue count, plus qualification, how-ordered and
' incentive codes.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionAuditNewRenewal classes implement.
  ''' </summary>
  Public Interface ISubscriptionAuditNewRenewal
    Inherits CALNENIX.API.Core.IBusinessObject
    Property SubAuditNewRenewalId() As Long
    Property OrganizationId() As String
    Property AuditAgencyCode() As CALNENIX.API.Core.ICode
    Property OrganizationUnitId() As String
    Property ParentProduct() As String
    Property ProductCode() As String
    Property IssueDate() As Date
    Property OrderNumber() As String
    Property OrderLineNumber() As Decimal
    Property OrderDate() As Date
    Property RenewalDate() As Date
    Property CycleBeginDate() As Date
    Property CycleEndDate() As Date
    Property NewRenewalFlag() As Boolean
    Property OrderQuantity() As Long
    Property MembershipSubCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' RateStructure is a plain String here, while RateCode and the other coded fields are ICode
    ''' values with no String twin.
    ''' </summary>
    Property RateStructure() As String
    Property RateCode() As CALNENIX.API.Core.ICode
    Property Price() As Decimal
    Property Length() As Decimal
    Property Issues() As Decimal
    Property QualificationCode() As CALNENIX.API.Core.ICode
    Property HowOrderedCode() As CALNENIX.API.Core.ICode
    Property IncentiveCode() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
