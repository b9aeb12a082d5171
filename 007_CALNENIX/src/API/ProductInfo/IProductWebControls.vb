' Typed collection of product web control records, with a Fill by product ID and a typed indexer,
' add, create and remove members.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductWebControls classes implement.
  ''' </summary>
  Public Interface IProductWebControls
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductWebControl
    ''' <summary>
    ''' Fill takes just a product ID, the same value each IProductWebControl exposes as ProductId.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductWebControl) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductWebControl
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductWebControl
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductWebControl)
  End Interface
End Namespace
