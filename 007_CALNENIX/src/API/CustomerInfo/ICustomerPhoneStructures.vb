' Declares the typed collection of ICustomerPhoneStructure items, with typed indexing, add, create
' and remove over the base collection. Unlike several sibling lists, it declares no Fill of its
' own.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerPhoneStructures classes implement.
  ''' </summary>
  Public Interface ICustomerPhoneStructures
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerPhoneStructure
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerPhoneStructure) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerPhoneStructure
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerPhoneStructure
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerPhoneStructure)
  End Interface
End Namespace
