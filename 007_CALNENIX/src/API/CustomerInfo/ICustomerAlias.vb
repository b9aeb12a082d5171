' Contract for one alternate search name of a customer, numbered by CustomerAliasSeq, with its
' alias code as both ICode and string, audit stamps and a read-only link to the customer.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAlias classes implement.
  ''' </summary>
  Public Interface ICustomerAlias
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property CustomerAliasSeq() As Integer
    Property SearchName() As String
    ''' <summary>
    ''' AliasCode and AliasCodeString are separate setters, and nothing in the interface ties them
    ''' together.
    ''' </summary>
    Property AliasCode() As CALNENIX.API.Core.ICode
    Property AliasCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
  End Interface
End Namespace
