' Typed collection of IFAR700Exception rows, each holding a reporting job id, an AR transaction
' number and a description.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the FAR700Exceptions classes implement.
  ''' </summary>
  Public Interface IFAR700Exceptions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IFAR700Exception
    ''' <summary>
    ''' Fill takes the same two keys, reporting job id and AR transaction number, as
    ''' IFAR700ARTransactions.Fill.
    ''' </summary>
    Overloads Sub Fill(ByVal ReportingJobId As Long, ByVal ARTransactionNumber As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IFAR700Exception) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IFAR700Exception
    Function CreateNew() As CALNENIX.API.AccountingInfo.IFAR700Exception
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IFAR700Exception)
  End Interface
End Namespace
