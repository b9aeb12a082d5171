' Contract for one disclosure linking a customer to a related customer within an organization and
' unit. It holds a relationship code in ICode and String form, a date range, disclosure and
' verification dates, and the respondent user and comments. It also exposes read-only audit data
' and ICustomer objects for both sides.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDisclosure classes implement.
  ''' </summary>
  Public Interface ICustomerDisclosure
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerDisclosureId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property DisclosureRelationshipCode() As CALNENIX.API.Core.ICode
    Property DisclosureRelationshipCodeString() As String
    ''' <summary>
    ''' The related customer has its own key pair and a stored name, separate from
    ''' RelatedCustomerInfo below.
    ''' </summary>
    Property RelatedMasterCustomerId() As String
    Property RelatedSubCustomerId() As Integer
    Property RelatedCustomerName() As String
    Property BeginDate() As Date
    Property EndDate() As Date
    Property DisclosureProductDescription() As String
    ''' <summary>
    ''' A settable flag kept on each disclosure rather than on the collection.
    ''' </summary>
    Property IncludeEndedDisclosureFlag() As Boolean
    Property OriginalDisclosureDate() As Date
    Property LastDisclosureVerificationDate() As Date
    Property RespondentUserId() As String
    Property Comments() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Both customer objects are read-only, so changing the link means setting the key fields
    ''' instead.
    ''' </summary>
    ReadOnly Property RelatedCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
  End Interface
End Namespace
