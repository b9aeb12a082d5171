' Declares a typed collection of ICustomerAddressDetail items. It is the type of
' ICustomerAddress.Details, so each address holds its own detail rows.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAddressDetails classes implement.
  ''' </summary>
  Public Interface ICustomerAddressDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    ''' <summary>
    ''' Fill takes the customer key as a master String and sub Integer, the Long address id and the
    ''' address type as a String. These mirror ICustomerAddressDetail's fields, where the type is an
    ''' ICode.
    ''' </summary>
    Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal CustomerAddressId As Long, ByVal AddressTypeCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAddressDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
  End Interface
End Namespace
