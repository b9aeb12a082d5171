' One GDPR activity for a customer: an activity code with its String twin, comments, and whether,
' when and by whom it was resolved. Every id here is a String, including SubCustomerId, which most
' interfaces in this namespace type as Integer.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerGdprActivity classes implement.
  ''' </summary>
  Public Interface ICustomerGdprActivity
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerGdprActivityId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As String
    Property GdprActivityCode() As CALNENIX.API.Core.ICode
    Property GdprActivityCodeString() As String
    Property Comments() As String
    Property ResolvedDate() As Date
    ''' <summary>
    ''' ResolvedFlag, ResolvedDate and ResolvedBy are set independently, and nothing in the
    ''' interface ties them together.
    ''' </summary>
    Property ResolvedFlag() As Boolean
    Property ResolvedBy() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As String
    Property LastFirstName() As String
    ''' <summary>
    ''' IsCustomerAnonymized and LastFirstName are writable on the activity itself.
    ''' </summary>
    Property IsCustomerAnonymized() As Boolean
    ''' <summary>
    ''' CustomerInfo returns an ICustomers collection, not a single ICustomer.
    ''' </summary>
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomers
  End Interface
End Namespace
