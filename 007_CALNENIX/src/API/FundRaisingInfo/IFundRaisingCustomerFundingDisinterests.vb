' Typed collection contract for funding disinterests. Shadows on the default Item makes index
' lookups return IFundRaisingCustomerFundingDisinterest. Fill by a Long id and a typed Remove are
' declared with Overloads, so they sit beside any inherited members of the same name.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCustomerFundingDisinterests classes implement.
  ''' </summary>
  Public Interface IFundRaisingCustomerFundingDisinterests
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest
    Overloads Sub Fill(ByVal FundRaisingCustomerDisinterestId As Long)
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterest)
  End Interface
End Namespace
