' Contract for one customer's credit settings within an organization and unit. It covers terms and
' status codes in ICode and String form, a credit limit, a purchase-order-required flag and
' read-only audit data.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCreditInfo classes implement.
  ''' </summary>
  Public Interface ICustomerCreditInfo
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property CreditTermsCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Decimal, so the limit keeps fractional currency values exactly.
    ''' </summary>
    Property CreditLimit() As Decimal
    Property CreditStatusCode() As CALNENIX.API.Core.ICode
    Property CreditComments() As String
    Property PORequiredFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Declared without parentheses, which Visual Basic treats the same as an empty parameter list.
    ''' </summary>
    Property CreditTermsCodeString As String
    Property CreditStatusCodeString() As String
  End Interface
End Namespace
