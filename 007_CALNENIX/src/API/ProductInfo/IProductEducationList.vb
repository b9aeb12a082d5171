Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductEducationList classes implement.
  ''' </summary>
  Public Interface IProductEducationList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductEducation
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductEducation
    Overloads Sub Fill(ByVal ProductId As Long)
  End Interface
End Namespace
