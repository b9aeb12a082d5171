' Declares one document attached to a customer activity, linked by the Long CustomerActivityId and
' keyed by its own CustomerActivityDocumentId, with upload path and date, comments and read-only
' audit fields.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerActivityDocument classes implement.
  ''' </summary>
  Public Interface ICustomerActivityDocument
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerActivityDocumentId() As Long
    Property CustomerActivityId() As Long
    Property DocumentDescription() As String
    Property DocumentUploadPath() As String
    Property DocumentUploadDate() As DateTime
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' IsFileUploadRequired is a settable Boolean declared beside the upload path and date.
    ''' </summary>
    Property IsFileUploadRequired() As Boolean
  End Interface
End Namespace
