Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARTransactionBillShipInfoViewList classes implement.
  ''' </summary>
  Public Interface IARTransactionBillShipInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARTransactionBillShipInfoView
    Function CreateNew() As CALNENIX.API.AccountingInfo.IARTransactionBillShipInfoView
  End Interface
End Namespace
