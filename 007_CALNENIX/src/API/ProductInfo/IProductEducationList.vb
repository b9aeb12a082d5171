Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductEducationList classes implement.
  ''' </summary>
  Public Interface IProductEducationList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductEducation
  End Interface
End Namespace
