' Declares the typed collection of product CE credit entries, filled from a product id and a
' credit type code.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductEducationCEs classes implement.
  ''' </summary>
  Public Interface IProductEducationCEs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ProductInfo.IProductEducationCE
    ''' <summary>
    ''' CECreditTypeCode is a String here, the same type as CECreditTypeCodeString rather than the
    ''' ICode property on IProductEducationCE.
    ''' </summary>
    Overloads Sub Fill(ProductId As Long, CECreditTypeCode As String)
    Overloads Function Add(Item As CALNENIX.API.ProductInfo.IProductEducationCE) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductEducationCE
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductEducationCE
    Overloads Sub Remove(Item As CALNENIX.API.ProductInfo.IProductEducationCE)
  End Interface
End Namespace
