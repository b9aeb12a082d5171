' Typed collection of auction item components, the type returned by
' IFundRaisingAuctionItem.FundRaisingAuctionItemComponents, with typed indexing, adding, creating
' and removing.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingAuctionItemComponents classes implement.
  ''' </summary>
  Public Interface IFundRaisingAuctionItemComponents
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base indexer by name, while the Overloads members add typed versions
    ''' beside the inherited ones rather than hiding them.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponent
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponent) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponent
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponent
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemComponent)
  End Interface
End Namespace
