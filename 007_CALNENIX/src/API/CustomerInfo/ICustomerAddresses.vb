' Typed collection of ICustomerAddress items offering a Fill that takes a Long address id, plus
' typed Add, CreateNew and indexing, but no typed AddNew or Remove.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAddresses classes implement.
  ''' </summary>
  Public Interface ICustomerAddresses
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ByVal CustomerAddressId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAddress) As Integer
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerAddress
    Default Shadows ReadOnly Property Item(ByVal index As Integer) As CALNENIX.API.CustomerInfo.ICustomerAddress
  End Interface
End Namespace
