' Declares a typed collection of ICustomerAddressDetailStructure items. Fill loads it by
' RecordType and FieldName, the same two Strings that key each item.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAddressDetailStructures classes implement.
  ''' </summary>
  Public Interface ICustomerAddressDetailStructures
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerAddressDetailStructure
    ''' <summary>
    ''' Both arguments match the item's RecordType and FieldName properties.
    ''' ICustomerAddressDetail.LinkAddress also takes a RecordType String.
    ''' </summary>
    Overloads Sub Fill(ByVal RecordType As String, ByVal FieldName As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAddressDetailStructure) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerAddressDetailStructure
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerAddressDetailStructure
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAddressDetailStructure)
  End Interface
End Namespace
