' Declares the typed collection contract for fundraising products, so its members deal in
' IFundRaisingProduct rather than the base element type.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProducts classes implement.
  ''' </summary>
  Public Interface IFundRaisingProducts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingProduct
    ''' <summary>
    ''' Fill takes a Long product id, the same type as ProductId on each item.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProduct) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProduct
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProduct
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProduct)
  End Interface
End Namespace
