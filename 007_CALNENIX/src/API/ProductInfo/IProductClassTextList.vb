' Declares the collection of product class texts with typed Add, AddNew, CreateNew and Remove but
' no typed Item, so indexing uses the inherited IBusinessObjectCollection members.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductClassTextList classes implement.
  ''' </summary>
  Public Interface IProductClassTextList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductClassText) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductClassText
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductClassText
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductClassText)
  End Interface
End Namespace
