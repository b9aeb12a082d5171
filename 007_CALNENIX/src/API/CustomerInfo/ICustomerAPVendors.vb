' Declares a typed collection of customer vendor records that narrows the inherited indexer, Add,
' AddNew and Remove to that record type.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAPVendors classes implement.
  ''' </summary>
  Public Interface ICustomerAPVendors
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Because of Shadows, a lookup made through the base collection type still reaches the untyped
    ''' base indexer.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerAPVendor
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAPVendor) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerAPVendor
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerAPVendor
    Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerAPVendor)
  End Interface
End Namespace
