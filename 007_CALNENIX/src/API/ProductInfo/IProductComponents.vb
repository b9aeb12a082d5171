' Declares the typed collection of product components. It adds CreateComponent, which builds a
' component from a parent product and a product code given as Strings.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductComponents classes implement.
  ''' </summary>
  Public Interface IProductComponents
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base Item, so indexing yields IProductComponent directly.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductComponent
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductComponent) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductComponent
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductComponent
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductComponent)
    Function CreateComponent(ByVal ParentProduct As String, ByVal ProductCode As String) As CALNENIX.API.ProductInfo.IProductComponent
  End Interface
End Namespace
