' Declares the typed collection of discount details, indexed as IProductDiscountDetail and filled
' from a Long.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductDiscountDetails classes implement.
  ''' </summary>
  Public Interface IProductDiscountDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductDiscountDetail
    ''' <summary>
    ''' The argument is a Long named ProductDiscountDetailId, not the String ProductDiscountId that
    ''' each detail exposes.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductDiscountDetailId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductDiscountDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductDiscountDetail
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductDiscountDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductDiscountDetail)
  End Interface
End Namespace
