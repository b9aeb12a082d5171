' Declares a collection of IProductRelatedCustomer items, filled by product id, master and sub
' customer id, and relation code. It declares no typed Item, so indexing goes through the base
' collection's members.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductRelatedCustomers classes implement.
  ''' </summary>
  Public Interface IProductRelatedCustomers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ProductId As Long, MasterCustomerId As String, SubCustomerId As Integer, CusrelationCode As String)
    Overloads Function Add(Item As CALNENIX.API.ProductInfo.IProductRelatedCustomer) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductRelatedCustomer
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductRelatedCustomer
    Overloads Sub Remove(Item As CALNENIX.API.ProductInfo.IProductRelatedCustomer)
  End Interface
End Namespace
