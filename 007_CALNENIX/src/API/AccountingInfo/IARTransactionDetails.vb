' Typed collection of IARTransactionDetail lines. IARTransaction, IARTransactionBillShipInfoView
' and IARUnappliedDetailView all return it from their Details property.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARTransactionDetails classes implement.
  ''' </summary>
  Public Interface IARTransactionDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IARTransactionDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARTransactionDetail
    Function CreateNew() As CALNENIX.API.AccountingInfo.IARTransactionDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IARTransactionDetail)
    ''' <summary>
    ''' Shadows replaces the base indexer, so details(i) returns an IARTransactionDetail without a
    ''' cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IARTransactionDetail
  End Interface
End Namespace
