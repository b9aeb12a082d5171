' Typed collection of facility records that narrows the base collection's indexer, add, create and
' remove members to ICustomerFacility. It declares no Fill of its own.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerFacilities classes implement.
  ''' </summary>
  Public Interface ICustomerFacilities
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerFacility
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerFacility) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerFacility
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerFacility
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerFacility)
  End Interface
End Namespace
