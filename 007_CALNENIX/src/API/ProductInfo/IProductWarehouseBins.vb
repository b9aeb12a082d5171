' Typed collection of warehouse bins, the type that a warehouse's Bins property returns. It
' redeclares the indexer, Add, AddNew, CreateNew and Remove with the bin type.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductWarehouseBins classes implement.
  ''' </summary>
  Public Interface IProductWarehouseBins
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductWarehouseBin
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductWarehouseBin) As Integer
    ''' <summary>
    ''' Add returns an Integer, while AddNew and CreateNew return the bin itself.
    ''' </summary>
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductWarehouseBin
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductWarehouseBin
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductWarehouseBin)
  End Interface
End Namespace
