' Declares the typed collection of product files, shadowing the base Item so indexing returns
' IProductFile and adding typed Add, AddNew, CreateNew and Remove.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductFiles classes implement.
  ''' </summary>
  Public Interface IProductFiles
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductFile
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductFile) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductFile
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductFile
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductFile)
  End Interface
End Namespace
