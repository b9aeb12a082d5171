' Typed collection of IFAR670ARTransaction rows, with typed indexing, a keyed Fill, add, create
' and remove.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the FAR670ARTransactions classes implement.
  ''' </summary>
  Public Interface IFAR670ARTransactions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IFAR670ARTransaction
    ''' <summary>
    ''' Fill takes the AR transaction number, order number, Decimal order line and reporting job id,
    ''' which match the key fields of IFAR670ARTransaction.
    ''' </summary>
    Overloads Sub Fill(ByVal ARTransactionNumber As Long, ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal, ByVal ReportingJobId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IFAR670ARTransaction) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IFAR670ARTransaction
    Function CreateNew() As CALNENIX.API.AccountingInfo.IFAR670ARTransaction
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IFAR670ARTransaction)
  End Interface
End Namespace
