' Typed collection of formatted address views that narrows the base collection's members. Fill
' takes an address validation owner's master and sub customer ids and a customer address id.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerFormattedAddressViewList classes implement.
  ''' </summary>
  Public Interface ICustomerFormattedAddressViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Int32 is the same type as the Integer used by the other collections' indexers.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Int32) As CALNENIX.API.CustomerInfo.ICustomerFormattedAddressView
    ''' <summary>
    ''' Both owner ids are Strings here, including the sub customer id that other interfaces type as
    ''' Integer.
    ''' </summary>
    Overloads Sub Fill(AddressValidationOwnerMasterCustomer As String, AddressValidationOwnerSubCustomer As String, CustomerAddressId As Long)
    Overloads Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerFormattedAddressView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerFormattedAddressView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerFormattedAddressView
    Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerFormattedAddressView)
  End Interface
End Namespace
