Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the FAR700ARTransaction classes implement.
  ''' </summary>
  Public Interface IFAR700ARTransaction
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ReportingJobId() As Long
    Property ARTransactionNumber() As Long
    Property GLTransactionNumber() As Long
  End Interface
End Namespace
