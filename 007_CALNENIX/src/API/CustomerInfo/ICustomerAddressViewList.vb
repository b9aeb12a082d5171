' Typed collection of ICustomerAddressView items with typed indexing, adding, creating and
' removing, built on IBusinessObjectCollection.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAddressViewList classes implement.
  ''' </summary>
  Public Interface ICustomerAddressViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerAddressView
    ''' <summary>
    ''' Overloads leaves any base-interface Add, AddNew and Remove members visible beside these
    ''' typed ones.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAddressView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerAddressView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerAddressView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAddressView)
  End Interface
End Namespace
