' Typed collection of IFAR670ARTransactionDetail lines, with add, create and remove.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the FAR670ARTransactionDetails classes implement.
  ''' </summary>
  Public Interface IFAR670ARTransactionDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' No typed indexer is declared, so reading by index goes through whatever the base collection
    ''' offers.
    ''' </summary>
    Overloads Function Add(Item As CALNENIX.API.AccountingInfo.IFAR670ARTransactionDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IFAR670ARTransactionDetail
    Function CreateNew() As CALNENIX.API.AccountingInfo.IFAR670ARTransactionDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IFAR670ARTransactionDetail)
  End Interface
End Namespace
