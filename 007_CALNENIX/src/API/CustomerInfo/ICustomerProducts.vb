' Declares the typed collection of ICustomerProduct items. Its default Item indexer shadows the
' base one, so collection(i) needs no cast, and it adds typed add, create and remove but declares
' no Fill.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerProducts classes implement.
  ''' </summary>
  Public Interface ICustomerProducts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerProduct
    Overloads Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerProduct) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerProduct
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerProduct
    Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerProduct)
  End Interface
End Namespace
