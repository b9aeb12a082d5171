' Read-only view row pairing a household member, named by LastFirstName, with a fund-raising
' credit; every member is ReadOnly. It carries a subset of the IFundRaisingCredit fields, leaving
' out the solicitor, acknowledgement letter codes and audit fields, and keeps the product and
' order detail navigations.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCreditHouseholdMemberView classes implement.
  ''' </summary>
  Public Interface IFundRaisingCreditHouseholdMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CustomerHouseholdMemberId() As Long
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property FundRaisingCreditId() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property TransactionDate() As Date
    ''' <summary>
    ''' SoftCreditFlag is the only credit flag carried here; PaymentBasedFlag from
    ''' IFundRaisingCredit is not included.
    ''' </summary>
    ReadOnly Property SoftCreditFlag() As Boolean
    ''' <summary>
    ''' Campaign, Fund and Appeal stay Strings here, whereas the appeal-activity household view
    ''' types them as ICode.
    ''' </summary>
    ReadOnly Property Campaign() As String
    ReadOnly Property Fund() As String
    ReadOnly Property Appeal() As String
    ReadOnly Property Description() As String
    ReadOnly Property CreditAmount() As Decimal
    ReadOnly Property CreditTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AckLetterPrintDate() As Date
    ReadOnly Property Comments() As String
    ReadOnly Property CreditRoleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductTypeDescription() As String
    ReadOnly Property ProductId() As Long
    ReadOnly Property OrderNumber() As String
    ReadOnly Property OrderLineNumber() As Integer
    ReadOnly Property ProductTypeCode() As String
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property OrderDetailInfo() As CALNENIX.API.OrderInfo.IOrderDetail
    ReadOnly Property DonorName() As String
  End Interface
End Namespace
