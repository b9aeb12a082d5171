' Typed collection contract whose items are IApplicationEventProduct objects. It extends the core
' business object collection.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationEventProducts classes implement.
  ''' </summary>
  Public Interface IApplicationEventProducts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default lets callers write collection(i). Shadows hides the base collection's Item, so reads
    ''' come back already typed as IApplicationEventProduct.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationEventProduct
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEventProduct) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationEventProduct
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationEventProduct
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEventProduct)
  End Interface
End Namespace
