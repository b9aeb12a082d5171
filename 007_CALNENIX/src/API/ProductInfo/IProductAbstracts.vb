' Declares a typed collection of IProductAbstract items. The Shadows Item hides the base
' collection's Item so list(i) returns IProductAbstract directly, and Add, AddNew, CreateNew and
' Remove take or return that type.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductAbstracts classes implement.
  ''' </summary>
  Public Interface IProductAbstracts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductAbstract
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductAbstract) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductAbstract
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductAbstract
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductAbstract)
  End Interface
End Namespace
