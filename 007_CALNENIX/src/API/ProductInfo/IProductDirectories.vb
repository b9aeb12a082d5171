' Declares the typed collection of product directory entries, filled from a Long directory id and
' indexed as IProductDirectory.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductDirectories classes implement.
  ''' </summary>
  Public Interface IProductDirectories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductDirectory
    ''' <summary>
    ''' The Long argument has the same type as ProductDirectoryId on IProductDirectory.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductDirectoryId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductDirectory) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductDirectory
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductDirectory
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductDirectory)
  End Interface
End Namespace
