' Typed collection contract for funding interests. Shadows on the default Item replaces the
' inherited indexer's return type, and the item methods take or return
' IFundRaisingCustomerFundingInterest.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCustomerFundingInterests classes implement.
  ''' </summary>
  Public Interface IFundRaisingCustomerFundingInterests
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterest
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterest) As Integer
    ''' <summary>
    ''' AddNew and CreateNew have identical signatures, so the interface alone does not show how
    ''' they differ, for example whether the new item joins the collection.
    ''' </summary>
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterest
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterest
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterest)
  End Interface
End Namespace
