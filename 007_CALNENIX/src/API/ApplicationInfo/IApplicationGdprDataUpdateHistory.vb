' One data update history record. It carries customer ids, request and fulfilment dates, the data
' before and after the update as strings, and read-only audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationGdprDataUpdateHistory classes implement.
  ''' </summary>
  Public Interface IApplicationGdprDataUpdateHistory
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The id is a writable String, in line with the export and inquiry history contracts.
    ''' </summary>
    Property ApplicationGdprDataUpdateHistoryId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As String
    Property DateRequested() As Date
    Property DateFulfilled() As Date
    ''' <summary>
    ''' PreviousData and UpdatedData are free text. This contract does not fix their format.
    ''' </summary>
    Property PreviousData() As String
    Property UpdatedData() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As String
  End Interface
End Namespace
