Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the FAR700Exception classes implement.
  ''' </summary>
  Public Interface IFAR700Exception
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ReportingJobId() As Long
    Property ARTransactionNumber() As Long
    Property Description() As String
  End Interface
End Namespace
