' Declares a business object that pairs one customer's master and sub ids with those of a possible
' duplicate customer. Both id pairs are settable, while the audit fields and
' PotentialDuplicateCustomerInfo, which returns an ICustomer object, are read-only.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerPotentialOneclickDuplicate classes implement.
  ''' </summary>
  Public Interface ICustomerPotentialOneclickDuplicate
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property DuplicateMasterCustomerId() As String
    Property DuplicateSubCustomerId() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property PotentialDuplicateCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
  End Interface
End Namespace
