' Typed collection of IFAR700ARTransaction rows, each linking a reporting job, an AR transaction
' number and a GL transaction number.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the FAR700ARTransactions classes implement.
  ''' </summary>
  Public Interface IFAR700ARTransactions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IFAR700ARTransaction
    ''' <summary>
    ''' Fill takes the reporting job id and AR transaction number, two of the three fields that each
    ''' row holds.
    ''' </summary>
    Overloads Sub Fill(ByVal ReportingJobId As Long, ByVal ARTransactionNumber As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IFAR700ARTransaction) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IFAR700ARTransaction
    Function CreateNew() As CALNENIX.API.AccountingInfo.IFAR700ARTransaction
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IFAR700ARTransaction)
  End Interface
End Namespace
