' Typed collection of event products that narrows the base add, add-new and remove members to
' IFundRaisingEventProduct. It adds CreateNew, whose contract does not say whether the new product
' joins the list.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventProducts classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventProducts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct)
  End Interface
End Namespace
