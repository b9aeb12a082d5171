' Contract for one component of an auction item. It links an auction item id to a procurement
' detail id, carries flags for tangible and certificate handling, and offers read-only navigations
' back to both related objects.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingAuctionItemComponent classes implement.
  ''' </summary>
  Public Interface IFundRaisingAuctionItemComponent
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingAuctionItemId() As Long
    Property FundRaisingProcurementDetailId() As Long
    Property TangibleFlag() As Boolean
    Property CertificateFlag() As Boolean
    Property CreateCertificateFlag() As Boolean
    Property ImageUrl() As String
    Property Comments() As String
    ReadOnly Property FundRaisingAuctionItemInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItem
    ReadOnly Property FundRaisingProcurementDetailInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetail
  End Interface
End Namespace
