' One member row of a duplicate group, tied to the group by its id and to a customer by master and
' sub ids. CustomerRecord returns the full customer for that pair.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDuplicateCustomerGroupDetail classes implement.
  ''' </summary>
  Public Interface ICustomerDuplicateCustomerGroupDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property DuplicateCustomerGroupId() As Int64
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property CustomerRecord() As CALNENIX.API.CustomerInfo.ICustomer
  End Interface
End Namespace
