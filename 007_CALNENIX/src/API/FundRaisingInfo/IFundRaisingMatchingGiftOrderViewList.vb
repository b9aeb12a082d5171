' Declares a typed collection of IFundRaisingMatchingGiftOrderView rows that loads by order number
' and line.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingMatchingGiftOrderViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingMatchingGiftOrderViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderView
    ''' <summary>
    ''' The parameter types match the view's String OrderNumber and Decimal OrderLineNumber, so an
    ''' Integer line number from IFundRaisingHouseholdCredit widens to Decimal without loss.
    ''' </summary>
    Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderView)
  End Interface
End Namespace
