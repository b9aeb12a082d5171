' One data export history record. It holds a string id, master and sub customer ids, request and
' fulfilment dates, and read-only audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationGdprDataExportHistory classes implement.
  ''' </summary>
  Public Interface IApplicationGdprDataExportHistory
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The record id is a writable String here, unlike the read-only Integer id on the consent
    ''' history contract.
    ''' </summary>
    Property ApplicationGdprDataExportHistoryId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As String
    ''' <summary>
    ''' DateRequested and DateFulfilled are both non-nullable Date values, so they always hold some
    ''' date.
    ''' </summary>
    Property DateRequested() As Date
    Property DateFulfilled() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As String
  End Interface
End Namespace
