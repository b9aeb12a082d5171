' One data inquiry history record. It holds a string id, customer ids, request and fulfilment
' times, and read-only audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationGdprDataInquiryHistory classes implement.
  ''' </summary>
  Public Interface IApplicationGdprDataInquiryHistory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationGdprDataInquiryHistoryId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As String
    ''' <summary>
    ''' DateTime is the same .NET type as the Date used by the export and update history contracts.
    ''' Values are interchangeable between them.
    ''' </summary>
    Property DateRequested() As DateTime
    Property DateFulfilled() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ''' <summary>
    ''' ConcurrencyId is typed String, as in the other data history contracts here.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As String
  End Interface
End Namespace
